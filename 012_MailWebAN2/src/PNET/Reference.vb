Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Global.MailWebAN.PNET
    
    ''' <summary>
    ''' SOAP client for the Quote4_1 binding. Each operation comes in four forms: a blocking call, a
    ''' Begin/End pair built on IAsyncResult, and an event-based XxxAsync method with a matching
    ''' XxxCompleted event. Messages are document/literal with bare parameters, so each call sends
    ''' exactly one request element and reads back one response element. The action URIs, element
    ''' names and namespace in the attributes must match the service contract, or the exchange
    ''' fails. Timeout, proxy and credential settings come from SoapHttpClientProtocol.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="Quote4_1", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")>  _
    Public Class Quote4_1
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each of these completion delegates starts as Nothing. It is filled in lazily by its
        ''' XxxAsync method.
        ''' </summary>
        Private getMailsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Holds a delegate to OndeleteMailOperationCompleted once deleteMailAsync has run. Nothing
        ''' ever clears the field, so one delegate serves every later deleteMailAsync call on this
        ''' instance.
        ''' </summary>
        Private deleteMailOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Bound to OngetQuoteRequestOperationCompleted. That method is the only route by which
        ''' getQuoteRequestAsync results reach the getQuoteRequestCompleted event.
        ''' </summary>
        Private getQuoteRequestOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for getPhotoAsync. While it is Nothing, no asynchronous getPhoto call has been
        ''' started on this instance, because getPhotoAsync fills it in before it sends anything.
        ''' </summary>
        Private getPhotoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for submitQuoteAsync. It leads to OnsubmitQuoteOperationCompleted and from
        ''' there to submitQuoteCompleted.
        ''' </summary>
        Private submitQuoteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for submitPhotoAsync. Like the other delegate fields it belongs to one
        ''' instance, so two Quote4_1 objects never share it.
        ''' </summary>
        Private submitPhotoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for getQuoteAsync, pointing at OngetQuoteOperationCompleted.
        ''' </summary>
        Private getQuoteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for getQuoteDeletionAsync, pointing at OngetQuoteDeletionOperationCompleted.
        ''' </summary>
        Private getQuoteDeletionOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for getReqForRevQteAsync, pointing at OngetReqForRevQteOperationCompleted.
        ''' </summary>
        Private getReqForRevQteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for getQRCancellationAsync, pointing at OngetQRCancellationOperationCompleted.
        ''' </summary>
        Private getQRCancellationOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for getAdjustedQuoteAsync, pointing at OngetAdjustedQuoteOperationCompleted.
        ''' </summary>
        Private getAdjustedQuoteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for getAuthorisedQuoteAsync, pointing at
        ''' OngetAuthorisedQuoteOperationCompleted.
        ''' </summary>
        Private getAuthorisedQuoteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for getAssmntResultAsync, pointing at OngetAssmntResultOperationCompleted.
        ''' </summary>
        Private getAssmntResultOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for getBackoutAssmntAsync, pointing at OngetBackoutAssmntOperationCompleted.
        ''' </summary>
        Private getBackoutAssmntOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for getBackoutCancelledQRAsync, pointing at
        ''' OngetBackoutCancelledQROperationCompleted.
        ''' </summary>
        Private getBackoutCancelledQROperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Callback for updateRepairStatusAsync. Each field in this group pairs with exactly one
        ''' XxxAsync method and one OnXxxOperationCompleted method, and no other member reads or
        ''' writes it.
        ''' </summary>
        Private updateRepairStatusOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This stays False only while UseDefaultCredentials holds the value the constructor chose
        ''' for a local URL. The constructor's non-local branch sets it to True, and so does any use
        ''' of the UseDefaultCredentials setter. From then on the Url setter never changes
        ''' credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' The base constructor runs first. Everything inherited, such as Timeout, proxy and
            ' credentials, therefore holds its base default before the settings URL and the
            ' credential choice below are applied.
            MyBase.New
            ' The endpoint comes from application settings. It is assigned before the credential
            ' choice below, which tests this same value.
            Me.Url = Global.MailWeb.My.MySettings.Default.MailWeb_PNET_Quote4
            ' Only a localhost URL on a port of 1024 or above turns on default credentials here.
            ' The flag stays False so that a later move to a non-local URL can turn them off
            ' again.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowing UseDefaultCredentials property of
                ' this class. As a side effect, that property also sets
                ' useDefaultCredentialsSetExplicitly to True.
                Me.UseDefaultCredentials = true
                ' The flag is put back to False only after the line above has raised it. If the
                ' two lines were swapped, the flag would stay True. The Url setter could then
                ' never drop default credentials when the client is later pointed at a remote
                ' host.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Any other starting URL keeps the base default for credentials, but it is
                ' recorded as explicit. Later Url changes therefore never touch credentials on
                ' this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' This is Shadows, not Overrides, so the credential handling runs only when Url is set
        ''' through a Quote4_1 reference. Assigning Url through a SoapHttpClientProtocol or
        ''' WebClientProtocol reference goes straight to the base property and skips it.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' The getter keeps no state of its own. A URL assigned through a base-class
                ' reference skips the setter below, yet this getter still returns it.
                Return MyBase.Url
            End Get
            Set
                ' The old URL is read from MyBase.Url before the assignment below. If the
                ' assignment were moved above this test, the new value would be checked twice and
                ' the reset could never fire. Default credentials are dropped only when moving
                ' from a local URL to a non-local one, and only while nobody has set
                ' UseDefaultCredentials through this class. An explicit setting is always left
                ' alone.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly so the reset does not mark the
                    ' credentials as explicitly set. Going through the shadowing setter below
                    ' would mark them.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Worked case: a client built with a localhost URL on port 8080 has default
                ' credentials on and the flag False. Setting Url to a remote host makes all three
                ' tests above pass, so credentials go off before this line stores the new URL.
                ' Setting another remote URL after that changes nothing, because the old URL is no
                ' longer local. A client built with a remote URL never reaches the reset at all,
                ' since its flag is already True.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' The same Shadows rule applies here. Setting the value through a base-class reference
        ''' does not set the explicit flag, so the Url setter may still reset it later.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                ' Reading the value never changes the explicit flag. Only the setter below does.
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Requests use the base property. This class keeps no copy of the value, only the
                ' flag below, which records that it was chosen on purpose.
                MyBase.UseDefaultCredentials = value
                ' Any assignment, even False, pins the credentials. After that, later Url changes
                ' no longer reset them.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event getMailsCompleted As getMailsCompletedEventHandler
        
        '''<remarks/>
        Public Event deleteMailCompleted As deleteMailCompletedEventHandler
        
        '''<remarks/>
        Public Event getQuoteRequestCompleted As getQuoteRequestCompletedEventHandler
        
        '''<remarks/>
        Public Event getPhotoCompleted As getPhotoCompletedEventHandler
        
        '''<remarks/>
        Public Event submitQuoteCompleted As submitQuoteCompletedEventHandler
        
        '''<remarks/>
        Public Event submitPhotoCompleted As submitPhotoCompletedEventHandler
        
        '''<remarks/>
        Public Event getQuoteCompleted As getQuoteCompletedEventHandler
        
        '''<remarks/>
        Public Event getQuoteDeletionCompleted As getQuoteDeletionCompletedEventHandler
        
        '''<remarks/>
        Public Event getReqForRevQteCompleted As getReqForRevQteCompletedEventHandler
        
        '''<remarks/>
        Public Event getQRCancellationCompleted As getQRCancellationCompletedEventHandler
        
        '''<remarks/>
        Public Event getAdjustedQuoteCompleted As getAdjustedQuoteCompletedEventHandler
        
        '''<remarks/>
        Public Event getAuthorisedQuoteCompleted As getAuthorisedQuoteCompletedEventHandler
        
        '''<remarks/>
        Public Event getAssmntResultCompleted As getAssmntResultCompletedEventHandler
        
        '''<remarks/>
        Public Event getBackoutAssmntCompleted As getBackoutAssmntCompletedEventHandler
        
        '''<remarks/>
        Public Event getBackoutCancelledQRCompleted As getBackoutCancelledQRCompletedEventHandler
        
        '''<remarks/>
        Public Event updateRepairStatusCompleted As updateRepairStatusCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4_1.webservice.pnet.solvatra.com.au/getMails", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare),  _
         NewInjectorAttribute()>  _
        Public Function getMails(<System.Xml.Serialization.XmlElementAttribute("getMails", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> ByVal getMails1 As getMails) As <System.Xml.Serialization.XmlElementAttribute("getMailsResponse", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> getMailsResponse
            ' Invoke looks this method up by the name string to read its SOAP attributes, so the
            ' string must stay equal to the method name. With bare parameters the response element
            ' is the only value returned, held at index 0. A SOAP fault is thrown from here as
            ' SoapException, and a transport failure as WebException, before any cast happens.
            Dim results() As Object = Me.Invoke("getMails", New Object() {getMails1})
            ' If the reply element deserializes to Nothing, this cast gives Nothing rather than
            ' throwing, so callers should check the result before using it. An element of any
            ' other type would make the cast throw InvalidCastException.
            Return CType(results(0),getMailsResponse)
        End Function
        
        '''<remarks/>
        Public Function BegingetMails(ByVal getMails1 As getMails, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' This starts the same request without blocking. callback runs when the request
            ' finishes, and asyncState is returned in the IAsyncResult.
            Return Me.BeginInvoke("getMails", New Object() {getMails1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetMails(ByVal asyncResult As System.IAsyncResult) As getMailsResponse
            ' Pass the IAsyncResult returned by BegingetMails. This blocks until the reply arrives
            ' and rethrows any fault or transport error from the call.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' As in the blocking getMails, index 0 holds the only element returned, and the same
            ' Nothing rule applies to this cast.
            Return CType(results(0),getMailsResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getMailsAsync(ByVal getMails1 As getMails)
            ' This passes Nothing as userState, so the handler receives Nothing in UserState.
            Me.getMailsAsync(getMails1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getMailsAsync(ByVal getMails1 As getMails, ByVal userState As Object)
            ' The completion delegate is created on the first asynchronous call and reused for
            ' every later call of this operation.
            If (Me.getMailsOperationCompleted Is Nothing) Then
                ' AddressOf binds the delegate to this instance. Replies therefore always come
                ' back to this client's OngetMailsOperationCompleted and to the subscribers of its
                ' own getMailsCompleted event.
                Me.getMailsOperationCompleted = AddressOf Me.OngetMailsOperationCompleted
            End If
            ' This returns at once. The reply is delivered through OngetMailsOperationCompleted,
            ' which raises getMailsCompleted on the synchronization context captured at this call,
            ' such as the UI thread in Windows Forms. userState comes back in the event args and
            ' is the key CancelAsync uses to cancel this call.
            Me.InvokeAsync("getMails", New Object() {getMails1}, Me.getMailsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' The base class calls this through the cached delegate once for each finished
        ''' getMailsAsync request, whether the request succeeded, failed or was cancelled. It is the
        ''' only place that raises getMailsCompleted.
        ''' </summary>
        Private Sub OngetMailsOperationCompleted(ByVal arg As Object)
            ' With no handler attached, the result of the call, including any error, is dropped
            ' without notice. Attach the handler before starting the call. The test reads the
            ' hidden field Visual Basic keeps behind the getMailsCompleted event.
            If (Not (Me.getMailsCompletedEvent) Is Nothing) Then
                ' Results should be read only when Error is Nothing and Cancelled is False. All
                ' four values are handed on unchanged to the event args.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The sender is this client instance, so one handler can serve several Quote4_1
                ' objects and tell them apart.
                RaiseEvent getMailsCompleted(Me, New getMailsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4_1.webservice.pnet.solvatra.com.au/deleteMail", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function deleteMail(<System.Xml.Serialization.XmlElementAttribute("deleteMail", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> ByVal deleteMail1 As deleteMail) As <System.Xml.Serialization.XmlElementAttribute("deleteMailResponse", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> deleteMailResponse
            ' Sends one deleteMail element and blocks until the reply arrives or an exception is
            ' thrown. As with getMails, the string must match this method's name.
            Dim results() As Object = Me.Invoke("deleteMail", New Object() {deleteMail1})
            ' Execution gets here only when no SoapException or WebException was thrown. The cast
            ' follows the same Nothing rule as in getMails.
            Return CType(results(0),deleteMailResponse)
        End Function
        
        '''<remarks/>
        Public Function BegindeleteMail(ByVal deleteMail1 As deleteMail, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The returned IAsyncResult is the only handle to this request. Keep it for
            ' EnddeleteMail, which collects the reply and any error. Its IsCompleted property can
            ' be polled, or its AsyncWaitHandle waited on, instead of supplying a callback.
            Return Me.BeginInvoke("deleteMail", New Object() {deleteMail1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EnddeleteMail(ByVal asyncResult As System.IAsyncResult) As deleteMailResponse
            ' This blocks the calling thread while the request is still running. Calling it from
            ' inside the callback avoids waiting, because by then the exchange has finished.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Any error from the exchange is thrown by the EndInvoke call above, so this cast runs
            ' only when a reply has been received.
            Return CType(results(0),deleteMailResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub deleteMailAsync(ByVal deleteMail1 As deleteMail)
            ' Every call made through this overload carries Nothing as userState. A handler
            ' therefore cannot tell apart the results of several deleteMail requests started this
            ' way.
            Me.deleteMailAsync(deleteMail1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub deleteMailAsync(ByVal deleteMail1 As deleteMail, ByVal userState As Object)
            ' Only the first asynchronous deleteMail call on this instance finds the field empty.
            ' Later calls skip the assignment and reuse the delegate.
            If (Me.deleteMailOperationCompleted Is Nothing) Then
                Me.deleteMailOperationCompleted = AddressOf Me.OndeleteMailOperationCompleted
            End If
            ' The same lazily cached delegate and userState rules apply as in getMailsAsync.
            Me.InvokeAsync("deleteMail", New Object() {deleteMail1}, Me.deleteMailOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the completion of every deleteMailAsync request on this instance through the
        ''' cached delegate. This is the only place where deleteMailCompleted is raised.
        ''' </summary>
        Private Sub OndeleteMailOperationCompleted(ByVal arg As Object)
            ' With no deleteMailCompleted handler, the outcome of the call, including any error,
            ' is dropped.
            If (Not (Me.deleteMailCompletedEvent) Is Nothing) Then
                ' The cast assumes that InvokeAsync passes an InvokeCompletedEventArgs to its
                ' callback. Any other argument type would throw InvalidCastException here.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' A new args object is built for each completion, so handlers of separate calls
                ' never share one instance.
                RaiseEvent deleteMailCompleted(Me, New deleteMailCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4_1.webservice.pnet.solvatra.com.au/getQuoteRequest", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare),  _
         NewInjectorAttribute()>  _
        Public Function getQuoteRequest(<System.Xml.Serialization.XmlElementAttribute("getQuoteRequest", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> ByVal getQuoteRequest1 As getQuoteRequest) As <System.Xml.Serialization.XmlElementAttribute("getQuoteRequestResponse", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> getQuoteRequestResponse
            ' The method's SOAP attributes are found through this string. If the method is renamed
            ' and the string is not, that lookup breaks.
            Dim results() As Object = Me.Invoke("getQuoteRequest", New Object() {getQuoteRequest1})
            Return CType(results(0),getQuoteRequestResponse)
        End Function
        
        '''<remarks/>
        Public Function BegingetQuoteRequest(ByVal getQuoteRequest1 As getQuoteRequest, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' asyncState is carried unchanged to the callback and is exposed by the IAsyncResult.
            ' This class never reads it, so it may be Nothing.
            Return Me.BeginInvoke("getQuoteRequest", New Object() {getQuoteRequest1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetQuoteRequest(ByVal asyncResult As System.IAsyncResult) As getQuoteRequestResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Call this once for each IAsyncResult from BegingetQuoteRequest. The typed reply is
            ' returned here, not handed to the callback.
            Return CType(results(0),getQuoteRequestResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getQuoteRequestAsync(ByVal getQuoteRequest1 As getQuoteRequest)
            ' This forwards to the two-argument overload, so both forms share the cached callback
            ' and the same completion path.
            Me.getQuoteRequestAsync(getQuoteRequest1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getQuoteRequestAsync(ByVal getQuoteRequest1 As getQuoteRequest, ByVal userState As Object)
            If (Me.getQuoteRequestOperationCompleted Is Nothing) Then
                ' The delegate is created once and kept for the life of this instance, even when
                ' no handler is ever attached to getQuoteRequestCompleted.
                Me.getQuoteRequestOperationCompleted = AddressOf Me.OngetQuoteRequestOperationCompleted
            End If
            ' The request object goes into a one-element array because the operation takes a
            ' single bare parameter. Other shapes of argument array do not fit this binding.
            Me.InvokeAsync("getQuoteRequest", New Object() {getQuoteRequest1}, Me.getQuoteRequestOperationCompleted, userState)
        End Sub
        
        Private Sub OngetQuoteRequestOperationCompleted(ByVal arg As Object)
            ' Attach getQuoteRequestCompleted before calling getQuoteRequestAsync. A handler added
            ' after this check has run misses that result.
            If (Not (Me.getQuoteRequestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error, Cancelled and UserState are forwarded exactly as received. This method
                ' adds no checks or retries of its own.
                RaiseEvent getQuoteRequestCompleted(Me, New getQuoteRequestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4_1.webservice.pnet.solvatra.com.au/getPhoto", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function getPhoto(<System.Xml.Serialization.XmlElementAttribute("getPhoto", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> ByVal getPhoto1 As getPhoto) As <System.Xml.Serialization.XmlElementAttribute("getPhotoResponse", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> getPhotoResponse
            ' The whole reply element is deserialized into a getPhotoResponse before Invoke
            ' returns, so its full content is already in memory when the cast below runs.
            Dim results() As Object = Me.Invoke("getPhoto", New Object() {getPhoto1})
            Return CType(results(0),getPhotoResponse)
        End Function
        
        '''<remarks/>
        Public Function BegingetPhoto(ByVal getPhoto1 As getPhoto, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts the same getPhoto exchange without blocking, for callers that must not wait
            ' for the reply on the current thread.
            Return Me.BeginInvoke("getPhoto", New Object() {getPhoto1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetPhoto(ByVal asyncResult As System.IAsyncResult) As getPhotoResponse
            ' Completes the exchange started by BegingetPhoto and yields the deserialized reply,
            ' or rethrows the error that ended it.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),getPhotoResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getPhotoAsync(ByVal getPhoto1 As getPhoto)
            ' Forwards with Nothing as userState, like every other single-argument XxxAsync
            ' overload in this class.
            Me.getPhotoAsync(getPhoto1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getPhotoAsync(ByVal getPhoto1 As getPhoto, ByVal userState As Object)
            If (Me.getPhotoOperationCompleted Is Nothing) Then
                Me.getPhotoOperationCompleted = AddressOf Me.OngetPhotoOperationCompleted
            End If
            ' The userState passed here is the value CancelAsync must be given in order to cancel
            ' this particular getPhoto request.
            Me.InvokeAsync("getPhoto", New Object() {getPhoto1}, Me.getPhotoOperationCompleted, userState)
        End Sub
        
        Private Sub OngetPhotoOperationCompleted(ByVal arg As Object)
            ' Without a getPhotoCompleted subscriber, the reply is discarded once this method
            ' returns.
            If (Not (Me.getPhotoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Subscribers run one after another inside this RaiseEvent, in the order they were
                ' attached. A slow handler delays the ones after it.
                RaiseEvent getPhotoCompleted(Me, New getPhotoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4_1.webservice.pnet.solvatra.com.au/submitQuote", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare),  _
         NewInjectorAttribute()>  _
        Public Function submitQuote(<System.Xml.Serialization.XmlElementAttribute("submitQuote", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> ByVal submitQuote1 As submitQuote) As <System.Xml.Serialization.XmlElementAttribute("submitQuoteResponse", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> submitQuoteResponse
            ' submitQuote sends data to the service. Calling it again after a timeout may send the
            ' quote a second time, because this client does nothing to prevent repeats.
            Dim results() As Object = Me.Invoke("submitQuote", New Object() {submitQuote1})
            ' Getting to this cast means the service sent a reply. A timeout before this point
            ' leaves it unknown whether the quote was recorded.
            Return CType(results(0),submitQuoteResponse)
        End Function
        
        '''<remarks/>
        Public Function BeginsubmitQuote(ByVal submitQuote1 As submitQuote, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The quote is sent as soon as BeginsubmitQuote starts the request. Never calling
            ' EndsubmitQuote loses only the reply and any error, not the sending.
            Return Me.BeginInvoke("submitQuote", New Object() {submitQuote1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndsubmitQuote(ByVal asyncResult As System.IAsyncResult) As submitQuoteResponse
            ' An exception here does not prove that the service ignored the quote, for the same
            ' reason as in the blocking submitQuote.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),submitQuoteResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub submitQuoteAsync(ByVal submitQuote1 As submitQuote)
            Me.submitQuoteAsync(submitQuote1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub submitQuoteAsync(ByVal submitQuote1 As submitQuote, ByVal userState As Object)
            If (Me.submitQuoteOperationCompleted Is Nothing) Then
                Me.submitQuoteOperationCompleted = AddressOf Me.OnsubmitQuoteOperationCompleted
            End If
            ' Cancelling this call through CancelAsync stops the wait for the reply. It cannot
            ' take back a request that the service has already received.
            Me.InvokeAsync("submitQuote", New Object() {submitQuote1}, Me.submitQuoteOperationCompleted, userState)
        End Sub
        
        Private Sub OnsubmitQuoteOperationCompleted(ByVal arg As Object)
            ' With no submitQuoteCompleted handler, the caller never learns whether the submission
            ' succeeded or failed.
            If (Not (Me.submitQuoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent submitQuoteCompleted(Me, New submitQuoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4_1.webservice.pnet.solvatra.com.au/submitPhoto", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function submitPhoto(<System.Xml.Serialization.XmlElementAttribute("submitPhoto", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> ByVal submitPhoto1 As submitPhoto) As <System.Xml.Serialization.XmlElementAttribute("submitPhotoResponse", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> submitPhotoResponse
            ' A photo is sent in the one request element, so its full size travels in a single
            ' blocking call bounded by Timeout.
            Dim results() As Object = Me.Invoke("submitPhoto", New Object() {submitPhoto1})
            ' The request element and everything in it is serialized before it is sent, so memory
            ' use and transfer time grow with the size of submitPhoto1.
            Return CType(results(0),submitPhotoResponse)
        End Function
        
        '''<remarks/>
        Public Function BeginsubmitPhoto(ByVal submitPhoto1 As submitPhoto, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The upload runs as a pending request while the caller's thread carries on.
            ' EndsubmitPhoto later reports whether it was accepted.
            Return Me.BeginInvoke("submitPhoto", New Object() {submitPhoto1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndsubmitPhoto(ByVal asyncResult As System.IAsyncResult) As submitPhotoResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),submitPhotoResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub submitPhotoAsync(ByVal submitPhoto1 As submitPhoto)
            Me.submitPhotoAsync(submitPhoto1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub submitPhotoAsync(ByVal submitPhoto1 As submitPhoto, ByVal userState As Object)
            If (Me.submitPhotoOperationCompleted Is Nothing) Then
                Me.submitPhotoOperationCompleted = AddressOf Me.OnsubmitPhotoOperationCompleted
            End If
            ' The array holds a reference to the caller's submitPhoto1 object, not a copy of it.
            ' Changing that object before the request finishes may change what gets sent.
            Me.InvokeAsync("submitPhoto", New Object() {submitPhoto1}, Me.submitPhotoOperationCompleted, userState)
        End Sub
        
        Private Sub OnsubmitPhotoOperationCompleted(ByVal arg As Object)
            ' A failed upload is reported only through submitPhotoCompleted. With no handler
            ' attached, the failure is lost.
            If (Not (Me.submitPhotoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent submitPhotoCompleted(Me, New submitPhotoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4_1.webservice.pnet.solvatra.com.au/getQuote", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare),  _
         NewInjectorAttribute()>  _
        Public Function getQuote(<System.Xml.Serialization.XmlElementAttribute("getQuote", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> ByVal getQuote1 As getQuote) As <System.Xml.Serialization.XmlElementAttribute("getQuoteResponse", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> getQuoteResponse
            ' Blocks for the whole exchange, bounded by this instance's Timeout. It then returns
            ' the getQuoteResponse element or throws.
            Dim results() As Object = Me.Invoke("getQuote", New Object() {getQuote1})
            Return CType(results(0),getQuoteResponse)
        End Function
        
        '''<remarks/>
        Public Function BegingetQuote(ByVal getQuote1 As getQuote, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Uses the same Url, credentials, proxy and Timeout as the blocking call, because
            ' every form reads these from this one instance.
            Return Me.BeginInvoke("getQuote", New Object() {getQuote1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetQuote(ByVal asyncResult As System.IAsyncResult) As getQuoteResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),getQuoteResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getQuoteAsync(ByVal getQuote1 As getQuote)
            ' Shorthand for getQuoteAsync with Nothing as userState.
            Me.getQuoteAsync(getQuote1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getQuoteAsync(ByVal getQuote1 As getQuote, ByVal userState As Object)
            If (Me.getQuoteOperationCompleted Is Nothing) Then
                Me.getQuoteOperationCompleted = AddressOf Me.OngetQuoteOperationCompleted
            End If
            ' Give each pending call its own userState, so that its result and any cancellation
            ' can be matched to it. All such calls share the one cached callback.
            Me.InvokeAsync("getQuote", New Object() {getQuote1}, Me.getQuoteOperationCompleted, userState)
        End Sub
        
        Private Sub OngetQuoteOperationCompleted(ByVal arg As Object)
            If (Not (Me.getQuoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole results array is handed over, not just its first element.
                RaiseEvent getQuoteCompleted(Me, New getQuoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4_1.webservice.pnet.solvatra.com.au/getQuoteDeletion", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare),  _
         NewInjectorAttribute()>  _
        Public Function getQuoteDeletion(<System.Xml.Serialization.XmlElementAttribute("getQuoteDeletion", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> ByVal getQuoteDeletion1 As getQuoteDeletion) As <System.Xml.Serialization.XmlElementAttribute("getQuoteDeletionResponse", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> getQuoteDeletionResponse
            ' The same blocking exchange as getQuote, with getQuoteDeletion as both the lookup
            ' name and the request element.
            Dim results() As Object = Me.Invoke("getQuoteDeletion", New Object() {getQuoteDeletion1})
            Return CType(results(0),getQuoteDeletionResponse)
        End Function
        
        '''<remarks/>
        Public Function BegingetQuoteDeletion(ByVal getQuoteDeletion1 As getQuoteDeletion, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' callback may be Nothing. The caller then waits on the returned IAsyncResult or calls
            ' EndgetQuoteDeletion, which blocks until the reply arrives.
            Return Me.BeginInvoke("getQuoteDeletion", New Object() {getQuoteDeletion1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetQuoteDeletion(ByVal asyncResult As System.IAsyncResult) As getQuoteDeletionResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The reply collected by EndInvoke holds the single getQuoteDeletionResponse element
            ' at index 0.
            Return CType(results(0),getQuoteDeletionResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getQuoteDeletionAsync(ByVal getQuoteDeletion1 As getQuoteDeletion)
            Me.getQuoteDeletionAsync(getQuoteDeletion1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getQuoteDeletionAsync(ByVal getQuoteDeletion1 As getQuoteDeletion, ByVal userState As Object)
            If (Me.getQuoteDeletionOperationCompleted Is Nothing) Then
                Me.getQuoteDeletionOperationCompleted = AddressOf Me.OngetQuoteDeletionOperationCompleted
            End If
            ' Returns at once, and the same completion rules as for getMailsAsync apply.
            Me.InvokeAsync("getQuoteDeletion", New Object() {getQuoteDeletion1}, Me.getQuoteDeletionOperationCompleted, userState)
        End Sub
        
        Private Sub OngetQuoteDeletionOperationCompleted(ByVal arg As Object)
            If (Not (Me.getQuoteDeletionCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Raised once for each completed getQuoteDeletionAsync request, whether it
                ' succeeded or failed.
                RaiseEvent getQuoteDeletionCompleted(Me, New getQuoteDeletionCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4_1.webservice.pnet.solvatra.com.au/getReqForRevQte", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare),  _
         NewInjectorAttribute()>  _
        Public Function getReqForRevQte(<System.Xml.Serialization.XmlElementAttribute("getReqForRevQte", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> ByVal getReqForRevQte1 As getReqForRevQte) As <System.Xml.Serialization.XmlElementAttribute("getReqForRevQteResponse", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> getReqForRevQteResponse
            ' Sends the getReqForRevQte element under the action URI named in the attribute above,
            ' then waits for the matching response element.
            Dim results() As Object = Me.Invoke("getReqForRevQte", New Object() {getReqForRevQte1})
            Return CType(results(0),getReqForRevQteResponse)
        End Function
        
        '''<remarks/>
        Public Function BegingetReqForRevQte(ByVal getReqForRevQte1 As getReqForRevQte, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Starts getReqForRevQte without blocking. Only EndgetReqForRevQte turns the result
            ' into a typed reply.
            Return Me.BeginInvoke("getReqForRevQte", New Object() {getReqForRevQte1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetReqForRevQte(ByVal asyncResult As System.IAsyncResult) As getReqForRevQteResponse
            ' Rethrows any error from the exchange started by BegingetReqForRevQte.
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),getReqForRevQteResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getReqForRevQteAsync(ByVal getReqForRevQte1 As getReqForRevQte)
            Me.getReqForRevQteAsync(getReqForRevQte1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getReqForRevQteAsync(ByVal getReqForRevQte1 As getReqForRevQte, ByVal userState As Object)
            If (Me.getReqForRevQteOperationCompleted Is Nothing) Then
                Me.getReqForRevQteOperationCompleted = AddressOf Me.OngetReqForRevQteOperationCompleted
            End If
            ' Uses the same lazily cached callback pattern as every other XxxAsync method in this
            ' class.
            Me.InvokeAsync("getReqForRevQte", New Object() {getReqForRevQte1}, Me.getReqForRevQteOperationCompleted, userState)
        End Sub
        
        Private Sub OngetReqForRevQteOperationCompleted(ByVal arg As Object)
            ' With no subscriber, nobody is notified and the result of getReqForRevQteAsync is
            ' discarded.
            If (Not (Me.getReqForRevQteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getReqForRevQteCompleted(Me, New getReqForRevQteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4_1.webservice.pnet.solvatra.com.au/getQRCancellation", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare),  _
         NewInjectorAttribute()>  _
        Public Function getQRCancellation(<System.Xml.Serialization.XmlElementAttribute("getQRCancellation", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> ByVal getQRCancellation1 As getQRCancellation) As <System.Xml.Serialization.XmlElementAttribute("getQRCancellationResponse", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> getQRCancellationResponse
            ' This call blocks. On a UI thread the interface stalls until the reply or the Timeout
            ' arrives, which getQRCancellationAsync avoids.
            Dim results() As Object = Me.Invoke("getQRCancellation", New Object() {getQRCancellation1})
            Return CType(results(0),getQRCancellationResponse)
        End Function
        
        '''<remarks/>
        Public Function BegingetQRCancellation(ByVal getQRCancellation1 As getQRCancellation, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Begin and End form one pair. Every BegingetQRCancellation should be matched by an
            ' EndgetQRCancellation so its reply or error is observed.
            Return Me.BeginInvoke("getQRCancellation", New Object() {getQRCancellation1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetQRCancellation(ByVal asyncResult As System.IAsyncResult) As getQRCancellationResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),getQRCancellationResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getQRCancellationAsync(ByVal getQRCancellation1 As getQRCancellation)
            Me.getQRCancellationAsync(getQRCancellation1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getQRCancellationAsync(ByVal getQRCancellation1 As getQRCancellation, ByVal userState As Object)
            If (Me.getQRCancellationOperationCompleted Is Nothing) Then
                Me.getQRCancellationOperationCompleted = AddressOf Me.OngetQRCancellationOperationCompleted
            End If
            ' Keep userState if this request may need to be cancelled, because CancelAsync finds
            ' the request by that value.
            Me.InvokeAsync("getQRCancellation", New Object() {getQRCancellation1}, Me.getQRCancellationOperationCompleted, userState)
        End Sub
        
        Private Sub OngetQRCancellationOperationCompleted(ByVal arg As Object)
            If (Not (Me.getQRCancellationCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' This is the only place getQRCancellationCompleted is raised, and it happens only
                ' after the subscriber test above.
                RaiseEvent getQRCancellationCompleted(Me, New getQRCancellationCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4_1.webservice.pnet.solvatra.com.au/getAdjustedQuote", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare),  _
         NewInjectorAttribute()>  _
        Public Function getAdjustedQuote(<System.Xml.Serialization.XmlElementAttribute("getAdjustedQuote", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> ByVal getAdjustedQuote1 As getAdjustedQuote) As <System.Xml.Serialization.XmlElementAttribute("getAdjustedQuoteResponse", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> getAdjustedQuoteResponse
            ' Returns the deserialized getAdjustedQuoteResponse. Nothing in this client changes or
            ' checks its contents.
            Dim results() As Object = Me.Invoke("getAdjustedQuote", New Object() {getAdjustedQuote1})
            Return CType(results(0),getAdjustedQuoteResponse)
        End Function
        
        '''<remarks/>
        Public Function BegingetAdjustedQuote(ByVal getAdjustedQuote1 As getAdjustedQuote, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getAdjustedQuote", New Object() {getAdjustedQuote1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetAdjustedQuote(ByVal asyncResult As System.IAsyncResult) As getAdjustedQuoteResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' The same single-element cast as in the blocking getAdjustedQuote.
            Return CType(results(0),getAdjustedQuoteResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getAdjustedQuoteAsync(ByVal getAdjustedQuote1 As getAdjustedQuote)
            Me.getAdjustedQuoteAsync(getAdjustedQuote1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getAdjustedQuoteAsync(ByVal getAdjustedQuote1 As getAdjustedQuote, ByVal userState As Object)
            If (Me.getAdjustedQuoteOperationCompleted Is Nothing) Then
                Me.getAdjustedQuoteOperationCompleted = AddressOf Me.OngetAdjustedQuoteOperationCompleted
            End If
            ' The completion comes back through OngetAdjustedQuoteOperationCompleted, which raises
            ' the event only when someone is listening.
            Me.InvokeAsync("getAdjustedQuote", New Object() {getAdjustedQuote1}, Me.getAdjustedQuoteOperationCompleted, userState)
        End Sub
        
        Private Sub OngetAdjustedQuoteOperationCompleted(ByVal arg As Object)
            If (Not (Me.getAdjustedQuoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getAdjustedQuoteCompleted(Me, New getAdjustedQuoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4_1.webservice.pnet.solvatra.com.au/getAuthorisedQuote", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare),  _
         NewInjectorAttribute()>  _
        Public Function getAuthorisedQuote(<System.Xml.Serialization.XmlElementAttribute("getAuthorisedQuote", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> ByVal getAuthorisedQuote1 As getAuthorisedQuote) As <System.Xml.Serialization.XmlElementAttribute("getAuthorisedQuoteResponse", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> getAuthorisedQuoteResponse
            ' Each call is a new request. This client caches nothing, so repeated calls return
            ' whatever the service holds at that moment.
            Dim results() As Object = Me.Invoke("getAuthorisedQuote", New Object() {getAuthorisedQuote1})
            Return CType(results(0),getAuthorisedQuoteResponse)
        End Function
        
        '''<remarks/>
        Public Function BegingetAuthorisedQuote(ByVal getAuthorisedQuote1 As getAuthorisedQuote, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' asyncState is passed through untouched. It can carry anything the callback needs to
            ' tell this request apart from others.
            Return Me.BeginInvoke("getAuthorisedQuote", New Object() {getAuthorisedQuote1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetAuthorisedQuote(ByVal asyncResult As System.IAsyncResult) As getAuthorisedQuoteResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),getAuthorisedQuoteResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getAuthorisedQuoteAsync(ByVal getAuthorisedQuote1 As getAuthorisedQuote)
            Me.getAuthorisedQuoteAsync(getAuthorisedQuote1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getAuthorisedQuoteAsync(ByVal getAuthorisedQuote1 As getAuthorisedQuote, ByVal userState As Object)
            If (Me.getAuthorisedQuoteOperationCompleted Is Nothing) Then
                Me.getAuthorisedQuoteOperationCompleted = AddressOf Me.OngetAuthorisedQuoteOperationCompleted
            End If
            ' Returns before the reply arrives. The typed result is available only inside
            ' getAuthorisedQuoteCompleted.
            Me.InvokeAsync("getAuthorisedQuote", New Object() {getAuthorisedQuote1}, Me.getAuthorisedQuoteOperationCompleted, userState)
        End Sub
        
        Private Sub OngetAuthorisedQuoteOperationCompleted(ByVal arg As Object)
            ' Tests the hidden event field, just as OngetMailsOperationCompleted does.
            If (Not (Me.getAuthorisedQuoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getAuthorisedQuoteCompleted(Me, New getAuthorisedQuoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4_1.webservice.pnet.solvatra.com.au/getAssmntResult", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare),  _
         NewInjectorAttribute()>  _
        Public Function getAssmntResult(<System.Xml.Serialization.XmlElementAttribute("getAssmntResult", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> ByVal getAssmntResult1 As getAssmntResult) As <System.Xml.Serialization.XmlElementAttribute("getAssmntResultResponse", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> getAssmntResultResponse
            ' The request object is sent as given. This client checks none of its fields before
            ' serializing it.
            Dim results() As Object = Me.Invoke("getAssmntResult", New Object() {getAssmntResult1})
            Return CType(results(0),getAssmntResultResponse)
        End Function
        
        '''<remarks/>
        Public Function BegingetAssmntResult(ByVal getAssmntResult1 As getAssmntResult, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getAssmntResult", New Object() {getAssmntResult1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetAssmntResult(ByVal asyncResult As System.IAsyncResult) As getAssmntResultResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' Any error from the request started by BegingetAssmntResult is thrown at the
            ' EndInvoke call above, before this cast.
            Return CType(results(0),getAssmntResultResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getAssmntResultAsync(ByVal getAssmntResult1 As getAssmntResult)
            Me.getAssmntResultAsync(getAssmntResult1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getAssmntResultAsync(ByVal getAssmntResult1 As getAssmntResult, ByVal userState As Object)
            If (Me.getAssmntResultOperationCompleted Is Nothing) Then
                Me.getAssmntResultOperationCompleted = AddressOf Me.OngetAssmntResultOperationCompleted
            End If
            ' Starts the request and returns. A second call before the first finishes starts a
            ' separate request with its own completion.
            Me.InvokeAsync("getAssmntResult", New Object() {getAssmntResult1}, Me.getAssmntResultOperationCompleted, userState)
        End Sub
        
        Private Sub OngetAssmntResultOperationCompleted(ByVal arg As Object)
            If (Not (Me.getAssmntResultCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Each completion is passed on in a new getAssmntResultCompletedEventArgs built
                ' from the four values.
                RaiseEvent getAssmntResultCompleted(Me, New getAssmntResultCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4_1.webservice.pnet.solvatra.com.au/getBackoutAssmnt", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare),  _
         NewInjectorAttribute()>  _
        Public Function getBackoutAssmnt(<System.Xml.Serialization.XmlElementAttribute("getBackoutAssmnt", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> ByVal getBackoutAssmnt1 As getBackoutAssmnt) As <System.Xml.Serialization.XmlElementAttribute("getBackoutAssmntResponse", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> getBackoutAssmntResponse
            ' Invoke serializes getBackoutAssmnt1 as the getBackoutAssmnt element named in the
            ' parameter attribute above.
            Dim results() As Object = Me.Invoke("getBackoutAssmnt", New Object() {getBackoutAssmnt1})
            Return CType(results(0),getBackoutAssmntResponse)
        End Function
        
        '''<remarks/>
        Public Function BegingetBackoutAssmnt(ByVal getBackoutAssmnt1 As getBackoutAssmnt, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' Nothing is sent to the IAsyncResult's owner except through callback and asyncState.
            ' This class adds no tracking of its own.
            Return Me.BeginInvoke("getBackoutAssmnt", New Object() {getBackoutAssmnt1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetBackoutAssmnt(ByVal asyncResult As System.IAsyncResult) As getBackoutAssmntResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),getBackoutAssmntResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getBackoutAssmntAsync(ByVal getBackoutAssmnt1 As getBackoutAssmnt)
            Me.getBackoutAssmntAsync(getBackoutAssmnt1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getBackoutAssmntAsync(ByVal getBackoutAssmnt1 As getBackoutAssmnt, ByVal userState As Object)
            If (Me.getBackoutAssmntOperationCompleted Is Nothing) Then
                Me.getBackoutAssmntOperationCompleted = AddressOf Me.OngetBackoutAssmntOperationCompleted
            End If
            ' Pass a distinct userState when several getBackoutAssmnt requests run together, so
            ' that each completion can be matched to its request.
            Me.InvokeAsync("getBackoutAssmnt", New Object() {getBackoutAssmnt1}, Me.getBackoutAssmntOperationCompleted, userState)
        End Sub
        
        Private Sub OngetBackoutAssmntOperationCompleted(ByVal arg As Object)
            If (Not (Me.getBackoutAssmntCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The sender is this client, so a handler shared by several Quote4_1 instances can
                ' tell which one finished.
                RaiseEvent getBackoutAssmntCompleted(Me, New getBackoutAssmntCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4_1.webservice.pnet.solvatra.com.au/getBackoutCancelledQR", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare),  _
         NewInjectorAttribute()>  _
        Public Function getBackoutCancelledQR(<System.Xml.Serialization.XmlElementAttribute("getBackoutCancelledQR", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> ByVal getBackoutCancelledQR1 As getBackoutCancelledQR) As <System.Xml.Serialization.XmlElementAttribute("getBackoutCancelledQRResponse", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> getBackoutCancelledQRResponse
            ' Follows the same synchronous pattern: one request element out, one response element
            ' back, and exceptions for SOAP and transport errors.
            Dim results() As Object = Me.Invoke("getBackoutCancelledQR", New Object() {getBackoutCancelledQR1})
            Return CType(results(0),getBackoutCancelledQRResponse)
        End Function
        
        '''<remarks/>
        Public Function BegingetBackoutCancelledQR(ByVal getBackoutCancelledQR1 As getBackoutCancelledQR, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("getBackoutCancelledQR", New Object() {getBackoutCancelledQR1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndgetBackoutCancelledQR(ByVal asyncResult As System.IAsyncResult) As getBackoutCancelledQRResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' As with the other operations, a Nothing reply element comes through this cast as
            ' Nothing.
            Return CType(results(0),getBackoutCancelledQRResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getBackoutCancelledQRAsync(ByVal getBackoutCancelledQR1 As getBackoutCancelledQR)
            Me.getBackoutCancelledQRAsync(getBackoutCancelledQR1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getBackoutCancelledQRAsync(ByVal getBackoutCancelledQR1 As getBackoutCancelledQR, ByVal userState As Object)
            If (Me.getBackoutCancelledQROperationCompleted Is Nothing) Then
                Me.getBackoutCancelledQROperationCompleted = AddressOf Me.OngetBackoutCancelledQROperationCompleted
            End If
            ' The request array, the cached callback and userState are handed to InvokeAsync
            ' together, and the method returns at once.
            Me.InvokeAsync("getBackoutCancelledQR", New Object() {getBackoutCancelledQR1}, Me.getBackoutCancelledQROperationCompleted, userState)
        End Sub
        
        Private Sub OngetBackoutCancelledQROperationCompleted(ByVal arg As Object)
            ' The reply of getBackoutCancelledQRAsync reaches callers only if this test finds a
            ' handler.
            If (Not (Me.getBackoutCancelledQRCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getBackoutCancelledQRCompleted(Me, New getBackoutCancelledQRCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://quote4_1.webservice.pnet.solvatra.com.au/updateRepairStatus", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare),  _
         NewInjectorAttribute()>  _
        Public Function updateRepairStatus(<System.Xml.Serialization.XmlElementAttribute("updateRepairStatus", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> ByVal updateRepairStatus1 As updateRepairStatus) As <System.Xml.Serialization.XmlElementAttribute("updateRepairStatusResponse", [Namespace]:="http://quote4_1.webservice.pnet.solvatra.com.au")> updateRepairStatusResponse
            ' updateRepairStatus changes state on the service. The same caution about repeated
            ' calls applies as for submitQuote.
            Dim results() As Object = Me.Invoke("updateRepairStatus", New Object() {updateRepairStatus1})
            ' As for submitQuote, a timeout before this cast leaves it unknown whether the status
            ' was changed.
            Return CType(results(0),updateRepairStatusResponse)
        End Function
        
        '''<remarks/>
        Public Function BeginupdateRepairStatus(ByVal updateRepairStatus1 As updateRepairStatus, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            ' The status change is sent once this request starts. EndupdateRepairStatus is still
            ' needed to learn the outcome.
            Return Me.BeginInvoke("updateRepairStatus", New Object() {updateRepairStatus1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndupdateRepairStatus(ByVal asyncResult As System.IAsyncResult) As updateRepairStatusResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            ' An exception here does not show whether the service applied the change, only that no
            ' usable reply arrived.
            Return CType(results(0),updateRepairStatusResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub updateRepairStatusAsync(ByVal updateRepairStatus1 As updateRepairStatus)
            ' Forwards with Nothing as userState, so handlers cannot tell this request's
            ' completion apart from others started the same way.
            Me.updateRepairStatusAsync(updateRepairStatus1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub updateRepairStatusAsync(ByVal updateRepairStatus1 As updateRepairStatus, ByVal userState As Object)
            If (Me.updateRepairStatusOperationCompleted Is Nothing) Then
                Me.updateRepairStatusOperationCompleted = AddressOf Me.OnupdateRepairStatusOperationCompleted
            End If
            ' Like every XxxAsync method here, this returns before the request completes. Errors
            ' show up only in updateRepairStatusCompleted.
            Me.InvokeAsync("updateRepairStatus", New Object() {updateRepairStatus1}, Me.updateRepairStatusOperationCompleted, userState)
        End Sub
        
        Private Sub OnupdateRepairStatusOperationCompleted(ByVal arg As Object)
            ' With no handler attached, a failed status update goes unreported.
            If (Not (Me.updateRepairStatusCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The sender is this client, and UserState is whatever was passed to
                ' updateRepairStatusAsync.
                RaiseEvent updateRepairStatusCompleted(Me, New updateRepairStatusCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending XxxAsync call that was started with this userState. Its
            ' Completed event then reports Cancelled.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether a URL points at a service on this machine on a port of 1024 or above.
        ''' Only such URLs get default credentials automatically in the constructor. It takes the
        ''' URL as a parameter rather than reading Url, so the Url setter can test the old and new
        ''' values separately.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A Nothing URL returns False here instead of reaching the Uri constructor below.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                ' Because a missing URL counts as not local, the Url setter never resets
                ' credentials when the old value is Nothing.
                Return false
            End If
            ' Any non-empty string must be an absolute URI. A relative or malformed value makes
            ' this throw UriFormatException, which then surfaces from the constructor of this
            ' class or from the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Both tests must pass. A localhost host on port 8080 gives True. Localhost with no
            ' port gives False, because Uri reports the scheme default, which is 80 for http. A
            ' loopback IP address also gives False, because only the host name is compared.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                ' Reached only for the name localhost on a port from 1024 upwards.
                Return true
            End If
            ' Every other absolute URI counts as not local, including remote hosts and localhost
            ' on ports below 1024.
            Return false
        End Function
    End Class
    
End Namespace
