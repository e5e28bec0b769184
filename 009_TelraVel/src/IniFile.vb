Imports System.IO

''' <summary>
''' Reads a Windows INI file: [section] lines, then key=value lines; names match in any case. A
''' file name without a folder is looked for beside the application, where the host keeps it.
''' </summary>
Public Class IniFile
    Private ReadOnly _fileName As String

    Public Sub New(ByVal fileName As String)
        _fileName = If(Path.IsPathRooted(fileName), fileName, Path.Combine(AppDomain.CurrentDomain.BaseDirectory, fileName))
    End Sub

    ''' <summary>The value of key in section, or defaultValue when the file, section or key is missing.</summary>
    Public Function GetString(ByVal section As String, ByVal key As String, ByVal defaultValue As String) As String
        If Not File.Exists(_fileName) Then Return defaultValue
        Dim current As String = Nothing
        For Each line In File.ReadAllLines(_fileName).Select(Function(l) l.Trim())
            If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                current = line.Substring(1, line.Length - 2).Trim()
            ElseIf line.Contains("=") AndAlso Not line.StartsWith(";") AndAlso String.Equals(current, section, StringComparison.OrdinalIgnoreCase) Then
                Dim at = line.IndexOf("="c)
                If String.Equals(line.Substring(0, at).Trim(), key, StringComparison.OrdinalIgnoreCase) Then Return line.Substring(at + 1).Trim()
            End If
        Next
        Return defaultValue
    End Function
End Class
