' Represents one mail message held by a remote quote service and moves data between that service
' and local folders. GetMailList asks the service for waiting mails and builds one instance per
' entry, all sharing the same service object and credential. Download calls the operation that
' matches the mail type, then reads the reply through Common rather than through the typed
' response. It saves the request element to a time-stamped XML file and, for QREQ, fetches and
' saves each listed image. Delete removes the mail, and SendMail pushes each outgoing XML file in
' a folder as a tax invoice, a status update or a quote with photos. Faults are saved in the
' parent of the working folder.
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Xml

Public Class PNetMail
    Private _id As String
    Private _type As PNET.MailType
    ''' <summary>
    ''' Set only by Download. loadImage and Delete build file and fault paths from it, so Delete
    ''' needs Download to have run on this instance before it can save a fault.
    ''' </summary>
    Private _path As String = Nothing
    Private _cred As PNET.Credential = Nothing
    ''' <summary>
    ''' Shared with every other instance created by the same GetMailList call.
    ''' </summary>
    Private _service As PNET.Quote4_1 = Nothing

    Public Sub New(id As String, type As PNET.MailType, service As PNET.Quote4_1, credentials As PNET.Credential)
        Me._id = id
        Me._type = type
        Me._service = service
        Me._cred = credentials
    End Sub

    Public Property ID() As String
        Get
            Return Me._id
        End Get
        Set(ByVal value As String)
            Me._id = value
        End Set
    End Property

    Public Property Type() As PNET.MailType
        Get
            Return Me._type
        End Get
        Set(ByVal value As PNET.MailType)
            Me._type = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps the service's order. Null mails makes mails.Length throw, and GetMailList then rewraps
    ''' that as a connection problem.
    ''' </summary>
    Private Shared Function readMails(mails As PNET.Mail(), service As PNET.Quote4_1, credentials As PNET.Credential) As PNetMail()
        Dim mailL() As PNetMail = Array.CreateInstance(GetType(PNetMail), mails.Length)
        Dim i As Integer = 0
        For Each m As PNET.Mail In mails
            With m
                mailL(i) = New PNetMail(.messageId, .mailType, service, credentials)
            End With
            i += 1
        Next
        Return mailL
    End Function

    ''' <summary>
    ''' Identifies one image of a quote request by its request number, version and image id. Every
    ''' constructed value starts as JPEG.
    ''' </summary>
    Private Structure xmlImage
        Public Number As String
        Public Version As Integer
        Public ImageId As String
        Public Type As PNET.ImageType

        Public Sub New(number As String, version As Integer, imageId As String)
            With Me
                .Number = number
                .Version = version
                .ImageId = imageId
                .Type = PNET.ImageType.JPEG
            End With
        End Sub

        ''' <summary>
        ''' Example: Number "Q12", Version 2, ImageId "7" and type JPEG give "Q12_2_7.jpg". Other
        ''' types use the enum name as the extension.
        ''' </summary>
        Public ReadOnly Property FileName As String
            Get
                Dim Ext As String = Type.ToString
                If Type = PNET.ImageType.JPEG Then Ext = "jpg"
                Return Number & "_" & Version & "_" & ImageId & "." & Ext
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' Learns the namespace prefix from the first quoteRequestImageId node, because
    ''' GetElementsByTagName matches the qualified name. For example, prefix "ns2" makes it search
    ''' for "ns2:quoteRequestImageId". The version string is parsed only when at least one image
    ''' exists, and a non-numeric version throws FormatException.
    ''' </summary>
    Private Function readImages(imgList As XmlDocument, number As String, versionString As String) As xmlImage()
        Dim pfix As String = ""
        Dim Node As XmlNode = Common.GetNode(imgList, "quoteRequestImageId")
        If Node IsNot Nothing AndAlso Node.Prefix <> "" Then pfix = Node.Prefix & ":"
        Dim imgL As XmlNodeList = imgList.GetElementsByTagName(pfix & "quoteRequestImageId")
        Dim imgs() As xmlImage = Array.CreateInstance(GetType(xmlImage), imgL.Count)
        If imgs.Length > 0 Then
            Dim v As Integer = Integer.Parse(versionString)
            Dim i As Integer
            For Each N As XmlNode In imgL
                Dim id As String = N.InnerText
                imgs(i) = New xmlImage(number, v, id)
                i += 1
            Next
        End If
        Return imgs
    End Function

    ''' <summary>
    ''' Returns 1 when any of the four markers appears, otherwise falls through to the default 0.
    ''' SendMail passes the full path, so a marker in a folder name counts too.
    ''' </summary>
    Private Shared Function sendStatus(filename As String) As Integer
        If InStr(filename, "COMP") > 0 Or
           InStr(filename, "TRAC") > 0 Or
           InStr(filename, "NECD") > 0 Or
           InStr(filename, "PICK") > 0 Then Return 1
    End Function

    ''' <summary>
    ''' Takes the file name up to its first underscore and reads path\&lt;prefix&gt;.txt, one image
    ''' file name per line. Example: "Q55_a.xml" reads path\Q55.txt. A missing text file gives an
    ''' empty array. A missing XML file or a name with no underscore makes Left fail, and that
    ''' failure is reported as "contains errors".
    ''' </summary>
    Private Shared Function setImages(filename As String, path As String) As String()
        Dim files() As String = New String() {}
        'Load the quote text file and setup images array. 
        Try
            Dim unsent As String = Dir(filename)
            Dim spos As Integer = InStr(unsent, "_")
            unsent = Left(unsent, spos - 1)
            If Dir(path & "\" & unsent & ".txt") <> "" Then
                Dim sr As New IO.StreamReader(path & "\" & unsent & ".txt")
                Dim unsentstr As String = sr.ReadToEnd()
                ' A trailing line break leaves a last empty entry. SendMail skips blank entries.
                files = Split(unsentstr, vbNewLine)
                sr.Close()
            End If
        Catch
            Throw New Exception("Image file " & filename & " contains errors")
        End Try

        Return files
    End Function

    ''' <summary>
    ''' Returns the text between the first underscore and the last four characters. Example:
    ''' "Q55_3.jpg" gives ind 4 and length 9-4-4=1, so the result is "3". With no underscore, the
    ''' whole name minus four characters is returned.
    ''' </summary>
    Private Shared Function getPhotoID(imgFileName As String) As String
        Dim id As String = ""
        Try
            id = imgFileName
            Dim ind As Integer = InStr(id, "_")
            id = Mid(id, ind + 1, Len(id) - 4 - ind)
        Catch
            Throw New Exception("Image" & imgFileName & " not found")
        End Try
        Return id
    End Function

    ''' <summary>
    ''' Parses with XmlResolver off, so no external resources are fetched, and returns the first
    ''' "message" node's text or "". Malformed XML throws XmlException, and because SendMail calls
    ''' this inside a catch block, that exception leaves SendMail.
    ''' </summary>
    Private Shared Function faultMsg(soapstring As String) As String
        Dim soap As New XmlDocument
        soap.XmlResolver = Nothing
        soap.LoadXml(soapstring)
        Dim Node As XmlNode = Common.GetNode(soap, "message")
        Dim Msg As String = ""
        If Node IsNot Nothing Then Msg = Node.InnerText
        Return Msg
    End Function

    ''' <summary>
    ''' Reads the whole file into an array sized to its length with one Read call. An empty file
    ''' gives an empty array.
    ''' </summary>
    Private Shared Function imageArr(imgFileName As String) As Byte()
        Dim fi = New System.IO.FileInfo(imgFileName)
        Dim size As Int64 = fi.Length
        Dim image(size - 1) As Byte
        Dim fs = fi.OpenRead()
        fs.Read(image, 0, size)
        fs.Close()
        Return image
    End Function

    ''' <summary>
    ''' The typed response is not used. The base64 "image" element is taken from Common.GetRootNode,
    ''' decoded, loaded as a Bitmap and saved under _path with img.FileName. Only the JPEG case
    ''' writes a file.
    ''' </summary>
    Private Sub loadImage(img As xmlImage)
        Dim photoReq As New PNET.getPhoto
        With photoReq
            .credential = _cred
            .quoteRequestNumber = img.Number
            .quoteRequestVersionNumber = img.Version
            .quoteRequestImageId = img.ImageId
        End With
        Try
            Dim photoResp As PNET.getPhotoResponse = _service.getPhoto(photoReq)
            Dim reply = Common.GetRootNode
            Dim rImg As XmlNode = Common.GetNode(reply, "image")
            ' A reply with no image element leaves rImg Nothing, and the resulting exception is
            ' rethrown below as a connection problem.
            Dim imgchr As Char() = rImg.InnerText.ToCharArray
            Dim imgbyt As Byte() = Convert.FromBase64CharArray(imgchr, 0, imgchr.Length)

            Dim imageStream = New IO.MemoryStream(imgbyt)
            Dim bm As Bitmap = New Bitmap(imageStream)

            Dim fName As String = img.FileName
            Select Case img.Type
                Case PNET.ImageType.JPEG
                    bm.Save(IO.Path.Combine(_path, fName), ImageFormat.Jpeg)
            End Select
            bm.Dispose()

            imageStream.Close()
        Catch e As Web.Services.Protocols.SoapException
            ' The fragment names the image, for example
            ' <quoteRequestNumber>Q12</quoteRequestNumber> followed by the version and id
            ' elements. It is saved beside the fault in the parent of _path, and the error is
            ' rethrown either way.
            If Not String.IsNullOrEmpty(Common.InXml) Then
                Dim faultXml As String = String.Format("<{0}>{1}</{0}><{2}>{3}</{2}><{4}>{5}</{4}>",
                    "quoteRequestNumber", img.Number, "quoteRequestVersion", img.Version, "quoteRequestImageId", img.ImageId)
                Dim FP As String = ""
                With New IO.DirectoryInfo(_path).Parent
                    FP = .FullName
                End With
                Common.SaveFault(Common.GetFaultNode(Common.GetRootNode), faultXml, FP)
            End If
            Throw New Exception("Unable to retrieve image ID: " & img.ImageId.ToString & "." & vbNewLine & e.Message, e)
        Catch ex As Exception
            Throw New Exception("Connection problem - Unable to retrieve image ID: " & img.ImageId.ToString & "." & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both names are set before the Select, so a type matched by no Case still returns usable
    ''' names. Each Case calls the operation for its mail type and sets the element names Download
    ''' will look up. The typed responses are not read here.
    ''' </summary>
    Private Sub makeRequest(ByRef numberNodeName As String, ByRef requestNodeName As String)
        numberNodeName = "quoteRequestNumber"
        requestNodeName = "getQuoteRequestResponse"

        Try
            Select Case Type
                Case PNET.MailType.QREQ, PNET.MailType.QMQR
                    Dim rqst As New PNET.getQuoteRequest
                    rqst.credential = _cred
                    rqst.messageId = ID
                    Dim resp As PNET.getQuoteRequestResponse = _service.getQuoteRequest(rqst)

                    numberNodeName = "quoteRequestNumber"
                    requestNodeName = "getQuoteRequestResponse"

                    ' QMQR calls getQuoteRequest and then getQuote, so the element name ends as
                    ' getQuoteResponse.
                    If Type = PNET.MailType.QMQR Then
                        Dim lrqst As New PNET.getQuote
                        lrqst.credential = _cred
                        lrqst.messageId = _id
                        Dim lresp As PNET.getQuoteResponse = _service.getQuote(lrqst)

                        numberNodeName = "quoteRequestNumber"
                        requestNodeName = "getQuoteResponse"
                    End If
                Case PNET.MailType.ADQT
                    Dim rqst As New PNET.getAdjustedQuote
                    rqst.credential = _cred
                    rqst.messageId = ID
                    Dim resp As PNET.getAdjustedQuoteResponse = _service.getAdjustedQuote(rqst)

                    numberNodeName = "quoteRequestNumber"
                    requestNodeName = "getAdjustedQuoteResponse"
                Case PNET.MailType.AUQT, PNET.MailType.EWAP
                    Dim rqst As New PNET.getAuthorisedQuote
                    rqst.credential = _cred
                    rqst.messageId = ID
                    Dim resp As PNET.getAuthorisedQuoteResponse = _service.getAuthorisedQuote(rqst)

                    numberNodeName = "quoteRequestNumber"
                    requestNodeName = "getAuthorisedQuoteResponse"
                Case PNET.MailType.ARES
                    Dim rqst As New PNET.getAssmntResult
                    rqst.credential = _cred
                    rqst.messageId = ID
                    Dim resp As PNET.getAssmntResultResponse = _service.getAssmntResult(rqst)

                    requestNodeName = "getAssmntResultResponse"
                    numberNodeName = "pnetOriginalQuoteNumber"
                Case PNET.MailType.RRQT
                    Dim rqst As New PNET.getReqForRevQte
                    rqst.credential = _cred
                    rqst.messageId = ID
                    Dim resp As PNET.getReqForRevQteResponse = _service.getReqForRevQte(rqst)

                    requestNodeName = "getReqForRevQteResponse"
                    numberNodeName = "quoteRequestNumber"
                Case PNET.MailType.QRCN
                    Dim rqst As New PNET.getQRCancellation
                    rqst.credential = _cred
                    rqst.messageId = ID
                    Dim resp As PNET.getQRCancellationResponse = _service.getQRCancellation(rqst)

                    requestNodeName = "getQRCancellationResponse"
                    numberNodeName = "quoteRequestNumber"
                Case PNET.MailType.QTDL
                    Dim rqst As New PNET.getQuoteDeletion
                    rqst.credential = _cred
                    rqst.messageId = ID
                    Dim resp As PNET.getQuoteDeletionResponse = _service.getQuoteDeletion(rqst)

                    numberNodeName = "pnetQuoteNumber"
                    requestNodeName = "getQuoteDeletionResponse"
                Case PNET.MailType.BACA
                    Dim rqst As New PNET.getBackoutAssmnt
                    rqst.credential = _cred
                    rqst.messageId = ID
                    Dim resp As PNET.getBackoutAssmntResponse = _service.getBackoutAssmnt(rqst)

                    numberNodeName = "pnetQuoteRequestNumber"
                    requestNodeName = "getBackoutAssmntResponse"
                Case PNET.MailType.MANQ
                    Dim rqst As New PNET.getQuote
                    rqst.credential = _cred
                    rqst.messageId = ID
                    Dim resp As PNET.getQuoteResponse = _service.getQuote(rqst)

                    numberNodeName = "quoteRequestNumber"
                    requestNodeName = "getQuoteResponse"
                Case PNET.MailType.BCQR
                    Dim rqst As New PNET.getBackoutCancelledQR
                    rqst.credential = _cred
                    rqst.messageId = ID
                    Dim resp As PNET.getBackoutCancelledQRResponse = _service.getBackoutCancelledQR(rqst)

                    numberNodeName = "pnetQuoteRequestNumber"
                    requestNodeName = "getBackoutCancelledQRResponse"

            End Select
        Catch e As Web.Services.Protocols.SoapException
            ' The message includes the mail type's numeric value, not its name.
            Throw New Exception("Unable to read message " & CInt(Type) & " - " & ID & vbNewLine & e.Message, e)
        Catch ex As Exception
            Throw New Exception("Unable to load message " & CInt(Type) & " - " & ID & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' A mail-less reply returns an empty array. Every failure is rethrown, and a SOAP fault is
    ''' first saved in the parent of inPath when Common.InXml has text.
    ''' </summary>
    Public Shared Function GetMailList(credentials As PNET.Credential, inPath As String) As PNetMail()
        Dim retMails(-1) As PNetMail
        Try
            Dim service As New PNET.Quote4_1
            Dim req As New PNET.getMails
            req.credential = credentials

            Dim info As PNET.getMailsResponse = service.getMails(req)
            retMails = readMails(info.mails, service, credentials)

        Catch e As Web.Services.Protocols.SoapException
            If Not String.IsNullOrEmpty(Common.InXml) Then
                Dim FP As String = ""
                With New IO.DirectoryInfo(inPath).Parent
                    FP = .FullName
                End With
                Common.SaveFault(Common.GetRootNode, Nothing, FP)
            End If
            Throw New Exception("Unable to read mails." & vbNewLine & e.Message & vbNewLine & Common.InXml, e)
        Catch ex As Exception
            Throw New Exception("Connection problem - Unable to read mails." & vbNewLine & ex.Message, ex)
        End Try

        Return retMails
    End Function

    ''' <summary>
    ''' Sets _path first, because loadImage and Delete need it. makeRequest chooses which element
    ''' names to read from the reply.
    ''' </summary>
    Public Sub Download(inPath As String)
        _path = inPath
        Dim numberName As String = Nothing
        Dim requestName As String = Nothing
        Try
            Me.makeRequest(numberName, requestName)
            Dim node = Common.GetRootNode
            Dim numberNode As XmlNode = Common.GetNode(node, numberName)
            Dim requestNode As XmlNode = Common.GetNode(node, requestName)

            Dim nb As String = ""
            If numberNode IsNot Nothing Then nb = numberNode.InnerText
            ' Needs both elements and a non-empty number. Otherwise the ArgumentException lists
            ' what was missing, but the general catch below rewraps it as a connection problem.
            If numberNode IsNot Nothing AndAlso requestNode IsNot Nothing AndAlso numberNode.InnerText <> "" Then
                Dim dt As Double = Date.Now.ToOADate
                ' Example: OADate 1.25 becomes "00001.250000000000", so file names sort by time.
                ' The name is <stamp>_<id with invalid characters as _>_<number>_<type>.xml.
                Dim dtStr As String = dt.ToString("00000.000000000000")
                Dim filename As String = IO.Path.Combine(_path, dtStr & "_" & Common.ReplaceInvalidFileNameChars(_id, "_"c) & "_" & nb & "_" & _type.ToString & ".xml")
                Using sw As New IO.StreamWriter(filename)
                    sw.Write(requestNode.OuterXml)
                End Using
            Else
                Dim errMsg As String = "Unable to read message type: " & _type.ToString
                If requestNode Is Nothing Then errMsg &= Environment.NewLine & "Invalid node name: " & requestName
                If numberNode Is Nothing Then
                    errMsg &= Environment.NewLine & "Invalid number name: " & numberName
                Else
                    If nb = "" Then errMsg &= Environment.NewLine & "Invalid number: " & nb
                End If
                Throw New ArgumentException(errMsg)
            End If

            ' Only QREQ mails carry images. A missing quoteRequestVersionNumber element makes
            ' verNode Nothing and fails as a connection problem.
            Select Case Type
                Case PNET.MailType.QREQ
                    Dim verNode As XmlNode = Common.GetNode(node, "quoteRequestVersionNumber")
                    ' readImages needs a whole XmlDocument, not a node.
                    Dim reply = Common.GetRootNodeDoc
                    Dim imgarray() As xmlImage = readImages(reply, nb, verNode.InnerText)
                    For Each I As xmlImage In imgarray
                        Me.loadImage(I)
                    Next
            End Select
        Catch e As Web.Services.Protocols.SoapException
            ' When reply text exists, the fault is saved and the method returns without an error.
            ' Only a fault with no captured reply is rethrown.
            If Not String.IsNullOrEmpty(Common.InXml) Then
                Dim faultXml As String = String.Format("<{0}>{1}</{0}>", "messageID", _id)
                Dim FP As String = ""
                With New IO.DirectoryInfo(_path).Parent
                    FP = .FullName
                End With
                Common.SaveFault(Common.GetFaultNode(Common.GetRootNode), faultXml, FP)
            Else
                Throw New Exception("Unable to retrieve message ID: " & _id.ToString & "." & vbNewLine & e.Message, e)
            End If
        Catch ex As Exception
            Throw New Exception("Connection problem - Unable to retrieve message ID: " & _id.ToString & "." & vbNewLine & ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' deleteMail failures propagate as they are. Afterwards the reply is checked for a fault node,
    ''' which is saved with a messageID fragment.
    ''' </summary>
    Public Sub Delete()
        Dim del As New PNET.deleteMail
        del.credential = _cred
        del.messageId = _id
        Dim resp As PNET.deleteMailResponse = _service.deleteMail(del)

        Dim node = Common.GetFaultNode(Common.GetRootNode)
        If node IsNot Nothing Then
            Dim faultXml As String = String.Format("<{0}>{1}</{0}>", "messageID", ID)
            Dim FP As String = ""
            With New IO.DirectoryInfo(_path).Parent
                FP = .FullName
            End With
            Common.SaveFault(node, faultXml, FP)
        End If
    End Sub

    ''' <summary>
    ''' Both services get a 300,000 ms (5 minute) timeout. Each *.xml file in path is routed by
    ''' name: "Inv" goes to the tax invoice service, a status marker to updateRepairStatus, and
    ''' anything else to submitQuote.
    ''' </summary>
    Public Shared Sub SendMail(credentials As PNET.Credential, path As String, impath As String)
        'get sendPic obj to send mail or status to be updated.
        Dim service As New PNET.Quote4_1
        Dim invSrvc As New PNETInvoice.TaxInvoice2
        'Created new invoice service for Taxinvoice PNET call
        invSrvc.Timeout = 5 * 60 * 1000
        service.Timeout = 5 * 60 * 1000

        For Each sf As String In IO.Directory.GetFiles(path, "*.xml")
            Dim sr As IO.StreamReader = Nothing
            Try
                sr = New IO.StreamReader(sf)
                ' The file text is placed in Common.OutXml before any service call for that file.
                Common.OutXml = sr.ReadToEnd
                'First check if a invoice exists
                If InStr(IO.Path.GetFileName(sf), "Inv") > 0 Then
                    Dim sendInv As New PNETInvoice.SubmitTaxInvoice
                    'Tax invoice soap message sent to the PNET
                    Dim respTaxI As New PNETInvoice.SubmitTaxInvoiceResponse
                    sendInv.abn = 123
                    respTaxI = invSrvc.submitTaxInvoice(sendInv)
                    ' Passes the invoice response, the source file and the folder on for saving.
                    Common.SaveInv(respTaxI, sf, path)

                    'Then check for status update required files
                ElseIf sendStatus(sf) > 0 Then
                    Dim sendSt As New PNET.updateRepairStatus
                    Dim respst As New PNET.updateRepairStatusResponse
                    sendSt.credential = credentials
                    respst = service.updateRepairStatus(sendSt)
                Else
                    Dim sendp As New PNET.submitQuote
                    sendp.credential = credentials
                    Dim resp As New PNET.submitQuoteResponse
                    resp = service.submitQuote(sendp)
                    ' Photos are sent only for a Draft result. The names come from the companion
                    ' text file, and each file is read from impath\<quote no>\images.
                    If resp.quoteSubmissionStatus = PNET.QuoteSubmissionStatusType.Draft Then
                        Dim qimgs() As String = setImages(sf, path)
                        For Each image In qimgs
                            ' Example: "Q55_3.jpg" gives quote number "Q55", so the file read is
                            ' impath\Q55\images\Q55_3.jpg.
                            Dim qNo As String = getQuoteNo(image)
                            If image <> "" Then
                                Dim image64 As New PNET.submitPhoto
                                Try
                                    image64.credential = credentials
                                    image64.imageType = PNET.ImageType.JPEG
                                    image64.pnetQuoteNumber = resp.pnetQuoteNumber
                                    image64.quoteImageId = getPhotoID(image)
                                    Dim _path As String = IO.Path.Combine(impath & "\" & qNo & "\images", image)
                                    image64.image = imageArr(_path)
                                    service.submitPhoto(image64)
                                Catch e As Web.Services.Protocols.SoapException
                                    If Not String.IsNullOrEmpty(Common.InXml) Then
                                        Dim FP As String = ""
                                        With New IO.DirectoryInfo(path).Parent
                                            FP = .FullName
                                        End With
                                        Common.SaveFault(Common.GetRootNode, Nothing, FP)
                                        ' Cleared so that later checks of Common.InXml in this
                                        ' method do not see this photo's reply.
                                        Common.InXml = String.Empty
                                    End If
                                Catch ex As Exception
                                    Throw New Exception("Connection problem - Unable to upload image ID: " & image64.quoteImageId.ToString & vbNewLine & ex.Message, ex)
                                End Try
                            End If
                        Next
                    End If
                    ' Runs for every submitQuote result, draft or not, and joins the quote number
                    ' and status with an underscore.
                    Common.SaveQno(resp.pnetQuoteNumber.ToString & "_" & resp.quoteSubmissionStatus, sf, path)
                End If
                ' The reader stays open until every call for the file has finished. Both catch
                ' blocks close it as well.
                If sr IsNot Nothing Then
                    sr.Close()
                End If
            Catch e As Web.Services.Protocols.SoapException
                If sr IsNot Nothing Then
                    sr.Close()
                End If

                If Not String.IsNullOrEmpty(Common.InXml) Then
                    Dim FP As String = ""
                    With New IO.DirectoryInfo(path).Parent
                        FP = .FullName
                    End With
                    Common.SaveFault(Common.GetRootNode, Nothing, FP)
                End If
                ' A SOAP fault on one file shows a message box, and the loop goes on to the
                ' next file. With no captured reply the exception's own message is shown.
                MsgBox("Unable to send mails. " & sf & vbNewLine & If(String.IsNullOrEmpty(Common.InXml), e.Message, faultMsg(Common.InXml)))
            Catch ex As Exception
                If sr IsNot Nothing Then
                    sr.Close()
                End If
                ' Unlike a SOAP fault, this stops processing of the remaining files.
                Throw New Exception("Connection problem - Unable to send mails." & vbNewLine & ex.Message, ex)
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Returns the text before the last underscore, or "" when there is none. Example: "Q55_3.jpg"
    ''' gives "Q55".
    ''' </summary>
    Private Shared Function getQuoteNo(ByVal fileName As String) As String
        Dim Ret As String = String.Empty
        Dim I As Integer = fileName.LastIndexOf("_")
        If I > -1 Then
            Ret = fileName.Substring(0, I)
        End If
        Return Ret
    End Function
End Class
