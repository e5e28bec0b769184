' Client proxy for a SOAP RPC service that sends XML and image payloads, acknowledges items by
' unique id, and fetches pending XML, image and acknowledgement reports. Each remote operation can
' be called in three ways: a blocking call through Invoke, a Begin/End pair built on IAsyncResult,
' and an event-based Async method whose completion handler raises a typed Completed event. The
' Async methods share one lazily created callback field per operation, and the matching handler
' turns the base class's InvokeCompletedEventArgs into that operation's own event arguments. The
' constructor, the shadowed Url and UseDefaultCredentials properties and
' IsLocalFileSystemWebService work together so that default Windows credentials are switched on
' only for a localhost endpoint, and are switched off again when the URL later moves away from
' one.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ORM

    ''' <summary>
    ''' The binding attribute names the SOAP binding and namespace that every operation below is
    ''' bound to. Inheriting SoapHttpClientProtocol supplies Invoke, BeginInvoke, EndInvoke,
    ''' InvokeAsync and CancelAsync, which do the serialization and the HTTP transport.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="OrmSoapBinding", [Namespace]:="http://service.app.orm.garteno.net")>  _
    Public Class OrmService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these nine fields caches the delegate handed to InvokeAsync for one operation.
        ''' It is created on the first Async call and reused afterwards, so the handler is not
        ''' allocated again on every call.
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
        ''' True once credentials were chosen by a caller, or when the constructor's URL was not
        ''' local. The Url setter reads it to decide whether it may turn default credentials off
        ''' again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Order matters here: the URL must be set before the local check can read it, and the
        ''' credential flag is settled last.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from the application settings, so a deployment changes the target
            ' service without touching this class.
            Me.Url = Global.MailWeb.My.MySettings.Default.QDE3_WebReference_OrmService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Going through the shadowed setter marks the flag as true, which is why the next
                ' line puts it back to false.
                Me.UseDefaultCredentials = true
                ' Resetting to false records that the constructor, not a caller, enabled default
                ' credentials, so a later move to a remote URL may undo them.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For a non-local endpoint the current credential setting counts as explicit, so
                ' the Url setter will never change it.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing the endpoint can also adjust default credentials
        ''' before the new address is stored.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold. The old URL was local, credentials were only set
                ' implicitly by the constructor, and the new URL is not local. For example, going
                ' from localhost:8080 to a remote host clears default credentials, but going from
                ' one localhost port of 1024 or above to another leaves them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly. The shadowed setter would mark the flag
                    ' explicit, and later URL changes could then never turn credentials off.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new address is stored only after the credential check, because that check
                ' has to read the old URL from MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that every assignment by a caller is remembered as
        ''' explicit.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' After this, the Url setter leaves credentials alone whatever addresses it is
                ' given.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' Each Completed event is raised on completion of the matching Async method only. The
        ''' blocking and Begin/End forms never raise these events.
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
        
        ''' <summary>
        ''' RPC-style call with an empty SOAPAction. The return value is read from the element named
        ''' in the return attribute.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.garteno.net", ResponseNamespace:="http://service.app.orm.garteno.net")>  _
        Public Function testConnection() As <System.Xml.Serialization.SoapElementAttribute("testConnectionReturn")> String
            ' A zero-length array means the operation takes no parameters. Invoke returns the
            ' decoded response parts, and element 0 is the return value.
            Dim results() As Object = Me.Invoke("testConnection", New Object(-1) {})
            ' Under Option Strict Off, CType converts at run time. A response part of another type
            ' throws InvalidCastException instead of failing at compile time.
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Starts the call without blocking. The caller must later pass the returned IAsyncResult
        ''' to EndtestConnection to get the result or the error.
        ''' </summary>
        Public Function BegintestConnection(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("testConnection", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' EndInvoke blocks until the call started by BegintestConnection finishes, and rethrows
        ''' any failure from the call.
        ''' </summary>
        Public Function EndtestConnection(ByVal asyncResult As System.IAsyncResult) As String
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),String)
        End Function
        
        ''' <summary>
        ''' Same as the overload below, but with no user state, so the call cannot be singled out
        ''' later by CancelAsync.
        ''' </summary>
        Public Overloads Sub testConnectionAsync()
            Me.testConnectionAsync(Nothing)
        End Sub
        
        Public Overloads Sub testConnectionAsync(ByVal userState As Object)
            ' Lazily binds the completion handler once and keeps it in the field for reuse on
            ' later calls.
            If (Me.testConnectionOperationCompleted Is Nothing) Then
                Me.testConnectionOperationCompleted = AddressOf Me.OntestConnectionOperationCompleted
            End If
            ' InvokeAsync returns at once. The completion delegate then runs with an
            ' InvokeCompletedEventArgs carrying the results, error, cancel flag and user state.
            Me.InvokeAsync("testConnection", New Object(-1) {}, Me.testConnectionOperationCompleted, userState)
        End Sub
        
        Private Sub OntestConnectionOperationCompleted(ByVal arg As Object)
            ' The testConnectionCompletedEvent field that VB creates for the event is Nothing when
            ' there are no subscribers. In that case the result is dropped and nothing is raised.
            If (Not (Me.testConnectionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps the raw results in the typed event arguments. Subscribers should check
                ' Error and Cancelled before reading the result.
                RaiseEvent testConnectionCompleted(Me, New testConnectionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Sends one XML string and returns the TransactionReport produced by the server.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.garteno.net", ResponseNamespace:="http://service.app.orm.garteno.net")>  _
        Public Function sendXML(ByVal xml As String) As <System.Xml.Serialization.SoapElementAttribute("sendXMLReturn")> TransactionReport
            ' The one-element array holds the xml argument, in the parameter order the server
            ' expects.
            Dim results() As Object = Me.Invoke("sendXML", New Object() {xml})
            Return CType(results(0),TransactionReport)
        End Function
        
        ''' <summary>
        ''' Begin half of sendXML. The report is read by passing the returned IAsyncResult to
        ''' EndsendXML.
        ''' </summary>
        Public Function BeginsendXML(ByVal xml As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("sendXML", New Object() {xml}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks until the matching BeginsendXML call finishes. Element 0 is cast to
        ''' TransactionReport.
        ''' </summary>
        Public Function EndsendXML(ByVal asyncResult As System.IAsyncResult) As TransactionReport
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionReport)
        End Function
        
        Public Overloads Sub sendXMLAsync(ByVal xml As String)
            Me.sendXMLAsync(xml, Nothing)
        End Sub
        
        ''' <summary>
        ''' Reuses the cached completion delegate, or creates it if it does not exist yet, then
        ''' starts the call without blocking.
        ''' </summary>
        Public Overloads Sub sendXMLAsync(ByVal xml As String, ByVal userState As Object)
            If (Me.sendXMLOperationCompleted Is Nothing) Then
                Me.sendXMLOperationCompleted = AddressOf Me.OnsendXMLOperationCompleted
            End If
            Me.InvokeAsync("sendXML", New Object() {xml}, Me.sendXMLOperationCompleted, userState)
        End Sub
        
        Private Sub OnsendXMLOperationCompleted(ByVal arg As Object)
            ' With no subscribers to sendXMLCompleted, the finished call is silently discarded.
            If (Not (Me.sendXMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent sendXMLCompleted(Me, New sendXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The image bytes are encoded as base64Binary inside the SOAP body, so the message is
        ''' about four thirds the size of the raw bytes. For example, 3000 bytes become 4000
        ''' characters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.garteno.net", ResponseNamespace:="http://service.app.orm.garteno.net")>  _
        Public Function sendImage(<System.Xml.Serialization.SoapElementAttribute(DataType:="base64Binary")> ByVal image() As Byte, ByVal xml As String) As <System.Xml.Serialization.SoapElementAttribute("sendImageReturn")> TransactionReport
            ' Argument order image then xml must match the method signature, because the array is
            ' mapped by position onto the parameters.
            Dim results() As Object = Me.Invoke("sendImage", New Object() {image, xml})
            Return CType(results(0),TransactionReport)
        End Function
        
        ''' <summary>
        ''' Begin half of sendImage, taking the same two payload arguments ahead of the callback and
        ''' state.
        ''' </summary>
        Public Function BeginsendImage(ByVal image() As Byte, ByVal xml As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("sendImage", New Object() {image, xml}, callback, asyncState)
        End Function
        
        Public Function EndsendImage(ByVal asyncResult As System.IAsyncResult) As TransactionReport
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionReport)
        End Function
        
        Public Overloads Sub sendImageAsync(ByVal image() As Byte, ByVal xml As String)
            Me.sendImageAsync(image, xml, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of sendImage. Completion is reported only through sendImageCompleted.
        ''' </summary>
        Public Overloads Sub sendImageAsync(ByVal image() As Byte, ByVal xml As String, ByVal userState As Object)
            If (Me.sendImageOperationCompleted Is Nothing) Then
                Me.sendImageOperationCompleted = AddressOf Me.OnsendImageOperationCompleted
            End If
            Me.InvokeAsync("sendImage", New Object() {image, xml}, Me.sendImageOperationCompleted, userState)
        End Sub
        
        Private Sub OnsendImageOperationCompleted(ByVal arg As Object)
            ' Raises sendImageCompleted only when a handler is attached.
            If (Not (Me.sendImageCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent sendImageCompleted(Me, New sendImageCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Acknowledges an XML item identified by uniqueId and returns the server's
        ''' TransactionReport.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.garteno.net", ResponseNamespace:="http://service.app.orm.garteno.net")>  _
        Public Function ackXML(ByVal uniqueId As String) As <System.Xml.Serialization.SoapElementAttribute("ackXMLReturn")> TransactionReport
            Dim results() As Object = Me.Invoke("ackXML", New Object() {uniqueId})
            Return CType(results(0),TransactionReport)
        End Function
        
        ''' <summary>
        ''' Begin half of ackXML. Finish it with EndackXML.
        ''' </summary>
        Public Function BeginackXML(ByVal uniqueId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ackXML", New Object() {uniqueId}, callback, asyncState)
        End Function
        
        Public Function EndackXML(ByVal asyncResult As System.IAsyncResult) As TransactionReport
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionReport)
        End Function
        
        Public Overloads Sub ackXMLAsync(ByVal uniqueId As String)
            Me.ackXMLAsync(uniqueId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of ackXML. userState is handed back in the event arguments and can
        ''' identify the call to CancelAsync.
        ''' </summary>
        Public Overloads Sub ackXMLAsync(ByVal uniqueId As String, ByVal userState As Object)
            If (Me.ackXMLOperationCompleted Is Nothing) Then
                Me.ackXMLOperationCompleted = AddressOf Me.OnackXMLOperationCompleted
            End If
            Me.InvokeAsync("ackXML", New Object() {uniqueId}, Me.ackXMLOperationCompleted, userState)
        End Sub
        
        Private Sub OnackXMLOperationCompleted(ByVal arg As Object)
            ' Raises ackXMLCompleted only when a handler is attached.
            If (Not (Me.ackXMLCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent ackXMLCompleted(Me, New ackXMLCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Acknowledges an image item by uniqueId. The request has the same shape as ackXML and
        ''' differs only in the operation name.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.garteno.net", ResponseNamespace:="http://service.app.orm.garteno.net")>  _
        Public Function ackImage(ByVal uniqueId As String) As <System.Xml.Serialization.SoapElementAttribute("ackImageReturn")> TransactionReport
            Dim results() As Object = Me.Invoke("ackImage", New Object() {uniqueId})
            Return CType(results(0),TransactionReport)
        End Function
        
        ''' <summary>
        ''' Begin half of ackImage. Finish it with EndackImage.
        ''' </summary>
        Public Function BeginackImage(ByVal uniqueId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ackImage", New Object() {uniqueId}, callback, asyncState)
        End Function
        
        Public Function EndackImage(ByVal asyncResult As System.IAsyncResult) As TransactionReport
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionReport)
        End Function
        
        Public Overloads Sub ackImageAsync(ByVal uniqueId As String)
            Me.ackImageAsync(uniqueId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of ackImage, using its own cached delegate so its completions never mix
        ''' with ackXML's.
        ''' </summary>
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
        
        ''' <summary>
        ''' Acknowledges an acknowledgement item by uniqueId and returns a TransactionReport.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.garteno.net", ResponseNamespace:="http://service.app.orm.garteno.net")>  _
        Public Function ackAcknowledgement(ByVal uniqueId As String) As <System.Xml.Serialization.SoapElementAttribute("ackAcknowledgementReturn")> TransactionReport
            Dim results() As Object = Me.Invoke("ackAcknowledgement", New Object() {uniqueId})
            Return CType(results(0),TransactionReport)
        End Function
        
        ''' <summary>
        ''' Begin half of ackAcknowledgement. Finish it with EndackAcknowledgement.
        ''' </summary>
        Public Function BeginackAcknowledgement(ByVal uniqueId As String, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("ackAcknowledgement", New Object() {uniqueId}, callback, asyncState)
        End Function
        
        Public Function EndackAcknowledgement(ByVal asyncResult As System.IAsyncResult) As TransactionReport
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionReport)
        End Function
        
        Public Overloads Sub ackAcknowledgementAsync(ByVal uniqueId As String)
            Me.ackAcknowledgementAsync(uniqueId, Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of ackAcknowledgement.
        ''' </summary>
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
        
        ''' <summary>
        ''' Takes no arguments and returns a TransactionReportXML rather than the plain
        ''' TransactionReport used by the send and ack operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.garteno.net", ResponseNamespace:="http://service.app.orm.garteno.net")>  _
        Public Function getXML() As <System.Xml.Serialization.SoapElementAttribute("getXMLReturn")> TransactionReportXML
            Dim results() As Object = Me.Invoke("getXML", New Object(-1) {})
            Return CType(results(0),TransactionReportXML)
        End Function
        
        Public Function BegingetXML(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getXML", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' The cast target must match the type returned by getXML, or the conversion throws at run
        ''' time.
        ''' </summary>
        Public Function EndgetXML(ByVal asyncResult As System.IAsyncResult) As TransactionReportXML
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionReportXML)
        End Function
        
        Public Overloads Sub getXMLAsync()
            Me.getXMLAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of getXML. Its result reaches subscribers through
        ''' getXMLCompletedEventArgs.
        ''' </summary>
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
        
        ''' <summary>
        ''' Takes no arguments and returns a TransactionReportImage.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.garteno.net", ResponseNamespace:="http://service.app.orm.garteno.net")>  _
        Public Function getImage() As <System.Xml.Serialization.SoapElementAttribute("getImageReturn")> TransactionReportImage
            Dim results() As Object = Me.Invoke("getImage", New Object(-1) {})
            Return CType(results(0),TransactionReportImage)
        End Function
        
        Public Function BegingetImage(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getImage", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks until the matching BegingetImage call finishes.
        ''' </summary>
        Public Function EndgetImage(ByVal asyncResult As System.IAsyncResult) As TransactionReportImage
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionReportImage)
        End Function
        
        Public Overloads Sub getImageAsync()
            Me.getImageAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of getImage.
        ''' </summary>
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
        
        ''' <summary>
        ''' Takes no arguments and returns a TransactionReport, the same type used by the send and
        ''' ack operations.
        ''' </summary>
        <System.Web.Services.Protocols.SoapRpcMethodAttribute("", RequestNamespace:="http://service.app.orm.garteno.net", ResponseNamespace:="http://service.app.orm.garteno.net")>  _
        Public Function getAcknowledgement() As <System.Xml.Serialization.SoapElementAttribute("getAcknowledgementReturn")> TransactionReport
            Dim results() As Object = Me.Invoke("getAcknowledgement", New Object(-1) {})
            Return CType(results(0),TransactionReport)
        End Function
        
        Public Function BegingetAcknowledgement(ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getAcknowledgement", New Object(-1) {}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' Blocks until the matching BegingetAcknowledgement call finishes.
        ''' </summary>
        Public Function EndgetAcknowledgement(ByVal asyncResult As System.IAsyncResult) As TransactionReport
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),TransactionReport)
        End Function
        
        Public Overloads Sub getAcknowledgementAsync()
            Me.getAcknowledgementAsync(Nothing)
        End Sub
        
        ''' <summary>
        ''' Event-based form of getAcknowledgement.
        ''' </summary>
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
        ''' Cancels a pending Async call started with the same userState object. Calls started with
        ''' Nothing as their state share one key and cannot be told apart here.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether the endpoint counts as local. It is true only for the host localhost,
        ''' compared without regard to case, on port 1024 or above. Nothing returns false.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Building a Uri from a relative or malformed string throws UriFormatException, so
            ' both callers, the constructor and the Url setter, can fail on a bad address.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
