''' <summary>
''' Form2 declares a grid printer but prints the grid itself; nothing is asked of this class.
''' </summary>
Friend Class DataGridPrinter
End Class
