Imports System.IO
Imports Backend.Tests
Imports Xunit

''' <summary>
''' The rules of 010's OrmMail that differ from 005's, run through the SYNOTIA2 plug-in in Host.exe
''' against the Portals stand-in.
''' </summary>
Public Class MailWeb2Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so each test gets its own portal and
    ''' host folder here. Dispose then releases both, the host folder first.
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

    <Fact>
    Public Sub ARefusedDocumentIsNotedByItsQuoteNumberAndImagesComeFromTheQuotesFolder()
        ' The quote is cut off after its opening tag, so it cannot be read as XML. It is expected
        ' to be refused and noted in S_E_12.txt, where 12 comes from its file name.
        File.WriteAllText(_host.File("EQComms", "SYNOTIA", "Outbox", "Q_12_1.xml"), "<QML_Quote>")
        ' This image's XML names no quote number. Its picture, with the 12_02 name, sits in the
        ' plain images folder.
        File.WriteAllText(_host.File("EQComms", "SYNOTIA", "Outbox", "Img_12_2.xml"), "<QML_ImageInfo/>")
        File.WriteAllBytes(_host.File("images", "12_02.jpg"), {5})
        ' This image names quote 13, so its picture is taken from Qdocs/13/images.
        File.WriteAllText(_host.File("EQComms", "SYNOTIA", "Outbox", "Img_13_4.xml"), "<QML_ImageInfo><QuoteNo>13</QuoteNo></QML_ImageInfo>")
        File.WriteAllBytes(_host.File("Qdocs", "13", "images", "13_04.jpg"), {6})
        ' A quote and an image that name no quote number get no acknowledgement.
        File.WriteAllText(_host.File("EQComms", "SYNOTIA", "Outbox", "Q_9.xml"), "<QML_Quote/>")
        File.WriteAllText(_host.File("EQComms", "SYNOTIA", "Outbox", "Img_13_5.xml"), "<QML_ImageInfo/>")
        File.WriteAllBytes(_host.File("Qdocs", "13", "images", "13_05.jpg"), {7})

        ' One host run makes two calls, separated by +: SetCredentials with u and p, then
        ' SendMail.
        _host.Run("MailWebBM2.SYNOTIAService2", "SetCredentials", "u", "p", "+", "SendMail")

        Dim outbox = _host.File("EQComms", "SYNOTIA", "Outbox", "")
        ' Only Img_13_4 leaves the outbox. The refused quote, the image without a number, and the
        ' two files that name no quote number all stay.
        Assert.Equal({"Img_12_2.xml", "Img_13_5.xml", "Q_12_1.xml", "Q_9.xml"}, Directory.GetFiles(outbox, "*.xml").Select(AddressOf Path.GetFileName).OrderBy(Function(n) n))
        Assert.Matches("Q_12_1.xml Invalid XML: ", File.ReadAllText(Path.Combine(outbox, "S_E_12.txt")))
        ' Each S_ text file other than the refusal holds the path of one file left unacknowledged,
        ' so only its file name is compared.
        Assert.Equal({"Img_13_5.xml", "Q_9.xml"}, Directory.GetFiles(outbox, "S_*.txt").Where(Function(f) Not f.EndsWith("S_E_12.txt")).Select(Function(f) Path.GetFileName(File.ReadAllText(f))).OrderBy(Function(n) n))
        ' Only the pictures under Qdocs/13/images (bytes 6 and 7) reach the portal's received
        ' folder. The 5 in images/12_02.jpg never does.
        Assert.Equal(New Byte() {6, 7}, Directory.GetFiles(_portal.File("orm", "received", ""), "*.jpg").Select(Function(f) File.ReadAllBytes(f).Single()).OrderBy(Function(b) b))
    End Sub

    <Fact>
    Public Sub AMessageThatCannotBeReadEndsTheFetch()
        File.WriteAllText(_portal.File("orm", "xml", "a.xml"), "<QML_Quote>")
        ' A portal message cut off after its opening tag makes GetMails return -1, which is the
        ' last line the host prints.
        Assert.EndsWith("GetMails:" & vbLf & "  -1" & vbLf, _host.Run("MailWebBM2.SYNOTIAService2", "SetCredentials", "u", "p", "+", "GetMails"))
    End Sub
End Class
