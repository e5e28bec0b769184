' A SOAP client that calls a remote RPC-style service over HTTP to test the connection, send XML
' or an image with XML, acknowledge items by unique id, and fetch XML, image or acknowledgement
' reports. Each operation has a blocking method, which passes its arguments to Invoke and casts
' the first returned value. It also has an async pair, which lazily caches a completion callback,
' hands it to InvokeAsync, and later wraps the outcome in a typed event-args object raised through
' a matching event. Replies are TransactionReport objects or their XML or image subclasses. The
' constructor and the shadowed Url and UseDefaultCredentials properties share one flag, so
' credentials switched on automatically for a localhost endpoint are switched off when the URL
' leaves localhost, unless the caller chose them.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


''' <summary>
''' Client proxy bound to the named SOAP binding and namespace; the inherited SoapHttpClientProtocol
''' does the serialization and HTTP transport, so every operation here only supplies a method name
''' and an argument array.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Web.Services.WebServiceBindingAttribute(Name:="OrmSoapBinding", [Namespace]:="http://service.app.orm.example")>  _
Public Class OrmService
    Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
    
    ''' <summary>
    ''' Completion callbacks, one per operation, are left Nothing until that operation's first async
    ''' call creates them; later calls reuse the same delegate.
    ''' </summary>
    Private testConnectionOperationCompleted As System.Threading.SendOrPostCallback
    
    Private sendXMLOperationCompleted As System.Threading.SendOrPostCallback
    
    Private sendImageOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ackXMLOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ackImageOperationCompleted As System.Threading.SendOrPostCallback
    
    Private ackAcknowledgementOperationCompleted As System.Threading.SendOrPostCallback
    
    Private getXMLOperationCompleted As System.Threading.SendOrPostCallback
    
    Private getImageOperationCompleted As System.Threading.SendOrPostCallback
    
    Private getAcknowledgementOperationCompleted As System.Threading.SendOrPostCallback
    
    ''' <summary>
    ''' True when the credentials setting must be left alone by the Url setter: the caller set it,
    ''' or the endpoint was not local at construction. False only while default credentials were
    ''' turned on automatically for a local endpoint.
    ''' </summary>
    Private useDefaultCredentialsSetExplicitly As Boolean
    
    Public Sub New()
        MyBase.New
        ' Goes through the shadowed Url setter; MyBase.Url is still unset here, so the local check
        ' inside the setter sees no old URL and changes nothing.
        Me.Url = My.MySettings.Default.QDEversion_WebReference_OrmService
        ' Example: a settings URL of localhost on port 8080 is local, so default credentials are
        ' enabled; one on port 80, or on another host, is not.
        If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
            ' Assigning through the shadowed property sets the flag to true, so the next line must
            ' run after it to mark this choice as automatic.
            Me.UseDefaultCredentials = true
            Me.useDefaultCredentialsSetExplicitly = false
        Else
            ' For a non-local endpoint the flag is set so that later URL changes never touch the
            ' credentials setting.
            Me.useDefaultCredentialsSetExplicitly = true
        End If
    End Sub
    
    ''' <summary>
    ''' Shadows the base Url so that moving away from a local endpoint can undo credentials that
    ''' were enabled automatically.
    ''' </summary>
    Public Shadows Property Url() As String
        Get
            Return MyBase.Url
        End Get
        Set
            ' The old URL must be local, the credentials automatic, and the new URL non-local.
            ' Example: going from localhost:8080 to a remote host on port 80 turns credentials
            ' off, while going to localhost:9090 leaves them on. Each check parses a URL, so an
            ' empty string is treated as non-local.
            If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                        AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                        AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                MyBase.UseDefaultCredentials = false
            End If
            ' Stored after the check, because the check needs the old value still in MyBase.Url.
            MyBase.Url = value
        End Set
    End Property
    
    ''' <summary>
    ''' Shadows the base property so any caller assignment is recorded as explicit and is no longer
    ''' overridden by the Url setter.
    ''' </summary>
    Public Shadows Property UseDefaultCredentials() As Boolean
        Get
            Return MyBase.UseDefaultCredentials
        End Get
        Set
            MyBase.UseDefaultCredentials = value
            Me.useDefaultCredentialsSetExplicitly = true
        End Set
    End Property
    
    ''' <summary>
    ''' Completion events for the async calls; an event is raised only if it has a handler at the
    ''' moment the call finishes.
    ''' </summary>
    Public Event testConnectionCompleted As testConnectionCompletedEventHandler
    
    Public Event sendXMLCompleted As sendXMLCompletedEventHandler
    
    Public Event sendImageCompleted As sendImageCompletedEventHandler
    
    Public Event ackXMLCompleted As ackXMLCompletedEventHandler
    
    Public Event ackImageCompleted As ackImageCompletedEventHandler
    
    Public Event ackAcknowledgementCompleted As ackAcknowledgementCompletedEventHandler
    
    Public Event getXMLCompleted As getXMLCompletedEventHandler
    
    Public Event getImageCompleted As getImageCompletedEventHandler
    
    Public Event getAcknowledgementCompleted As getAcknowledgementCompletedEventHandler
    
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.example", ResponseNamespace:="http://service.app.orm.example")>  _
    Public Function testConnection() As <System.Xml.Serialization.SoapElementAttribute("testConnectionReturn")> String
        ' New Object(-1) {} is a zero-length array, so the request carries no parameters;
        ' results(0) holds the deserialized return value named testConnectionReturn.
        Dim results() As Object = Me.Invoke("testConnection", New Object(-1) {})
        Return CType(results(0),String)
    End Function
    
    ''' <summary>
    ''' Convenience overload with no caller state; passing Nothing means the call cannot be singled
    ''' out later by CancelAsync.
    ''' </summary>
    Public Overloads Sub testConnectionAsync()
        Me.testConnectionAsync(Nothing)
    End Sub
    
    Public Overloads Sub testConnectionAsync(ByVal userState As Object)
        ' Creates the callback only once, so repeated async calls do not allocate a new delegate
        ' each time.
        If (Me.testConnectionOperationCompleted Is Nothing) Then
            Me.testConnectionOperationCompleted = AddressOf Me.OntestConnectionOperationCompleted
        End If
        ' userState comes back unchanged in the completion args and is also the key that
        ' CancelAsync matches on.
        Me.InvokeAsync("testConnection", New Object(-1) {}, Me.testConnectionOperationCompleted, userState)
    End Sub
    
    Private Sub OntestConnectionOperationCompleted(ByVal arg As Object)
        ' Tests the implicit backing field VB declares for the event; with no handlers attached,
        ' the outcome, including any error, is silently dropped.
        If (Not (Me.testConnectionCompletedEvent) Is Nothing) Then
            ' The base class always passes an InvokeCompletedEventArgs here, carrying the results
            ' array, error, cancel flag and user state.
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            ' Copies all four pieces into the typed args; the handler then reads the value through
            ' Result, which rethrows a stored error first.
            RaiseEvent testConnectionCompleted(Me, New testConnectionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.example", ResponseNamespace:="http://service.app.orm.example")>  _
    Public Function sendXML(ByVal xml As String) As <System.Xml.Serialization.SoapElementAttribute("sendXMLReturn")> TransactionReport
        ' The single string is sent as the one RPC parameter and the reply is cast to
        ' TransactionReport.
        Dim results() As Object = Me.Invoke("sendXML", New Object() {xml})
        Return CType(results(0),TransactionReport)
    End Function
    
    Public Overloads Sub sendXMLAsync(ByVal xml As String)
        Me.sendXMLAsync(xml, Nothing)
    End Sub
    
    Public Overloads Sub sendXMLAsync(ByVal xml As String, ByVal userState As Object)
        If (Me.sendXMLOperationCompleted Is Nothing) Then
            Me.sendXMLOperationCompleted = AddressOf Me.OnsendXMLOperationCompleted
        End If
        Me.InvokeAsync("sendXML", New Object() {xml}, Me.sendXMLOperationCompleted, userState)
    End Sub
    
    Private Sub OnsendXMLOperationCompleted(ByVal arg As Object)
        If (Not (Me.sendXMLCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent sendXMLCompleted(Me, New sendXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.example", ResponseNamespace:="http://service.app.orm.example")>  _
    Public Function sendImage(<System.Xml.Serialization.SoapElementAttribute(DataType:="base64Binary")> ByVal image() As Byte, ByVal xml As String) As <System.Xml.Serialization.SoapElementAttribute("sendImageReturn")> TransactionReport
        ' Argument order must match the parameter order: image first, then xml.
        Dim results() As Object = Me.Invoke("sendImage", New Object() {image, xml})
        Return CType(results(0),TransactionReport)
    End Function
    
    Public Overloads Sub sendImageAsync(ByVal image() As Byte, ByVal xml As String)
        Me.sendImageAsync(image, xml, Nothing)
    End Sub
    
    Public Overloads Sub sendImageAsync(ByVal image() As Byte, ByVal xml As String, ByVal userState As Object)
        If (Me.sendImageOperationCompleted Is Nothing) Then
            Me.sendImageOperationCompleted = AddressOf Me.OnsendImageOperationCompleted
        End If
        ' Same argument order as the blocking call; the caller's byte array is the one handed to
        ' the serializer.
        Me.InvokeAsync("sendImage", New Object() {image, xml}, Me.sendImageOperationCompleted, userState)
    End Sub
    
    Private Sub OnsendImageOperationCompleted(ByVal arg As Object)
        If (Not (Me.sendImageCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent sendImageCompleted(Me, New sendImageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.example", ResponseNamespace:="http://service.app.orm.example")>  _
    Public Function ackXML(ByVal uniqueId As String) As <System.Xml.Serialization.SoapElementAttribute("ackXMLReturn")> TransactionReport
        ' Sends only the identifier string; a TransactionReport comes back describing the outcome.
        Dim results() As Object = Me.Invoke("ackXML", New Object() {uniqueId})
        Return CType(results(0),TransactionReport)
    End Function
    
    Public Overloads Sub ackXMLAsync(ByVal uniqueId As String)
        Me.ackXMLAsync(uniqueId, Nothing)
    End Sub
    
    Public Overloads Sub ackXMLAsync(ByVal uniqueId As String, ByVal userState As Object)
        If (Me.ackXMLOperationCompleted Is Nothing) Then
            Me.ackXMLOperationCompleted = AddressOf Me.OnackXMLOperationCompleted
        End If
        Me.InvokeAsync("ackXML", New Object() {uniqueId}, Me.ackXMLOperationCompleted, userState)
    End Sub
    
    Private Sub OnackXMLOperationCompleted(ByVal arg As Object)
        If (Not (Me.ackXMLCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ackXMLCompleted(Me, New ackXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.example", ResponseNamespace:="http://service.app.orm.example")>  _
    Public Function ackImage(ByVal uniqueId As String) As <System.Xml.Serialization.SoapElementAttribute("ackImageReturn")> TransactionReport
        ' Same request shape as ackXML, but a different remote operation name.
        Dim results() As Object = Me.Invoke("ackImage", New Object() {uniqueId})
        Return CType(results(0),TransactionReport)
    End Function
    
    Public Overloads Sub ackImageAsync(ByVal uniqueId As String)
        Me.ackImageAsync(uniqueId, Nothing)
    End Sub
    
    Public Overloads Sub ackImageAsync(ByVal uniqueId As String, ByVal userState As Object)
        If (Me.ackImageOperationCompleted Is Nothing) Then
            Me.ackImageOperationCompleted = AddressOf Me.OnackImageOperationCompleted
        End If
        Me.InvokeAsync("ackImage", New Object() {uniqueId}, Me.ackImageOperationCompleted, userState)
    End Sub
    
    Private Sub OnackImageOperationCompleted(ByVal arg As Object)
        If (Not (Me.ackImageCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ackImageCompleted(Me, New ackImageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.example", ResponseNamespace:="http://service.app.orm.example")>  _
    Public Function ackAcknowledgement(ByVal uniqueId As String) As <System.Xml.Serialization.SoapElementAttribute("ackAcknowledgementReturn")> TransactionReport
        ' Same request shape as ackXML, but a different remote operation name.
        Dim results() As Object = Me.Invoke("ackAcknowledgement", New Object() {uniqueId})
        Return CType(results(0),TransactionReport)
    End Function
    
    Public Overloads Sub ackAcknowledgementAsync(ByVal uniqueId As String)
        Me.ackAcknowledgementAsync(uniqueId, Nothing)
    End Sub
    
    Public Overloads Sub ackAcknowledgementAsync(ByVal uniqueId As String, ByVal userState As Object)
        If (Me.ackAcknowledgementOperationCompleted Is Nothing) Then
            Me.ackAcknowledgementOperationCompleted = AddressOf Me.OnackAcknowledgementOperationCompleted
        End If
        Me.InvokeAsync("ackAcknowledgement", New Object() {uniqueId}, Me.ackAcknowledgementOperationCompleted, userState)
    End Sub
    
    Private Sub OnackAcknowledgementOperationCompleted(ByVal arg As Object)
        If (Not (Me.ackAcknowledgementCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent ackAcknowledgementCompleted(Me, New ackAcknowledgementCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.example", ResponseNamespace:="http://service.app.orm.example")>  _
    Public Function getXML() As <System.Xml.Serialization.SoapElementAttribute("getXMLReturn")> TransactionReportXML
        ' Takes no parameters and casts the reply to TransactionReportXML; if the reply
        ' deserializes to a type that cannot convert, CType throws InvalidCastException.
        Dim results() As Object = Me.Invoke("getXML", New Object(-1) {})
        Return CType(results(0),TransactionReportXML)
    End Function
    
    Public Overloads Sub getXMLAsync()
        Me.getXMLAsync(Nothing)
    End Sub
    
    Public Overloads Sub getXMLAsync(ByVal userState As Object)
        If (Me.getXMLOperationCompleted Is Nothing) Then
            Me.getXMLOperationCompleted = AddressOf Me.OngetXMLOperationCompleted
        End If
        Me.InvokeAsync("getXML", New Object(-1) {}, Me.getXMLOperationCompleted, userState)
    End Sub
    
    Private Sub OngetXMLOperationCompleted(ByVal arg As Object)
        If (Not (Me.getXMLCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent getXMLCompleted(Me, New getXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.example", ResponseNamespace:="http://service.app.orm.example")>  _
    Public Function getImage() As <System.Xml.Serialization.SoapElementAttribute("getImageReturn")> TransactionReportImage
        ' Casts to TransactionReportImage, the subclass that also carries the xml string and image
        ' bytes.
        Dim results() As Object = Me.Invoke("getImage", New Object(-1) {})
        Return CType(results(0),TransactionReportImage)
    End Function
    
    Public Overloads Sub getImageAsync()
        Me.getImageAsync(Nothing)
    End Sub
    
    Public Overloads Sub getImageAsync(ByVal userState As Object)
        If (Me.getImageOperationCompleted Is Nothing) Then
            Me.getImageOperationCompleted = AddressOf Me.OngetImageOperationCompleted
        End If
        Me.InvokeAsync("getImage", New Object(-1) {}, Me.getImageOperationCompleted, userState)
    End Sub
    
    Private Sub OngetImageOperationCompleted(ByVal arg As Object)
        If (Not (Me.getImageCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent getImageCompleted(Me, New getImageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.example", ResponseNamespace:="http://service.app.orm.example")>  _
    Public Function getAcknowledgement() As <System.Xml.Serialization.SoapElementAttribute("getAcknowledgementReturn")> TransactionReport
        ' Unlike the other two get operations, this one returns the base TransactionReport type.
        Dim results() As Object = Me.Invoke("getAcknowledgement", New Object(-1) {})
        Return CType(results(0),TransactionReport)
    End Function
    
    Public Overloads Sub getAcknowledgementAsync()
        Me.getAcknowledgementAsync(Nothing)
    End Sub
    
    Public Overloads Sub getAcknowledgementAsync(ByVal userState As Object)
        If (Me.getAcknowledgementOperationCompleted Is Nothing) Then
            Me.getAcknowledgementOperationCompleted = AddressOf Me.OngetAcknowledgementOperationCompleted
        End If
        Me.InvokeAsync("getAcknowledgement", New Object(-1) {}, Me.getAcknowledgementOperationCompleted, userState)
    End Sub
    
    Private Sub OngetAcknowledgementOperationCompleted(ByVal arg As Object)
        If (Not (Me.getAcknowledgementCompletedEvent) Is Nothing) Then
            Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
            RaiseEvent getAcknowledgementCompleted(Me, New getAcknowledgementCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
        End If
    End Sub
    
    ''' <summary>
    ''' Shadows the base method only to forward to it; it cancels the pending call whose userState
    ''' matches the argument.
    ''' </summary>
    Public Shadows Sub CancelAsync(ByVal userState As Object)
        MyBase.CancelAsync(userState)
    End Sub
    
    Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
        If ((url Is Nothing)  _
                    OrElse (url Is String.Empty)) Then
            ' Null or empty input counts as non-local instead of reaching the Uri constructor.
            Return false
        End If
        ' A malformed or relative string makes the Uri constructor throw, so the constructor and
        ' the Url setter can throw for such values.
        Dim wsUri As System.Uri = New System.Uri(url)
        If ((wsUri.Port >= 1024)  _
                    AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
            Return true
        End If
        Return false
    End Function
End Class

''' <summary>
''' Report returned by most operations; the SoapInclude attributes let the serializer accept the XML
''' and image subclasses where this base type is declared.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://service.app.orm.example"),  _
 System.Xml.Serialization.SoapIncludeAttribute(GetType(TransactionReportImage)),  _
 System.Xml.Serialization.SoapIncludeAttribute(GetType(TransactionReportXML))>  _
Public Class TransactionReport
    
    ''' <summary>
    ''' Together with the two fields below, this is the state serialized as the report's elements.
    ''' </summary>
    Private uniqueIdentifierField As String
    
    Private transactionStatusField As Integer
    
    Private errorMessageField As String
    
    ''' <summary>
    ''' Marked nullable, so a Nothing value is written as an explicit nil element rather than left
    ''' out.
    ''' </summary>
    <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
    Public Property uniqueIdentifier() As String
        Get
            Return Me.uniqueIdentifierField
        End Get
        Set
            Me.uniqueIdentifierField = value
        End Set
    End Property
    
    ''' <summary>
    ''' A plain Integer that cannot be nil; if the reply has no value for it, it keeps its default
    ''' of 0.
    ''' </summary>
    Public Property transactionStatus() As Integer
        Get
            Return Me.transactionStatusField
        End Get
        Set
            Me.transactionStatusField = value
        End Set
    End Property
    
    <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
    Public Property errorMessage() As String
        Get
            Return Me.errorMessageField
        End Get
        Set
            Me.errorMessageField = value
        End Set
    End Property
End Class

''' <summary>
''' Report subclass that adds an XML string and raw image bytes; returned by getImage.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://service.app.orm.example")>  _
Public Class TransactionReportImage
    Inherits TransactionReport
    
    Private xmlField As String
    
    Private imageField() As Byte
    
    <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
    Public Property xml() As String
        Get
            Return Me.xmlField
        End Get
        Set
            Me.xmlField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Serialized as base64 text; the property hands out the stored array itself, not a copy.
    ''' </summary>
    <System.Xml.Serialization.SoapElementAttribute(DataType:="base64Binary")>  _
    Public Property image() As Byte()
        Get
            Return Me.imageField
        End Get
        Set
            Me.imageField = value
        End Set
    End Property
End Class

''' <summary>
''' Report subclass that adds only an XML string; returned by getXML.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.SoapTypeAttribute([Namespace]:="http://service.app.orm.example")>  _
Public Class TransactionReportXML
    Inherits TransactionReport
    
    Private xmlField As String
    
    <System.Xml.Serialization.SoapElementAttribute(IsNullable:=true)>  _
    Public Property xml() As String
        Get
            Return Me.xmlField
        End Get
        Set
            Me.xmlField = value
        End Set
    End Property
End Class

''' <summary>
''' Typed completion args for testConnection; the base class holds the error, cancel flag and user
''' state, while this class adds the results array.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class testConnectionCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    ''' <summary>
    ''' Results array as received from the async invocation; it is read only through Result.
    ''' </summary>
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As String
        Get
            ' Throws if the call failed or was cancelled, so handlers should check Error or
            ' Cancelled before reading Result.
            Me.RaiseExceptionIfNecessary
            ' Element 0 is the operation's single return value, here a string.
            Return CType(Me.results(0),String)
        End Get
    End Property
End Class

''' <summary>
''' Completion args for sendXML; Result yields the TransactionReport.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class sendXMLCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As TransactionReport
        Get
            ' Rethrows a stored failure or cancellation before any cast is attempted.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),TransactionReport)
        End Get
    End Property
End Class

''' <summary>
''' Completion args for sendImage; same guard-then-cast pattern as the sendXML args.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class sendImageCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As TransactionReport
        Get
            ' Guards against reading results from a failed or cancelled call.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),TransactionReport)
        End Get
    End Property
End Class

''' <summary>
''' Completion args for ackXML; Result returns the TransactionReport after the same failure check.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "2.0.50727.42"),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code")>  _
Public Class ackXMLCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs
    
    Private results() As Object
    
    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub
    
    Public ReadOnly Property Result() As TransactionReport
        Get
            ' Raises the stored error, wrapped as the base class does, instead of returning a
            ' value.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),TransactionReport)
        End Get
    End Property
End Class
