Imports System.IO
Imports Backend.Tests
Imports Xunit

''' <summary>TelraVel's jobs as the host runs them, through Host.exe, against the Portals stand-in.</summary>
Public Class TelraVelTests
    Inherits AudatexFixture

    ''' <summary>
    ''' Prefixes the plug-in class; further calls are chained with "+", and each one's output is
    ''' echoed under its own header line.
    ''' </summary>
    Private Function Run(ParamArray calls As String()) As String
        Return _host.Run({"TelraVel.TelraVel"}.Concat(calls).ToArray())
    End Function

    ''' <summary>
    ''' Each line of quote 42 in SeqNo order, as "ItemType AudaLine DollarsQuoted"; for example, "RR
    ''' 1 120.0".
    ''' </summary>
    Private Function Lines() As String()
        Return _host.Query("auda", "SELECT ItemType || ' ' || AudaLine || ' ' || DollarsQuoted FROM QuoteDetails WHERE QuoteNo = 42 ORDER BY SeqNo").Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).ToArray()
    End Function

    <Fact>
    Public Sub DownloadTasksSavesTheTasksAndKeepsOneRowATask()
        ' The output echoes the call and its arguments, then the task's status indented beneath
        ' it.
        Assert.Equal("DownloadTasks u p ACME displayName=""ABC1"" 0:" & vbLf & "  RFQ Received" & vbLf, Run("DownloadTasks", "u", "p", "ACME", "displayName=""ABC1""", "0"))
        Task("T1", "Authorised")
        Run("DownloadTasks", "u", "p", "ACME", "displayName=""ABC1""", "0")

        ' Two downloads of T1 leave one row, holding its latest status, yet write two task files.
        Assert.Equal("T1 Authorised Y", CStr(_host.Query("auda", "SELECT taskId || ' ' || businessStatusText || ' ' || Source FROM Tasks").Rows.Cast(Of DataRow).Single()(0)))
        Assert.Equal(2, Directory.GetFiles(_host.File("DB", "ValdeTia", ""), "task_*.xml").Length)
    End Sub

    <Fact>
    Public Sub DownloadQuoteDownloadsOnlyForStatusesItKnowsAndStoresEveryLine()
        Task("T1", "Pending Auth")
        ' A status DownloadQuote does not handle is printed back and no lines are stored.
        Assert.EndsWith("  Pending Auth" & vbLf, Run("DownloadQuote", "u", "p", "ABC1", "1", "ACME", "42", "False", "0", "4"))
        Assert.Empty(Lines())

        Task("T1", "Created")
        Assert.EndsWith("  5" & vbLf, Run("DownloadQuote", "u", "p", "ABC1", "1", "ACME", "42", "False", "0", "4"))
        ' Five lines, in service order; the discount line takes AudaLine 100000.
        Assert.Equal({"RR 1 120.0", "S1 2 180.0", "PA 3 450.0", "SBDB 4 80.0", "DS 100000 10.0"}, Lines())
    End Sub

    <Fact>
    Public Sub AClaimQuoteIsDownloadedOnceForEachCalculation()
        _host.Locale = "en_AU.UTF-8"
        ' The third call prints "=" because the calculation was already downloaded; the quote is
        ' stored once.
        Assert.EndsWith("  5" & vbLf & "DownloadQuote u p CLM1 ABC1 ACME 42 False 1 4:" & vbLf & "  =" & vbLf,
                        Run("DownloadTasks", "u", "p", "ACME", "displayName=""ABC1""", "0", "+",
                            "DownloadQuote", "u", "p", "CLM1", "ABC1", "ACME", "42", "False", "1", "4", "+",
                            "DownloadQuote", "u", "p", "CLM1", "ABC1", "ACME", "42", "False", "1", "4"))
        ' The calculation id and today's date are recorded in day-first locales too.
        Assert.Equal("CALC7 " & Date.Today.ToString("yyyy-MM-dd"), CStr(_host.Query("auda", "SELECT calculationId || ' ' || date(Updated) FROM Tasks").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub UploadQuoteSendsPartsToAudaNetAndEveryLineToAudaBridge()
        ' With mode 0 only parts go to the service, printed as S.
        Assert.EndsWith("  S" & vbLf, Run("UploadQuote", "u", "p", "ABC1", "1", "ACME", "42", "False", "0"))
        Dim parts = Received("ABC1", "submitParts")
        Assert.Contains("<quoteRequestVersionNumber>1</quoteRequestVersionNumber>", parts)
        Assert.Contains("<partNumber>FB-2</partNumber>", parts)
        Assert.Contains("<partNumber>HL-2</partNumber>", parts)
        ' Both parts are written back as quote lines, in the order given.
        Assert.Equal({"PA 5 300.0", "PA 3 450.0"}, Lines())

        Assert.EndsWith("  S" & vbLf, Run("UploadQuote", "u", "p", "CLM1", "ABC2", "ACME", "42", "False", "1"))
        Assert.Contains("<claimNumber>CLM1</claimNumber>", Received("ABC2", "submitParts"))

        ' Mode 2 also sends labour, paint and sublets, each step printed with a slash.
        Assert.EndsWith("  L/PT/P/S/" & vbLf, Run("UploadQuote", "u", "p", "CLM1", "ABC3", "ACME", "42", "False", "2"))
        Assert.Contains("<labourDescription>Refit bumper</labourDescription>", Received("ABC3", "submitLabour"))
        Assert.Contains("<subletDescription>Alarm refit</subletDescription>", Received("ABC3", "submitSublets"))
        Assert.Contains("<claimNumber>CLM1</claimNumber>", Received("ABC3", "submitQuote"))
        Assert.Equal(5, Lines().Length)

        _host.Query("EQ", "DELETE FROM QuoteDetails WHERE AudaType = 'N'")
        Assert.EndsWith("  S" & vbLf, Run("UploadQuote", "u", "p", "ABC1", "1", "ACME", "42", "False", "0"))
        ' Once the non-AudaNet lines are deleted, only the AudaNet part comes back.
        Assert.Equal({"PA 3 450.0"}, Lines())
    End Sub

    <Fact>
    Public Sub DownloadValdeTiaClaimStoresTheHeaderAndAddressOrTheServiceMessage()
        Assert.EndsWith("  Done" & vbLf, Run("DownloadValdeTiaClaim", "u", "p", "ACME", "42", "CLM1", "ABC1"))
        Dim header = _host.Query("auda", "SELECT CustName, Rego, InsuranceExcess, DateAssessed FROM QuoteHeader WHERE QuoteNo = 42").Rows(0)
        ' Read back under the invariant culture, the assessment date shows month first.
        Assert.Equal({"Jane Citizen", "ABC123", "500", "12/20/2026 09:30:00"}, header.ItemArray.Select(Function(v) Convert.ToString(v, Globalization.CultureInfo.InvariantCulture)))
        Assert.Equal("jane@example.com", CStr(_host.Query("auda", "SELECT Email FROM Address WHERE AddrType = 'QUOTE'").Rows(0)(0)))

        Assert.EndsWith("  Done" & vbLf, Run("DownloadValdeTiaClaim", "u", "p", "ACME", "43", "CLM1", "ABC1"))
        ' The second download moves both the header and the address to quote 43 rather than
        ' copying them.
        Assert.Equal("43/43", CStr(_host.Query("auda", "SELECT (SELECT group_concat(QuoteNo) FROM QuoteHeader) || '/' || (SELECT group_concat(QuoteNo) FROM Address)").Rows(0)(0)))
        IO.File.Delete(_portal.File("audatex", "vehicles", "ABC1.xml"))
        Assert.EndsWith("  No vehicle ABC1" & vbLf, Run("DownloadValdeTiaClaim", "u", "p", "ACME", "44", "CLM1", "ABC1"))

        ' An unknown claim is printed back with its display name.
        Assert.EndsWith("  No claim XYZ" & vbLf, Run("DownloadValdeTiaClaim", "u", "p", "ACME", "43", "CLM9", "XYZ"))
    End Sub

    <Fact>
    Public Sub FilesGoBothWaysAndAMissingOneIsSaid()
        Assert.EndsWith("  Ph" & vbLf, Run("DownloadFiles", "u", "p", "ABC1", "1", "ACME", "42"))
        ' The downloaded file is saved under its number, in the images folder.
        Assert.Equal({255, 216, 255, 217}, IO.File.ReadAllBytes(_host.File("images", "1.jpg")))

        IO.File.WriteAllBytes(_host.File("images", "42_1.jpg"), {1, 2})
        ' The failed second upload reports the path it was given, while the first one still
        ' uploads.
        Assert.EndsWith("  Ph" & vbLf & "UploadFiles u p ABC1 1 images/none.jpg 42:" & vbLf & "  Cannot find file images/none.jpg" & vbLf,
                        Run("UploadFiles", "u", "p", "ABC1", "1", "images/42_1.jpg", "42", "+", "UploadFiles", "u", "p", "ABC1", "1", "images/none.jpg", "42"))
        ' Uploaded as file number 2 for ABC1.
        Assert.Equal({1, 2}, IO.File.ReadAllBytes(_portal.File("audatex", "files", "ABC1", "2.jpg")))
    End Sub

    <Fact>
    Public Sub ImHereAnswers()
        ' ImHere answers A with no other output.
        Assert.Equal("ImHere:" & vbLf & "  A" & vbLf, Run("ImHere"))
    End Sub
End Class
