Imports System.IO
Imports Backend.Tests
Imports Xunit

''' <summary>
''' AudanetConn's jobs as the host runs them, through Host.exe, against the Portals stand-in. The
''' lines it downloads go to text files of SQL for the host, not to auda.mdb.
''' </summary>
Public Class AudanetConnTests
    Inherits AudatexFixture

    Private Function Run(ParamArray calls As String()) As String
        Return _host.Run({"AudanetConn.AudanetConn"}.Concat(calls).ToArray())
    End Function

    <Fact>
    Public Sub DownloadTasksAnswersTheStatusOrTheListOfTasks()
        Assert.EndsWith("  RFQ Received" & vbLf & "DownloadTasks u p ACME 7  0:" & vbLf & "  DB/ValdeTia/task_7.txt" & vbLf & "ImHere:" & vbLf & "  A" & vbLf,
                        Run("DownloadTasks", "u", "p", "ACME", "7", "displayName=""ABC1""", "0", "+", "DownloadTasks", "u", "p", "ACME", "7", "", "0", "+", "ImHere"))
        Assert.StartsWith("T1/:\C1/:\CLM1/:\ABC1/:\", IO.File.ReadAllText(_host.File("DB", "ValdeTia", "task_7.txt")))
    End Sub

    <Fact>
    Public Sub DownloadQuoteWritesTheLinesAsInsertsForTheHost()
        Assert.EndsWith("  5__DB/ValdeTia/quote_42.txt" & vbLf, Run("DownloadQuote", "u", "p", "ABC1", "1", "ACME", "42", "7", "False", "False", "0"))
        Dim inserts = IO.File.ReadAllLines(_host.File("DB", "ValdeTia", "quote_42.txt"))
        Assert.Equal(5, inserts.Length)
        Assert.All(inserts, Sub(line) Assert.StartsWith("Insert Into QuoteDetails", line))
        Assert.Contains("'DISCOUNT'", inserts.Last())

        ' A claim's quote (ValdeTia) records its calculation and when, also where dates are written day first.
        _host.Query("auda", "INSERT INTO Tasks (taskId, claimNumber, displayName) VALUES ('T1', 'CLM1', 'ABC1')")
        _host.Locale = "en_AU.UTF-8"
        Assert.EndsWith("  5__DB/ValdeTia/quote_42.txt" & vbLf, Run("DownloadQuote", "u", "p", "CLM1", "ABC1", "ACME", "42", "7", "False", "True", "0"))
        Assert.Equal("CALC7 " & Date.Today.ToString("yyyy-MM-dd"), CStr(_host.Query("auda", "SELECT calculationId || ' ' || date(Updated) FROM Tasks").Rows(0)(0)))
    End Sub

    <Fact>
    Public Sub UploadQuoteSendsThePartsAndWritesWhatComesBack()
        _host.Query("EQ", "INSERT INTO ItemTypes VALUES ('AP', 'Alternative part', 'PRT', 0, 0, 1);" &
                    "INSERT INTO QuoteDetails (CompCode, QuoteNo, AudaLine, AudaType, ItemType, Description, HoursQuoted, DollarsQuoted, Rate, PartLine, PartNumber, Deleted) VALUES ('ACME', 42, 6, 'N', 'AP', 'Mirror', 1, 90, 0, 1, 'MR-1', 0);")
        Assert.EndsWith("  DB/ValdeTia/Parts_42.txt" & vbLf, Run("UploadQuote", "u", "p", "ABC1", "1", "ACME", "42", "7", "False", "False"))
        Assert.Contains("<partNumber>HL-2</partNumber>", Received("ABC1", "submitParts"))
        Assert.Matches("<partType>ALTN</partType>.*<partNumber>MR-1</partNumber>", Received("ABC1", "submitParts"))
        Assert.Equal(3, IO.File.ReadAllLines(_host.File("DB", "ValdeTia", "Parts_42.txt")).Length)

        ' With AudaNet parts alone, only those come back, and they are written too.
        _host.Query("EQ", "DELETE FROM QuoteDetails WHERE AudaType = 'N'")
        Assert.EndsWith("  DB/ValdeTia/Parts_42.txt" & vbLf, Run("UploadQuote", "u", "p", "ABC1", "1", "ACME", "42", "7", "False", "False"))
        Assert.Single(IO.File.ReadAllLines(_host.File("DB", "ValdeTia", "Parts_42.txt")))
    End Sub

    <Fact>
    Public Sub DownloadValdeTiaClaimStoresTheHeaderAndAddress()
        Assert.EndsWith("  Done" & vbLf, Run("DownloadValdeTiaClaim", "u", "p", "ACME", "42", "CLM1", "ABC1"))
        Assert.Equal("Jane Citizen", CStr(_host.Query("auda", "SELECT CustName FROM QuoteHeader WHERE ClaimId = 'CLM1'").Rows(0)(0)))
        Assert.Equal("0400000000", CStr(_host.Query("auda", "SELECT MobPhoneNo FROM Address WHERE QuoteNo = 42").Rows(0)(0)))

        ' The same claim downloaded into another quote takes its header and address there.
        Assert.EndsWith("  Done" & vbLf, Run("DownloadValdeTiaClaim", "u", "p", "ACME", "43", "CLM1", "ABC1"))
        Assert.Equal("43/43", CStr(_host.Query("auda", "SELECT (SELECT group_concat(QuoteNo) FROM QuoteHeader) || '/' || (SELECT group_concat(QuoteNo) FROM Address)").Rows(0)(0)))

        ' A vehicle the service refuses leaves the claim unsaved and is said.
        IO.File.Delete(_portal.File("audatex", "vehicles", "ABC1.xml"))
        Assert.EndsWith("  No vehicle ABC1" & vbLf, Run("DownloadValdeTiaClaim", "u", "p", "ACME", "44", "CLM1", "ABC1"))
        Assert.Empty(_host.Query("auda", "SELECT * FROM QuoteHeader WHERE QuoteNo = 44").Rows)
    End Sub
End Class
