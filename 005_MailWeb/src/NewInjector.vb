' Intercepts SOAP client calls on methods marked with NewInjectorAttribute. ChainStream swaps the
' network stream for an in-memory buffer, and ProcessMessage moves data between the two at each
' stage. Incoming responses are copied into Common.InXml before deserialization. For three named
' outgoing calls, the serialized request body is replaced with the matching element's content from
' Common.OutXml. Common.OutXml must be set before the call and is cleared once the response has
' been deserialized.
Imports System.Web.Services.Protocols
Imports System.IO
Imports System.Xml
Imports System.Web.Services.Description
Imports System.Reflection

Friend Class NewInjector
    Inherits SoapExtension

    ''' <summary>
    ''' _oldStream is the stream the pipeline supplies; _newStream is the buffer handed back to it.
    ''' </summary>
    Private _oldStream As Stream
    Private _newStream As Stream

    Public Sub New()
    End Sub

    ' Save the Stream representing the SOAP request or SOAP response into
    ' a local memory buffer.

    Public Overrides Function ChainStream(ByVal inStream As Stream) As Stream
        ' Called for requests and responses alike; the serializer writes into, or the deserializer
        ' reads from, the returned buffer.
        _oldStream = inStream
        _newStream = New MemoryStream
        Return _newStream
    End Function

    Public Overrides Function GetInitializer(ByVal methodInfo As LogicalMethodInfo,
    ByVal attr As SoapExtensionAttribute) As Object
        Return attr
    End Function

    Public Overrides Function GetInitializer(ByVal serviceType As System.Type) As Object
        Return GetType(NewInjector)
    End Function

    Public Overrides Sub Initialize(ByVal initializer As Object)
    End Sub

    Public Overrides Sub ProcessMessage(ByVal message As SoapMessage)
        Dim memoryStream As MemoryStream

        ' Set at every stage so later fault files are named after the current call.
        Common.MethodName = message.MethodInfo.Name

        Select Case message.Stage

            Case SoapMessageStage.BeforeDeserialize
                ' Buffers the network response so its text can be recorded and then read again by
                ' the deserializer.
                memoryStream = New MemoryStream
                copyStream(_oldStream, memoryStream)
                memoryStream.Position = 0
                ' The reader is left undisposed because disposing it would close memoryStream
                ' before it is reused.
                Common.InXml = New StreamReader(memoryStream).ReadToEnd
                memoryStream.Position = 0
                _oldStream = memoryStream

                injectNamespaceDeclarations(message)

            Case SoapMessageStage.BeforeSerialize

            Case SoapMessageStage.AfterSerialize
                ' Use our method of switching the xml args IF NEEDED for the XML input stream.
                If Common.IsIn(Common.MethodName, True, "submitQuote", "submitTaxInvoice", "updateRepairStatus") Then
                    changeOutgoingStream(Common.MethodName)
                End If

                _newStream.Position = 0
                ' Now that the argument filling is complete, copy the new stream back
                ' onto the original stream so that it is returned to the WSE pipeline.
                copyStream(_newStream, _oldStream)
                _newStream.Position = 0
                ' Cleared before the response arrives, so InXml holds only this call's response
                ' afterwards.
                Common.InXml = String.Empty

            Case SoapMessageStage.AfterDeserialize
                ' Clears the substitute body after each response so a later call cannot reuse it.
                Common.OutXml = String.Empty

                ' No processing needed on the way back.
            Case Else
                Throw New ArgumentException(String.Format("Invalid Stage: 0", message.Stage.ToString()))
        End Select
    End Sub

    ''' <summary>
    ''' Appends the buffered message under a timestamp line to a fixed log file, then forwards it to
    ''' the original stream.
    ''' </summary>
    Public Sub WriteOutput(ByVal message As SoapMessage)
        ' Write the transmitted SOAP message to a local file.

        _newStream.Position = 0
        Dim fs As New FileStream("C:\OUT.txt", FileMode.Append, FileAccess.Write)
        Dim w As New StreamWriter(fs)
        w.WriteLine("-----Response at " & Date.Now.ToString())
        w.Flush()
        copyStream(_newStream, fs)
        w.Close()
        _newStream.Position = 0
        copyStream(_newStream, _oldStream)
    End Sub

    ''' <summary>
    ''' Copies the original stream into the buffer and appends it under a timestamp line to a fixed
    ''' log file.
    ''' </summary>
    Public Sub WriteInput(ByVal message As SoapMessage)
        ' Write the SOAP message received to a local file.

        copyStream(_oldStream, _newStream)
        Dim fs As New FileStream("C:\IN.txt", FileMode.Append, FileAccess.Write)
        Dim w As New StreamWriter(fs)
        w.WriteLine("----- Request at " & Date.Now.ToString())
        w.Flush()
        _newStream.Position = 0
        copyStream(_newStream, fs)
        w.Close()
        _newStream.Position = 0
    End Sub

    Private Sub copyStream(ByVal fromStream As Stream, ByVal toStream As Stream)
        ' Reads the whole remainder as text and writes it followed by a line break; readers and
        ' writers stay undisposed so both streams stay open, and errors go to a message box
        ' instead of the caller.
        Try
            Dim sr As StreamReader = New StreamReader(fromStream)
            Dim sw As StreamWriter = New StreamWriter(toStream)
            sw.WriteLine(sr.ReadToEnd())
            sw.Flush()
        Catch ex As Exception
            MsgBox("! " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the text of _oldStream into _newStream unchanged and rewinds the buffer for the
    ''' deserializer.
    ''' </summary>
    Private Sub injectNamespaceDeclarations(ByVal message As SoapMessage)
        ' Copy the original WSE stream into an in-memory buffer.

        Dim tr As TextReader = New StreamReader(_oldStream)
        Dim declaredSoapXmlString = tr.ReadToEnd

        Dim w As StreamWriter = New StreamWriter(_newStream)
        w.Write(declaredSoapXmlString)
        w.Flush()

        ' Reset streams to beginning
        _newStream.Position = 0
    End Sub

    ''' <summary>
    ''' Parses the serialized request and Common.OutXml, finds the first element in each whose local
    ''' name equals nodeName ignoring case, and copies the substitute's content into the request. If
    ''' either element is missing, the request is saved back unchanged; a malformed OutXml throws.
    ''' </summary>
    Private Sub changeOutgoingStream(ByVal nodeName As String)
        ' Write the new XML into the NEW stream
        _newStream.Position = 0
        Dim tr As TextReader = New StreamReader(_newStream)
        Dim inputXmlString As String = tr.ReadToEnd()

        Dim xdoc As New XmlDocument
        Dim inxdoc As New XmlDocument
        If nodeName = "submitTaxInvoice" Then
            inputXmlString = addPref(inputXmlString)
        End If
        xdoc.LoadXml(inputXmlString)
        inxdoc.LoadXml(Common.OutXml)
        ' XPath 1.0 has no lower-case function, so translate lowers ASCII letters;
        ' "SubmitTaxInvoice" becomes "submittaxinvoice" and matches nodeName.ToLower.
        Dim str As String = String.Format("//*[translate(local-name(), 'ABCDEFGHIJKLMNOPQRSTUVWXYZ', 'abcdefghijklmnopqrstuvwxyz')='{0}']", nodeName.ToLower)
        Dim xmlnode As XmlNode = xdoc.DocumentElement.SelectSingleNode(str)
        Dim inxmlnode As XmlNode = inxdoc.DocumentElement.SelectSingleNode(str)
        If Not xmlnode Is Nothing AndAlso Not inxmlnode Is Nothing Then
            If nodeName = "submitTaxInvoice" Then
                Dim x As String = removePref(inxmlnode.InnerXml)
                xmlnode.InnerXml = x
            Else
                xmlnode.InnerXml = inxmlnode.InnerXml
            End If
        End If
        Dim w As New StreamWriter(_newStream)
        ' Truncating first keeps a shorter document from leaving old bytes at the end; it also
        ' moves the position back to 0.
        _newStream.SetLength(0)
        xdoc.Save(w)
        w.Flush()
    End Sub

    ''' <summary>
    ''' Every "SubmitTaxInvoice" text gets the prefix "test": xmlns="u" becomes xmlns:test="u" and
    ''' the tags become test:SubmitTaxInvoice.
    ''' </summary>
    Private Function addPref(ByVal xmlstr As String) As String
        Dim str As String = "SubmitTaxInvoice"
        str = xmlstr.Replace("SubmitTaxInvoice xmlns", "SubmitTaxInvoice xmlns:test")
        str = str.Replace("SubmitTaxInvoice", "test:SubmitTaxInvoice")
        Return str
    End Function

    ''' <summary>
    ''' Removes that exact default namespace attribute text from the substitute content before it is
    ''' copied into the request.
    ''' </summary>
    Private Function removePref(ByVal xmlstr As String) As String
        Dim str As String = ""
        str = xmlstr.Replace("xmlns=""http://taxinvoice2.webservice.pnet.suncorp.com.au""", "")
        Return str
    End Function

End Class

''' <summary>
''' Marks proxy methods whose messages go through NewInjector; Priority defaults to 1.
''' </summary>
<AttributeUsage(AttributeTargets.Method)> _
Friend Class NewInjectorAttribute
    Inherits SoapExtensionAttribute

    Private _priority As Integer = 1

    Private Shared _extensionType As Type = GetType(NewInjector)

    Public Overrides ReadOnly Property ExtensionType() As Type
        Get
            Return _extensionType
        End Get
    End Property

    Public Overrides Property Priority() As Integer
        Get
            Return Me._priority
        End Get
        Set(ByVal value As Integer)
            Me._priority = value
        End Set
    End Property

End Class
