' Moves messages between this program and a remote SOAP quote service (Quote4). GetMailList lists
' the mailbox and wraps each message's id and type in a PNetMail that shares one service client
' and credential. Download picks the fetch operation for that type, then finds the quote number
' and response element in the reply XML that Common keeps, and writes that element to a file. For
' quote requests it then fetches each listed photo. Delete removes the message, and SendMail
' uploads every outgoing XML file in a folder as an invoice, a repair-status update or a quote
' with photos. Replies and faults are read back through Common's shared state, so each read must
' directly follow its call; faults are saved in the parent of the working folder.
Imports MailWeb2.PNET.Credential
Imports System.IO
Imports System.Xml
Imports System.Threading
Imports System.Xml.XPath
Imports System.Drawing
Imports System.Security.Cryptography.X509Certificates
Imports System.Xml.Serialization
Imports MailWeb2.PNET
Imports System.ComponentModel
Imports System.Drawing.Imaging

Public Class PNetMail

  Private _id As String
  Private _type As MailType
  ''' <summary>
  ''' Set only by Download. loadImage and Delete build the fault folder from it, so Download must
  ''' run first on the same instance.
  ''' </summary>
  Private _path As String = Nothing
  Private _cred As Credential = Nothing
  Private _service As Quote4 = Nothing
  ''' <summary>
  ''' One photo to fetch for a quote request: quote number, version and image id, plus the image
  ''' format, which the constructor always sets to JPEG.
  ''' </summary>
  Private Structure xmlImage
    Public Number As String
    Public Version As Integer
    Public ImageId As String
    Public Type As ImageType
    Public Sub New(ByVal quoteNumber As String, ByVal versionNumber As Integer, ByVal imageIdValue As String)
      Me.Number = quoteNumber
      Me.Version = versionNumber
      Me.ImageId = imageIdValue
      Type = ImageType.JPEG
    End Sub
    Public ReadOnly Property FileName() As String
      Get
        ' The extension is the enum name, except JPEG, which becomes "jpg". For example, number
        ' "Q1", version 2 and id "7" give "Q1_2_7.jpg", with any character invalid in a file name
        ' replaced by "_".
        Dim retVal As String = Type.ToString
        If Type = ImageType.JPEG Then retVal = "jpg"
        Return Common.ReplaceInvalidFileNameChars(Number & "_" & Version & "_" & ImageId & "." & retVal, "_"c)
      End Get
    End Property
  End Structure
  Public Sub New(ByVal id As String, ByVal type As MailType, ByVal service As Quote4, ByVal credentials As Credential)
    Me._id = id
    Me._type = type
    Me._service = service
    Me._cred = credentials
  End Sub


  Public Property ID As String
    Get
      Return _id
    End Get
    Set(ByVal value As String)
      _id = value
    End Set
  End Property

  Public Property Type As MailType
    Get
      Return _type
    End Get
    Set(ByVal value As MailType)
      _type = value
    End Set
  End Property

  ''' <summary>
  ''' Builds one PNetMail per listed message, in the same order, all sharing the caller's service
  ''' client and credential.
  ''' </summary>
  Private Shared Function readMails(ByVal mails() As PNET.Mail, ByVal service As Quote4, ByVal credentials As Credential) As PNetMail()
    Dim MyList As PNetMail() = Array.CreateInstance(GetType(PNetMail), mails.Length)
    Dim n As Integer = 0
    For Each m In mails
      With m
        MyList(n) = New PNetMail(.messageId, .mailType, service, credentials)
      End With
      n += 1
    Next
    Return MyList
  End Function
  ''' <summary>
  ''' The first quoteRequestImageId node found gives the namespace prefix, because
  ''' GetElementsByTagName matches the qualified name. With prefix "ns2" the search uses
  ''' "ns2:quoteRequestImageId". With no such node the result is an empty array.
  ''' </summary>
  Private Function readImages(ByVal imgList As XmlDocument, ByVal number As String, ByVal versionString As String) As xmlImage()
    Dim imgN As XmlNode = Common.GetNode(imgList, "quoteRequestImageId")
    Dim prefix As String = ""
    If Not imgN Is Nothing AndAlso imgN.Prefix <> "" Then prefix = imgN.Prefix & ":"
    Dim images As XmlNodeList = imgList.GetElementsByTagName(prefix & "quoteRequestImageId")
    Dim aImages As xmlImage() = CType(Array.CreateInstance(GetType(xmlImage), images.Count), xmlImage())
    If aImages.Length > 0 Then
      Dim i As Integer = 0
      ' The version string is parsed only when at least one image exists; a non-numeric value
      ' throws FormatException.
      Dim version As Integer = Integer.Parse(versionString)
      Dim str As String
      For Each img As XmlNode In images
        str = img.InnerText
        aImages(i) = New xmlImage(number, version, str)
        i += 1
      Next
    End If
    Return aImages
  End Function
  ''' <summary>
  ''' Returns 1 when the path contains COMP, TRAC, NECD or PICK anywhere (case-sensitive). Otherwise
  ''' it reaches the end without a Return and yields Integer's default of 0.
  ''' </summary>
  Private Shared Function sendStatus(ByVal filename As String) As Integer
    If InStr(filename, "COMP") > 0 Or InStr(filename, "TRAC") > 0 Or InStr(filename, "NECD") > 0 Or InStr(filename, "PICK") > 0 Then
      Return 1
    End If

  End Function
  ''' <summary>
  ''' Reads the photo list that goes with an outgoing file. The file name up to its first "_" names
  ''' a text file in the same folder, so "Q123_quote.xml" reads "Q123.txt", split on CRLF into photo
  ''' file names. With no list file an empty array is returned. A name with no "_" makes Left fail,
  ''' which is rethrown as an image-file error.
  ''' </summary>
  Private Shared Function setImages(ByVal filename As String, ByVal path As String) As String()

    Dim photoArr() As String = New String() {}
    Dim myPhoto As String
    Dim myPhotoList As String
    Dim myPhotoID As Integer
    Try
      myPhoto = Dir(filename, FileAttribute.Normal)
      myPhotoID = InStr(myPhoto, "_")
      myPhoto = Left(myPhoto, myPhotoID - 1)
      If Dir(path & "\" & myPhoto & ".txt", FileAttribute.Normal) <> "" Then
        Dim myReader As New StreamReader(path & "\" & myPhoto & ".txt")
        myPhotoList = myReader.ReadToEnd
        ' A trailing CRLF leaves an empty last entry; SendMail skips empty names.
        photoArr = Split(myPhotoList, vbCrLf)
        myReader.Close()
      End If
    Catch
      Throw New System.Exception("Image file " & filename & " contains errors")
    End Try
    Return photoArr

  End Function

  Private Shared Function getPhotoID(ByVal imgFileName As String) As String
    Dim photoRetVal As String = ""
    Dim seekPoint As Integer
    Try
      photoRetVal = imgFileName
      seekPoint = InStr(photoRetVal, "_")
      ' Takes the text between the first "_" and the four-character extension. For "Q1_07.jpg"
      ' (length 9), seekPoint is 3, so Mid starts at 4 with length 9-4-3=2 and gives "07".
      photoRetVal = Mid(photoRetVal, seekPoint + 1, Len(photoRetVal) - 4 - seekPoint)
    Catch
      Throw New System.Exception("Image" & imgFileName & " not found")
    End Try
    Return photoRetVal
  End Function
  Private Shared Function faultMsg(ByVal soapstring As String) As String
    Dim xml As New XmlDocument
    ' With no resolver, DTDs or external entities named in the reply are not fetched while
    ' parsing.
    xml.XmlResolver = Nothing
    xml.LoadXml(soapstring)
    ' Returns the text of the "message" node that Common.GetNode finds in the SOAP reply, or an
    ' empty string when there is none.
    Dim node As XmlNode = Common.GetNode(xml, "message")
    Dim retVal As String = ""
    If Not node Is Nothing Then retVal = node.InnerText
    Return retVal
  End Function

  Private Shared Function imageArr(ByVal imgFileName As String) As Byte()
    Dim info As New FileInfo(imgFileName)
    Dim num As Long = info.Length
    ' The buffer is sized to the file length, read in one Read call and closed before returning.
    Dim data(num - 1) As Byte
    Dim fs As FileStream = info.OpenRead()
    fs.Read(data, 0, num)
    fs.Close()
    Return data
  End Function
  ''' <summary>
  ''' Fetches one photo and saves it as a JPEG file named by img.FileName in _path.
  ''' </summary>
  Private Sub loadImage(ByVal img As PNetMail.xmlImage)

    Dim req As New PNET.getPhoto
    With req
      .credential = _cred
      .quoteRequestNumber = img.Number
      .quoteRequestVersionNumber = img.Version
      .quoteRequestImageId = img.ImageId
    End With


    Try
      Dim res As PNET.getPhotoResponse = _service.getPhoto(req)
      ' The image is read from the reply XML held by Common, not from the returned object, so no
      ' other call may come between getPhoto and this read.
      Dim root As XmlNode = Common.GetRootNode
      Dim imageNode As XmlNode = Common.GetNode(root, "image")
      Dim b64char As Char() = imageNode.InnerText.ToCharArray
      ' The base64 text is decoded and loaded as a Bitmap, which re-encodes it on Save. Only the
      ' JPEG case writes a file; any other type is decoded but not saved.
      Dim imgInBytes As Byte() = Convert.FromBase64CharArray(b64char, 0, b64char.Length)
      Dim mstr As New MemoryStream(imgInBytes)
      Dim bm As New Bitmap(mstr)
      Select Case (img.Type)
        Case PNET.ImageType.JPEG
          bm.Save(System.IO.Path.Combine(_path, img.FileName), Imaging.ImageFormat.Jpeg)
      End Select
      bm.Dispose()
      mstr.Close()
    Catch ex As Web.Services.Protocols.SoapException
      ' When a reply was captured, its fault is saved in the parent of _path along with the
      ' request fields. For example, number Q1, version 2 and id 7 give
      ' "<quoteRequestNumber>Q1</quoteRequestNumber><quoteRequestVersion>2</quoteRequestVersion><quoteRequestImageId>7</quoteRequestImageId>".
      ' The error is still rethrown afterwards.
      If Not String.IsNullOrEmpty(Common.InXml) Then
        Dim MessageBody = String.Format("<{0}>{1}</{0}><{2}>{3}</{2}><{4}>{5}</{4}>", "quoteRequestNumber", _
                                             img.Number, "quoteRequestVersion", _
                                             img.Version, "quoteRequestImageId", img.ImageId)
        Dim destination As String = ""
        Dim parentDir As DirectoryInfo = New DirectoryInfo(_path).Parent
        destination = parentDir.FullName
        Common.SaveFault(Common.GetFaultNode(Common.GetRootNode), MessageBody, destination)
      End If
      Throw New Exception("Unable to retrieve image ID: " & img.ImageId.ToString & _
                                        "." & vbCrLf & ex.Message, ex)
    Catch ex As Exception
      Throw New Exception("Connection problem - Unable to retrieve image ID: " & img.ImageId.ToString & _
                                        "." & vbCrLf & ex.Message, ex)
    End Try
  End Sub

  ''' <summary>
  ''' Calls the fetch operation for this mail's type and returns, through the ByRef arguments, the
  ''' number element and response element that Download must look for in the captured reply. The
  ''' defaults are set first, so a type not listed makes no call and keeps them.
  ''' </summary>
  Private Sub makeRequest(ByRef numberNodeName As String, ByRef requestNodeName As String)
    numberNodeName = "quoteRequestNumber"
    requestNodeName = "getQuoteRequestResponse"
    Try
      Select Case Type
        Case PNET.MailType.QREQ, PNET.MailType.QMQR
          Dim req As New getQuoteRequest
          With req
            .credential = _cred
            .messageId = ID
          End With
          Dim resp As getQuoteRequestResponse
          resp = _service.getQuoteRequest(req)
          numberNodeName = "quoteRequestNumber"
          requestNodeName = "getQuoteRequestResponse"
          ' A QMQR mail first fetches the quote request, then fetches the quote. The captured
          ' reply is therefore the getQuote one, and the response name changes to match.
          If Type = PNET.MailType.QMQR Then
            Dim req2 As New PNET.getQuote
            With req2
              .credential = _cred
              .messageId = _id
            End With
            Dim resp2 As PNET.getQuoteResponse = _service.getQuote(req2)
            numberNodeName = "quoteRequestNumber"
            requestNodeName = "getQuoteResponse"
          End If

        Case PNET.MailType.ADQT
          Dim req As New PNET.getAdjustedQuote
          With req
            .credential = _cred
            .messageId = ID
          End With
          Dim resp As PNET.getAdjustedQuoteResponse = _service.getAdjustedQuote(req)
          numberNodeName = "quoteRequestNumber"
          requestNodeName = "getAdjustedQuoteResponse"

        Case PNET.MailType.AUQT, PNET.MailType.EWAP
          Dim req As New PNET.getAuthorisedQuote
          With req
            .credential = _cred
            .messageId = ID
          End With
          Dim resp As PNET.getAuthorisedQuoteResponse = _service.getAuthorisedQuote(req)
          numberNodeName = "quoteRequestNumber"
          requestNodeName = "getAuthorisedQuoteResponse"

        Case PNET.MailType.ARES
          Dim req As New PNET.getAssmntResult
          With req
            .credential = _cred
            .messageId = ID
          End With
          Dim resp As PNET.getAssmntResultResponse = _service.getAssmntResult(req)
          requestNodeName = "getAssmntResultResponse"
          ' Assessment results are keyed by the original quote number, not by the quote request
          ' number.
          numberNodeName = "pnetOriginalQuoteNumber"

        Case PNET.MailType.RRQT
          Dim req As New PNET.getReqForRevQte
          With req
            .credential = _cred
            .messageId = ID
          End With
          Dim resp As PNET.getReqForRevQteResponse = _service.getReqForRevQte(req)
          requestNodeName = "getReqForRevQteResponse"
          numberNodeName = "quoteRequestNumber"

        Case PNET.MailType.QRCN
          Dim req As New PNET.getQRCancellation
          With req
            .credential = _cred
            .messageId = ID
          End With
          Dim resp As PNET.getQRCancellationResponse = _service.getQRCancellation(req)
          requestNodeName = "getQRCancellationResponse"
          numberNodeName = "quoteRequestNumber"

        Case PNET.MailType.QTDL
          Dim req As New PNET.getQuoteDeletion
          With req
            .credential = _cred
            .messageId = ID
          End With
          Dim resp As PNET.getQuoteDeletionResponse = _service.getQuoteDeletion(req)
          numberNodeName = "pnetQuoteNumber"
          requestNodeName = "getQuoteDeletionResponse"

        Case PNET.MailType.BACA
          Dim req As New PNET.getBackoutAssmnt
          With req
            .credential = _cred
            .messageId = ID
          End With
          Dim resp As PNET.getBackoutAssmntResponse = _service.getBackoutAssmnt(req)
          numberNodeName = "pnetQuoteRequestNumber"
          requestNodeName = "getBackoutAssmntResponse"

        Case PNET.MailType.MANQ
          Dim req As New PNET.getQuote
          With req
            .credential = _cred
            .messageId = ID
          End With
          Dim resp As PNET.getQuoteResponse = _service.getQuote(req)
          numberNodeName = "quoteRequestNumber"
          requestNodeName = "getQuoteResponse"

        Case PNET.MailType.BCQR
          Dim req As New PNET.getBackoutCancelledQR
          With req
            .credential = _cred
            .messageId = ID
          End With
          Dim resp As PNET.getBackoutCancelledQRResponse = _service.getBackoutCancelledQR(req)
          numberNodeName = "pnetQuoteRequestNumber"
          requestNodeName = "getBackoutCancelledQRResponse"

      End Select
    Catch ex As Web.Services.Protocols.SoapException
      Throw New System.Exception("Unable to read message " & Type & " - " & ID & vbCrLf & ex.Message, ex)
    Catch ex As Exception
      Throw New System.Exception("Unable to load message " & Type & " - " & ID & vbCrLf & ex.Message, ex)
    End Try
  End Sub
  ''' <summary>
  ''' Creates one service client, lists the mailbox and wraps each message. A SOAP fault with a
  ''' captured reply is saved in the parent of inPath before rethrowing. Other errors are rethrown
  ''' as connection problems.
  ''' </summary>
  Shared Function GetMailList(ByVal credentials As PNET.Credential, ByVal inPath As String) As PNetMail()
    Dim MyList As PNetMail() = New PNetMail() {}
    Try
      Dim service As New Quote4()
      Dim req As New PNET.getMails
      With req
        .credential = credentials
      End With
      Dim resp As PNET.getMailsResponse = service.getMails(req)
      MyList = readMails(resp.mails, service, credentials)

    Catch ex As Web.Services.Protocols.SoapException

      If Not String.IsNullOrEmpty(Common.InXml) Then
        Dim destination As String = ""
        Dim parentDir As DirectoryInfo = New DirectoryInfo(inPath).Parent
        destination = parentDir.FullName
        Common.SaveFault(Common.GetRootNode(), Nothing, destination)
      End If
      Throw New Exception("Unable to read mails." & vbCrLf & ex.Message, ex)
    Catch ex As Exception
      Throw New Exception("Connection problem - Unable to read mails." & vbCrLf & ex.Message, ex)
    End Try
    Return MyList
  End Function
  ''' <summary>
  ''' Stores inPath first, since loadImage and the fault handling below build file paths from _path.
  ''' </summary>
  Public Sub Download(ByVal inPath As String)
    _path = inPath
    Dim numberNodeName As String = Nothing
    Dim requestNodeName As String = Nothing
    Try
      makeRequest(numberNodeName, requestNodeName)
      Dim root As XmlNode = Common.GetRootNode
      Dim numberNode As XmlNode = Common.GetNode(root, numberNodeName)
      Dim requestNode As XmlNode = Common.GetNode(root, requestNodeName)
      Dim number As String = "" : If Not numberNode Is Nothing Then number = numberNode.InnerText
      Dim msg = "Unable to read message type: " & _type.ToString
      ' The message is saved only when both elements exist and the number is not empty. For id
      ' "M/1", number "Q1" and type QREQ, the file is "M_1_quoteQ1_QREQ.xml".
      If Not numberNode Is Nothing AndAlso Not requestNode Is Nothing AndAlso numberNode.InnerText <> "" Then
        Dim p As String = IO.Path.Combine(_path, Common.ReplaceInvalidFileNameChars(_id, "_"c) & "_quote" & Common.ReplaceInvalidFileNameChars(number, "_"c) & "_" & _type.ToString & ".xml")
        Using sw As New StreamWriter(p)
          sw.Write(requestNode.OuterXml)
        End Using
      Else
        If requestNode Is Nothing Then msg &= Environment.NewLine & "Invalid node name: " & requestNodeName
        If numberNode Is Nothing Then
          msg = msg & Environment.NewLine & "Invalid number name: " & numberNodeName
        ElseIf number = "" Then
          msg = msg & Environment.NewLine & "Invalid number: " & number
        End If
        ' This ArgumentException is caught by the general handler below and rethrown as a
        ' connection problem with this text inside.
        Throw New ArgumentException(msg)
      End If

      ' Only quote requests carry photos; the version is read from quoteRequestVersionNumber
      ' before the image list is built from the same captured document.
      Select Case Type
        Case PNET.MailType.QREQ
          Dim xmlVerNum As XmlNode = Common.GetNode(root, "quoteRequestVersionNumber")
          Dim xmlDoc As XmlDocument = Common.GetRootNodeDoc()
          Dim aImage As xmlImage() = readImages(xmlDoc, number, xmlVerNum.InnerText)
          For Each img As PNetMail.xmlImage In aImage
            loadImage(img)
          Next
      End Select
    Catch ex As Web.Services.Protocols.SoapException
      ' A SOAP fault with a captured reply is saved next to the working folder and not rethrown,
      ' so Download returns normally. Without a captured reply the fault is rethrown.
      If Not String.IsNullOrEmpty(Common.InXml) Then
        Dim reqStr As String = String.Format("<{0}>{1}</{0}>", "messageID", _
                                             _id)
        Dim destination As String = ""
        Dim parentDir As DirectoryInfo = New DirectoryInfo(_path).Parent
        destination = parentDir.FullName
        Common.SaveFault(Common.GetFaultNode(Common.GetRootNode), reqStr, destination)
      Else
        Throw New Exception("Unable to retrieve message ID: " & _id.ToString & _
                                          "." & vbCrLf & ex.Message, ex)
      End If

    Catch ex As Exception
      Throw New Exception("Connection problem - Unable to retrieve message ID: " & _id.ToString & _
                                        "." & vbCrLf & ex.Message, ex)
    End Try

  End Sub
  ''' <summary>
  ''' Removes the message from the service. Faults are detected by checking the captured reply for a
  ''' fault node, not by catching an exception. They are saved in the parent of _path, which
  ''' Download must have set.
  ''' </summary>
  Public Sub Delete()
    Dim req As New PNET.deleteMail
    req.credential = _cred
    req.messageId = _id
    Dim res As PNET.deleteMailResponse = _service.deleteMail(req)
    Dim fault As XmlNode = Common.GetFaultNode(Common.GetRootNode)
    If Not fault Is Nothing Then
      Dim reqStr As String = String.Format("<{0}>{1}</{0}>", "messageID", ID)
      Dim destination As String = ""
      Dim parentDir As DirectoryInfo = New DirectoryInfo(_path).Parent
      destination = parentDir.FullName
      Common.SaveFault(fault, reqStr, destination)

    End If
  End Sub
  ''' <summary>
  ''' Uploads every *.xml file in path, one at a time. Each file's text goes into Common.OutXml
  ''' before its call. Files are routed by name to the invoice, repair-status or quote operation.
  ''' </summary>
  Public Shared Sub SendMail(ByVal credentials As PNET.Credential, ByVal path As String, ByVal impath As String)
    Dim service As Quote4 = New Quote4
    Dim tInvService As PNETInvoice.TaxInvoice2 = New PNETInvoice.TaxInvoice2
    ' 300000 ms gives each call up to five minutes.
    tInvService.Timeout = 300000
    service.Timeout = 300000

    For Each fileName As String In Directory.GetFiles(path, "*.xml")
      Dim sr As StreamReader = Nothing
      Try

        sr = New StreamReader(fileName)
        Common.OutXml = sr.ReadToEnd
        ' The test runs on the full path, case-sensitively, so a directory name containing "Inv"
        ' routes every file to the invoice service.
        If InStr(fileName, "Inv") > 0 Then

          Dim invReq As New PNETInvoice.SubmitTaxInvoice()
          Dim invResp As New PNETInvoice.SubmitTaxInvoiceResponse()
          invReq.abn = 123
          invResp = tInvService.submitTaxInvoice(invReq)
          Common.SaveInv(invResp, fileName, path)

        ElseIf sendStatus(fileName) > 0 Then

          Dim statusReq As New PNET.updateRepairStatus
          Dim statusResp As New PNET.updateRepairStatusResponse

          statusReq.credential = credentials
          statusResp = service.updateRepairStatus(statusReq)
        Else
          Dim req As New PNET.submitQuote
          req.credential = credentials
          Dim res As New PNET.submitQuoteResponse
          res = service.submitQuote(req)
          ' Photos are sent only when the service reports the submitted quote as Draft. They are
          ' attached to the quote number it returns.
          If res.quoteSubmissionStatus = PNET.QuoteSubmissionStatusType.Draft Then
            Dim photoArr As String() = setImages(fileName, path)
            For Each photoFile As String In photoArr
              ' The quote folder comes from the photo name before its last "_". "Q1_07.jpg" is
              ' read from impath\Q1\images\Q1_07.jpg and sent with image id "07".
              Dim quoteNumber As String = getQuoteNo(photoFile)
              If Not photoFile = "" Then
                Dim photoReq As New PNET.submitPhoto
                Try

                  photoReq.credential = credentials
                  photoReq.imageType = PNET.ImageType.JPEG
                  photoReq.pnetQuoteNumber = res.pnetQuoteNumber
                  photoReq.quoteImageId = getPhotoID(photoFile)
                  photoReq.image = imageArr(System.IO.Path.Combine(impath & "\" & quoteNumber & "\images", photoFile))
                  service.submitPhoto(photoReq)
                Catch ex2 As Web.Services.Protocols.SoapException
                  ' A SOAP fault on one photo is saved and the captured reply cleared, so the loop
                  ' goes on with the next photo. Any other error ends the whole send.
                  If Not String.IsNullOrEmpty(Common.InXml) Then
                    Dim destination As String = ""
                    Dim parentDir As DirectoryInfo = New DirectoryInfo(path).Parent
                    destination = parentDir.FullName
                    Common.SaveFault(Common.GetRootNode(), Nothing, destination)
                    Common.InXml = String.Empty
                  End If
                Catch ex3 As Exception
                  Throw New Exception("Connection problem - Unable to upload image ID: " & photoReq.quoteImageId.ToString & _
                                                        vbCrLf & ex3.Message, ex3)
                End Try
              End If
            Next


          End If
          ' Records the outcome as "<quote number>_<status>" for this file, whether or not photos
          ' were sent.
          Common.SaveQno(res.pnetQuoteNumber.ToString & "_" & res.quoteSubmissionStatus, fileName, path)

        End If
        If sr IsNot Nothing Then sr.Close()
      Catch ex As Web.Services.Protocols.SoapException
        If sr IsNot Nothing Then sr.Close()
        If Not String.IsNullOrEmpty(Common.InXml) Then
          Dim destination As String = ""
          Dim parentDir As DirectoryInfo = New DirectoryInfo(path).Parent
          destination = parentDir.FullName
          Common.SaveFault(Common.GetRootNode(), Nothing, destination)
        End If
        ' A SOAP fault on one file shows a message and moves on to the next file. Any other
        ' exception ends the whole loop. With no captured reply the exception's own message is shown.
        MsgBox("Unable to send mails. " & fileName & vbCrLf & If(String.IsNullOrEmpty(Common.InXml), ex.Message, faultMsg(Common.InXml)))
      Catch ex As Exception
        If sr IsNot Nothing Then sr.Close()
        Throw New Exception("Connection problem - Unable to send mails." & vbCrLf & ex.Message, ex)
      End Try

    Next
  End Sub
  ''' <summary>
  ''' Everything before the last "_", or an empty string when the name has none.
  ''' </summary>
  Private Shared Function getQuoteNo(ByVal fileName As String) As String

    Dim retVal As String = String.Empty
    Dim locPoint As Integer = fileName.LastIndexOf("_")
    If locPoint > -1 Then
      retVal = fileName.Substring(0, locPoint)
    End If
    Return retVal
  End Function
End Class
