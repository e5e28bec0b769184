' Exchanges XML messages and JPEG images with a remote web service through MailWeb.ORM.OrmService,
' using folders on disk as outbox, inbox and archive. SendMail uploads Q*.xml files and Img_*.xml
' image descriptions from an outbox and polls for an acknowledgement after each successful upload,
' which decides whether the local file is archived, deleted or marked with an S_ text file.
' GetMails drains acknowledgements first, and only when that queue returned a report does it pull
' pending XML messages and images into the inbox, confirming each one back to the service.
' SendMail and GetMails each write a timestamped log beside their working folder. File names built
' from service data go through pathInFolder, which throws if a name resolves outside its target
' folder.
Imports System.Environment
Imports System.IO
Imports System.Xml
Imports System.Net
Public Class OrmMail
    Private Function xmlfile() As String
        Return "<?xml version=""1.0"" encoding=""UTF-8""?><QML_QDEVersionChange xmlns:xsi=""http://www.w3.org/2001/XMLSchema-instance""  xsi:noNamespaceSchemaLocation=""QML_QDEVersionChange.xsd""><Version><QMLVersion>3.00</QMLVersion><QDEVersion>2.6</QDEVersion><NextQDEVersion>3.00</NextQDEVersion></Version><Source><OrgType>Repairer</OrgType><AppVersion>3.1.VB</AppVersion><AppName>DRAREBEX-Access</AppName><TimeStamp>2006-02-22T09:23:08</TimeStamp></Source><Destination><OrgType>Insurer</OrgType></Destination><Repairer><RepairerID>P0509</RepairerID><RepairerName>DRAREBEXRepairer</RepairerName><RepairerDetails FieldName=""ABN"">123456789</RepairerDetails></Repairer></QML_QDEVersionChange>"
    End Function
    ''' <summary>
    ''' Joins a folder and a file name and returns the joined path unchanged, but only after
    ''' checking that its fully resolved form still lies under the folder. For example, folder C:\in
    ''' with name ..\x.txt resolves to C:\x.txt, which fails the prefix test and raises an
    ''' IOException.
    ''' </summary>
    Private Shared Function pathInFolder(ByVal folderName As String, ByVal fileName As String) As String
        Dim target As String = Path.Combine(folderName, fileName)
        ' A null or empty folder is resolved against the current directory, so the check still has
        ' a base to compare with.
        Dim baseFull As String = Path.GetFullPath(If(String.IsNullOrEmpty(folderName), ".", folderName))
        ' The trailing separator stops a sibling folder that shares the prefix, such as C:\inbox2
        ' against C:\in, from passing the StartsWith test.
        If Not baseFull.EndsWith(Path.DirectorySeparatorChar.ToString()) Then baseFull &= Path.DirectorySeparatorChar
        ' The comparison ignores case, so two spellings of the same folder that differ only in
        ' letter case both pass.
        If Not Path.GetFullPath(target).StartsWith(baseFull, StringComparison.OrdinalIgnoreCase) Then
            Throw New IOException("File name is outside the folder: " & fileName)
        End If
        Return target
    End Function
    Private Shared Function getLogFileName(ByVal folderName As String, Optional ByVal isInbox As Boolean = True) As String
        Dim parent As String = Directory.GetParent(folderName).FullName
        ' The log sits in the parent of the working folder and is named get or send plus the
        ' current time to the second, then .log. Two runs within the same second get the same
        ' name, and the StreamWriter opened on it replaces the earlier log.
        Return Path.Combine(parent, IIf(isInbox, "get", "send").ToString() + DateTime.Now.ToString("yyyyMMdd_HHmmss") + ".log")
    End Function
    ''' <summary>
    ''' Returns the uniqueIdentifier from ackAcknowledgement when status is 0, otherwise an empty
    ''' string (no acknowledgement, or an error status). Callers decide success from the length of
    ''' this string.
    ''' </summary>
    Private Shared Function isAcknowledged(ByVal service As MailWeb.ORM.OrmService) As String
        Dim res As String = ""
        Dim tr As TransactionReport = service.getAcknowledgement()
        ' Only one pending acknowledgement is read per call, and it is confirmed only when its
        ' status is 0.
        If tr IsNot Nothing AndAlso tr.transactionStatus = 0 Then
            Dim tr2 As TransactionReport = service.ackAcknowledgement(tr.uniqueIdentifier)
            res = tr2.uniqueIdentifier
        End If
        Return res
    End Function
    Private Shared Function getOrmService(ByVal credentials As System.Net.NetworkCredential) As MailWeb.ORM.OrmService

        Dim service As New MailWeb.ORM.OrmService
        service.Credentials = credentials
        Return service
    End Function
    ''' <summary>
    ''' Takes the text between the last two underscores of the path it is given. For
    ''' Img_1234_05.1.xml that is 1234, and for Q_77_3.xml it is 77. With fewer than two underscores
    ''' it returns an empty string.
    ''' </summary>
    Private Shared Function getQuoteNo(ByVal fileName As String) As String
        Dim quoteNo As String = String.Empty
        Dim intpos As Integer = fileName.LastIndexOf("_")
        If intpos > -1 Then
            Dim postpos As Integer = fileName.LastIndexOf("_", intpos - 1)
            If postpos > -1 Then
                quoteNo = fileName.Substring(postpos + 1, intpos - postpos - 1)
            End If
        End If
        Return quoteNo
    End Function
    Private Shared Function getImgName(ByVal fileName As String) As String
        Dim imgName As String = String.Empty
        ' Dropping only the last extension keeps any inner dot, so Img_1234_05.1.xml becomes
        ' Img_1234_05.1.
        fileName = Path.GetFileNameWithoutExtension(fileName)
        'Img_1234_05.1.xml
        Dim intpos As Integer = fileName.LastIndexOf("_")
        If intpos > -1 Then

            ' The part after the last underscore is left-padded to at least two characters. 5
            ' becomes 05.jpg, 05.1 stays 05.1.jpg, and a name without an underscore yields just
            ' .jpg.
            imgName = fileName.Substring(intpos + 1).PadLeft(2, "0"c)

        End If

        Return imgName & ".jpg"
    End Function
    Private Shared Sub sendAllAcknowledgments(ByVal service As MailWeb.ORM.OrmService, ByVal writer As StreamWriter)

    End Sub
    ''' <summary>
    ''' Reads and confirms acknowledgements until the service returns Nothing, status -1, or an
    ''' error. The result is 1 once any report arrived, even if that report is status -1 or an
    ''' error, and 0 when the first read returned Nothing. GetMails uses this value to decide
    ''' whether to fetch messages.
    ''' </summary>
    Private Shared Function getAllAcknowledgments(ByVal service As MailWeb.ORM.OrmService, ByVal writer As StreamWriter, ByVal inboxPath As String) As Integer
        Dim ret As Integer = 0
        Const negativeAcknowStatus As Integer = 5001
        While True
            Try
                Dim tr = service.getAcknowledgement()

                If IsNothing(tr) Then
                    Exit While
                Else
                    ret = 1
                    ' Only a status 0 report is confirmed. If the confirmation itself returns a
                    ' positive status, that status is logged and also written as the content of a
                    ' G_ file named after the identifier in the inbox.
                    If tr.transactionStatus = 0 Then
                        writer.WriteLine(Now & " AllAcknowledgments - " & tr.uniqueIdentifier)
                        Dim tr2 = service.ackAcknowledgement(tr.uniqueIdentifier)
                        If tr2.transactionStatus > 0 Then
                            If tr2.transactionStatus = negativeAcknowStatus Then
                                writer.WriteLine(Now & " Acknowledgment - Can not get acknowledgement")
                            Else
                                writer.WriteLine(Now & " Acknowledgment - " & tr2.transactionStatus)
                            End If

                            File.WriteAllText(pathInFolder(inboxPath, "G_" & tr.uniqueIdentifier & ".txt"), tr2.transactionStatus.ToString)

                        End If

                    ElseIf tr.transactionStatus = -1 Then
                        Exit While
                    Else
                        ' This exception is caught by the general handler below, which logs it and
                        ' ends the loop, so the return value stays 1.
                        Throw New Exception("Unable to get Acknowledgments: " & tr.errorMessage)
                    End If
                End If

            Catch ex As System.Net.WebException
                ' A connection failure is rethrown from inside the handler, so it escapes this
                ' method and reaches the catch in GetMails.
                Throw New Exception("Unable to connect to Web Service:" + Environment.NewLine + ex.Message)
            Catch ex As Exception

                writer.WriteLine(Now & " Acknowledge error exit - " & ex.Message)
                Exit While
            End Try
        End While
        Return ret
    End Function
    ''' <summary>
    ''' Pulls XML messages one at a time until status -1, saving each into the inbox under a name
    ''' derived from its content and then confirming it. The return value counts saved messages, but
    ''' any exception sets it to -1.
    ''' </summary>
    Private Shared Function getAllMessages(ByVal service As MailWeb.ORM.OrmService, ByVal writer As StreamWriter, ByVal inboxPath As String) As Integer
        Dim ret As Integer = 0
        While True
            Try
                Dim tr = service.getXML()
                If tr.transactionStatus = 0 Then
                    ret += 1
                    Dim doc As New XmlDocument
                    doc.LoadXml(tr.xml)
                    Dim parentNode = doc.DocumentElement
                    ' local-name() matches the element whatever namespace the message uses.
                    Dim find = "//*[local-name()='QuoteNo']"
                    Dim nd = parentNode.SelectSingleNode(find)
                    Dim quoteNo As String = ""
                    If Not nd Is Nothing Then
                        quoteNo = nd.InnerXml
                        find = "//*[local-name()='MessageNo']"
                        nd = parentNode.SelectSingleNode(find)
                        If Not nd Is Nothing Then
                            ' MessageNo and the OLE Automation date are joined with no separator.
                            ' For example, QuoteNo 123, MessageNo 4 and date value 45000.5 give
                            ' 123_445000.5.
                            quoteNo = quoteNo & "_" & nd.InnerXml & Now.ToOADate()
                        End If
                    Else
                        find = "//*[local-name()='VehicleID']"
                        nd = parentNode.SelectSingleNode(find)
                        If Not nd Is Nothing Then
                            ' Without a QuoteNo the name is the root element name, the VehicleID
                            ' and the date value. If neither element is present the name stays
                            ' empty and the file is saved as .xml.
                            quoteNo = parentNode.Name & "_" & nd.InnerXml & "_" & Now.ToOADate()

                        End If
                        ' Colons are replaced with 1 before the name is used as a file name.
                        If InStr(quoteNo, ":") > 0 Then quoteNo = quoteNo.Replace(":", "1")
                    End If
                    ' Error replies get an Err_ prefix, and when present their RelatesToMessageNo
                    ' is appended to the name.
                    If LCase(parentNode.Name) = "qml_error" Then
                        find = "//*[local-name()='RelatesToMessageNo']"
                        nd = parentNode.SelectSingleNode(find)
                        find = "//*[local-name()='RelatesToMessageNo']"
                        nd = parentNode.SelectSingleNode(find)
                        If Not nd Is Nothing Then
                            quoteNo = quoteNo & "_" & nd.InnerXml
                        End If
                        quoteNo = "Err_" & quoteNo
                    End If
                    ' The document is saved before it is confirmed, so a message that fails to
                    ' save is never confirmed by this loop.
                    doc.Save(pathInFolder(inboxPath, quoteNo & ".xml"))
                    writer.WriteLine(Now & " " & quoteNo & " " & tr.uniqueIdentifier & " " & "GetXml")
                    Dim tr2 = service.ackXML(tr.uniqueIdentifier)
                    If tr2.transactionStatus > 0 Then
                        writer.WriteLine(Now & " " & tr.uniqueIdentifier & " " & "GetXml: Can not send acknowledgement")
                        ' An empty G_ file named after the identifier marks a message that was
                        ' saved but whose confirmation failed.
                        Dim writer2 As New StreamWriter(pathInFolder(inboxPath, "G_" & tr.uniqueIdentifier & ".txt"))
                        writer2.Close()

                    End If

                ElseIf tr.transactionStatus = -1 Then
                    Exit While

                Else
                    Throw New Exception("Unable to get messages:  " & tr.errorMessage)
                End If
            Catch ex As Exception
                ret = -1
                Select Case ex.Message
                    Case "Good"
                    Case "Bad"
                        Exit While
                    Case Else
                        Exit While
                End Select
            End Try

        End While

        Return ret
    End Function
    ''' <summary>
    ''' Downloads images until status -1 or an unexpected status, saving each as QuoteNo_ImageNo.jpg
    ''' in the images folder and confirming it afterwards. The response XML is logged in full for
    ''' each image.
    ''' </summary>
    Private Shared Function getAllImages(ByVal service As MailWeb.ORM.OrmService, ByVal writer As StreamWriter, ByVal imagesPath As String) As Integer
        While True
            Dim tr = service.getImage()

            If tr.transactionStatus = 0 Then
                Dim doc As New XmlDocument
                doc.LoadXml(tr.xml)
                writer.WriteLine(Now & " transactionReportImagexml :" + doc.OuterXml)

                Dim parentNode = doc.DocumentElement
                Dim newName As String = ""

                Dim nd = parentNode.SelectSingleNode("//*[local-name()='QuoteNo']")
                If Not nd Is Nothing Then
                    newName = nd.InnerText
                End If
                nd = parentNode.SelectSingleNode("//*[local-name()='ImageNo']")
                If Not nd Is Nothing Then
                    newName = newName & "_" & nd.InnerText
                End If
                ' If both QuoteNo and ImageNo are missing, the image is written as .jpg.
                File.WriteAllBytes(pathInFolder(imagesPath, newName & ".jpg"), tr.image)

                Dim tr2 = service.ackImage(tr.uniqueIdentifier)

                If tr2.transactionStatus > 0 Then

                    ' A failed confirmation with status 5001 is only logged and the loop goes on.
                    ' Any other positive status ends the loop.
                    If tr2.transactionStatus = 5001 Then
                        writer.WriteLine(Now & "  acknowledgement:  Can not get acknowledgement")
                    Else
                        writer.WriteLine(Now & " acknowledgement:  transactionStatus - " & tr2.transactionStatus)
                        Exit While
                    End If
                End If

            ElseIf tr.transactionStatus = -1 Then
                Exit While

            Else
                writer.WriteLine(Now & " transactionStatus - " & tr.transactionStatus)
                Exit While
            End If
        End While
    End Function
    Public Shared Sub SendMail(ByVal credentials As System.Net.NetworkCredential, ByVal outboxPath As String, ByVal imagePath As String)
        ' The archive folder named sent is a sibling of the outbox, not a child of it.
        Dim sentPath As String = Path.Combine(Directory.GetParent(outboxPath).FullName, "sent")
        Dim logFileName As String = getLogFileName(outboxPath, False)
        Dim lastCmd As String = ""
        Using service As MailWeb.ORM.OrmService = getOrmService(credentials)
            Using writer As New StreamWriter(logFileName)
                ' Each quote file is uploaded as text. After status 0 an acknowledgement is polled
                ' straight away, and an S_ file holding the source path marks a file that stays in
                ' the outbox.
                For Each files As String In Directory.GetFiles(outboxPath, "Q*.xml")
                    Dim tr = service.sendXML(File.ReadAllText(files))
                    Dim quoteNo As String = getQuoteNo(files)
                    If tr.transactionStatus = 0 Then
                        lastCmd = isAcknowledged(service)
                        ' A result that is not empty and shorter than 49 characters counts as
                        ' acknowledged, and the file moves to the sent folder.
                        If lastCmd <> "" AndAlso Len(lastCmd) < 49 Then
                            ' Any earlier copy in sent is deleted first, because File.Move fails
                            ' when the target exists.
                            If File.Exists(Path.Combine(sentPath, Path.GetFileName(files))) Then File.Delete(Path.Combine(sentPath, Path.GetFileName(files)))
                            File.Move(files, Path.Combine(sentPath, Path.GetFileName(files)))
                        ElseIf lastCmd <> "" Then
                            writer.Write(quoteNo & " error ackAcknowlegment " & tr.uniqueIdentifier)
                            File.WriteAllText(pathInFolder(outboxPath, "S_" & tr.uniqueIdentifier & ".txt"), files)
                        Else
                            File.WriteAllText(pathInFolder(outboxPath, "S_" & tr.uniqueIdentifier & ".txt"), files)
                            writer.Write(quoteNo & " no Acknowlegment" & tr.uniqueIdentifier)
                        End If
                    ElseIf tr.transactionStatus > 0 Then
                        ' After a rejected upload the pending acknowledgement is still read and
                        ' confirmed, and an S_E file records the path and error message. A
                        ' negative status leaves no trace.
                        lastCmd = isAcknowledged(service)
                        writer.Write(quoteNo & " error sendxml" & tr.errorMessage)
                        File.WriteAllText(pathInFolder(outboxPath, "S_E" & tr.uniqueIdentifier & ".txt"), files & " " & tr.errorMessage)


                    End If
                Next files

                'read from repairImageFolder
                For Each files As String In Directory.GetFiles(outboxPath, "Img_*.xml")

                    ' Each Img_*.xml description is paired with an image in imagePath named from
                    ' its quote number and image number. For Img_1234_5.xml that image is
                    ' 1234_05.jpg.
                    Dim quoteNo As String = getQuoteNo(files)
                    Dim imageName As String = Path.Combine(imagePath, quoteNo & "_" & getImgName(files))
                    ' Descriptions whose image file is absent are skipped and left in the outbox
                    ' for a later run.
                    If Not File.Exists(imageName) Then Continue For
                    Dim tr = service.sendImage(File.ReadAllBytes(imageName), File.ReadAllText(files))
                    If tr.transactionStatus = 0 Then
                        writer.WriteLine()
                        writer.Write(quoteNo & "   sendImage - " & tr.uniqueIdentifier)
                        lastCmd = isAcknowledged(service)
                        ' For images the limit is below 50 characters, and an accepted description
                        ' file is deleted rather than moved to sent.
                        If lastCmd <> "" AndAlso Len(lastCmd) < 50 Then
                            File.Delete(files)
                            writer.Write(" " & quoteNo & "  Image acknowledged " & lastCmd)
                        ElseIf lastCmd <> "" Then
                            writer.Write(quoteNo & " error Image ackAcknowlegment " & tr.uniqueIdentifier)
                            File.WriteAllText(pathInFolder(outboxPath, "S_" & tr.uniqueIdentifier & ".txt"), files)
                        Else
                            File.WriteAllText(pathInFolder(outboxPath, "S_" & tr.uniqueIdentifier & ".txt"), files)
                        End If

                    End If

                Next files
            End Using

        End Using
    End Sub
    ''' <summary>
    ''' Returns the count from getAllMessages, or -1 when the acknowledgement step returned 0 or an
    ''' exception escaped before that count was assigned.
    ''' </summary>
    Public Shared Function GetMails(ByVal credentials As System.Net.NetworkCredential, ByVal inboxPath As String) As Integer
        Dim res As Integer = -1
        Try
            Using service As MailWeb.ORM.OrmService = getOrmService(credentials)
                Using writer As New StreamWriter(getLogFileName(inboxPath, True))
                    sendAllAcknowledgments(service, writer)

                    Dim acknowledged As Integer = getAllAcknowledgments(service, writer, inboxPath)
                    ' Messages and images are fetched only after the acknowledgement queue has
                    ' returned at least one report.
                    If acknowledged = 1 Then
                        res = getAllMessages(service, writer, inboxPath)
                        getAllImages(service, writer, Path.Combine(inboxPath, "images"))
                    End If
                End Using
            End Using
        Catch ex As Exception
            ' Failures are shown in a message box instead of being passed to the caller.
            MsgBox(ex.Message)
        Finally
        End Try

        Return res
    End Function
    ''' <summary>
    ''' Returns whatever testConnection reports. On failure it returns the exception message
    ''' instead, prefixed with Web for network errors.
    ''' </summary>
    Public Shared Function GetConnection(ByVal username As String, ByVal passw As String) As String
        Dim res As String
        Dim credentials As New System.Net.NetworkCredential
        Try
            credentials.UserName = username
            credentials.Password = passw
            Using service As MailWeb.ORM.OrmService = getOrmService(credentials)
                res = service.testConnection()
            End Using
        Catch ex As System.Net.WebException
            res = "Web " + ex.Message
        Catch ex As Exception
            res = ex.Message
        End Try
        Return res
    End Function

End Class
