' A client-side SOAP proxy for a remote service with sixteen operations, each of which takes one
' request object and returns one response object. Each operation can be called three ways:
' synchronously, through a Begin/End pair, or through an event-based Async call. All three hand
' the request to the SoapHttpClientProtocol base and cast the first returned object to the
' matching response type. The endpoint is read from application settings at construction, and the
' shadowed Url and UseDefaultCredentials properties share one flag, so credentials that were
' switched on automatically for a local endpoint are switched off again when the URL moves
' elsewhere. Async calls finish through lazily created callback fields and private handlers, which
' wrap the base library's completion data in per-operation event arguments and raise the matching
' Completed event; CancelAsync stops a pending Async call when given the userState it was started
' with.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace PNET
    
    ''' <summary>
    ''' The binding attribute groups every SoapDocumentMethod on this class under one WSDL binding
    ''' name and namespace. The DesignerCategory of code keeps the designer from treating this
    ''' component as a design surface, and the step-through attribute makes the debugger step over
    ''' these members instead of into them.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Quote4", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class Quote4
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' There is one cached completion callback per operation. Each stays Nothing until the
        ''' first Async call for that operation creates it, and every later Async call for the same
        ''' operation on this instance reuses it.
        ''' </summary>
        Private getMailsOperationCompleted As System.Threading.SendOrPostCallback
        
        Private deleteMailOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getQuoteRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getPhotoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private submitQuoteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private submitPhotoOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getQuoteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getQuoteDeletionOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getReqForRevQteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getQRCancellationOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getAdjustedQuoteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getAuthorisedQuoteOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getAssmntResultOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getBackoutAssmntOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getBackoutCancelledQROperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' All sixteen callback fields follow the same lazy rule. None is ever set back to Nothing,
        ''' so once created, a delegate lives as long as the proxy instance that owns it.
        ''' </summary>
        Private updateRepairStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once UseDefaultCredentials has been set through this class, or when the constructor
        ''' found a non-local endpoint. It is false only while credentials were turned on
        ''' automatically for a local endpoint, which is the one state in which the Url setter turns
        ''' them off again.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Builds a proxy aimed at the configured endpoint. Callers can replace Url afterwards, and
        ''' credentials are then adjusted by the rule in the Url setter.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' This assignment goes through the shadowed Url setter. That setter changes
            ' credentials only when the current base URL is already local, so here it simply
            ' stores the configured address.
            Me.Url = My.MySettings.Default.MailWeb_PNET_Quote4
            ' A configured address whose host is localhost and whose port is 1024 or above gets
            ' the process's default credentials automatically. For example, localhost on port 8080
            ' qualifies, but localhost on the default HTTP port 80 does not.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This passes through the shadowed setter, which marks the flag true. The next
                ' line must run after it to put the flag back to false; otherwise a later move to
                ' a remote Url would leave these automatic credentials switched on.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A remote configured endpoint counts as an explicit choice: credentials stay at
                ' the base default, and later Url changes never touch them.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows hides the base Url rather than overriding it. Code that holds this object as
        ''' SoapHttpClientProtocol, or as any other base type, sets the base property directly and
        ''' skips the credential check below.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold: the old URL was local, credentials were set only
                ' automatically, and the new URL is not local. For example, a proxy built on
                ' localhost:8080 and then pointed at a remote host loses its default credentials.
                ' If the caller had set UseDefaultCredentials itself, or the new URL is
                ' localhost:9000, the credentials are kept.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly so the flag stays false. Because the
                    ' old URL is no longer local after this change, later Url assignments will not
                    ' reach this branch again.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The base URL is replaced only after the check, because the check reads the old
                ' value from MyBase.Url.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment here counts as an explicit choice, even one that repeats the current
        ''' value, and stops the Url setter from changing credentials from then on.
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
        ''' Raised only for calls started with getMailsAsync; the synchronous and Begin/End paths
        ''' never raise it. Each event in this class is raised by its own private
        ''' On...OperationCompleted handler.
        ''' </summary>
        Public Event getMailsCompleted As getMailsCompletedEventHandler
        
        ''' <summary>
        ''' Handlers receive this proxy as sender, plus arguments that carry the results, error,
        ''' cancelled flag and user state of the finished call.
        ''' </summary>
        Public Event deleteMailCompleted As deleteMailCompletedEventHandler
        
        Public Event getQuoteRequestCompleted As getQuoteRequestCompletedEventHandler
        
        Public Event getPhotoCompleted As getPhotoCompletedEventHandler
        
        Public Event submitQuoteCompleted As submitQuoteCompletedEventHandler
        
        Public Event submitPhotoCompleted As submitPhotoCompletedEventHandler
        
        Public Event getQuoteCompleted As getQuoteCompletedEventHandler
        
        Public Event getQuoteDeletionCompleted As getQuoteDeletionCompletedEventHandler
        
        Public Event getReqForRevQteCompleted As getReqForRevQteCompletedEventHandler
        
        Public Event getQRCancellationCompleted As getQRCancellationCompletedEventHandler
        
        Public Event getAdjustedQuoteCompleted As getAdjustedQuoteCompletedEventHandler
        
        Public Event getAuthorisedQuoteCompleted As getAuthorisedQuoteCompletedEventHandler
        
        Public Event getAssmntResultCompleted As getAssmntResultCompletedEventHandler
        
        Public Event getBackoutAssmntCompleted As getBackoutAssmntCompletedEventHandler
        
        Public Event getBackoutCancelledQRCompleted As getBackoutCancelledQRCompletedEventHandler
        
        ''' <summary>
        ''' All sixteen events work the same way. The handler list is read only when a call
        ''' finishes, so a handler attached after an Async call has started still receives that
        ''' call's completion.
        ''' </summary>
        Public Event updateRepairStatusCompleted As updateRepairStatusCompletedEventHandler
        
        ''' <summary>
        ''' The action string is sent as the SOAPAction header. With Literal use and Bare style, the
        ''' single parameter becomes the whole body element getMails, and the whole response body is
        ''' read back as getMailsResponse. NewInjectorAttribute is applied here as on every other
        ''' operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4.webservice.pnet.solvatra.com.au/getMails", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function getMails(<System.Xml.Serialization.XmlElementAttribute("getMails", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> ByVal getMails1 As getMails) As <System.Xml.Serialization.XmlElementAttribute("getMailsResponse", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> getMailsResponse
            ' Invoke blocks until the reply arrives. The name string must stay equal to this
            ' method's own name, because the base looks up the SOAP attributes above by that name.
            ' A SOAP fault or HTTP failure surfaces as an exception from this line.
            Dim results() As Object = Me.Invoke("getMails", New Object() {getMails1})
            ' The deserialized response body is the first element of the result array. Under
            ' Option Strict Off, CType returns Nothing if that element is Nothing.
            Return CType(results(0),getMailsResponse)
        End Function
        
        ''' <summary>
        ''' Starts the same request without blocking. The returned IAsyncResult must later be passed
        ''' to EndgetMails, and the callback, when given, runs once the reply is ready.
        ''' </summary>
        Public Function BegingetMails(ByVal getMails1 As getMails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getMails", New Object() {getMails1}, callback, asyncState)
        End Function
        
        Public Function EndgetMails(ByVal asyncResult As System.IAsyncResult) As getMailsResponse
            ' EndInvoke waits if the call is still running, and it rethrows any failure of the
            ' exchange here rather than in BegingetMails.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),getMailsResponse)
        End Function
        
        ''' <summary>
        ''' In this convenience overload, the completion event reports a UserState of Nothing.
        ''' </summary>
        Public Overloads Sub getMailsAsync(ByVal getMails1 As getMails)
            Me.getMailsAsync(getMails1, Nothing)
        End Sub
        
        Public Overloads Sub getMailsAsync(ByVal getMails1 As getMails, ByVal userState As Object)
            ' The delegate is built once per instance and then reused, so a proxy that never calls
            ' getMailsAsync allocates nothing for it.
            If (Me.getMailsOperationCompleted Is Nothing) Then
                Me.getMailsOperationCompleted = AddressOf Me.OngetMailsOperationCompleted
            End If
            ' Returns at once. When the call ends, the base invokes the cached delegate and posts
            ' it through the synchronization context of the thread that started the call, so in a
            ' UI or page context the handler runs back on that context.
            Me.InvokeAsync("getMails", New Object() {getMails1}, Me.getMailsOperationCompleted, userState)
        End Sub
        
        Private Sub OngetMailsOperationCompleted(ByVal arg As Object)
            ' getMailsCompletedEvent is the backing delegate VB creates for the getMailsCompleted
            ' event. When there are no subscribers, the outcome of the call, including any error,
            ' is dropped without notice.
            If (Not (Me.getMailsCompletedEvent) Is Nothing) Then
                ' This handler is only ever passed to InvokeAsync, so arg is the base library's
                ' completion arguments and the cast holds.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the per-operation
                ' argument type, so handlers get the response in typed form.
                RaiseEvent getMailsCompleted(Me, New getMailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The shape is the same as getMails: one body element in and one out, both in the service
        ''' namespace given on the parameter and on the return type.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4.webservice.pnet.solvatra.com.au/deleteMail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function deleteMail(<System.Xml.Serialization.XmlElementAttribute("deleteMail", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> ByVal deleteMail1 As deleteMail) As <System.Xml.Serialization.XmlElementAttribute("deleteMailResponse", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> deleteMailResponse
            ' The array holds only the deleteMail body; Bare style maps the message onto that
            ' single parameter.
            Dim results() As Object = Me.Invoke("deleteMail", New Object() {deleteMail1})
            ' A response element that deserializes to Nothing comes back as Nothing rather than
            ' raising an error.
            Return CType(results(0),deleteMailResponse)
        End Function
        
        Public Function BegindeleteMail(ByVal deleteMail1 As deleteMail, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' asyncState comes back as the AsyncState of the IAsyncResult, which lets one shared
            ' callback tell several calls apart.
            Return Me.BeginInvoke("deleteMail", New Object() {deleteMail1}, callback, asyncState)
        End Function
        
        Public Function EnddeleteMail(ByVal asyncResult As System.IAsyncResult) As deleteMailResponse
            ' Any fault raised by the service is thrown from here, so callers should wrap the End
            ' call rather than the Begin call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),deleteMailResponse)
        End Function
        
        Public Overloads Sub deleteMailAsync(ByVal deleteMail1 As deleteMail)
            Me.deleteMailAsync(deleteMail1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Overlapping calls share one cached delegate; each call is told apart by its userState,
        ''' not by the delegate.
        ''' </summary>
        Public Overloads Sub deleteMailAsync(ByVal deleteMail1 As deleteMail, ByVal userState As Object)
            If (Me.deleteMailOperationCompleted Is Nothing) Then
                Me.deleteMailOperationCompleted = AddressOf Me.OndeleteMailOperationCompleted
            End If
            Me.InvokeAsync("deleteMail", New Object() {deleteMail1}, Me.deleteMailOperationCompleted, userState)
        End Sub
        
        Private Sub OndeleteMailOperationCompleted(ByVal arg As Object)
            ' This test comes before the cast and the argument construction, so a finished call
            ' with no listener costs only the test.
            If (Not (Me.deleteMailCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent deleteMailCompleted(Me, New deleteMailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The action string and the element names must match the service's contract exactly.
        ''' Changing either one here without a matching change on the service makes the call fail.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4.webservice.pnet.solvatra.com.au/getQuoteRequest", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function getQuoteRequest(<System.Xml.Serialization.XmlElementAttribute("getQuoteRequest", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> ByVal getQuoteRequest1 As getQuoteRequest) As <System.Xml.Serialization.XmlElementAttribute("getQuoteRequestResponse", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> getQuoteRequestResponse
            ' Like every synchronous operation in this class, this runs on the calling thread for
            ' the whole network exchange, bounded by the Timeout inherited from the base.
            Dim results() As Object = Me.Invoke("getQuoteRequest", New Object() {getQuoteRequest1})
            Return CType(results(0),getQuoteRequestResponse)
        End Function
        
        ''' <summary>
        ''' Begin and End must be paired; without a call to EndgetQuoteRequest, any error from the
        ''' exchange goes unobserved.
        ''' </summary>
        Public Function BegingetQuoteRequest(ByVal getQuoteRequest1 As getQuoteRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getQuoteRequest", New Object() {getQuoteRequest1}, callback, asyncState)
        End Function
        
        Public Function EndgetQuoteRequest(ByVal asyncResult As System.IAsyncResult) As getQuoteRequestResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),getQuoteRequestResponse)
        End Function
        
        Public Overloads Sub getQuoteRequestAsync(ByVal getQuoteRequest1 As getQuoteRequest)
            Me.getQuoteRequestAsync(getQuoteRequest1, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState is passed unchanged to the completion arguments, and it is also the value
        ''' CancelAsync uses to find this call.
        ''' </summary>
        Public Overloads Sub getQuoteRequestAsync(ByVal getQuoteRequest1 As getQuoteRequest, ByVal userState As Object)
            If (Me.getQuoteRequestOperationCompleted Is Nothing) Then
                Me.getQuoteRequestOperationCompleted = AddressOf Me.OngetQuoteRequestOperationCompleted
            End If
            Me.InvokeAsync("getQuoteRequest", New Object() {getQuoteRequest1}, Me.getQuoteRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OngetQuoteRequestOperationCompleted(ByVal arg As Object)
            If (Not (Me.getQuoteRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event fires on the context captured by InvokeAsync, so a handler there can
                ' touch objects bound to that context without marshalling of its own.
                RaiseEvent getQuoteRequestCompleted(Me, New getQuoteRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Every operation here follows one naming rule: the action is the service namespace plus
        ''' the operation name, the request element is the operation name, and the response element
        ''' adds Response.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4.webservice.pnet.solvatra.com.au/getPhoto", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function getPhoto(<System.Xml.Serialization.XmlElementAttribute("getPhoto", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> ByVal getPhoto1 As getPhoto) As <System.Xml.Serialization.XmlElementAttribute("getPhotoResponse", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> getPhotoResponse
            ' The request is serialized inside Invoke. An object that the XML serializer cannot
            ' write raises an InvalidOperationException from this line.
            Dim results() As Object = Me.Invoke("getPhoto", New Object() {getPhoto1})
            Return CType(results(0),getPhotoResponse)
        End Function
        
        Public Function BegingetPhoto(ByVal getPhoto1 As getPhoto, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The network exchange starts before this returns; the IAsyncResult only tracks it.
            Return Me.BeginInvoke("getPhoto", New Object() {getPhoto1}, callback, asyncState)
        End Function
        
        Public Function EndgetPhoto(ByVal asyncResult As System.IAsyncResult) As getPhotoResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Calling this before the call has finished blocks the caller until it does, which can
            ' undo the benefit of BegingetPhoto on a UI thread.
            Return CType(results(0),getPhotoResponse)
        End Function
        
        Public Overloads Sub getPhotoAsync(ByVal getPhoto1 As getPhoto)
            Me.getPhotoAsync(getPhoto1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starting a second getPhotoAsync while one is pending reuses the same cached delegate,
        ''' and each call completes with its own userState.
        ''' </summary>
        Public Overloads Sub getPhotoAsync(ByVal getPhoto1 As getPhoto, ByVal userState As Object)
            If (Me.getPhotoOperationCompleted Is Nothing) Then
                Me.getPhotoOperationCompleted = AddressOf Me.OngetPhotoOperationCompleted
            End If
            Me.InvokeAsync("getPhoto", New Object() {getPhoto1}, Me.getPhotoOperationCompleted, userState)
        End Sub
        
        Private Sub OngetPhotoOperationCompleted(ByVal arg As Object)
            ' With no listener attached, a getPhoto response that arrives is discarded and nothing
            ' else keeps it.
            If (Not (Me.getPhotoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getPhotoCompleted(Me, New getPhotoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Bare style keeps submitQuote's parameters in one wrapper object; to send another field,
        ''' the submitQuote type itself must change, not this signature.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4.webservice.pnet.solvatra.com.au/submitQuote", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function submitQuote(<System.Xml.Serialization.XmlElementAttribute("submitQuote", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> ByVal submitQuote1 As submitQuote) As <System.Xml.Serialization.XmlElementAttribute("submitQuoteResponse", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> submitQuoteResponse
            ' The request is read while Invoke serializes it, so changes made to submitQuote1
            ' after this line has run do not affect what was sent.
            Dim results() As Object = Me.Invoke("submitQuote", New Object() {submitQuote1})
            Return CType(results(0),submitQuoteResponse)
        End Function
        
        ''' <summary>
        ''' Begin variants take a plain AsyncCallback and do not use the synchronization context, so
        ''' the callback may run on a thread-pool thread.
        ''' </summary>
        Public Function BeginsubmitQuote(ByVal submitQuote1 As submitQuote, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("submitQuote", New Object() {submitQuote1}, callback, asyncState)
        End Function
        
        Public Function EndsubmitQuote(ByVal asyncResult As System.IAsyncResult) As submitQuoteResponse
            ' The result array holds only the response body; no out parameters come back in Bare
            ' style.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),submitQuoteResponse)
        End Function
        
        Public Overloads Sub submitQuoteAsync(ByVal submitQuote1 As submitQuote)
            Me.submitQuoteAsync(submitQuote1, Nothing)
        End Sub
        
        ''' <summary>
        ''' The callback field is tested and set without locking. If two threads race here, each
        ''' builds an equivalent delegate to the same handler, so either value works.
        ''' </summary>
        Public Overloads Sub submitQuoteAsync(ByVal submitQuote1 As submitQuote, ByVal userState As Object)
            If (Me.submitQuoteOperationCompleted Is Nothing) Then
                Me.submitQuoteOperationCompleted = AddressOf Me.OnsubmitQuoteOperationCompleted
            End If
            Me.InvokeAsync("submitQuote", New Object() {submitQuote1}, Me.submitQuoteOperationCompleted, userState)
        End Sub
        
        Private Sub OnsubmitQuoteOperationCompleted(ByVal arg As Object)
            ' Handlers see the same arguments whether the call succeeded, failed or was cancelled;
            ' they must check Error and Cancelled before using the result.
            If (Not (Me.submitQuoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent submitQuoteCompleted(Me, New submitQuoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The attributes here differ from the other operations only in the operation name, so
        ''' shared settings such as Literal use must change on every operation together.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4.webservice.pnet.solvatra.com.au/submitPhoto", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function submitPhoto(<System.Xml.Serialization.XmlElementAttribute("submitPhoto", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> ByVal submitPhoto1 As submitPhoto) As <System.Xml.Serialization.XmlElementAttribute("submitPhotoResponse", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> submitPhotoResponse
            ' The whole submitPhoto1 object is written into the request body in one pass during
            ' this call.
            Dim results() As Object = Me.Invoke("submitPhoto", New Object() {submitPhoto1})
            Return CType(results(0),submitPhotoResponse)
        End Function
        
        Public Function BeginsubmitPhoto(ByVal submitPhoto1 As submitPhoto, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Nothing is cached for the Begin path; each call builds its own parameter array and
            ' completion tracking in the base.
            Return Me.BeginInvoke("submitPhoto", New Object() {submitPhoto1}, callback, asyncState)
        End Function
        
        Public Function EndsubmitPhoto(ByVal asyncResult As System.IAsyncResult) As submitPhotoResponse
            ' The IAsyncResult passed in must be the one returned by BeginsubmitPhoto on this
            ' proxy.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),submitPhotoResponse)
        End Function
        
        Public Overloads Sub submitPhotoAsync(ByVal submitPhoto1 As submitPhoto)
            Me.submitPhotoAsync(submitPhoto1, Nothing)
        End Sub
        
        ''' <summary>
        ''' This event-based path and the Begin/End path can be mixed on one proxy; only calls
        ''' started here raise submitPhotoCompleted.
        ''' </summary>
        Public Overloads Sub submitPhotoAsync(ByVal submitPhoto1 As submitPhoto, ByVal userState As Object)
            If (Me.submitPhotoOperationCompleted Is Nothing) Then
                Me.submitPhotoOperationCompleted = AddressOf Me.OnsubmitPhotoOperationCompleted
            End If
            Me.InvokeAsync("submitPhoto", New Object() {submitPhoto1}, Me.submitPhotoOperationCompleted, userState)
        End Sub
        
        Private Sub OnsubmitPhotoOperationCompleted(ByVal arg As Object)
            If (Not (Me.submitPhotoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The event arguments are built fresh for each completion, so a handler may keep
                ' them without another call overwriting them.
                RaiseEvent submitPhotoCompleted(Me, New submitPhotoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The response is read as the getQuoteResponse element in the same namespace as the
        ''' request.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4.webservice.pnet.solvatra.com.au/getQuote", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function getQuote(<System.Xml.Serialization.XmlElementAttribute("getQuote", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> ByVal getQuote1 As getQuote) As <System.Xml.Serialization.XmlElementAttribute("getQuoteResponse", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> getQuoteResponse
            ' An HTTP error status or an unreachable endpoint raises an exception here, so no
            ' partial response is ever returned.
            Dim results() As Object = Me.Invoke("getQuote", New Object() {getQuote1})
            Return CType(results(0),getQuoteResponse)
        End Function
        
        ''' <summary>
        ''' BeginInvoke reads the current Url, credentials and timeout when it starts, so changing
        ''' them afterwards affects only later calls.
        ''' </summary>
        Public Function BegingetQuote(ByVal getQuote1 As getQuote, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getQuote", New Object() {getQuote1}, callback, asyncState)
        End Function
        
        Public Function EndgetQuote(ByVal asyncResult As System.IAsyncResult) As getQuoteResponse
            ' This is the point where the result of BegingetQuote is deserialized and where its
            ' errors appear.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),getQuoteResponse)
        End Function
        
        Public Overloads Sub getQuoteAsync(ByVal getQuote1 As getQuote)
            Me.getQuoteAsync(getQuote1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Completion is reported through getQuoteCompleted only; this method returns no value and
        ''' throws no service errors itself.
        ''' </summary>
        Public Overloads Sub getQuoteAsync(ByVal getQuote1 As getQuote, ByVal userState As Object)
            If (Me.getQuoteOperationCompleted Is Nothing) Then
                Me.getQuoteOperationCompleted = AddressOf Me.OngetQuoteOperationCompleted
            End If
            Me.InvokeAsync("getQuote", New Object() {getQuote1}, Me.getQuoteOperationCompleted, userState)
        End Sub
        
        Private Sub OngetQuoteOperationCompleted(ByVal arg As Object)
            ' Each subscriber receives the same event arguments instance, because RaiseEvent calls
            ' every handler in turn with one object.
            If (Not (Me.getQuoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getQuoteCompleted(Me, New getQuoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The operation is exposed under its remote name unchanged, so the method, element and
        ''' action names all share the same spelling.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4.webservice.pnet.solvatra.com.au/getQuoteDeletion", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function getQuoteDeletion(<System.Xml.Serialization.XmlElementAttribute("getQuoteDeletion", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> ByVal getQuoteDeletion1 As getQuoteDeletion) As <System.Xml.Serialization.XmlElementAttribute("getQuoteDeletionResponse", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> getQuoteDeletionResponse
            ' The synchronous form suits background work. On a UI thread it blocks input until the
            ' reply or the timeout arrives.
            Dim results() As Object = Me.Invoke("getQuoteDeletion", New Object() {getQuoteDeletion1})
            Return CType(results(0),getQuoteDeletionResponse)
        End Function
        
        Public Function BegingetQuoteDeletion(ByVal getQuoteDeletion1 As getQuoteDeletion, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The parameter array is built per call, so concurrent Begin calls do not share
            ' request storage.
            Return Me.BeginInvoke("getQuoteDeletion", New Object() {getQuoteDeletion1}, callback, asyncState)
        End Function
        
        Public Function EndgetQuoteDeletion(ByVal asyncResult As System.IAsyncResult) As getQuoteDeletionResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),getQuoteDeletionResponse)
        End Function
        
        ''' <summary>
        ''' Equivalent to passing Nothing as userState, which leaves no distinct state by which
        ''' CancelAsync could single out this call.
        ''' </summary>
        Public Overloads Sub getQuoteDeletionAsync(ByVal getQuoteDeletion1 As getQuoteDeletion)
            Me.getQuoteDeletionAsync(getQuoteDeletion1, Nothing)
        End Sub
        
        Public Overloads Sub getQuoteDeletionAsync(ByVal getQuoteDeletion1 As getQuoteDeletion, ByVal userState As Object)
            If (Me.getQuoteDeletionOperationCompleted Is Nothing) Then
                Me.getQuoteDeletionOperationCompleted = AddressOf Me.OngetQuoteDeletionOperationCompleted
            End If
            ' Errors from this call are not thrown here; they reach subscribers through the Error
            ' property of getQuoteDeletionCompleted.
            Me.InvokeAsync("getQuoteDeletion", New Object() {getQuoteDeletion1}, Me.getQuoteDeletionOperationCompleted, userState)
        End Sub
        
        Private Sub OngetQuoteDeletionOperationCompleted(ByVal arg As Object)
            If (Not (Me.getQuoteDeletionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getQuoteDeletionCompleted(Me, New getQuoteDeletionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The shape matches every other operation: one request type and one response type, each
        ''' named after the operation.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4.webservice.pnet.solvatra.com.au/getReqForRevQte", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function getReqForRevQte(<System.Xml.Serialization.XmlElementAttribute("getReqForRevQte", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> ByVal getReqForRevQte1 As getReqForRevQte) As <System.Xml.Serialization.XmlElementAttribute("getReqForRevQteResponse", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> getReqForRevQteResponse
            ' The name string given to Invoke must match the method name exactly, including case,
            ' or the base will not find the operation.
            Dim results() As Object = Me.Invoke("getReqForRevQte", New Object() {getReqForRevQte1})
            Return CType(results(0),getReqForRevQteResponse)
        End Function
        
        Public Function BegingetReqForRevQte(ByVal getReqForRevQte1 As getReqForRevQte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getReqForRevQte", New Object() {getReqForRevQte1}, callback, asyncState)
        End Function
        
        Public Function EndgetReqForRevQte(ByVal asyncResult As System.IAsyncResult) As getReqForRevQteResponse
            ' EndInvoke marks the call finished; calling this a second time with the same
            ' IAsyncResult is not part of the pattern used here.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),getReqForRevQteResponse)
        End Function
        
        Public Overloads Sub getReqForRevQteAsync(ByVal getReqForRevQte1 As getReqForRevQte)
            Me.getReqForRevQteAsync(getReqForRevQte1, Nothing)
        End Sub
        
        ''' <summary>
        ''' userState may be any object, and it is returned unchanged in the completion arguments
        ''' for the caller's own bookkeeping.
        ''' </summary>
        Public Overloads Sub getReqForRevQteAsync(ByVal getReqForRevQte1 As getReqForRevQte, ByVal userState As Object)
            If (Me.getReqForRevQteOperationCompleted Is Nothing) Then
                Me.getReqForRevQteOperationCompleted = AddressOf Me.OngetReqForRevQteOperationCompleted
            End If
            Me.InvokeAsync("getReqForRevQte", New Object() {getReqForRevQte1}, Me.getReqForRevQteOperationCompleted, userState)
        End Sub
        
        Private Sub OngetReqForRevQteOperationCompleted(ByVal arg As Object)
            ' Reading the backing field and raising the event happen on the context posted by the
            ' base library, not on a worker thread chosen by this proxy.
            If (Not (Me.getReqForRevQteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getReqForRevQteCompleted(Me, New getReqForRevQteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Element names in the attributes override the .NET type names during serialization, so
        ''' renaming a request or response class leaves the wire format unchanged.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4.webservice.pnet.solvatra.com.au/getQRCancellation", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function getQRCancellation(<System.Xml.Serialization.XmlElementAttribute("getQRCancellation", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> ByVal getQRCancellation1 As getQRCancellation) As <System.Xml.Serialization.XmlElementAttribute("getQRCancellationResponse", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> getQRCancellationResponse
            ' If the service returns a SOAP fault, Invoke throws a SoapException carrying the
            ' fault details, and the cast below never runs.
            Dim results() As Object = Me.Invoke("getQRCancellation", New Object() {getQRCancellation1})
            Return CType(results(0),getQRCancellationResponse)
        End Function
        
        ''' <summary>
        ''' The callback receives the same IAsyncResult that is returned here, so either value can
        ''' be passed to EndgetQRCancellation.
        ''' </summary>
        Public Function BegingetQRCancellation(ByVal getQRCancellation1 As getQRCancellation, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getQRCancellation", New Object() {getQRCancellation1}, callback, asyncState)
        End Function
        
        Public Function EndgetQRCancellation(ByVal asyncResult As System.IAsyncResult) As getQRCancellationResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),getQRCancellationResponse)
        End Function
        
        Public Overloads Sub getQRCancellationAsync(ByVal getQRCancellation1 As getQRCancellation)
            Me.getQRCancellationAsync(getQRCancellation1, Nothing)
        End Sub
        
        ''' <summary>
        ''' The cached delegate points at this instance's handler, so events are raised on the proxy
        ''' that started the call.
        ''' </summary>
        Public Overloads Sub getQRCancellationAsync(ByVal getQRCancellation1 As getQRCancellation, ByVal userState As Object)
            If (Me.getQRCancellationOperationCompleted Is Nothing) Then
                Me.getQRCancellationOperationCompleted = AddressOf Me.OngetQRCancellationOperationCompleted
            End If
            Me.InvokeAsync("getQRCancellation", New Object() {getQRCancellation1}, Me.getQRCancellationOperationCompleted, userState)
        End Sub
        
        Private Sub OngetQRCancellationOperationCompleted(ByVal arg As Object)
            ' Handlers attached to one proxy instance never see completions from calls made on
            ' another instance.
            If (Not (Me.getQRCancellationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getQRCancellationCompleted(Me, New getQRCancellationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Like the other operations, this one is bound through the class-level binding named in
        ''' the attribute at the top of the class.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4.webservice.pnet.solvatra.com.au/getAdjustedQuote", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function getAdjustedQuote(<System.Xml.Serialization.XmlElementAttribute("getAdjustedQuote", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> ByVal getAdjustedQuote1 As getAdjustedQuote) As <System.Xml.Serialization.XmlElementAttribute("getAdjustedQuoteResponse", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> getAdjustedQuoteResponse
            ' The proxy holds no per-call state between calls, so sequential synchronous calls on
            ' one instance are independent.
            Dim results() As Object = Me.Invoke("getAdjustedQuote", New Object() {getAdjustedQuote1})
            Return CType(results(0),getAdjustedQuoteResponse)
        End Function
        
        Public Function BegingetAdjustedQuote(ByVal getAdjustedQuote1 As getAdjustedQuote, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The request is queued under the name getAdjustedQuote, and the matching End method
            ' must be the one for the same operation.
            Return Me.BeginInvoke("getAdjustedQuote", New Object() {getAdjustedQuote1}, callback, asyncState)
        End Function
        
        Public Function EndgetAdjustedQuote(ByVal asyncResult As System.IAsyncResult) As getAdjustedQuoteResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),getAdjustedQuoteResponse)
        End Function
        
        Public Overloads Sub getAdjustedQuoteAsync(ByVal getAdjustedQuote1 As getAdjustedQuote)
            Me.getAdjustedQuoteAsync(getAdjustedQuote1, Nothing)
        End Sub
        
        ''' <summary>
        ''' The two-argument overload is the one that does the work; the one-argument form only
        ''' forwards to it.
        ''' </summary>
        Public Overloads Sub getAdjustedQuoteAsync(ByVal getAdjustedQuote1 As getAdjustedQuote, ByVal userState As Object)
            If (Me.getAdjustedQuoteOperationCompleted Is Nothing) Then
                Me.getAdjustedQuoteOperationCompleted = AddressOf Me.OngetAdjustedQuoteOperationCompleted
            End If
            Me.InvokeAsync("getAdjustedQuote", New Object() {getAdjustedQuote1}, Me.getAdjustedQuoteOperationCompleted, userState)
        End Sub
        
        Private Sub OngetAdjustedQuoteOperationCompleted(ByVal arg As Object)
            ' The check and the raise read the backing field separately; a handler removed between
            ' them on another thread is still called this once.
            If (Not (Me.getAdjustedQuoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getAdjustedQuoteCompleted(Me, New getAdjustedQuoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The response type's layout has to agree with the service's getAuthorisedQuoteResponse
        ''' element for deserialization to succeed.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4.webservice.pnet.solvatra.com.au/getAuthorisedQuote", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function getAuthorisedQuote(<System.Xml.Serialization.XmlElementAttribute("getAuthorisedQuote", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> ByVal getAuthorisedQuote1 As getAuthorisedQuote) As <System.Xml.Serialization.XmlElementAttribute("getAuthorisedQuoteResponse", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> getAuthorisedQuoteResponse
            ' Deserialization problems in the reply surface as an InvalidOperationException from
            ' this line, not as Nothing.
            Dim results() As Object = Me.Invoke("getAuthorisedQuote", New Object() {getAuthorisedQuote1})
            Return CType(results(0),getAuthorisedQuoteResponse)
        End Function
        
        ''' <summary>
        ''' Several Begin calls may be pending at once, each with its own IAsyncResult.
        ''' </summary>
        Public Function BegingetAuthorisedQuote(ByVal getAuthorisedQuote1 As getAuthorisedQuote, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getAuthorisedQuote", New Object() {getAuthorisedQuote1}, callback, asyncState)
        End Function
        
        Public Function EndgetAuthorisedQuote(ByVal asyncResult As System.IAsyncResult) As getAuthorisedQuoteResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),getAuthorisedQuoteResponse)
        End Function
        
        Public Overloads Sub getAuthorisedQuoteAsync(ByVal getAuthorisedQuote1 As getAuthorisedQuote)
            Me.getAuthorisedQuoteAsync(getAuthorisedQuote1, Nothing)
        End Sub
        
        ''' <summary>
        ''' InvokeAsync records this call with the base so that it can later be cancelled through
        ''' CancelAsync using the same userState.
        ''' </summary>
        Public Overloads Sub getAuthorisedQuoteAsync(ByVal getAuthorisedQuote1 As getAuthorisedQuote, ByVal userState As Object)
            If (Me.getAuthorisedQuoteOperationCompleted Is Nothing) Then
                Me.getAuthorisedQuoteOperationCompleted = AddressOf Me.OngetAuthorisedQuoteOperationCompleted
            End If
            Me.InvokeAsync("getAuthorisedQuote", New Object() {getAuthorisedQuote1}, Me.getAuthorisedQuoteOperationCompleted, userState)
        End Sub
        
        Private Sub OngetAuthorisedQuoteOperationCompleted(ByVal arg As Object)
            ' Handlers should read Error before Result, because a failed call carries no usable
            ' response.
            If (Not (Me.getAuthorisedQuoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getAuthorisedQuoteCompleted(Me, New getAuthorisedQuoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The service namespace in the element attribute must match the one used by the service,
        ''' or the response element will not be recognised.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4.webservice.pnet.solvatra.com.au/getAssmntResult", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function getAssmntResult(<System.Xml.Serialization.XmlElementAttribute("getAssmntResult", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> ByVal getAssmntResult1 As getAssmntResult) As <System.Xml.Serialization.XmlElementAttribute("getAssmntResultResponse", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> getAssmntResultResponse
            ' Input is sent exactly as the getAssmntResult object serializes; this proxy does no
            ' validation of its own first.
            Dim results() As Object = Me.Invoke("getAssmntResult", New Object() {getAssmntResult1})
            Return CType(results(0),getAssmntResultResponse)
        End Function
        
        ''' <summary>
        ''' This works like every other Begin method: same name string, same single-element array,
        ''' different request type.
        ''' </summary>
        Public Function BegingetAssmntResult(ByVal getAssmntResult1 As getAssmntResult, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getAssmntResult", New Object() {getAssmntResult1}, callback, asyncState)
        End Function
        
        Public Function EndgetAssmntResult(ByVal asyncResult As System.IAsyncResult) As getAssmntResultResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),getAssmntResultResponse)
        End Function
        
        Public Overloads Sub getAssmntResultAsync(ByVal getAssmntResult1 As getAssmntResult)
            Me.getAssmntResultAsync(getAssmntResult1, Nothing)
        End Sub
        
        ''' <summary>
        ''' The handler is assigned only on first use; a proxy instance created fresh starts with
        ''' this field as Nothing again.
        ''' </summary>
        Public Overloads Sub getAssmntResultAsync(ByVal getAssmntResult1 As getAssmntResult, ByVal userState As Object)
            If (Me.getAssmntResultOperationCompleted Is Nothing) Then
                Me.getAssmntResultOperationCompleted = AddressOf Me.OngetAssmntResultOperationCompleted
            End If
            Me.InvokeAsync("getAssmntResult", New Object() {getAssmntResult1}, Me.getAssmntResultOperationCompleted, userState)
        End Sub
        
        Private Sub OngetAssmntResultOperationCompleted(ByVal arg As Object)
            ' The completion arguments are wrapped only when someone is listening, which keeps
            ' calls without subscribers cheap.
            If (Not (Me.getAssmntResultCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getAssmntResultCompleted(Me, New getAssmntResultCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The SOAP message for this operation carries only the getBackoutAssmnt element in its
        ''' body, with no wrapper element added by the proxy.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4.webservice.pnet.solvatra.com.au/getBackoutAssmnt", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function getBackoutAssmnt(<System.Xml.Serialization.XmlElementAttribute("getBackoutAssmnt", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> ByVal getBackoutAssmnt1 As getBackoutAssmnt) As <System.Xml.Serialization.XmlElementAttribute("getBackoutAssmntResponse", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> getBackoutAssmntResponse
            ' The reply is read completely before this method returns, so the caller gets either a
            ' full response object or an exception.
            Dim results() As Object = Me.Invoke("getBackoutAssmnt", New Object() {getBackoutAssmnt1})
            Return CType(results(0),getBackoutAssmntResponse)
        End Function
        
        Public Function BegingetBackoutAssmnt(ByVal getBackoutAssmnt1 As getBackoutAssmnt, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getBackoutAssmnt", New Object() {getBackoutAssmnt1}, callback, asyncState)
        End Function
        
        ''' <summary>
        ''' This completes calls started with BegingetBackoutAssmnt; passing an IAsyncResult from an
        ''' Async call is not a supported pairing.
        ''' </summary>
        Public Function EndgetBackoutAssmnt(ByVal asyncResult As System.IAsyncResult) As getBackoutAssmntResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),getBackoutAssmntResponse)
        End Function
        
        Public Overloads Sub getBackoutAssmntAsync(ByVal getBackoutAssmnt1 As getBackoutAssmnt)
            Me.getBackoutAssmntAsync(getBackoutAssmnt1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Both overloads finally reach this method, so any change to how getBackoutAssmnt calls
        ''' are started belongs here.
        ''' </summary>
        Public Overloads Sub getBackoutAssmntAsync(ByVal getBackoutAssmnt1 As getBackoutAssmnt, ByVal userState As Object)
            If (Me.getBackoutAssmntOperationCompleted Is Nothing) Then
                Me.getBackoutAssmntOperationCompleted = AddressOf Me.OngetBackoutAssmntOperationCompleted
            End If
            Me.InvokeAsync("getBackoutAssmnt", New Object() {getBackoutAssmnt1}, Me.getBackoutAssmntOperationCompleted, userState)
        End Sub
        
        Private Sub OngetBackoutAssmntOperationCompleted(ByVal arg As Object)
            ' A cancelled call still reaches this handler, with Cancelled set, so subscribers
            ' learn about cancellations too.
            If (Not (Me.getBackoutAssmntCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getBackoutAssmntCompleted(Me, New getBackoutAssmntCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Operation names come straight from the service, so the odd capitalisation of
        ''' getBackoutCancelledQR must be kept.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4.webservice.pnet.solvatra.com.au/getBackoutCancelledQR", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function getBackoutCancelledQR(<System.Xml.Serialization.XmlElementAttribute("getBackoutCancelledQR", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> ByVal getBackoutCancelledQR1 As getBackoutCancelledQR) As <System.Xml.Serialization.XmlElementAttribute("getBackoutCancelledQRResponse", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> getBackoutCancelledQRResponse
            ' The exchange uses the credentials and URL set on the proxy at this moment.
            Dim results() As Object = Me.Invoke("getBackoutCancelledQR", New Object() {getBackoutCancelledQR1})
            Return CType(results(0),getBackoutCancelledQRResponse)
        End Function
        
        ''' <summary>
        ''' Like the other Begin methods, this does not raise the Completed event; only the Async
        ''' form does.
        ''' </summary>
        Public Function BegingetBackoutCancelledQR(ByVal getBackoutCancelledQR1 As getBackoutCancelledQR, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getBackoutCancelledQR", New Object() {getBackoutCancelledQR1}, callback, asyncState)
        End Function
        
        Public Function EndgetBackoutCancelledQR(ByVal asyncResult As System.IAsyncResult) As getBackoutCancelledQRResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),getBackoutCancelledQRResponse)
        End Function
        
        Public Overloads Sub getBackoutCancelledQRAsync(ByVal getBackoutCancelledQR1 As getBackoutCancelledQR)
            Me.getBackoutCancelledQRAsync(getBackoutCancelledQR1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Passing the same userState to two pending calls makes that state ambiguous for
        ''' cancellation, so callers that cancel should give each call its own object.
        ''' </summary>
        Public Overloads Sub getBackoutCancelledQRAsync(ByVal getBackoutCancelledQR1 As getBackoutCancelledQR, ByVal userState As Object)
            If (Me.getBackoutCancelledQROperationCompleted Is Nothing) Then
                Me.getBackoutCancelledQROperationCompleted = AddressOf Me.OngetBackoutCancelledQROperationCompleted
            End If
            Me.InvokeAsync("getBackoutCancelledQR", New Object() {getBackoutCancelledQR1}, Me.getBackoutCancelledQROperationCompleted, userState)
        End Sub
        
        Private Sub OngetBackoutCancelledQROperationCompleted(ByVal arg As Object)
            ' This is the last handler of this kind in the class, and it follows exactly the same
            ' pattern as the others.
            If (Not (Me.getBackoutCancelledQRCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getBackoutCancelledQRCompleted(Me, New getBackoutCancelledQRCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' This is the only operation named as an update, but its binding is identical to those of
        ''' the getters and submitters.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4.webservice.pnet.solvatra.com.au/updateRepairStatus", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function updateRepairStatus(<System.Xml.Serialization.XmlElementAttribute("updateRepairStatus", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> ByVal updateRepairStatus1 As updateRepairStatus) As <System.Xml.Serialization.XmlElementAttribute("updateRepairStatusResponse", [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")> updateRepairStatusResponse
            ' The reply to this call is a typed updateRepairStatusResponse object; this method
            ' adds no interpretation of its contents.
            Dim results() As Object = Me.Invoke("updateRepairStatus", New Object() {updateRepairStatus1})
            Return CType(results(0),updateRepairStatusResponse)
        End Function
        
        ''' <summary>
        ''' The request object is referenced by the array the base keeps until the call is sent.
        ''' </summary>
        Public Function BeginupdateRepairStatus(ByVal updateRepairStatus1 As updateRepairStatus, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("updateRepairStatus", New Object() {updateRepairStatus1}, callback, asyncState)
        End Function
        
        Public Function EndupdateRepairStatus(ByVal asyncResult As System.IAsyncResult) As updateRepairStatusResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),updateRepairStatusResponse)
        End Function
        
        Public Overloads Sub updateRepairStatusAsync(ByVal updateRepairStatus1 As updateRepairStatus)
            Me.updateRepairStatusAsync(updateRepairStatus1, Nothing)
        End Sub
        
        ''' <summary>
        ''' As with every other operation, nothing here runs on the network yet; InvokeAsync starts
        ''' the call and returns.
        ''' </summary>
        Public Overloads Sub updateRepairStatusAsync(ByVal updateRepairStatus1 As updateRepairStatus, ByVal userState As Object)
            If (Me.updateRepairStatusOperationCompleted Is Nothing) Then
                Me.updateRepairStatusOperationCompleted = AddressOf Me.OnupdateRepairStatusOperationCompleted
            End If
            Me.InvokeAsync("updateRepairStatus", New Object() {updateRepairStatus1}, Me.updateRepairStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnupdateRepairStatusOperationCompleted(ByVal arg As Object)
            ' This event is raised on the captured context, like every other Completed event of
            ' this proxy.
            If (Not (Me.updateRepairStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent updateRepairStatusCompleted(Me, New updateRepairStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base, which stops the pending Async call that was started with an equal
        ''' userState; that call's Completed event then reports Cancelled as true. Calls started
        ''' through the one-argument Async overloads carry Nothing as their userState.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether a URL names a service on this machine by host name text alone. The host
        ''' must be localhost, in any letter case, and the port must be 1024 or above.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing counts as not local, so the constructor and the Url setter treat a missing
            ' URL as remote.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Any other string must parse as an absolute URI. A malformed or relative one makes
            ' the Uri constructor throw, and that exception reaches whoever constructed the proxy
            ' or set Url.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
