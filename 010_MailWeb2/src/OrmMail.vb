' Exchanges XML messages and JPEG images with a web service through an OrmService proxy, and
' mirrors them in local folders. SendMail uploads Q*.xml files from an outbox. It moves
' acknowledged files to a sibling "sent" folder and writes S_ marker files for the rest, then
' uploads the images that Img_*.xml files describe. GetMails first drains the acknowledgement
' queue; only if that returned something does it download queued messages into the inbox and
' images into its "images" subfolder, confirming each item back to the service. Each run writes a
' timestamped log beside the working folder, and in the download loops a transactionStatus of 0
' processes an item while -1 ends the loop.
Imports System.IO
Imports System.IO.Compression
Imports System.Net
Imports MailWeb2.ORM
Imports System.Xml.Serialization
Imports System.Xml
Imports System.Xml.XPath
Imports System.Web.Services
Imports System.Web.Services.Protocols

Public Class OrmMail
    ''' <summary>
    ''' Returns a fixed version-change XML document built by string concatenation; nothing in it
    ''' varies between calls, including the timestamp.
    ''' </summary>
    Private Function xmlfile() As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" & _
                "<QML_QDEVersionChange xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""  " & _
                "xsi:noNamespaceSchemaLocation=""QML_QDEVersionChange.xsd"">" & _
                "<Version>" & _
                "<QMLVersion>3.00</QMLVersion>" & _
                "<QDEVersion>2.6</QDEVersion>" & _
                "<NextQDEVersion>3.00</NextQDEVersion>" & _
                "</Version>" & _
                "<Source>" & _
                "<OrgType>Repairer</OrgType>" & _
                "<AppVersion>3.1.VB</AppVersion>" & _
                "<AppName>DRAREBEX-Access</AppName>" & _
                "<TimeStamp>2006-02-22T09:23:08</TimeStamp>" & _
                "</Source>" & _
                "<Destination>" & _
                "<OrgType>Insurer</OrgType>" & _
                "</Destination>" & _
                "<Repairer>" & _
                    "<RepairerID>P0509</RepairerID>" & _
                    "<RepairerName>DRAREBEXRepairer</RepairerName>" & _
                    "<RepairerDetails FieldName=""ABN"">123456789</RepairerDetails>" & _
                "</Repairer>" & _
                "</QML_QDEVersionChange>"
    End Function
    ''' <summary>
    ''' Places the log in the parent of the given folder, not inside it, so for "C:\mail\outbox" the
    ''' file is "C:\mail\send" plus a yyyyMMdd_HHmmss stamp plus ".log". Two runs in the same second
    ''' produce the same name.
    ''' </summary>
    Private Shared Function getLogFileName(folderName As String, Optional isInbox As Boolean = True) As String
        Dim parent As String = Directory.GetParent(folderName).FullName
        Return Path.Combine(parent, IIf(isInbox, "get", "send").ToString() + DateTime.Now.ToString("yyyyMMdd_HHmmss") + ".log")
    End Function
    ''' <summary>
    ''' Takes whatever acknowledgement is next in the queue, not one matched to the message just
    ''' sent. Returns the identifier from the ack reply, or an empty string when none came or the
    ''' status is not 0.
    ''' </summary>
    Private Shared Function isAcknowledged(service As OrmService) As String
        Dim result As String = ""
        Dim report As TransactionReport = service.getAcknowledgement
        If report IsNot Nothing AndAlso report.transactionStatus = 0 Then
            Dim ack As TransactionReport = service.ackAcknowledgement(report.uniqueIdentifier)
            result = ack.uniqueIdentifier

        End If
        Return result
    End Function
    ''' <summary>
    ''' Each public entry point builds one proxy here and disposes it through Using, so credentials
    ''' are set per call and never shared between runs.
    ''' </summary>
    Private Shared Function getOrmService(credentials As NetworkCredential) As ORM.OrmService
        Dim service As New OrmService
        service.Credentials = credentials
        Return service
    End Function
    ''' <summary>
    ''' Works on the full path and returns the text between the last two underscores. For example,
    ''' "C:\out\Q_1234_5.xml" has its last "_" before "5.xml" and the one before that ahead of
    ''' "1234", so the result is "1234". The result is empty when there is only one underscore.
    ''' </summary>
    Private Shared Function getQuoteNo(fileName As String) As String
        Dim result As String = String.Empty
        Dim index As Integer = fileName.LastIndexOf("_")
        If index > -1 Then
            Dim index1 As Integer = fileName.LastIndexOf("_", index - 1)
            If index1 > -1 Then result = fileName.Substring(index1 + 1, index - index1 - 1)
        End If
        Return result
    End Function
    ''' <summary>
    ''' Replaces every character the file system forbids in names with "_", so "A:B/C" becomes
    ''' "A_B_C". The result is used only as a file name, never as a path.
    ''' </summary>
    Private Shared Function toFileName(name As String) As String
        For Each c As Char In Path.GetInvalidFileNameChars()
            name = name.Replace(c, "_"c)
        Next
        Return name
    End Function
    ''' <summary>
    ''' Takes the part after the last underscore of the bare file name and pads it to two digits, so
    ''' "Img_1234_3.xml" gives "03.jpg". With no underscore only ".jpg" is returned.
    ''' </summary>
    Private Shared Function getImgName(fileName As String) As String
        Dim result As String = String.Empty
        fileName = Path.GetFileNameWithoutExtension(fileName)
        Dim index As Integer = fileName.LastIndexOf("_")
        If index > -1 Then
            result = fileName.Substring(index + 1).PadLeft(2, "0")
        End If
        Return result & ".jpg"
    End Function
    Private Shared Sub sendAllAcknowledgments(service As ORM.OrmService, writer As StreamWriter)

    End Sub
    ''' <summary>
    ''' Returns 1 as soon as any acknowledgement report arrives and 0 when the first call returns
    ''' Nothing; GetMails downloads messages only after a 1.
    ''' </summary>
    Private Shared Function getAllAcknowledgments(service As ORM.OrmService, writer As StreamWriter, inboxPath As String) As Integer
        Dim report1 As TransactionReport, report As TransactionReport

        Dim result As Integer = 0
        While (1 = 1)
            Try
                report1 = service.getAcknowledgement
                If IsNothing(report1) Then
                    Exit While
                End If
                ' Set before the status check, so even a report with an error status counts as
                ' having received something.
                result = 1
                If report1.transactionStatus = 0 Then
                    writer.WriteLine(Now & " AllAcknowledgments - " & report1.uniqueIdentifier)
                    report = service.ackAcknowledgement(report1.uniqueIdentifier)
                    ' A failed confirmation leaves a G_<identifier>.txt file in the inbox holding
                    ' the status number. 5001 is only given its own log text here.
                    If report.transactionStatus > 0 Then

                        If report.transactionStatus = 5001 Then
                            writer.WriteLine(Now & " Acknowledgment - Can not get acknowledgement")
                        Else
                            writer.WriteLine(Now & " Acknowledgment - " & report.transactionStatus)
                        End If
                        File.WriteAllText(Path.Combine(inboxPath, toFileName("G_" + report1.uniqueIdentifier + ".txt")), report.transactionStatus.ToString())
                    End If
                ElseIf report1.transactionStatus = -1 Then
                    Exit While
                Else
                    ' Thrown inside the Try, so the generic Catch below logs it and ends the loop
                    ' rather than passing it to the caller.
                    Throw New Exception("Unable to get Acknowledgments: " & report1.errorMessage)
                End If
            Catch excW As WebException
                ' A WebException is the only error that leaves this method. It is rethrown from
                ' the Catch block, so the sibling Catch does not see it, and GetMails shows its
                ' message.
                Throw New Exception("Unable to connect to Web Service:" & Environment.NewLine & excW.Message)
            Catch exc As Exception
                writer.WriteLine(Now & " Acknowledge error exit - " & exc.Message)
                Exit While
            End Try
        End While
        Return result
    End Function
    ''' <summary>
    ''' Counts messages saved to the inbox. Any exception, including one from a status other than 0
    ''' or -1, sets the result to -1, so a partial count is not returned.
    ''' </summary>
    Private Shared Function getAllMessages(service As ORM.OrmService, writer As StreamWriter, inboxPath As String) As Integer
        Dim report As TransactionReportXML, trep As TransactionReport
        Dim result As Integer = 0
        While (1 = 1)
            Try
                report = service.getXML()
                If report.transactionStatus = 0 Then

                    result += 1
                    Dim xml As New XmlDocument
                    xml.LoadXml(report.xml)
                    Dim doc As XmlNode = xml.DocumentElement
                    Dim xmlNode As XmlNode
                    ' local-name() ignores namespaces, and "//" finds the first matching element
                    ' anywhere in the document.
                    Dim xmlPath As String = "//*[local-name()='QuoteNo']"
                    xmlNode = doc.SelectSingleNode(xmlPath)
                    Dim fileName As String = ""
                    If xmlNode IsNot Nothing Then
                        fileName = xmlNode.InnerXml
                        xmlPath = "//*[local-name()='MessageNo']"
                        xmlNode = doc.SelectSingleNode(xmlPath)
                        If xmlNode IsNot Nothing Then
                            ' No separator sits between MessageNo and the OLE date, so QuoteNo
                            ' "1234", MessageNo "7" and date 45000.5 give "1234_745000.5".
                            ' InnerXml is used, so any child markup would become part of the name.
                            fileName &= "_" & xmlNode.InnerXml & Now.ToOADate()
                        End If
                    Else
                        ' Messages without a QuoteNo are named by root element, VehicleID and time
                        ' instead. If VehicleID is also missing, the name stays empty and only
                        ' ".xml" is saved, overwriting the previous such file.
                        xmlPath = "//*[local-name()='VehicleID']"
                        xmlNode = doc.SelectSingleNode(xmlPath)
                        If xmlNode IsNot Nothing Then
                            fileName = doc.Name & "_" & xmlNode.InnerXml & "_" & Now.ToOADate()
                        End If
                        If InStr(fileName, ":") > 0 Then fileName = fileName.Replace(":", "1")
                    End If
                    ' Error messages, matched case-insensitively on the root name, get the related
                    ' message number appended and an "Err_" prefix, for example
                    ' "Err_1234_745000.5_7".
                    If LCase(doc.Name) = "qml_error" Then
                        xmlPath = "//*[local-name()='RelatesToMessageNo']"
                        xmlNode = doc.SelectSingleNode(xmlPath)
                        xmlPath = "//*[local-name()='RelatesToMessageNo']"
                        xmlNode = doc.SelectSingleNode(xmlPath)
                        If xmlNode IsNot Nothing Then
                            fileName &= "_" & xmlNode.InnerXml
                        End If
                        fileName = "Err_" & fileName
                    End If
                    fileName = toFileName(fileName)
                    ' The file is saved before the service is told it was received, so a failed
                    ' confirmation still leaves a copy on disk.
                    xml.Save(Path.Combine(inboxPath, fileName & ".xml"))
                    writer.WriteLine(Now & " " & fileName & " " & report.uniqueIdentifier & " GetXml")
                    trep = service.ackXML(report.uniqueIdentifier())
                    If trep.transactionStatus > 0 Then
                        writer.WriteLine(Now & " " + report.uniqueIdentifier() & " GetXml: Can not send acknowledgement")
                        ' Creates an empty G_<identifier>.txt marker whose name records which
                        ' message could not be confirmed.
                        Dim sw As New StreamWriter(Path.Combine(inboxPath, toFileName("G_" + report.uniqueIdentifier + ".txt")))
                        sw.Close()
                    End If
                ElseIf report.transactionStatus = -1 Then
                    Exit While
                Else
                    Throw New Exception("Unable to get messages:  " & report.errorMessage)
                End If
            Catch exc As Exception
                result = -1
                Select Case exc.Message
                    Case Is = "Good"

                    Case Is = "Bad"
                        Exit While
                    Case Else
                        Exit While
                End Select
            End Try
        End While
        Return result
    End Function
    ''' <summary>
    ''' Saves each queued image as &lt;QuoteNo&gt;_&lt;ImageNo&gt;.jpg under the given folder and
    ''' logs its full descriptor XML. A missing QuoteNo or ImageNo simply drops that part of the
    ''' name.
    ''' </summary>
    Private Shared Function getAllImages(service As ORM.OrmService, writer As StreamWriter, imagesPath As String) As Integer
        While (1 = 1)

            Dim report As TransactionReportImage = service.getImage()

            If report.transactionStatus = 0 Then
                Dim xml As New XmlDocument
                xml.LoadXml(report.xml)
                writer.WriteLine(Now & " transactionReportImagexml :" & xml.OuterXml)
                Dim doc As XmlNode = xml.DocumentElement
                Dim fileName As String = ""
                Dim node As XmlNode = doc.SelectSingleNode("//*[local-name()='QuoteNo']")
                If node IsNot Nothing Then fileName = node.InnerText
                node = doc.SelectSingleNode("//*[local-name()='ImageNo']")
                If node IsNot Nothing Then fileName &= "_" & node.InnerText()
                File.WriteAllBytes(Path.Combine(imagesPath, toFileName(fileName & ".jpg")), report.image)
                Dim trep As TransactionReport = service.ackImage(report.uniqueIdentifier)
                If trep.transactionStatus > 0 Then
                    ' Status 5001 on confirmation is logged and the loop goes on to the next
                    ' image. Any other positive status ends the loop.
                    If trep.transactionStatus = 5001 Then
                        writer.WriteLine(Now & "  acknowledgement:  Can not get acknowledgement")
                    Else
                        writer.WriteLine(Now & " acknowledgement:  transactionStatus - " & trep.transactionStatus)
                        Exit While
                    End If

                End If
            Else
                ' Any getImage status other than 0 ends the loop; -1 does so without logging.
                If report.transactionStatus = -1 Then
                    Exit While
                Else
                    writer.WriteLine(Now & " transactionStatus - " & report.transactionStatus)
                    Exit While
                End If
            End If
        End While
    End Function

    Public Shared Sub SendMail(credentials As NetworkCredential, outboxPath As String, imagePath As String)
        ' The "sent" folder is a sibling of the outbox; nothing here creates it, so it must
        ' already exist for File.Move.
        Dim sentPath As String = Path.Combine(Directory.GetParent(outboxPath).FullName, "sent")
        Dim logFile As String = getLogFileName(outboxPath, False)
        Dim ack As String = ""
        Using service As ORM.OrmService = getOrmService(credentials)
            Using writer As New StreamWriter(logFile)
                ' Only files whose names start with Q are sent as messages. Their quote number is
                ' read from the path with getQuoteNo for logging and marker names.
                For Each listItem In Directory.GetFiles(outboxPath, "Q*.xml") 'read the files in the outbox
                    Dim report As TransactionReport = service.sendXML(File.ReadAllText(listItem))
                    Dim qno = getQuoteNo(listItem)
                    If report.transactionStatus = 0 Then
                        ' The acknowledgement is fetched right after each send, so the outcome of
                        ' one file depends on whatever acknowledgement the queue holds at that
                        ' moment.
                        ack = isAcknowledged(service)
                        ' The file moves to the sent folder only when the acknowledgement text is
                        ' not empty and shorter than 49 characters. Otherwise it stays in the
                        ' outbox for the next run, and an S_ file holding its path is written.
                        If ack <> "" AndAlso Len(ack) < 49 Then
                            ' File.Move will not overwrite, so an older copy with the same name in
                            ' "sent" is deleted first.
                            If File.Exists(Path.Combine(sentPath, Path.GetFileName(listItem))) Then
                                File.Delete(Path.Combine(sentPath, Path.GetFileName(listItem)))
                            End If
                            File.Move(listItem, Path.Combine(sentPath, Path.GetFileName(listItem)))
                        Else
                            If Not ack = "" Then
                                writer.Write(qno + " error ackAcknowlegment " + report.uniqueIdentifier)
                                File.WriteAllText(Path.Combine(outboxPath, "S_" & report.uniqueIdentifier & ".txt"), listItem)
                            Else
                                File.WriteAllText(Path.Combine(outboxPath, "S_" & report.uniqueIdentifier & ".txt"), listItem)
                                writer.Write(qno + " no Acknowlegment" + report.uniqueIdentifier)
                            End If
                        End If
                    Else
                        ' A positive send status writes S_E_<quote>.txt holding the file path and
                        ' error text, and the file stays in the outbox. A negative status leaves
                        ' no marker.
                        If report.transactionStatus > 0 Then
                            ack = isAcknowledged(service)
                            writer.Write(qno + " error sendxml" + report.errorMessage)
                            File.WriteAllText(Path.Combine(outboxPath, "S_E_" & qno & ".txt"), listItem & " " & report.errorMessage)
                        End If
                    End If
                Next
                For Each listItem In Directory.GetFiles(outboxPath, "Img_*.xml") 'read the files in the outbox
                    Dim qno As String = getQuoteNo(listItem)
                    ' The image is looked up as <imagePath>\<quote>\images\<quote>_<NN>.jpg. For
                    ' "Img_1234_3.xml" that is ...\1234\images\1234_03.jpg. If that file is
                    ' missing, the descriptor is skipped without a log entry.
                    Dim fname As String = Path.Combine(imagePath & "\" & qno & "\images", qno + "_" + getImgName(listItem))
                    If File.Exists(fname) Then
                        Dim image() As Byte = File.ReadAllBytes(fname)
                        Dim report As TransactionReport = service.sendImage(image, File.ReadAllText(listItem))
                        If report.transactionStatus = 0 Then
                            writer.WriteLine()
                            writer.Write(qno & "   sendImage - " & report.uniqueIdentifier)
                            ack = isAcknowledged(service)
                            ' The limit here is under 50 characters, against under 49 for
                            ' messages. On success only the descriptor is deleted; the JPEG stays
                            ' in place.
                            If ack <> "" AndAlso Len(ack) < 50 Then
                                File.Delete(listItem)
                                writer.Write(" " + qno + "  Image acknowledged " + ack)
                            Else
                                If Not ack = "" Then
                                    writer.Write(qno + " error Image ackAcknowlegment " + report.uniqueIdentifier)
                                    File.WriteAllText(Path.Combine(outboxPath, "S_" & report.uniqueIdentifier & ".txt"), listItem)
                                Else
                                    File.WriteAllText(Path.Combine(outboxPath, "S_" & report.uniqueIdentifier & ".txt"), listItem)

                                End If
                            End If
                        End If
                    End If
                Next
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Returns the number of messages saved, or -1 when the acknowledgement step returned nothing
    ''' or any error occurred. Errors are shown in a blocking message box instead of being thrown.
    ''' </summary>
    Public Shared Function GetMails(credentials As NetworkCredential, inboxPath As String) As Integer
        Dim result As Integer = -1
        Try
            Using service As ORM.OrmService = getOrmService(credentials)
                Using writer As New StreamWriter(getLogFileName(inboxPath, True))
                    sendAllAcknowledgments(service, writer)
                    Dim returncode As Integer = getAllAcknowledgments(service, writer, inboxPath)
                    If returncode = 1 Then
                        result = getAllMessages(service, writer, inboxPath)
                        ' Images are fetched into the inbox's "images" subfolder, and their count
                        ' is not part of the result.
                        getAllImages(service, writer, Path.Combine(inboxPath, "images"))
                    End If
                End Using
            End Using
        Catch exc As Exception
            MsgBox(exc.Message)
        Finally
        End Try
        Return result
    End Function
    ''' <summary>
    ''' Returns whatever text testConnection gives. On failure it returns the exception message
    ''' instead, prefixed with "Web " for network errors, so callers get a string in every case and
    ''' must tell success from failure by its content.
    ''' </summary>
    Public Shared Function GetConnection(username As String, passw As String) As String
        Dim credentials As New NetworkCredential
        Try
            credentials.UserName = username
            credentials.Password = passw
            Using service As ORM.OrmService = getOrmService(credentials)
                Return service.testConnection
            End Using
        Catch excW As WebException
            Return "Web " & excW.Message
        Catch exc As Exception
            Return exc.Message
        End Try
    End Function
End Class
