Imports System.ComponentModel
Imports System.IO
Imports Mono.Data.Sqlite
Imports System.Drawing
Imports System.Windows.Forms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' ALRINEX's jobs through MYOBGeneral.SetCompany, as its window runs them, against databases made
''' from DB/ in the data directory that eq32.ini names, and the MYOB stand-in's company file
''' AccountRight/Acme.myox beside the program (the host example's).
''' </summary>
Public Class MYOBGeneralTests
    ''' <summary>
    ''' Everything the tests write sits beside the test assembly: eq32.ini, the data folder, the log
    ''' and the AccountRight company folder.
    ''' </summary>
    Private Shared ReadOnly Base As String = AppDomain.CurrentDomain.BaseDirectory
    Private Shared ReadOnly Data As String = Path.Combine(Base, "data")
    ''' <summary>
    ''' The folder holding Backend.sln. The DB scripts and the example company file are read from
    ''' there.
    ''' </summary>
    Private Shared ReadOnly Root As String = FindRoot()
    ''' <summary>
    ''' Every message the worker reports during Run, in order. Run returns only the last.
    ''' </summary>
    Private ReadOnly _progress As New List(Of String)

    ''' <summary>
    ''' Walks up from the base folder until one holds Backend.sln. The trailing / is trimmed because
    ''' GetDirectoryName of a path ending in / gives back that same folder rather than its parent.
    ''' </summary>
    Private Shared Function FindRoot() As String
        Dim folder = Base
        While Not File.Exists(Path.Combine(folder, "Backend.sln"))
            folder = Path.GetDirectoryName(folder.TrimEnd("/"c))
        End While
        Return folder
    End Function

    Public Sub New()
        ' Rewritten for every test, so the code under test reads its data directory as Data.
        File.WriteAllText(Path.Combine(Base, "eq32.ini"), "[Application Defaults]" & vbLf & "data directory=" & Data & vbLf)
        Directory.CreateDirectory(Data)
        ' Rebuilt from DB/MelneroUser.sql plus one enabled partner row. That row's Miscellaneous1
        ' names the company file Acme.myox.
        Database("MelneroUser", "INSERT INTO CommsPartners (Partner, Enabled, Identifier, Address, Username, Password, ProxyPort, Debug, Miscellaneous1) VALUES ('MYOB', 1, 'Acme', 'j/JOB1/c/CAT1', 'Administrator', '', 0, 0, 'Acme.myox');")
        ' The export database gets only its script, so it starts each test with no rows added.
        Database("MYOBExport")
        ' The log is deleted so that a test reads only the lines its own runs wrote.
        File.Delete(Log)
        Dim company = Path.Combine(Base, "AccountRight", "Acme.myox")
        ' The company folder is replaced by a copy of the example's files. Each test therefore
        ' starts from the same records, whatever an earlier test rewrote.
        If Directory.Exists(company) Then Directory.Delete(company, True)
        Directory.CreateDirectory(company)
        For Each f In Directory.GetFiles(Path.Combine(Root, "examples", "Host", "AccountRight", "Acme.myox"))
            File.Copy(f, Path.Combine(company, Path.GetFileName(f)))
        Next
    End Sub

    ''' <summary>
    ''' Opens &lt;name&gt;.mdb in Data as a SQLite file and fills a table from sql. Database passes
    ''' whole scripts through it, so it serves for building and inserting as well as reading.
    ''' </summary>
    Private Shared Function Query(name As String, sql As String) As DataTable
        Using connection As New SqliteConnection("Data Source=" & Path.Combine(Data, name & ".mdb"))
            connection.Open()
            Dim table As New DataTable()
            Using adapter As New SqliteDataAdapter(sql, connection)
                adapter.Fill(table)
            End Using
            Return table
        End Using
    End Function

    ''' <summary>
    ''' The file is deleted first so the script builds the database afresh. The optional rows text
    ''' is appended to the script and runs with it.
    ''' </summary>
    Private Shared Sub Database(name As String, Optional rows As String = "")
        File.Delete(Path.Combine(Data, name & ".mdb"))
        Query(name, File.ReadAllText(Path.Combine(Root, "DB", name & ".sql")) & rows)
    End Sub

    ''' <summary>
    ''' Turns each row into its values joined by |. For example, a tax code row GST, 10, 1 becomes
    ''' GST|10|1, and Boolean columns read as True or False.
    ''' </summary>
    Private Shared Function Values(name As String, sql As String) As String()
        Return Query(name, sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray()
    End Function

    Private Shared ReadOnly Log As String = Path.Combine(Base, "MYOBLoad.txt")

    ''' <summary>
    ''' Overwrites one record kind of the company file, which is kept as &lt;record&gt;.json in its
    ''' folder.
    ''' </summary>
    Private Shared Sub Company(record As String, json As String)
        File.WriteAllText(Path.Combine(Base, "AccountRight", "Acme.myox", record & ".json"), json)
    End Sub

    ''' <summary>
    ''' Reads that JSON back, or returns empty text when the record file does not exist.
    ''' </summary>
    Private Shared Function Company(record As String) As String
        Dim kept = Path.Combine(Base, "AccountRight", "Acme.myox", record & ".json")
        Return If(File.Exists(kept), File.ReadAllText(kept), "")
    End Function

    ''' <summary>
    ''' Runs SetCompany with a mode on a worker that reports progress, collecting each message; the
    ''' last one, or Nothing, is returned. In these tests, 1 is used for customers, 2 for suppliers,
    ''' 3 for accounts and tax codes, and 4 for the export.
    ''' </summary>
    Private Function Run(mode As Integer) As String
        Dim worker As New BackgroundWorker With {.WorkerReportsProgress = True}
        AddHandler worker.ProgressChanged, Sub(s, e) _progress.Add(CStr(e.UserState))
        Call New MYOBGeneral().SetCompany(mode, worker)
        Return _progress.LastOrDefault()
    End Function

    <Fact>
    Public Sub AccountsBringTheTaxCodesAndTheAccountsThatAreNotHeaders()
        ' The first run with mode 3 fills the accounts, and both start active.
        Run(3)
        Assert.Equal({"False", "False"}, Values("MYOBExport", "SELECT IsInactive FROM Accounts ORDER BY AccountID"))
        ' Marks the Parts account inactive in the company file before the second run.
        Company("Account", Company("Account").Replace("""Description"": ""Parts"", ""IsActive"": true", """Description"": ""Parts"", ""IsActive"": false"))
        Run(3)
        Assert.Equal({"GST|10|1", "FRE|0|1"}, Values("MYOBExport", "SELECT TaxCode, TaxPercentageRate, Updated FROM Taxcodes ORDER BY TaxcodeID"))
        ' The second run updates the existing account rows: the Parts purchases row becomes
        ' inactive, and both keep tax code id 1.
        Assert.Equal({"4-1000|Sales|1|False", "5-1000|Parts purchases|1|True"}, Values("MYOBExport", "SELECT AccountNumber, AccountName, TaxCodeID, IsInactive FROM Accounts ORDER BY AccountID"))
    End Sub

    <Fact>
    Public Sub CustomerCardsAreInsertedThenUpdatedByTheirRowVersionAndMarkedWhenGone()
        ' Accounts are loaded first, so the account id 1 that the customer refers to exists.
        Run(3)
        ' A finished job reports " Done", with its leading space, as its last message.
        Assert.Equal(" Done", Run(1))
        Assert.Equal({"CUS001|C|1|101|Acme Insurance|N|1|1 Main St|claims@acme.example|Y|1"},
                     Values("MYOBExport", "SELECT CardID, CardTypeId, CardRecordID, CardIdentification, Name, IsInactive, AccountID, Street, Email, UseTaxCode, Updated FROM Cards"))
        Assert.Equal({"CUS001|Acme Insurance|1"}, Values("MYOBExport", "SELECT CustomerID, Name, IncomeAccountID FROM Customers"))
        Assert.Equal({"1|Sydney|1"}, Values("MYOBExport", "SELECT CardRecordID, City, Location FROM Address"))

        ' A new RowVersion makes the next run update the same card in place: CardIdentification
        ' follows it to 102 and the name changes.
        Company("Customer", Company("Customer").Replace("""RowVersion"": ""101""", """RowVersion"": ""102""").Replace("Acme Insurance", "Acme Mutual"))
        Run(1)
        Assert.Equal({"1|102|Acme Mutual|N"}, Values("MYOBExport", "SELECT CardRecordID, CardIdentification, Name, IsInactive FROM Cards"))

        ' An empty customer list leaves the card in place but marks it inactive.
        Company("Customer", "[]")
        Run(1)
        Assert.Equal({"Y"}, Values("MYOBExport", "SELECT IsInactive FROM Cards"))
    End Sub

    <Fact>
    Public Sub SupplierCardsGoToCardsAndSuppliersAndAreMarkedWhenGone()
        ' Accounts come first so that the supplier's expense account id 2 exists.
        Run(3)
        Run(2)
        Assert.Equal({"SUP001|S|98 765 432 109|2|Parramatta"}, Values("MYOBExport", "SELECT CardID, CardTypeId, ABN, AccountID, City FROM Cards"))
        Assert.Equal({"SUP001|Parts Direct|2|N"}, Values("MYOBExport", "SELECT SupplierID, Name, ExpenseAccountID, UseSupplierTaxCode FROM Suppliers"))

        ' Once the supplier is inactive in the company file, the next run marks both its card and
        ' its supplier row inactive.
        Company("Supplier", Company("Supplier").Replace("""IsActive"": true", """IsActive"": false"))
        Run(2)
        Assert.Equal({"Y|Y"}, Values("MYOBExport", "SELECT Cards.IsInactive, Suppliers.IsInactive FROM Cards, Suppliers"))
    End Sub

    <Fact>
    Public Sub ExportRowsBecomeOneDocumentATransactionAndARefusedOneIsLogged()
        ' Accounts, customers and suppliers are loaded first, so cards with record ids 1 and 2
        ' exist for the export rows.
        Run(3)
        Run(1)
        Run(2)
        ' This sets up five transactions by TranStamp. T1 is two customer lines, T2 a supplier
        ' bill, T3 a negative supplier amount, and T4 belongs to card 9, whose UID the run then
        ' fails to find.
        Query("MYOBExport", "INSERT INTO Export (CardType, CardId, Seq, CardName, Trandescr, TranDate, Account, AccDescr, QuoteNo, InvNumber, Amount, GSTAmount, TranStamp) VALUES " &
              "('C', 1, 1, 'Acme', 'Quote 42', '2026-12-01 00:00:00', '4-1000', 'Panel', 42, 'INV000042', 550.004, 50, 'T1'), ('C', 1, 2, 'Acme', 'Quote 42', '2026-12-01 00:00:00', '4-1000', 'Paint', 42, 'INV000042', 220, 20, 'T1'), " &
              "('S', 2, 1, 'Parts', 'Parts 42', '2026-12-02 00:00:00', '5-1000', 'Bumper', 42, 'PD-1', 495, 45, 'T2'), ('S', 2, 1, 'Parts', 'Credit 42', '2026-12-03 00:00:00', '5-1000', 'Clip', 42, 'PD-2', -33, -3, 'T3'), " &
              "('C', 9, 1, 'Gone', 'Quote 43', '2026-12-04 00:00:00', '4-1000', 'Other', 43, 'INV43', 10, 1, 'T4');" &
              "INSERT INTO Cards (CardTypeId, CardRecordID, UID) VALUES ('C', 9, '77777777-0000-0000-0000-000000000009');")

        ' The export still ends with Done although T4 is refused.
        Assert.Equal(" Done", Run(4))

        Dim invoice = Company("MiscellaneousInvoice")
        Assert.Contains("""Number"": ""INV00004""", invoice)
        Assert.Contains("""Total"": 550.0", invoice)
        Assert.Contains("""Total"": 220.0", invoice)
        Assert.Contains("55555555-0000-0000-0000-000000000001", invoice)
        ' The supplier row T2 is written to the bill record, carrying its InvNumber as the
        ' supplier's invoice number.
        Assert.Contains("""SupplierInvoiceNumber"": ""PD-1""", Company("MiscellaneousBill"))
        ' The negative T3 is written to the purchase order record.
        Assert.Contains("""Total"": -33.0", Company("MiscellaneousPurchaseOrder"))
        ' Each sent transaction gets an export date, while the refused T4 keeps none.
        Assert.Equal({"T1|1", "T2|1", "T3|1", "T4|0"}, Values("MYOBExport", "SELECT DISTINCT TranStamp, ExportDate IS NOT NULL FROM Export ORDER BY TranStamp"))
        ' The refusal is logged with the transaction's description and the card's UID.
        Assert.Contains("Problem sending debtor transaction - Quote 43 - Customer 77777777-0000-0000-0000-000000000009 not found", File.ReadAllText(Log))
    End Sub

    <Fact>
    Public Sub TheExportLogShowsFiltersResetsAndPrintsTheRows()
        ' TranDate is stored as yyyy-MM-dd 00:00:00 text, so today is written in that form.
        Dim today = Date.Today.ToString("yyyy-MM-dd") & " 00:00:00"
        ' Of these rows, T5 already has an export date and T7 is dated tomorrow.
        Query("MYOBExport", "INSERT INTO Export (CardType, CardId, Seq, CardName, Trandescr, TranDate, Account, QuoteNo, InvNumber, Amount, ExportDate, TranStamp) VALUES " &
              "('C', 1, 1, 'Acme', 'Quote 42', '" & today & "', '4-1000', 42, 'INV42', 550, NULL, 'T1'), ('C', 1, 2, 'Acme', 'Quote 42', '" & today & "', '4-1000', 42, 'INV42', 220, NULL, 'T1'), " &
              "('C', 1, 1, 'Acme', 'Quote 43', '" & today & "', '4-1000', 43, 'INV43', 90, '" & today & "', 'T5'), ('S', 2, 1, 'Parts', 'Parts 42', '" & today & "', '5-1000', 42, 'PD-1', 495, NULL, 'T2'), " &
              "('C', 1, 1, 'Acme', 'Quote 44', '" & today & "', '4-1000', 44, 'INV44', 30, NULL, 'T6'), " &
              "('C', 1, 1, 'Acme', 'Quote 45', '" & Date.Today.AddDays(1).ToString("yyyy-MM-dd") & " 00:00:00', '4-1000', 45, 'INV45', 10, NULL, 'T7');")
        Using form As New Form2()
            ' Up to today, whatever the time of day: tomorrow's row is not shown.
            form.DTTo.Value = Date.Today.AddHours(15)
            form.Show()
            Dim shown = Function() form.DataAccess.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells("TranStamp").Value)).ToArray()
            ' Only T1's two lines and T6 are listed at first. T5 has an export date and T7 lies
            ' after the To date.
            Assert.Equal({"T1", "T1", "T6"}, shown())

            ' Ticks the first cell of the third row, which is T6, then chooses resetting by date.
            form.DataAccess.Rows(2).Cells(0).Value = True
            form.RBdate.Checked = True
            form.DTReset.Value = New Date(2026, 11, 20)
            ' The date reaches the database whatever the machine's date format.
            Dim culture = Threading.Thread.CurrentThread.CurrentCulture
            ' en-GB puts the day first, so a date handed to the database as culture text would not
            ' match the yyyy-MM-dd that the check reads.
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-GB")
            form.cmdRec.PerformClick()
            Threading.Thread.CurrentThread.CurrentCulture = culture
            ' T6's date is moved to the DTReset date.
            Assert.Equal({"2026-11-20"}, Values("MYOBExport", "SELECT strftime('%Y-%m-%d', TranDate) FROM Export WHERE TranStamp = 'T6'"))

            ' Quote 43 with the second transaction choice lists only T5, the row that was already
            ' exported.
            form.txtQno.Text = "43"
            form.cmbTrans.SelectedIndex = 1
            form.cmdRefresh.PerformClick()
            Assert.Equal({"T5"}, shown())

            ' Resetting the ticked T5 clears its export date, so it drops out of that list.
            form.DataAccess.Rows(0).Cells(0).Value = True
            form.cmdRec.PerformClick()
            Assert.Empty(shown())
            Assert.Equal({"T5|0"}, Values("MYOBExport", "SELECT TranStamp, ExportDate IS NOT NULL FROM Export WHERE QuoteNo = 43"))

            ' A preview controller draws the printed page into an image, so its ruled lines can be
            ' counted.
            Dim preview As New Printing.PreviewPrintController()
            form.PrintDocument1.PrintController = preview
            form.txtQno.Text = ""
            form.cmbTrans.SelectedIndex = 0
            form.cmdRefresh.PerformClick()
            ' Each print rules a line above and below the header and every grid row, down the first column.
            For Each pass In {1, 2}
                form.PrintDocument1.Print()
                Dim page = CType(Assert.Single(preview.GetPreviewPageInfo()).Image, Bitmap)
                ' Counts the heights in column x = 150 where a dark pixel follows a light one,
                ' which is one per ruled line. That is two for the header plus one per grid row.
                ' Printing twice checks that the second page is ruled like the first.
                Assert.Equal(form.DataAccess.RowCount + 2, Enumerable.Range(1, page.Height - 1).Count(Function(y) page.GetPixel(150, y).GetBrightness() < 0.5 AndAlso page.GetPixel(150, y - 1).GetBrightness() >= 0.5))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub TheErrorLogOpensInTheEditor()
        ' A shell script named Notepad.exe, in a fresh temp folder put first on PATH, writes the
        ' argument it is given to a file named opened.
        Dim editor = Path.Combine(Path.GetTempPath(), "editor-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(editor)
        File.WriteAllText(Path.Combine(editor, "Notepad.exe"), "#!/bin/sh" & vbLf & "echo ""$1"" > """ & editor & "/opened""" & vbLf)
        ' chmod makes the script runnable, which needs a Unix shell.
        Process.Start("chmod", "+x " & Path.Combine(editor, "Notepad.exe")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", editor & ":" & Environment.GetEnvironmentVariable("PATH"))
        ' Gives the log some content so there is a file to open.
        File.WriteAllText(Log, "load customer - failed" & vbCrLf)

        Using form As New Form1()
            form.Show()
            form.CmdErrLog.PerformClick()
        End Using

        Dim opened = Path.Combine(editor, "opened")
        ' The editor runs as its own process, so the test polls up to 50 times, 100 ms apart, for
        ' its output.
        For i = 1 To 50
            If File.Exists(opened) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' The script received the log's path as its first argument.
        Assert.EndsWith("MYOBLoad.txt", File.ReadAllText(opened).Trim())
        Directory.Delete(editor, True)
    End Sub
End Class
