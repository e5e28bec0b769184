Imports System.IO
Imports Backend.Tests
Imports Xunit

''' <summary>
''' The rules of PNetMail and OrmMail, run as the host runs them: through the EVBERA and SYNOTIA
''' plug-ins in Host.exe, against the Portals stand-in.
''' </summary>
Public Class MailWebTests
    Implements IDisposable

    ''' <summary>
    ''' Embedded in each outbox document so every message the tests send carries a userId and
    ''' password.
    ''' </summary>
    Private Const Login As String = "<credential><userId>user</userId><password>pw</password></credential>"
    ''' <summary>
    ''' Created before _host because the host folder is built on this portal.
    ''' </summary>
    Private ReadOnly _portal As New Portal()
    Private ReadOnly _host As HostFolder

    Public Sub New()
        _host = New HostFolder(_portal)
    End Sub

    ''' <summary>
    ''' xUnit makes a new instance for each test and disposes it afterwards, so each test starts
    ''' with fresh folders; the host is released before the portal it depends on.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _host.Dispose()
        _portal.Dispose()
    End Sub

    ''' <summary>
    ''' Sorted so that Assert.Equal compares name lists no matter what order the directory returns
    ''' them in.
    ''' </summary>
    Private Shared Function Names(folderName As String, pattern As String) As String()
        Return Directory.GetFiles(folderName, pattern).Select(AddressOf Path.GetFileName).OrderBy(Function(n) n).ToArray()
    End Function

    ''' <summary>
    ''' Each run starts with SetCredentials and a "+" separator, so Evbera("GetMails") runs the
    ''' plug-in with {"MailWebBM.EVBERAService", "SetCredentials", "user", "pw", "+", "GetMails"}.
    ''' </summary>
    Private Function Evbera(ParamArray calls As String()) As String
        Return _host.Run({"MailWebBM.EVBERAService", "SetCredentials", "user", "pw", "+"}.Concat(calls).ToArray())
    End Function

    ''' <summary>
    ''' Same as Evbera, but it loads the SYNOTIA plug-in with the credentials u and p.
    ''' </summary>
    Private Function Synotia(ParamArray calls As String()) As String
        Return _host.Run({"MailWebBM.SYNOTIAService", "SetCredentials", "u", "p", "+"}.Concat(calls).ToArray())
    End Function

    <Fact>
    Public Sub EachMailTypeIsReadThroughItsOwnOperationAndNamedByItsNumber()
        ' Maps each mail type to the element its number is read from. For example, QMQR writes
        ' MQMQR_QMQR.xml holding qmqr as its quoteRequestNumber and is expected back as
        ' MQMQR_quoteqmqr_QMQR.xml.
        Dim numbers = New Dictionary(Of String, String) From {
            {"QREQ", "quoteRequestNumber"}, {"QMQR", "quoteRequestNumber"}, {"ADQT", "quoteRequestNumber"}, {"AUQT", "quoteRequestNumber"},
            {"EWAP", "quoteRequestNumber"}, {"ARES", "pnetOriginalQuoteNumber"}, {"RRQT", "quoteRequestNumber"}, {"QRCN", "quoteRequestNumber"},
            {"QTDL", "pnetQuoteNumber"}, {"BACA", "pnetQuoteRequestNumber"}, {"MANQ", "quoteRequestNumber"}, {"BCQR", "pnetQuoteRequestNumber"}}
        For Each pair In numbers
            File.WriteAllText(_portal.File("pnet", "mail", "M" & pair.Key & "_" & pair.Key & ".xml"),
                              "<" & pair.Value & ">" & pair.Key.ToLower() & "</" & pair.Value & "><quoteRequestVersionNumber>1</quoteRequestVersionNumber>")
        Next

        ' GetMails prints the count of mails it saved, here one for each of the twelve types.
        Assert.EndsWith("GetMails:" & vbLf & "  12" & vbLf, Evbera("GetMails"))

        Dim inbox = _host.File("EQComms", "EVBERA", "Inbox", "")
        Assert.Equal(numbers.Keys.Select(Function(t) "M" & t & "_quote" & t.ToLower() & "_" & t & ".xml").OrderBy(Function(n) n), Names(inbox, "*.xml"))
        ' The prefix group lets the root element carry any namespace prefix, or none.
        Assert.Matches("^<(\w+:)?getQuoteResponse ", File.ReadAllText(Path.Combine(inbox, "MQMQR_quoteqmqr_QMQR.xml")))
        Assert.Matches("^<(\w+:)?getBackoutCancelledQRResponse ", File.ReadAllText(Path.Combine(inbox, "MBCQR_quotebcqr_BCQR.xml")))
        ' An empty portal mail folder shows that each mail was removed once it had been saved.
        Assert.Empty(Directory.GetFiles(_portal.File("pnet", "mail", "")))
    End Sub

    <Fact>
    Public Sub APhotoTheServiceLacksKeepsTheMailAndLeavesAFaultFile()
        ' A request for version 2 of quote 55 that names image 9, for which no photo exists.
        File.WriteAllText(_portal.File("pnet", "mail", "M1_QREQ.xml"), "<quoteRequestNumber>55</quoteRequestNumber><quoteRequestVersionNumber>2</quoteRequestVersionNumber><quoteRequestImageIds><quoteRequestImageId>9</quoteRequestImageId></quoteRequestImageIds>")

        Evbera("GetMails")

        ' The mail is still saved to the inbox even though its photo failed.
        Assert.Equal({"M1_quote55_QREQ.xml"}, Names(_host.File("EQComms", "EVBERA", "Inbox", ""), "*"))
        ' Single requires exactly one fault file for the failed getPhoto call.
        Dim fault = File.ReadAllText(Directory.GetFiles(_host.File("EQComms", "EVBERA", ""), "fault_*_getPhoto.xml").Single())
        Assert.Contains("<quoteRequestNumber>55</quoteRequestNumber><quoteRequestVersion>2</quoteRequestVersion><quoteRequestImageId>9</quoteRequestImageId>", fault)
        Assert.Contains("No photo 55_2_9.jpg", fault)
        ' The mail stays on the portal, so a later fetch can try the photo again.
        Assert.True(File.Exists(_portal.File("pnet", "mail", "M1_QREQ.xml")))
    End Sub

    <Fact>
    Public Sub OutboxFilesGoAsInvoiceStatusOrQuoteByNameAndOnlyDraftQuotesSendPhotos()
        File.WriteAllText(_host.File("EQComms", "EVBERA", "Outbox", "Inv_1.xml"), "<SubmitTaxInvoice>" & Login & "<taxInvoiceNumber>T1</taxInvoiceNumber></SubmitTaxInvoice>")
        For Each code In {"TRAC", "NECD", "PICK"}
            File.WriteAllText(_host.File("EQComms", "EVBERA", "Outbox", code & "_1.xml"), "<updateRepairStatus>" & Login & "<status>" & code & "</status></updateRepairStatus>")
        Next
        File.WriteAllText(_host.File("EQComms", "EVBERA", "Outbox", "Q1_1.xml"), "<submitQuote>" & Login & "<imageCount>0</imageCount></submitQuote>")
        File.WriteAllText(_host.File("EQComms", "EVBERA", "Outbox", "Q1.txt"), "Q1_5.jpg")
        File.WriteAllBytes(_host.File("images", "Q1_5.jpg"), {1, 2, 3})

        Evbera("SendMail")

        ' The invoice file, the three status files and the quote file each land in their own
        ' portal folder, chosen by the outbox file name.
        Assert.Equal({"1.xml"}, Names(_portal.File("pnet", "invoices", ""), "*"))
        Assert.Equal({"1.xml", "2.xml", "3.xml"}, Names(_portal.File("pnet", "statuses", ""), "*"))
        Assert.Equal({"1.xml"}, Names(_portal.File("pnet", "quotes", ""), "*"))
        ' The quote's Sent_ file takes its name from the outbox file Q1_1.xml.
        Assert.Equal("1_1", File.ReadAllText(_host.File("EQComms", "EVBERA", "Sent_Q1_1.xml")))
    End Sub

    <Fact>
    Public Sub OrmMessagesAreNamedByQuoteVehicleOrErrorAndImagesByQuoteAndNumber()
        File.WriteAllText(_portal.File("orm", "xml", "a.xml"), "<QML_Error><QuoteNo>12</QuoteNo><MessageNo>3</MessageNo><RelatesToMessageNo>2</RelatesToMessageNo></QML_Error>")
        File.WriteAllText(_portal.File("orm", "xml", "b.xml"), "<QML_Vehicle><VehicleID>A:B</VehicleID></QML_Vehicle>")
        File.WriteAllText(_portal.File("orm", "images", "c.xml"), "<QML_Image><QuoteNo>12</QuoteNo><ImageNo>4</ImageNo></QML_Image>")
        File.WriteAllBytes(_portal.File("orm", "images", "c.jpg"), {9, 8, 7})

        Assert.EndsWith("GetMails:" & vbLf & "  2" & vbLf, Synotia("GetMails"))

        Dim saved = Names(_host.File("EQComms", "SYNOTIA", "Inbox", ""), "*.xml")
        ' Built from QuoteNo 12 and MessageNo 3, then digits and dots, then RelatesToMessageNo 2.
        Assert.Matches("^Err_12_3[0-9.]+_2\.xml$", saved(0))
        ' The colon in VehicleID A:B becomes 1 in the file name.
        Assert.Matches("^QML_Vehicle_A1B_[0-9.]+\.xml$", saved(1))
        ' The picture is named from QuoteNo and ImageNo, giving 12_4.jpg.
        Assert.Equal({9, 8, 7}, File.ReadAllBytes(_host.File("EQComms", "SYNOTIA", "Inbox", "images", "12_4.jpg")))
        Assert.Empty(Directory.GetFiles(_portal.File("orm", "xml", "")))

        ' A message that cannot be read ends the fetch.
        File.WriteAllText(_portal.File("orm", "xml", "d.xml"), "<QML_Quote>")
        ' The unclosed root element cannot be read, so the count comes back as -1.
        Assert.EndsWith("GetMails:" & vbLf & "  -1" & vbLf, Synotia("GetMails"))
    End Sub

    <Fact>
    Public Sub OrmSendMailNotesRefusedDocumentsAndKeepsImagesWithoutTheirPicture()
        File.WriteAllText(_host.File("EQComms", "SYNOTIA", "Outbox", "Q_bad.xml"), "<QML_Quote>")
        File.WriteAllText(_host.File("EQComms", "SYNOTIA", "Outbox", "Img_12_1.xml"), "<QML_ImageInfo/>")
        File.WriteAllText(_host.File("EQComms", "SYNOTIA", "Outbox", "Img_12_2.xml"), "<QML_ImageInfo><QuoteNo>12</QuoteNo></QML_ImageInfo>")
        File.WriteAllBytes(_host.File("images", "12_02.jpg"), {5})
        File.WriteAllText(_host.File("EQComms", "SYNOTIA", "Outbox", "Q_9.xml"), "<QML_Quote/>")

        Synotia("SendMail")

        Dim outbox = _host.File("EQComms", "SYNOTIA", "Outbox", "")
        ' The refused quote, the image info without a QuoteNo and the unacknowledged quote stay;
        ' Img_12_2.xml is gone.
        Assert.Equal({"Img_12_1.xml", "Q_9.xml", "Q_bad.xml"}, Names(outbox, "*.xml"))
        Assert.Contains("Invalid XML", File.ReadAllText(Path.Combine(outbox, "S_E.txt")))
        ' The quote that no acknowledgement followed stays, noted in an S_ file.
        Assert.EndsWith("Q_9.xml", File.ReadAllText(Assert.Single(Directory.GetFiles(outbox, "S_*.txt"), Function(f) Not f.EndsWith("S_E.txt"))))
        ' The picture for image 2 of quote 12 is found under the zero-padded name 12_02.jpg and
        ' arrives with the same bytes.
        Assert.Equal({5}, File.ReadAllBytes(Directory.GetFiles(_portal.File("orm", "received", ""), "*.jpg").Single()))
    End Sub
End Class
