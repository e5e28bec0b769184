Imports System.IO
Imports Backend.Tests
Imports Xunit

''' <summary>
''' The rules of 012's PNetMail on the Quote4_1 proxy and 011's messages that differ from 005's, run
''' through the EVBERA2 plug-in of 004 in Host.exe against the Portals stand-in.
''' </summary>
Public Class MailWebAN2Tests
    Implements IDisposable

    ''' <summary>
    ''' There is a fresh portal and host folder for each test. Dispose releases the host folder
    ''' before the portal.
    ''' </summary>
    Private ReadOnly _portal As New Portal()
    Private ReadOnly _host As HostFolder

    Public Sub New()
        _host = New HostFolder(_portal)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        _host.Dispose()
        _portal.Dispose()
    End Sub

    ''' <summary>
    ''' Calls SetCredentials and then GetMails on the EVBERA2 plug-in in one host run. It returns
    ''' everything the host printed, and the GetMails count is on the last lines.
    ''' </summary>
    Private Function GetMails() As String
        Return _host.Run("MailWebBMAN2.EVBERAService2", "SetCredentials", "user", "pw", "+", "GetMails")
    End Function

    <Fact>
    Public Sub EachMailTypeIsReadThroughItsOwnOperationAndNamedByArrivalIdAndNumber()
        ' Maps each of the twelve mail types to the element its number is read from. Each mail
        ' file is M<type>_<type>.xml; it holds the lower-cased type as that number, with version
        ' 1.
        Dim numbers = New Dictionary(Of String, String) From {
            {"QREQ", "quoteRequestNumber"}, {"QMQR", "quoteRequestNumber"}, {"ADQT", "quoteRequestNumber"}, {"AUQT", "quoteRequestNumber"},
            {"EWAP", "quoteRequestNumber"}, {"ARES", "pnetOriginalQuoteNumber"}, {"RRQT", "quoteRequestNumber"}, {"QRCN", "quoteRequestNumber"},
            {"QTDL", "pnetQuoteNumber"}, {"BACA", "pnetQuoteRequestNumber"}, {"MANQ", "quoteRequestNumber"}, {"BCQR", "pnetQuoteRequestNumber"}}
        For Each pair In numbers
            File.WriteAllText(_portal.File("pnet", "mail", "M" & pair.Key & "_" & pair.Key & ".xml"),
                              "<" & pair.Value & ">" & pair.Key.ToLower() & "</" & pair.Value & "><quoteRequestVersionNumber>1</quoteRequestVersionNumber>")
        Next

        ' All twelve mails are fetched, so GetMails prints 12.
        Assert.EndsWith("GetMails:" & vbLf & "  12" & vbLf, GetMails())

        Dim saved = Directory.GetFiles(_host.File("EQComms", "EVBERA", "Inbox", "")).Select(AddressOf Path.GetFileName).ToArray()
        For Each type In numbers.Keys
            ' A saved name is five digits, a dot, twelve digits, then M<type>_<number>_<type>.xml.
            ' For example, QREQ must appear exactly once, ending _MQREQ_qreq_QREQ.xml.
            Assert.Single(saved, Function(n) System.Text.RegularExpressions.Regex.IsMatch(n, "^[0-9]{5}\.[0-9]{12}_M" & type & "_" & type.ToLower() & "_" & type & "\.xml$"))
        Next
        Assert.Equal(12, saved.Length)
        ' Every fetched mail is removed from the portal's mail folder.
        Assert.Empty(Directory.GetFiles(_portal.File("pnet", "mail", "")))
        ' The backout request, from 005's third reference piece, carries its credential in 011's namespace.
        Dim credentialNamespace = Function(request As String) XDocument.Load(_portal.File("pnet", "received", request & ".xml")).Root.Elements().First(Function(e) e.Name.LocalName = "credential").Name.NamespaceName
        Assert.Equal(credentialNamespace("MQREQ_getQuoteRequest"), credentialNamespace("MBCQR_getBackoutCancelledQR"))
    End Sub

    <Fact>
    Public Sub APhotoTheServiceLacksKeepsTheMailAndLeavesAFaultFile()
        ' Version 2 and image id 9 make the expected photo name 55_2_9.jpg, which the portal does
        ' not hold.
        File.WriteAllText(_portal.File("pnet", "mail", "M1_QREQ.xml"), "<quoteRequestNumber>55</quoteRequestNumber><quoteRequestVersionNumber>2</quoteRequestVersionNumber><quoteRequestImageIds><quoteRequestImageId>9</quoteRequestImageId></quoteRequestImageIds>")

        GetMails()

        ' The mail is still saved to the inbox although its photo could not be fetched.
        Assert.Single(Directory.GetFiles(_host.File("EQComms", "EVBERA", "Inbox", "")))
        ' The failed getPhoto call leaves exactly one fault file in the EVBERA folder.
        Dim fault = File.ReadAllText(Directory.GetFiles(_host.File("EQComms", "EVBERA", ""), "fault_*_getPhoto.xml").Single())
        Assert.Contains("No photo 55_2_9.jpg", fault)
        ' Unlike the mails of the first test, this one stays on the portal.
        Assert.True(File.Exists(_portal.File("pnet", "mail", "M1_QREQ.xml")))
    End Sub

    <Fact>
    Public Sub OrmMailWithoutAcknowledgementStaysAndAMessageThatCannotBeReadEndsTheFetch()
        ' A quote and an image that name no quote number get no acknowledgement.
        File.WriteAllText(_host.File("EQComms", "SYNOTIA", "Outbox", "Q_9.xml"), "<QML_Quote/>")
        File.WriteAllText(_host.File("EQComms", "SYNOTIA", "Outbox", "Img_13_5.xml"), "<QML_ImageInfo/>")
        File.WriteAllBytes(_host.File("Qdocs", "13", "images", "13_05.jpg"), {7})
        ' A portal message cut off after its opening tag, which ends the fetch.
        File.WriteAllText(_portal.File("orm", "xml", "a.xml"), "<QML_Quote>")

        ' GetMails returns -1. SendMail, called next in the same run, prints Nothing.
        Assert.EndsWith("GetMails:" & vbLf & "  -1" & vbLf & "SendMail:" & vbLf & "  (Nothing)" & vbLf,
                        _host.Run("MailWebBMAN2.SYNOTIAService2", "SetCredentials", "u", "p", "+", "GetMails", "+", "SendMail"))

        Dim outbox = _host.File("EQComms", "SYNOTIA", "Outbox", "")
        ' Both outbox files get an S_ text file holding their path.
        Assert.Equal({"Img_13_5.xml", "Q_9.xml"}, Directory.GetFiles(outbox, "S_*.txt").Select(Function(f) Path.GetFileName(File.ReadAllText(f))).OrderBy(Function(n) n))
        ' Both outbox files stay.
        Assert.Equal(2, Directory.GetFiles(outbox, "*.xml").Length)
    End Sub
End Class
