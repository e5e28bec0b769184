' Moves XML messages and JPEG images between local folders and a web service client, using the
' folders as outgoing and incoming queues. SendMail uploads quote and image files from an outbox
' and moves or marks them depending on the acknowledgement that follows. GetMails first drains
' acknowledgements, then downloads messages and images into an inbox. Each public entry point
' creates its own service client and writes a timestamped log in the parent of the folder it works
' on. Service reports share one status convention: 0 means a report was delivered, -1 ends a fetch
' loop, and positive values are errors.
Imports System.IO
Imports System.Drawing
Imports System.Xml
Imports System.Web.Services.Protocols
Imports MailWebAN2.ORM

''' <summary>
''' The class has no fields, so each call works only from its arguments, the service and the file
''' system.
''' </summary>
Public Class OrmMail
    ''' <summary>
    ''' Returns a fixed version-change document whose source, destination and repairer values are
    ''' hard-coded and depend on no argument or state.
    ''' </summary>
    Private Function xmlfile() As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?>" & _
    "<QML_QDEVersionChange xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""  xsi:noNamespaceSchemaLocation=""QML_QDEVersionChange.xsd"">" & _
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
    ''' The log goes beside the folder, not inside it: for a folder ending in inbox, the file is
    ''' parent\getyyyyMMdd_HHmmss.log, and "send" replaces "get" when isInbox is False.
    ''' </summary>
    Private Shared Function getLogFileName(folderName As String, Optional isInbox As Boolean = True) As String
        Dim parent As String = System.IO.Directory.GetParent(folderName).FullName
        Return Path.Combine(parent, IIf(isInbox, "get", "send").ToString + DateTime.Now.ToString("yyyyMMdd_HHmmss") + ".log")
    End Function
    ''' <summary>
    ''' Resolves fileName against the folder and throws IOException unless the result lies inside
    ''' it, so names built from downloaded XML cannot climb out with "..\" segments. An empty folder
    ''' name means the current directory.
    ''' </summary>
    Private Shared Function getPathInFolder(folderName As String, fileName As String) As String
        Dim basePath As String = Path.GetFullPath(If(String.IsNullOrEmpty(folderName), ".", folderName))
        Dim fullPath As String = Path.GetFullPath(Path.Combine(basePath, fileName))
        Dim prefix As String = basePath.TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) & Path.DirectorySeparatorChar
        If Not fullPath.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("File name is outside the folder: " & fileName)
        End If
        Return fullPath
    End Function
    ''' <summary>
    ''' Returns the identifier from ackAcknowledgement when the fetched report has status 0.
    ''' Otherwise, or when none came, it returns an empty string.
    ''' </summary>
    Private Shared Function isAcknowledged(service As ORM.OrmService) As String
        ' Takes whichever acknowledgement the service returns next without matching it to the
        ' transaction just sent; callers use only whether the result is empty and how long it is.
        Dim acknowledged As String = ""
        Dim transactionReport As TransactionReport = service.getAcknowledgement()
        If transactionReport IsNot Nothing AndAlso transactionReport.transactionStatus = 0 Then
            Dim tr2 As TransactionReport = service.ackAcknowledgement(transactionReport.uniqueIdentifier)
            acknowledged = tr2.uniqueIdentifier
        End If
        Return acknowledged
    End Function
    ''' <summary>
    ''' The caller owns the returned client and disposes it through Using.
    ''' </summary>
    Private Shared Function getOrmService(credentials As System.Net.NetworkCredential) As ORM.OrmService
        Dim service As ORM.OrmService = New ORM.OrmService()
        service.Credentials = credentials

        Return service
    End Function
    ''' <summary>
    ''' Returns the text between the last two underscores of the whole path, so folder names
    ''' containing underscores can change the result. For example, out\Q_1234_5.xml gives 1234, and
    ''' a name with fewer than two underscores gives an empty string.
    ''' </summary>
    Private Shared Function getQuoteNo(fileName As String) As String
        Dim qNo As String = String.Empty
        Dim index As Integer = fileName.LastIndexOf("_")
        If index > -1 Then
            Dim indexPrev As Integer = fileName.LastIndexOf("_", index - 1)
            If indexPrev > -1 Then
                qNo = fileName.Substring(indexPrev + 1, index - indexPrev - 1)
            End If
        End If
        Return qNo
    End Function
    ''' <summary>
    ''' Takes the text after the last underscore of the bare file name and left-pads it to two
    ''' digits, so Img_1234_3.xml gives 03.jpg. A name with no underscore gives just .jpg.
    ''' </summary>
    Private Shared Function getImgName(fileName As String) As String
        Dim imgNo As String = String.Empty
        fileName = Path.GetFileNameWithoutExtension(fileName)
        Dim index As Integer = fileName.LastIndexOf("_")

        If index > -1 Then
            imgNo = fileName.Substring(index + 1).PadLeft(2, "0"c)
        End If
        Return imgNo + ".jpg"
    End Function
    Private Shared Sub sendAllAcknowledgments(service As OrmService, writer As StreamWriter)

    End Sub
    ''' <summary>
    ''' Drains acknowledgements until the service returns none, status -1, or any non-web error
    ''' occurs. The result is 1 if at least one report was fetched and 0 otherwise; it is not a
    ''' count.
    ''' </summary>
    Private Shared Function getAllAcknowledgments(service As OrmService, writer As StreamWriter, inboxPath As String) As Integer
        Dim acks As Integer = 0
        While (True)
            Dim tr As TransactionReport
            Dim trAck As TransactionReport
            Try
                tr = service.getAcknowledgement()
                If IsNothing(tr) Then
                    Exit While
                End If
                ' Set rather than incremented, so GetMails can test for exactly 1.
                acks = 1
                If tr.transactionStatus = 0 Then
                    writer.WriteLine(Now() & " AllAcknowledgments - " & tr.uniqueIdentifier)
                    trAck = service.ackAcknowledgement(tr.uniqueIdentifier)
                    If trAck.transactionStatus > 0 Then
                        If (trAck.transactionStatus = 5001) Then
                            writer.WriteLine(Now() & " Acknowledgment - " & "Can not get acknowledgement")

                        Else
                            writer.WriteLine(Now() & " Acknowledgment - " & trAck.transactionStatus)
                        End If
                        ' A failed acknowledgement leaves a G_ marker file in the inbox holding
                        ' the numeric status.
                        File.WriteAllText(getPathInFolder(inboxPath, "G_" & tr.uniqueIdentifier + ".txt"), trAck.transactionStatus.ToString)
                    End If
                Else
                    If tr.transactionStatus = -1 Then
                        Exit While
                    Else
                        ' Thrown inside the Try, so the general Catch below logs it and ends the
                        ' loop instead of passing it to the caller.
                        Throw New Exception("Unable to get Acknowledgments: " & tr.errorMessage)
                    End If

                End If
            Catch ex As System.Net.WebException
                ' Web failures are rethrown as a plain Exception, which escapes the loop and
                ' reaches the MsgBox in GetMails.
                Dim exweb As System.Net.WebException = ex
                Throw New Exception("Unable to connect to Web Service:" & Environment.NewLine & exweb.Message)
            Catch ex As System.Exception
                writer.WriteLine(Now() & " Acknowledge error exit - " & ex.Message)
                Exit While
            End Try
        End While
        Return acks
    End Function
    ''' <summary>
    ''' Saves each downloaded message under a name built from its content and acknowledges it. The
    ''' count of saved messages is returned when the queue empties with -1, but any exception sets
    ''' the result to -1.
    ''' </summary>
    Private Shared Function getAllMessages(service As OrmService, writer As StreamWriter, inboxPath As String) As Integer
        Dim openMessages As Integer = 0
        While (True)
            Dim tr As TransactionReportXML
            Dim trAck As TransactionReport
            Try
                tr = service.getXML()
                If tr.transactionStatus = 0 Then
                    openMessages = openMessages + 1
                    Dim xmldoc As New XmlDocument
                    xmldoc.LoadXml(tr.xml)
                    Dim root As XmlNode = xmldoc.DocumentElement
                    Dim xpath As String = "//*[local-name()='QuoteNo']"
                    Dim elem As XmlNode = root.SelectSingleNode(xpath)
                    Dim fName As String = ""
                    ' With a QuoteNo the name is QuoteNo_MessageNo followed directly by the OLE
                    ' Automation date number, with no separator. Without a MessageNo it stays just
                    ' QuoteNo.
                    If Not IsNothing(elem) Then
                        fName = elem.InnerXml
                        xpath = "//*[local-name()='MessageNo']"
                        elem = root.SelectSingleNode(xpath)
                        If Not IsNothing(elem) Then
                            fName = fName & "_" & elem.InnerXml & Now.ToOADate()
                        End If
                    Else
                        ' Without a QuoteNo the name is rootName_VehicleID_date. If no VehicleID
                        ' exists either, the name stays empty and the file is saved as .xml.
                        xpath = "//*[local-name()='VehicleID']"
                        elem = root.SelectSingleNode(xpath)
                        If Not IsNothing(elem) Then
                            fName = root.Name & "_" & elem.InnerXml & "_" & Now.ToOADate()
                        End If

                        ' Colons are not allowed in Windows file names, so each one is replaced
                        ' with the digit 1.
                        If (InStr(fName, ":") > 0) Then
                            fName = fName.Replace(":", "1")
                        End If
                    End If
                    ' Error replies get their related message number appended and an Err_ prefix,
                    ' so they sort apart from ordinary messages.
                    If (LCase(root.Name) = "qml_error") Then
                        xpath = "//*[local-name()='RelatesToMessageNo']"
                        elem = root.SelectSingleNode(xpath)
                        xpath = "//*[local-name()='RelatesToMessageNo']"
                        elem = root.SelectSingleNode(xpath)
                        If Not IsNothing(elem) Then
                            fName = fName & "_" & elem.InnerXml
                        End If
                        fName = "Err_" + fName
                    End If
                    ' The message is saved before it is acknowledged, so a failed save leaves it
                    ' on the server for the next run.
                    xmldoc.Save(getPathInFolder(inboxPath, fName & ".xml"))
                    writer.WriteLine(Now() & " " & fName & " " & tr.uniqueIdentifier & " GetXml")
                    trAck = service.ackXML(tr.uniqueIdentifier)

                    ' An empty G_ marker file records that the service refused the acknowledgement
                    ' for this identifier.
                    If (trAck.transactionStatus > 0) Then
                        writer.WriteLine(Now() & " " & tr.uniqueIdentifier & " GetXml: Can not send acknowledgement")
                        Dim sw As StreamWriter = New StreamWriter(getPathInFolder(inboxPath, "G_" & tr.uniqueIdentifier + ".txt"))
                        sw.Close()
                    End If
                Else
                    If (tr.transactionStatus = -1) Then
                        Exit While
                    Else
                        Throw New Exception("Unable to get messages: " + " " + tr.errorMessage)
                    End If
                End If
            Catch ex As Exception
                ' Any failure discards the count of messages already saved. The loop continues
                ' only if the exception text is exactly "Good".
                openMessages = -1
                Select Case ex.Message
                    Case "Good" : Continue While
                    Case "Bad" : Exit While
                    Case Else : Exit While
                End Select
            End Try
        End While
        Return openMessages
    End Function
    ''' <summary>
    ''' Saves each image as QuoteNo_ImageNo.jpg under imagesPath and acknowledges it, stopping at
    ''' status -1 or any other non-zero status.
    ''' </summary>
    Private Shared Function getAllImages(service As OrmService, writer As System.IO.StreamWriter, imagesPath As String) As Integer

        While (True)
            ' There is no Try here, so exceptions from the service or XML parsing propagate to
            ' GetMails.
            Dim tri As TransactionReportImage = service.getImage()
            If tri.transactionStatus = 0 Then

                Dim xmltri As XmlDocument = New XmlDocument()
                xmltri.LoadXml(tri.xml)

                writer.WriteLine(Now() & " transactionReportImagexml :" + xmltri.OuterXml())
                Dim root As XmlNode = xmltri.DocumentElement

                Dim xpath As String = "//*[local-name()='QuoteNo']"
                Dim elem As XmlNode = root.SelectSingleNode(xpath)
                Dim fName As String = ""
                If Not IsNothing(elem) Then
                    fName = elem.InnerText()

                End If
                xpath = "//*[local-name()='ImageNo']"
                elem = root.SelectSingleNode(xpath)

                If Not IsNothing(elem) Then
                    fName = fName & "_" & elem.InnerText()

                End If


                ' File.WriteAllBytes replaces any existing file, so an image received again with
                ' the same QuoteNo and ImageNo overwrites the earlier copy.
                File.WriteAllBytes(getPathInFolder(imagesPath, fName & ".jpg"), tri.image)
                Dim trAck As TransactionReport = service.ackImage(tri.uniqueIdentifier)
                ' Status 5001 is logged and the loop moves on to the next image; any other
                ' positive status stops image retrieval.
                If trAck.transactionStatus > 0 Then
                    If trAck.transactionStatus = 5001 Then
                        writer.WriteLine(Now() & "  acknowledgement: " & " Can not get acknowledgement")
                        Continue While

                    Else
                        writer.WriteLine(Now() & " acknowledgement: " & " transactionStatus - " & trAck.transactionStatus)
                        Exit While
                    End If
                End If

            ElseIf tri.transactionStatus = -1 Then
                Exit While
            Else
                writer.WriteLine(Now() & " transactionStatus - " & tri.transactionStatus)
                Exit While
            End If
        End While

    End Function
    ''' <summary>
    ''' Outbox files named Q*.xml are sent as messages, and files named Img_*.xml as image
    ''' descriptions paired with a JPEG. The sent folder is a sibling of the outbox, not a child of
    ''' it.
    ''' </summary>
    Public Shared Sub SendMail(credentials As System.Net.NetworkCredential, outboxPath As String, imagePath As String)
        Dim parent As String = System.IO.Directory.GetParent(outboxPath).FullName
        Dim sentPath As String = Path.Combine(parent, "sent")

        Dim logFile As String = getLogFileName(outboxPath, False)
        Dim acknowledged As String = ""


        Using service = getOrmService(credentials)
            Using writerxml As New StreamWriter(logFile)
                ' A status below 0 matches neither branch, so that file stays in the outbox
                ' untouched and is tried again on the next call.
                For Each filePath As String In Directory.GetFiles(outboxPath, "Q*.xml")
                    Dim tr As TransactionReport = service.sendXML(File.ReadAllText(filePath))
                    Dim QuoteNo As String = getQuoteNo(filePath)
                    If tr.transactionStatus = 0 Then 'It worked
                        acknowledged = isAcknowledged(service)
                        ' A non-empty identifier of 48 characters or fewer counts as acknowledged.
                        ' Anything else leaves the file in place with an S_ marker file that holds
                        ' its path.
                        If acknowledged <> "" AndAlso Len(acknowledged) < 49 Then
                            ' File.Move fails when the target exists, so an earlier copy in the
                            ' sent folder is deleted first.
                            If File.Exists(Path.Combine(sentPath, Path.GetFileName(filePath))) Then
                                File.Delete(Path.Combine(sentPath, Path.GetFileName(filePath)))
                            End If
                            File.Move(filePath, Path.Combine(sentPath, Path.GetFileName(filePath)))
                        ElseIf (acknowledged <> "") Then
                            writerxml.Write(QuoteNo + " error ackAcknowlegment " + tr.uniqueIdentifier)
                            File.WriteAllText(getPathInFolder(outboxPath, "S_" + tr.uniqueIdentifier + ".txt"), filePath)
                        Else
                            File.WriteAllText(getPathInFolder(outboxPath, "S_" + tr.uniqueIdentifier + ".txt"), filePath)
                            writerxml.Write(QuoteNo + " no Acknowlegment" + tr.uniqueIdentifier)
                        End If
                    ElseIf tr.transactionStatus > 0 Then ' Some error
                        acknowledged = isAcknowledged(service)
                        writerxml.Write(QuoteNo + " error sendxml" + tr.errorMessage)
                        ' The marker is named from the quote number, not the transaction, so two
                        ' failures for the same quote write to the same S_E_ file.
                        File.WriteAllText(Path.Combine(outboxPath, "S_E_" + QuoteNo + ".txt"), filePath + " " + tr.errorMessage)
                    End If

                Next

                For Each filePath As String In Directory.GetFiles(outboxPath, "Img_*.xml")
                    Dim QuoteNo As String = getQuoteNo(filePath)
                    ' For imagePath D:\pics and outbox file Img_1234_3.xml, the image read is
                    ' D:\pics\1234\images\1234_03.jpg.
                    Dim ImgName As String = Path.Combine(imagePath + "\" + QuoteNo + "\images", QuoteNo + "_" + getImgName(filePath))

                    ' When that image is missing, the description file stays in the outbox and
                    ' nothing is logged.
                    If (File.Exists(ImgName)) Then
                        Dim tr As TransactionReport = service.sendImage(File.ReadAllBytes(ImgName), File.ReadAllText(filePath))
                        If tr.transactionStatus = 0 Then 'It worked
                            writerxml.WriteLine()
                            writerxml.Write(QuoteNo + "   sendImage" + " - " + tr.uniqueIdentifier)
                            acknowledged = isAcknowledged(service)
                            ' This limit is 49 characters or fewer, one more than for quote files.
                            ' An acknowledged description file is deleted rather than moved to the
                            ' sent folder.
                            If acknowledged <> "" AndAlso Len(acknowledged) < 50 Then
                                File.Delete(filePath)
                                writerxml.Write(" " + QuoteNo + "  Image acknowledged " + acknowledged)
                            ElseIf (acknowledged <> "") Then
                                writerxml.Write(QuoteNo + " error Image" + " ackAcknowlegment " + tr.uniqueIdentifier)
                                File.WriteAllText(getPathInFolder(outboxPath, "S_" + tr.uniqueIdentifier + ".txt"), filePath)
                            Else
                                File.WriteAllText(getPathInFolder(outboxPath, "S_" + tr.uniqueIdentifier + ".txt"), filePath)
                            End If
                        End If

                    End If

                Next

            End Using


        End Using

    End Sub
    ''' <summary>
    ''' Returns the message count from getAllMessages, or -1 when nothing was fetched or an
    ''' exception was shown to the user.
    ''' </summary>
    Public Shared Function GetMails(credentials As System.Net.NetworkCredential, inboxPath As String) As Integer
        Dim openMessages As Integer = -1
        Try

            Using service = getOrmService(credentials)
                Using writer As New StreamWriter(getLogFileName(inboxPath, True))
                    sendAllAcknowledgments(service, writer)
                    ' Messages and images are downloaded only when at least one acknowledgement
                    ' was fetched in this run.
                    Dim acks As Integer = getAllAcknowledgments(service, writer, inboxPath) 'Image Acknowledgements are done in getAllImages
                    If (acks = 1) Then
                        openMessages = getAllMessages(service, writer, inboxPath)
                        getAllImages(service, writer, Path.Combine(inboxPath, "images"))
                    End If

                End Using


            End Using
        Catch ex As System.Exception
            ' Errors are shown in a message box rather than rethrown, so callers see only the -1
            ' result.
            MsgBox(ex.Message)
        Finally
        End Try
        Return openMessages
    End Function
    ''' <summary>
    ''' Returns the service's test-connection text, or the exception message on failure, prefixed
    ''' with "Web " when it is a WebException.
    ''' </summary>
    Public Shared Function GetConnection(username As String, passw As String) As String
        Dim credentials As System.Net.NetworkCredential = New System.Net.NetworkCredential()

        Try
            credentials.UserName = username
            credentials.Password = passw
            Using service = getOrmService(credentials)
                ' Returning inside Using still disposes the client before the value reaches the
                ' caller.
                Return service.testConnection()
            End Using
        Catch webex As System.Net.WebException
            Return "Web " & webex.Message
        Catch ex As System.Exception
            Return ex.Message
        End Try

    End Function


End Class
