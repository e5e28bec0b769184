' The form lists rows from the export table of an Access database, filtered by card type, export
' status, a date range, a quote number and invoice text taken from its controls. Nearly every
' control event calls GetAccessData. It builds a WHERE clause through selectionCriteria, binds the
' result to the grid, then setTable trims and labels the columns and formatTable numbers each
' transaction group. cmdRec_Click gathers the TranStamp of each ticked row and updates the export
' date, and optionally the transaction date, in one SQL statement before reloading. Printing goes
' through a preview whose PrintPage handler draws the grid as boxed text over several pages,
' keeping its place in mRow and newpage.
Imports System.Data.Odbc
Imports System.Globalization
Imports System.IO
Imports System.Drawing.Printing
Imports ALRINEX.CommonProc

Public Class Form2

    Dim GridPrinter As DataGridPrinter
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' selectionCriteria maps index 0 to card type 'C' and any other index to 'S'.
        ' Export-status index 2 shows only rows with no export date, so the form opens on
        ' unexported rows.
        CmbCorS.SelectedIndex = 0
        cmbTrans.SelectedIndex = 2

        ' Add checkbox column to export grid
        Dim SelectBox As New DataGridViewCheckBoxColumn()
        SelectBox.HeaderText = "Select"
        ' cmdRec_Click reads column 0 as the tick for each row, the print handler skips it, and
        ' setTable counts its header positions from after it.
        DataAccess.Columns.Insert(0, SelectBox)
        Me.AcceptButton = cmdRefresh ' Map enter key to refresh
        ' Builds the first day of the current month as text, which is then converted back to a
        ' date for the From picker.
        DTFrom.Value = Format(Today, "01/MM/yyyy")
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub CmbCorS_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbCorS.DropDownClosed
        GetAccessData()
    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetAccessData()
    End Sub

    Private Sub Form2_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        ' Set table width according to window width
        DataAccess.Width = Me.Width - 184
    End Sub

    ''' <summary>
    ''' Rows are ordered by TranDate, Transtamp and Seq so that lines of one transaction sit
    ''' together, which formatTable relies on. Any error is shown as a message and the grid keeps
    ''' its previous contents.
    ''' </summary>
    Private Sub GetAccessData()
        Dim seltext As String = ""
        Try
            seltext = selectionCriteria()
            ' Attach Access database
            Dim ExportTbl As DataTable = CommonProc.getAccessTable("select * from export " & seltext & " order by TranDate, Transtamp , Seq", Path.Combine(IniPath.DataPath, "MYOBExport.mdb"))
            ' Sorting and comparison inside the loaded table then do not vary with the user's
            ' culture.
            ExportTbl.Locale = Globalization.CultureInfo.InvariantCulture
            DataAccess.DataSource = ExportTbl
            ' setTable removes columns by name, so it must run on each freshly bound grid, before
            ' formatTable reads the remaining columns.
            setTable()
            formatTable()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#Region "Change the display properties of the grid"
    ''' <summary>
    ''' Besides returning the WHERE clause, this enables or disables the reset controls to suit the
    ''' chosen export status. For example, customers, unexported and quote "12" give " Where
    ''' cardType ='C' and Exportdate is null " followed by the date range and " and QuoteNo = 12".
    ''' </summary>
    Private Function selectionCriteria() As String
        Dim Select_Statement As String = " Where cardType ="
        Dim select_statement1 As String = ""
        select_statement1 = If(CmbCorS.SelectedIndex = 0, "'C'", "'S'")
        Select_Statement += select_statement1
        select_statement1 = ""
        ' Index 0 shows all rows and disables resetting. Index 1 shows exported rows and only
        ' allows clearing the export date. Index 2 shows unexported rows and also allows moving
        ' the transaction date.
        Select Case cmbTrans.SelectedIndex
            Case 0
                select_statement1 = ""
                cmdRec.Enabled = False
                RBdate.Enabled = False
                RBexp.Enabled = False
                DTReset.Enabled = False
            Case 1
                select_statement1 = " and Exportdate is not null "
                cmdRec.Enabled = True
                RBdate.Enabled = False
                DTReset.Enabled = False
                RBexp.Enabled = True
            Case 2
                select_statement1 = " and Exportdate is null "
                cmdRec.Enabled = True
                RBdate.Enabled = True
                RBexp.Enabled = True
                DTReset.Enabled = True
        End Select
        Select_Statement += select_statement1
        ' no date filtering if there is no DTFrom
        If DTFrom.Value.ToOADate > 36528 Then
            ' Bounds are widened by one day and compared strictly as day numbers, the time of day
            ' dropped. For example, From = 45000 gives Trandate > 44999, so rows on the From day
            ' are kept.
            Dim DTF As Long = Int(DTFrom.Value.ToOADate) - 1
            Dim DTT As Long = Int(DTTo.Value.ToOADate) + 1
            select_statement1 = " and Trandate > " & DTF & " and Trandate <" & DTT & " "
            Select_Statement += select_statement1
        End If
        If txtQno.Text <> "" Then
            ' Text that is not a whole number makes CType throw. GetAccessData catches this and
            ' shows the message, and the grid is not reloaded.
            select_statement1 = " and QuoteNo = " & CType(txtQno.Text, Integer)
            Select_Statement += select_statement1
        End If
        If txtInvNo.Text <> "" Then
            ' Single quotes are doubled so the typed text stays inside the SQL literal. The
            ' surrounding % signs match the text anywhere in the invoice number.
            select_statement1 = " and InvNumber like '%" & Replace(txtInvNo.Text, "'", "''") & "%'"
            Select_Statement += select_statement1
        End If

        Return Select_Statement
    End Function

    ''' <summary>
    ''' Header labels are set by position, counted after the removals and after the checkbox column.
    ''' A change in the export table's column order would put labels on the wrong columns. TranStamp
    ''' is hidden but kept because formatTable and cmdRec_Click read it.
    ''' </summary>
    Private Sub setTable()
        With DataAccess
            'Hide unwanted columns
            .Columns.Remove("CompCode")
            .Columns.Remove("TranId")
            .Columns.Remove("CardType")
            .Columns.Remove("CardId")
            .Columns.Remove("Seq")
            .Columns.Remove("InvoiceType")
            .Columns.Remove("Category")
            .Columns("TranStamp").Visible = False
            ' Describe the remaining columns
            .Columns(1).HeaderCell.Value = "Name"
            .Columns(2).HeaderCell.Value = "Journal Memo"
            .Columns(3).HeaderCell.Value = "Date"
            .Columns(4).HeaderCell.Value = "Account"
            .Columns(5).HeaderCell.Value = "Line description"
            .Columns(6).HeaderCell.Value = "Quote No"
            .Columns(7).HeaderCell.Value = "PO No"
            .Columns(8).HeaderCell.Value = "Invoice No"
            .Columns(9).HeaderCell.Value = "Amount"
            .Columns(10).HeaderCell.Value = "GST Amount"
            .Columns(11).HeaderCell.Value = "Export Date"
        End With
    End Sub

    ''' <summary>
    ''' Rows that share a TranStamp form one transaction. The first row of each group gets the next
    ''' number in its row header. Later rows have their name and description blanked and their tick
    ''' locked, so only the first row of a group can be selected. For example, stamps A, A, B get
    ''' headers 1, blank, 2. Only the bound table in memory changes.
    ''' </summary>
    Private Sub formatTable()
        Dim i As Long
        Dim RowNo As Long = 0
        Dim writetext As String = ""
        Dim nowtext As String = ""
        For i = 0 To (DataAccess.RowCount() - 1)
            writetext = DataAccess.Rows(i).Cells("TranStamp").Value
            If writetext = nowtext Then
                DataAccess.Rows(i).Cells("Trandescr").Value = ""
                DataAccess.Rows(i).Cells("CardName").Value = ""
                DataAccess.Rows(i).Cells(0).ReadOnly = True
            Else
                RowNo += 1
                DataAccess.Rows(i).HeaderCell.Value = CStr(RowNo)
                nowtext = writetext
            End If
        Next
    End Sub

    Private Sub cmbTrans_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTrans.DropDownClosed
        GetAccessData()
    End Sub

    ''' <summary>
    ''' Leaving either text box reloads the grid, so a typed filter takes effect as soon as focus
    ''' moves on.
    ''' </summary>
    Private Sub txtInvNo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInvNo.LostFocus
        GetAccessData()
    End Sub

    Private Sub txtQno_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQno.LostFocus
        GetAccessData()
    End Sub

    ''' <summary>
    ''' The date pickers reload when they gain focus, using whatever dates they hold at that moment.
    ''' </summary>
    Private Sub DTFrom_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTFrom.Enter
        GetAccessData()
    End Sub

    Private Sub DTTo_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles DTTo.Enter
        GetAccessData()
    End Sub

#End Region

    ''' <summary>
    ''' Each ticked row adds ,"stamp" to checktext. The list is closed with a leading "1" entry so
    ''' it never starts with a comma. For example, ticks on X and Y give in ("1","X","Y").
    ''' </summary>
    Private Sub cmdRec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRec.Click
        Dim i As Long
        Dim checktext As String = ""
        Dim ChksinceReset As Integer = 0
        Dim CheckrowSplit As Integer = 0
        Dim newdate As String = "01/01/2000"

        ' Only proceed if the current / not current or all transactions are displayed
        If RBdate.Checked And DTReset.Value < "01/02/2000" Then
            MsgBox("Please select Reset to Date", MsgBoxStyle.Critical)
        Else
            Try
                For i = 0 To DataAccess.RowCount() - 1
                    If DataAccess.Rows(i).Cells(0).Value = True Then
                        ChksinceReset += 1
                        ' Access date literals between # signs are read month first, so the date
                        ' is formatted with the invariant culture. It is taken once, at the first
                        ' tick.
                        If ChksinceReset = 1 Then newdate = DTReset.Value.ToString("MM/dd/yyyy", CultureInfo.InvariantCulture)
                        CheckrowSplit = i
                        checktext &= ",""" & DataAccess.Rows(i).Cells("Transtamp").Value & """"
                    End If
                Next
                ' Any tick makes checktext longer than one character.
                If checktext.Length > 1 Then
                    ' Exported rows have their export date cleared, which makes them unexported
                    ' again. Unexported rows are either moved to the reset date or marked exported
                    ' with a fixed date, depending on the chosen option.
                    If cmbTrans.SelectedIndex = 1 Then
                        ' Set exportdate to null
                        checktext = "Update export set exportdate=null where transtamp in (""1""" & checktext & ")"
                    ElseIf cmbTrans.SelectedIndex = 2 Then
                        ' Set transaction date if the future / not current transaction is displayed and radio button selected is Transaction date
                        If RBdate.Checked Then
                            checktext = "Update export set exportdate=null, TranDate=#" & newdate & " #  where transtamp in (""1""" & checktext & ")"
                        Else ' If exported flag selected, don't alter transaction date
                            checktext = "Update export set exportdate=#01/01/2000# where transtamp in (""1""" & checktext & ")"
                        End If
                    End If
                    Dim dat As System.DateTime = Today
                    ' Update failures are caught and not reported, and the grid is reloaded either
                    ' way.
                    CommonProc.executeSql(checktext, Path.Combine(IniPath.DataPath, "MYOBExport.mdb"))
                Else
                    MsgBox("No transaction had been selected", vbInformation, "Reset transactions")
                End If

            Catch ex As Exception
            End Try

            GetAccessData()
        End If

    End Sub

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim bm As New Bitmap(DataAccess.Width, DataAccess.Height)
        DataAccess.DrawToBitmap(bm, New Rectangle(0, 0, DataAccess.Width, DataAccess.Height))

        e.Graphics.DrawImage(bm, 0, 1)
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        GetAccessData()
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        ' The grid is wide, so pages are printed landscape.
        PrintDocument1.DefaultPageSettings.Landscape = True
        PrintPreviewDialog1.Document = PrintDocument1
        PrintPreviewDialog1.ShowDialog()
    End Sub
    ''' <summary>
    ''' These persist between PrintPage calls so each page resumes where the last one stopped. mRow
    ''' returns to 0 and newpage to True once every row is printed, ready for the next preview.
    ''' </summary>
    Private mRow As Integer = 0
    Private newpage As Boolean = True

    ''' <summary>
    ''' Each page starts with a header row, then draws data rows from mRow onward. Each cell is a
    ''' box sized like the on-screen cell, and column 0 is skipped. Text longer than its box is cut
    ''' off with an ellipsis.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage_1(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        With DataAccess ' The grid to print


            Dim fmt As New StringFormat(StringFormatFlags.LineLimit)
            fmt.LineAlignment = StringAlignment.Center
            fmt.Trimming = StringTrimming.EllipsisCharacter

            Dim y As Single = e.MarginBounds.Top


            While mRow < .RowCount
                Dim dgvRow As DataGridViewRow = .Rows(mRow)
                Dim x As Single = e.MarginBounds.Left
                Dim h As Single = 0
                For Each dgvCell As DataGridViewCell In dgvRow.Cells
                    If dgvCell.ColumnIndex > 0 Then
                        ' Hide column 0 - select
                        Dim w As Single = dgvCell.Size.Width
                        Dim r As New RectangleF(x, y, w, dgvCell.Size.Height)
                        e.Graphics.DrawRectangle(Pens.Black, r.Left, r.Top, r.Width, r.Height)
                        If newpage Then
                            e.Graphics.DrawString(DataAccess.Columns(dgvCell.ColumnIndex).HeaderText, .Font, Brushes.Black, r, fmt)
                        Else
                            e.Graphics.DrawString(DataAccess.Rows(dgvCell.RowIndex).Cells(dgvCell.ColumnIndex).FormattedValue.ToString, .Font, Brushes.Black, r, fmt)
                        End If
                        x += r.Width
                        h = Math.Max(h, r.Height)
                    End If
                Next
                ' The header pass drew no row, so mRow stays on the row it measured.
                If Not newpage Then mRow += 1
                newpage = False
                y += h

                ' The next row is assumed to be as tall as the one just drawn. The page ends when
                ' that row would pass the bottom margin, and the next page begins with its own
                ' header row.
                If y + h > e.MarginBounds.Bottom Then
                    e.HasMorePages = True
                    newpage = True
                    Return
                End If
            End While

            ' All rows are printed, so the state is reset for the next preview.
            mRow = 0
            newpage = True
        End With
    End Sub

    ''' <summary>
    ''' The reset date picker is shown only when resetting by transaction date, and hidden again
    ''' when only the export flag is reset.
    ''' </summary>
    Private Sub RBdate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBdate.CheckedChanged
        DTReset.Visible = True
    End Sub

    Private Sub RBexp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RBexp.CheckedChanged
        DTReset.Visible = False
    End Sub
End Class
