' Fetches pending messages from a quote service and saves each message's reply element as an XML
' file, downloading the listed photos for quote requests. It also sends outgoing XML files as tax
' invoices, repair status updates or new quotes with photos. GetMailList builds one PNetMail per
' listed message, all sharing one Quote4 client and credential set. Download calls the service
' operation for the message type, reads the reply through Common rather than the returned objects,
' and writes the response node to disk; Delete uses the folder Download stored. SOAP faults are
' saved with Common.SaveFault in the parent of the working folder, and other failures are rethrown
' wrapped with the message, image or file they concern.
Imports System.Drawing.Imaging
Imports System.Xml
Imports System.IO
Imports System.Drawing
Imports MailWeb.PNET

Public Class PNetMail
    Private _id As String
    Private _type As PNET.MailType
    ''' <summary>
    ''' Working folder, assigned only by Download; loadImage, Delete and the fault handlers build
    ''' paths from it.
    ''' </summary>
    Private _path As String = Nothing
    Private _cred As PNET.Credential = Nothing
    ''' <summary>
    ''' Client shared by every PNetMail created by the same GetMailList call.
    ''' </summary>
    Private _service As Quote4 = Nothing

    Public Sub New(ByVal id As String, ByVal type As MailType, ByVal service As PNET.Quote4, ByVal credentials As PNET.Credential)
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
    ''' Maps each listed mail to a PNetMail in the same order, handing on the shared client and
    ''' credentials; a Nothing array fails on .Length and surfaces from GetMailList as a connection
    ''' problem.
    ''' </summary>
    Private Shared Function readMails(ByVal mails() As PNET.Mail, ByVal service As PNET.Quote4, ByVal credentials As PNET.Credential) As PNetMail()
        Dim msgs() As PNetMail = Array.CreateInstance(GetType(PNetMail), mails.Length)
        Dim ind As Integer = 0
        For Each mail As PNET.Mail In mails
            With mail
                msgs(ind) = New PNetMail(.messageId, .mailType, service, credentials)
            End With
            ind = ind + 1
        Next
        Return msgs
    End Function
    ''' <summary>
    ''' One photo to fetch for a quote request: request number, version and image ID, with the type
    ''' set to JPEG by the constructor.
    ''' </summary>
    Private Structure xmlImage
        Public Number As String
        Public Version As Integer
        Public ImageId As String
        Public Type As PNET.ImageType

        Public Sub New(ByVal number As String, ByVal version As Integer, ByVal imageId As String)
            Me.Number = number
            Me.Version = version
            Me.ImageId = imageId
            Me.Type = PNET.ImageType.JPEG
        End Sub
        ''' <summary>
        ''' Example: number "Q1", version 2 and image ID "7" give "Q1_2_7.jpg"; any other image type
        ''' would use its enum name as the extension.
        ''' </summary>
        Public ReadOnly Property FileName() As String
            Get
                Dim ext As String = Me.Type.ToString
                If (Me.Type = PNET.ImageType.JPEG) Then
                    ext = "jpg"
                End If
                Return Number & "_" & Version & "_" & ImageId & "." & ext
            End Get
        End Property
    End Structure
    ''' <summary>
    ''' Collects every quoteRequestImageId element of the reply, in document order, into xmlImage
    ''' values that carry the request number and version.
    ''' </summary>
    Private Function readImages(ByVal imgList As XmlDocument, ByVal number As String, ByVal versionString As String) As xmlImage()
        Dim prefix As String = ""
        Dim rootNode As XmlNode = Common.GetNode(imgList, "quoteRequestImageId")
        ' GetElementsByTagName matches the qualified name, so when the node Common.GetNode finds
        ' has a prefix the search uses "prefix:quoteRequestImageId"; elements written with another
        ' prefix are not found.
        If (rootNode IsNot Nothing AndAlso rootNode.Prefix <> "") Then
            prefix = rootNode.Prefix & ":"
        End If
        Dim nodes As XmlNodeList = imgList.GetElementsByTagName(prefix & "quoteRequestImageId")
        ' With no matching elements this declares an empty array (upper bound -1), so the version
        ' string is never parsed; otherwise a non-numeric version throws FormatException.
        Dim imageArr(nodes.Count - 1) As xmlImage
        If (imageArr.Length > 0) Then
            Dim version As Integer = Integer.Parse(versionString)
            Dim n As XmlNode
            Dim text As String
            Dim ind As Integer
            For Each n In nodes
                text = n.InnerText
                imageArr(ind) = New xmlImage(number, version, text)
                ind = ind + 1
            Next
        End If
        Return imageArr
    End Function

    ''' <summary>
    ''' Returns 1 when the text contains any of the four markers and 0 otherwise; SendMail passes
    ''' the full path, so folder names count as well.
    ''' </summary>
    Private Shared Function sendStatus(ByVal filename As String) As Integer
        Dim t As Integer
        If InStr(filename, "COMP") > 0 Or InStr(filename, "TRAC") > 0 Or InStr(filename, "NECD") > 0 Or InStr(filename, "PICK") > 0 Then
            t = 1
        End If
        Return t
    End Function

    Private Shared Function setImages(ByVal filename As String, ByVal path As String) As String()
        'read the text file for quoterequest containing the filenames for images.
        'the image filename is mailref_RepairerID_YYYYMMDDHHMMSS_n.jpg taken from the repairer website.
        Dim images(-1) As String
        Try
            ' Example: for a file named Q5_a.xml, Dir gives "Q5_a.xml", the text before the first
            ' underscore is "Q5", and the list is read from Q5.txt in path.
            Dim name As String = Dir(filename)
            Dim pos As Integer = InStr(name, "_")
            ' A name with no underscore, or a file Dir cannot find, gives pos 0, and Left with
            ' length -1 throws; the catch turns that into the "contains errors" exception.
            name = Left(name, pos - 1)
            If Dir(path & "\" & name & ".txt") <> "" Then
                Dim Reader As StreamReader
                Dim str As String
                Reader = New StreamReader(path & "\" & name & ".txt")
                str = Reader.ReadToEnd()
                ' One entry per line; a trailing line break leaves an empty last entry, which
                ' SendMail skips. With no list file the empty array is returned and no photos are
                ' sent.
                images = Split(str, vbNewLine)
                Reader.Close()
            End If
        Catch
            Throw New Exception("Image file " & filename & " contains errors")
        End Try
        Return images
    End Function

    Private Shared Function getPhotoID(ByVal imgFileName As String) As String
        'take the part of the filename after the first underscore, without the extension, as the image ID
        Dim id As String = ""
        Try
            id = imgFileName
            Dim pos As Integer = InStr(id, "_")
            ' Example: "A_17.jpg" gives pos 2 and length 8-4-2 = 2, so the ID is "17"; the four
            ' characters dropped assume a dot and three-letter extension, and with no underscore
            ' the whole name less its last four characters is returned.
            id = Mid(id, pos + 1, Len(id) - 4 - pos)
        Catch
            Throw New Exception("Image" & imgFileName & " not found")
        End Try
        Return id
    End Function
    Private Shared Function faultMsg(ByVal soapstring As String) As String
        'retrieve the message text of a soap fault
        Dim xmlString As String
        Dim fault As XmlDocument
        xmlString = soapstring
        fault = New XmlDocument()
        ' Text that is not well-formed XML makes LoadXml throw, and that exception leaves the SOAP
        ' catch block in SendMail that calls this method.
        fault.LoadXml(xmlString)
        ' The result is the text of the node Common.GetNode finds for "message", or an empty
        ' string when none is found.
        Dim node As XmlNode = Common.GetNode(fault, "message")
        Dim msg As String = ""
        If node IsNot Nothing Then
            msg = node.InnerText
        End If
        Return msg
    End Function
    Private Shared Function imageArr(ByVal imgFileName As String) As Byte()
        'convert image to binary array
        Dim file As New FileInfo(imgFileName)
        Dim numBytes As Long = file.Length
        ' Sizing with numBytes - 1 makes the array exactly as long as the file; an empty file
        ' gives an empty array.
        Dim bytes(numBytes - 1) As Byte
        Dim fs As FileStream = file.OpenRead()
        fs.Read(bytes, 0, numBytes)
        fs.Close()
        Return bytes
    End Function

    Private Sub loadImage(ByVal img As xmlImage)
        'Set inputs for image
        Dim getPic As New PNET.getPhoto
        With getPic
            .credential = Me._cred
            .quoteRequestNumber = img.Number
            .quoteRequestVersionNumber = img.Version
            .quoteRequestImageId = img.ImageId
        End With
        Try
            ' The returned object is not read; the image comes from Common.GetRootNode() after the
            ' call, so this relies on Common holding this call's reply.
            Dim Result As PNET.getPhotoResponse = Me._service.getPhoto(getPic)
            Dim root As XmlNode = Common.GetRootNode()
            Dim node As XmlNode = Common.GetNode(root, "image")
            Dim b64char As Char() = node.InnerText.ToCharArray
            ' The "image" text is Base64; decoding it and building a Bitmap means data that is not
            ' a readable image throws before anything is written.
            Dim imgInBytes As Byte() = System.Convert.FromBase64CharArray(b64char, 0, b64char.Length)
            Dim mstream As New MemoryStream(imgInBytes)
            Dim jpegImage As System.Drawing.Bitmap
            jpegImage = New System.Drawing.Bitmap(mstream)
            With img
                ' Only JPEG entries are written, into _path under FileName; xmlImage starts as
                ' JPEG, so every image from readImages is saved.
                Select Case .Type
                    Case PNET.ImageType.JPEG
                        jpegImage.Save(Path.Combine(Me._path, Common.ReplaceInvalidFileNameChars(.FileName, "_"c)), ImageFormat.Jpeg)
                End Select
            End With
            jpegImage.Dispose()
            mstream.Close()
        Catch ex As System.Web.Services.Protocols.SoapException
            ' With a captured reply, the fault node is saved in the parent of _path together with
            ' the number, version and image ID; either way an exception naming the image ID
            ' follows.
            If Not String.IsNullOrEmpty(Common.InXml) Then
                Dim xml As New System.Text.StringBuilder()
                xml.AppendFormat("<{0}>{1}</{0}>", "quoteRequestNumber", img.Number)
                xml.AppendFormat("<{0}>{1}</{0}>", "quoteRequestVersion", img.Version)
                xml.AppendFormat("<{0}>{1}</{0}>", "quoteRequestImageId", img.ImageId)
                Dim path As String = ""
                With New DirectoryInfo(Me._path)
                    path = .Parent.FullName
                End With
                Common.SaveFault(Common.GetFaultNode(Common.GetRootNode()), xml.ToString, path)
            End If
            Throw New Exception("Unable to retrieve image ID: " & img.ImageId.ToString & "." & vbCrLf & ex.Message, ex)
        Catch ex As Exception
            ' Any other failure, such as a missing "image" node or bad Base64, is reported as a
            ' connection problem.
            Throw New Exception("Connection problem - Unable to retrieve image ID: " & img.ImageId.ToString & "." & vbCrLf & ex.Message, ex)
        End Try

    End Sub
    ''' <summary>
    ''' Calls the service operation for this mail's type and reports through the ByRef arguments
    ''' which reply element holds the reference number and which element Download saves.
    ''' </summary>
    Private Sub makeRequest(ByRef numberNodeName As String, ByRef requestNodeName As String)
        ' These defaults stand when the type matches no case: no call is made, and Download then
        ' looks for getQuoteRequestResponse.
        numberNodeName = "quoteRequestNumber"
        requestNodeName = "getQuoteRequestResponse"

        Try
            Select Case Me.Type
                Case PNET.MailType.QREQ, PNET.MailType.QMQR 'Received QuoteRequest and Modified quoterequest
                    Dim requestQ As PNET.getQuoteRequest = New PNET.getQuoteRequest
                    With requestQ
                        .credential = Me._cred
                        .messageId = Me.ID
                    End With
                    Dim Result As PNET.getQuoteRequestResponse
                    Result = Me._service.getQuoteRequest(requestQ)

                    numberNodeName = "quoteRequestNumber"
                    requestNodeName = "getQuoteRequestResponse"

                    ' A modified quote request makes a second call, and getQuoteResponse is saved
                    ' instead of the quote request reply.
                    If Me.Type = PNET.MailType.QMQR Then
                        Dim varGetQuote As PNET.getQuote = New PNET.getQuote
                        With varGetQuote
                            .credential = Me._cred
                            .messageId = Me._id
                        End With
                        Dim AQR As PNET.getQuoteResponse
                        AQR = Me._service.getQuote(varGetQuote)

                        numberNodeName = "quoteRequestNumber"
                        requestNodeName = "getQuoteResponse"

                    End If
                Case PNET.MailType.ADQT 'Adjusted quote
                    Dim varADQT As PNET.getAdjustedQuote = New PNET.getAdjustedQuote
                    With varADQT
                        .credential = Me._cred
                        .messageId = Me.ID
                    End With
                    Dim AQR As PNET.getAdjustedQuoteResponse
                    AQR = Me._service.getAdjustedQuote(varADQT)

                    numberNodeName = "quoteRequestNumber"
                    requestNodeName = "getAdjustedQuoteResponse"

                Case PNET.MailType.AUQT, PNET.MailType.EWAP
                    Dim varAUQT As PNET.getAuthorisedQuote = New PNET.getAuthorisedQuote
                    With varAUQT
                        .credential = Me._cred
                        .messageId = Me.ID
                    End With
                    Dim AQR As PNET.getAuthorisedQuoteResponse
                    AQR = Me._service.getAuthorisedQuote(varAUQT)

                    numberNodeName = "quoteRequestNumber"
                    requestNodeName = "getAuthorisedQuoteResponse"

                Case PNET.MailType.ARES ' Assessment Result

                    Dim varAssmntResult As PNET.getAssmntResult = New PNET.getAssmntResult
                    With varAssmntResult
                        .credential = Me._cred
                        .messageId = Me.ID
                    End With

                    Dim AAR As PNET.getAssmntResultResponse = Me._service.getAssmntResult(varAssmntResult)

                    requestNodeName = "getAssmntResultResponse"
                    ' Assessment results carry their number under pnetOriginalQuoteNumber, not
                    ' quoteRequestNumber.
                    numberNodeName = "pnetOriginalQuoteNumber"

                Case PNET.MailType.RRQT
                    Dim varReqQte As PNET.getReqForRevQte = New PNET.getReqForRevQte
                    With varReqQte
                        .credential = Me._cred
                        .messageId = Me.ID
                    End With
                    Dim RRQ As PNET.getReqForRevQteResponse
                    RRQ = Me._service.getReqForRevQte(varReqQte)

                    requestNodeName = "getReqForRevQteResponse"
                    numberNodeName = "quoteRequestNumber"


                Case PNET.MailType.QRCN
                    Dim varQRC As PNET.getQRCancellation = New PNET.getQRCancellation
                    With varQRC
                        .credential = Me._cred
                        .messageId = Me.ID
                    End With
                    Dim QRC As PNET.getQRCancellationResponse
                    QRC = Me._service.getQRCancellation(varQRC)

                    requestNodeName = "getQRCancellationResponse"
                    numberNodeName = "quoteRequestNumber"
                Case PNET.MailType.QTDL
                    Dim varQD As PNET.getQuoteDeletion = New PNET.getQuoteDeletion
                    With varQD
                        .credential = Me._cred
                        .messageId = Me.ID
                    End With
                    Dim QD As PNET.getQuoteDeletionResponse
                    QD = Me._service.getQuoteDeletion(varQD)

                    ' Quote deletions carry the number under pnetQuoteNumber, while both backout
                    ' types use pnetQuoteRequestNumber.
                    numberNodeName = "pnetQuoteNumber"
                    requestNodeName = "getQuoteDeletionResponse"

                Case PNET.MailType.BACA
                    Dim varBDQ As PNET.getBackoutAssmnt = New PNET.getBackoutAssmnt
                    With varBDQ
                        .credential = Me._cred
                        .messageId = Me.ID
                    End With
                    Dim BDQ As PNET.getBackoutAssmntResponse
                    BDQ = Me._service.getBackoutAssmnt(varBDQ)

                    numberNodeName = "pnetQuoteRequestNumber"
                    requestNodeName = "getBackoutAssmntResponse"
                Case PNET.MailType.MANQ
                    Dim varMANQ As PNET.getQuote = New PNET.getQuote
                    With varMANQ
                        .credential = Me._cred
                        .messageId = Me.ID
                    End With
                    Dim MANQ As PNET.getQuoteResponse
                    ' MANQ makes the same getQuote call as the second step of QMQR and saves the
                    ' same element.
                    MANQ = Me._service.getQuote(varMANQ)
                    numberNodeName = "quoteRequestNumber"
                    requestNodeName = "getQuoteResponse"
                Case PNET.MailType.BCQR
                    Dim requestB As PNET.getBackoutCancelledQR = New PNET.getBackoutCancelledQR
                    With requestB
                        .credential = Me._cred
                        .messageId = Me.ID
                    End With
                    Dim BDQ As PNET.getBackoutCancelledQRResponse
                    BDQ = Me._service.getBackoutCancelledQR(requestB)
                    numberNodeName = "pnetQuoteRequestNumber"
                    requestNodeName = "getBackoutCancelledQRResponse"
            End Select

        Catch ex As System.Web.Services.Protocols.SoapException
            ' SOAP faults are reported as "read" and other errors as "load"; Download's general
            ' handler wraps either one again.
            Throw New Exception("Unable to read message " & Me.Type & " - " & Me.ID & vbCrLf & ex.Message, ex)
        Catch ex As Exception
            Throw New Exception("Unable to load message " & Me.Type & " - " & Me.ID & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    Public Shared Function GetMailList(ByVal credentials As PNET.Credential, ByVal inPath As String) As PNetMail()
        Dim lst() As PNetMail = {}

        Try
            ' One new client per call; every PNetMail returned holds it for its later Download and
            ' Delete calls.
            Dim service As Quote4 = New Quote4
            'Set the inputs for the requests
            Dim PD As PNET.getMails = New PNET.getMails
            With PD
                .credential = credentials
            End With

            Dim out As PNET.getMailsResponse = service.getMails(PD)
            lst = readMails(out.mails, service, credentials)

        Catch ex As System.Web.Services.Protocols.SoapException
            If Not String.IsNullOrEmpty(Common.InXml) Then
                Dim path As String = ""
                With New DirectoryInfo(inPath)
                    path = .Parent.FullName
                End With
                ' The fault is saved in the parent of inPath, and unlike Download the exception is
                ' still thrown.
                Common.SaveFault(Common.GetRootNode(), Nothing, path)
            End If
            Throw New Exception("Unable to read mails." & vbCrLf & ex.Message, ex)
        Catch ex As Exception
            Throw New Exception("Connection problem - Unable to read mails." & vbCrLf & ex.Message, ex)
        End Try

        ' Reached only when the list call succeeds; every failure path throws.
        Return lst
    End Function
    Public Sub Download(ByVal inPath As String)
        ' Stored first so loadImage, the fault handler and a later Delete can build paths from it.
        Me._path = inPath
        Dim numberNodeName As String = Nothing
        Dim requestNodeName As String = Nothing

        Try
            Me.makeRequest(numberNodeName, requestNodeName)

            Dim root As XmlNode = Common.GetRootNode()
            Dim numberNode As XmlNode = Common.GetNode(root, numberNodeName)
            Dim requestNode As XmlNode = Common.GetNode(root, requestNodeName)
            Dim number As String = ""

            If numberNode IsNot Nothing Then
                number = numberNode.InnerText
            End If

            ' The file is written only when both nodes exist and the number is non-empty.
            If (numberNode IsNot Nothing AndAlso requestNode IsNot Nothing AndAlso numberNode.InnerText <> "") Then
                ' Example: ID "M1", number "Q9" and type QREQ give "M1_quoteQ9_QREQ.xml" in
                ' inPath; an existing file of that name is overwritten.
                Dim nPath As String = Path.Combine(Me._path, Common.ReplaceInvalidFileNameChars(Me._id, "_"c) & "_quote" & Common.ReplaceInvalidFileNameChars(number, "_"c) & "_" & Me._type.ToString & ".xml")
                Using sw As New StreamWriter(nPath)
                    ' OuterXml keeps the response element itself, not just its children.
                    sw.Write(requestNode.OuterXml)
                End Using

            Else
                ' Each missing piece adds a line; the ArgumentException is caught by the general
                ' handler below and rewrapped as a connection problem.
                Dim msg As String = "Unable to read message type: " & Me._type.ToString
                If requestNode Is Nothing Then
                    msg = msg & System.Environment.NewLine & "Invalid node name: " & requestNodeName
                End If
                If numberNode Is Nothing Then
                    msg = msg & System.Environment.NewLine & "Invalid number name: " & numberNodeName
                ElseIf number = "" Then
                    msg = msg & System.Environment.NewLine & "Invalid number: " & number
                End If
                Throw New ArgumentException(msg)
            End If

            ' Only QREQ downloads photos; QMQR does not, though it also reads a quote request.
            Select Case Me._type
                Case PNET.MailType.QREQ 'quoterequest includes images

                    'read the image list and download each image

                    Dim verNode As XmlNode = Common.GetNode(root, "quoteRequestVersionNumber")
                    Dim doc As XmlDocument = Common.GetRootNodeDoc()
                    Dim images() As xmlImage = Me.readImages(doc, number, verNode.InnerText)
                    For Each img As xmlImage In images
                        ' Photos are fetched in order; the first failure stops the rest, and the
                        ' XML already written stays on disk.
                        Me.loadImage(img)
                    Next

            End Select
        Catch ex As System.Web.Services.Protocols.SoapException
            ' With a captured reply the fault is saved beside the working folder and Download
            ' returns without throwing.
            If Not String.IsNullOrEmpty(Common.InXml) Then
                Dim xml As String = String.Format("<{0}>{1}</{0}>", "messageID", Me.ID)
                Dim path As String = ""
                With New DirectoryInfo(Me._path)
                    path = .Parent.FullName
                End With
                Common.SaveFault(Common.GetFaultNode(Common.GetRootNode()), xml, path)
            Else
                ' Without a captured reply the fault becomes an exception naming the message ID.
                Throw New Exception("Unable to retrieve message ID: " & Me._id.ToString & "." & vbCrLf & ex.Message, ex)
            End If

        Catch ex As Exception
            Throw New Exception("Connection problem - Unable to retrieve message ID: " & Me._id.ToString & "." & vbCrLf & ex.Message, ex)
        End Try
    End Sub

    Public Sub Delete()
        Dim req As New deleteMail()
        With req
            .credential = Me._cred
            .messageId = Me.ID
        End With
        ' The returned object is not read; the outcome is taken from Common afterwards.
        Dim out As deleteMailResponse = Me._service.deleteMail(req)
        Dim fault As XmlNode = Common.GetFaultNode(Common.GetRootNode())
        ' A fault is saved with the message ID, not thrown, so the caller sees no error.
        If fault IsNot Nothing Then
            Dim xml As String = String.Format("<{0}>{1}</{0}>", "messageID", Me.ID)
            Dim path As String = ""
            ' Uses _path, which only Download sets, so Download must have run on this object
            ' first.
            With New DirectoryInfo(Me._path)
                path = .Parent.FullName
            End With
            Common.SaveFault(fault, xml, path)
        End If
    End Sub

    Public Shared Sub SendMail(ByVal credentials As PNET.Credential, ByVal path As String, ByVal impath As String)
        Dim repairer As Quote4 = New Quote4
        Dim inv As PNETInvoice.TaxInvoice2 = New PNETInvoice.TaxInvoice2
        ' Timeout is in milliseconds, so each call on either client may take up to five minutes.
        inv.Timeout = 300000
        repairer.Timeout = 300000
        'send all xml files in path
        For Each File As String In Directory.GetFiles(path, "*.xml") 'sendmail
            ' Declared per file so every exit path can close the reader opened for that file.
            Dim filereader As StreamReader = Nothing
            Try
                filereader = New StreamReader(File)
                ' The whole file is placed in Common.OutXml before the service call. Paths
                ' containing "Inv" go as tax invoices, then status-marker paths as repair status
                ' updates, and the rest as new quotes; this order decides when a path matches more
                ' than one.
                Common.OutXml = filereader.ReadToEnd()

                'submit a tax invoice
                If InStr(File, "Inv") > 0 Then
                    Dim Invq As PNETInvoice.SubmitTaxInvoice = New PNETInvoice.SubmitTaxInvoice
                    Dim Invr As PNETInvoice.SubmitTaxInvoiceResponse = New PNETInvoice.SubmitTaxInvoiceResponse
                    Invq.abn = 123
                    Invr = inv.submitTaxInvoice(Invq)
                    ' The reply, the source file and its folder are handed to Common.SaveInv.
                    Common.SaveInv(Invr, File, path)

                ElseIf sendStatus(File) > 0 Then
                    Dim stat As PNET.updateRepairStatus = New PNET.updateRepairStatus
                    Dim statr As PNET.updateRepairStatusResponse = New PNET.updateRepairStatusResponse
                    'submit repair status
                    stat.credential = credentials
                    statr = repairer.updateRepairStatus(stat)

                Else
                    'submit a new q
                    Dim subq As PNET.submitQuote = New PNET.submitQuote
                    Dim subr As PNET.submitQuoteResponse = New PNET.submitQuoteResponse
                    subq.credential = credentials
                    subr = repairer.submitQuote(subq)

                    'get and upload the images for the Q
                    'upload images for Draft quotes only
                    If (subr.quoteSubmissionStatus = PNET.QuoteSubmissionStatusType.Draft) Then
                        ' Photos are sent only when the quote comes back as Draft; their names
                        ' come from the text list beside the file, and the image files are read
                        ' from impath.
                        Dim images() As String = setImages(File, path)
                        For Each image As String In images
                            If (image <> "") Then
                                Dim down As PNET.submitPhoto = New PNET.submitPhoto
                                ' A SOAP fault on one photo is saved when a reply was captured,
                                ' then the next photo is tried; any other error ends the whole
                                ' send.
                                Try
                                    down.credential = credentials
                                    down.imageType = PNET.ImageType.JPEG
                                    down.pnetQuoteNumber = subr.pnetQuoteNumber
                                    down.quoteImageId = getPhotoID(image)
                                    down.image = imageArr(System.IO.Path.Combine(impath, image))
                                    repairer.submitPhoto(down)
                                Catch ex As System.Web.Services.Protocols.SoapException

                                    If Not String.IsNullOrEmpty(Common.InXml) Then
                                        Dim branchpath As String = ""
                                        With New DirectoryInfo(path)
                                            branchpath = .Parent.FullName
                                        End With
                                        Common.SaveFault(Common.GetRootNode(), Nothing, branchpath)
                                        ' Cleared after saving, so a later check of Common.InXml
                                        ' for this file sees no captured reply unless a new one
                                        ' arrives.
                                        Common.InXml = String.Empty
                                    End If

                                Catch ex As Exception
                                    Throw New Exception("Connection problem - Unable to upload image ID: " & down.quoteImageId.ToString & vbCrLf & ex.Message, ex)

                                End Try
                            End If
                        Next
                    End If
                    ' Every quote's number and status are recorded through Common.SaveQno, whether
                    ' it came back as Draft or not.
                    Common.SaveQno(subr.pnetQuoteNumber.ToString & "_" & subr.quoteSubmissionStatus, File, path)
                End If
                ' Closes the reader on success; each catch below closes it too before reporting.
                If filereader IsNot Nothing Then
                    filereader.Close()
                End If
            Catch ex As System.Web.Services.Protocols.SoapException
                If filereader IsNot Nothing Then
                    filereader.Close()
                End If
                If Not String.IsNullOrEmpty(Common.InXml) Then
                    Dim branchpath As String = ""
                    With New DirectoryInfo(path)
                        branchpath = .Parent.FullName
                    End With
                    Common.SaveFault(Common.GetRootNode(), Nothing, branchpath)
                End If
                ' A SOAP fault on one file shows a message and moves on to the next file. Other
                ' errors stop the loop. With no captured reply the exception's own message is shown.
                MsgBox("Unable to send mails. " & File & vbNewLine & If(String.IsNullOrEmpty(Common.InXml), ex.Message, PNetMail.faultMsg(Common.InXml)))

            Catch ex As Exception
                If filereader IsNot Nothing Then
                    filereader.Close()
                End If
                ' Any error other than a SOAP fault stops the loop, leaving later files unsent.
                Throw New Exception("Connection problem - Unable to send mails." & vbCrLf & ex.Message, ex)
            End Try
        Next
    End Sub
End Class ' PNetMail
