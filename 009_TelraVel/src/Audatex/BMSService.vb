' Acts as a SOAP client for a remote service with twelve operations covering parts, sublets,
' quotes, task lists, vehicle and claim information, files, labour and paint. Each operation has
' two forms. The blocking form calls Invoke and casts the first result. The Async form calls
' InvokeAsync with a cached callback, and that callback later raises the matching Completed event
' with results, error, cancellation flag and caller state. The endpoint comes from application
' settings at construction. Url and UseDefaultCredentials are shadowed so a private flag records
' whether credentials were chosen by the caller, which lets a move away from a localhost endpoint
' drop the default credentials that were switched on automatically.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Audatex
    
    ''' <summary>
    ''' Binds to the SOAP binding named BMSServiceSoapBinding. The XML namespace here and on each
    ''' parameter and return element is what the serializer writes and expects, so it must match the
    ''' service contract for requests and replies to map onto the request and response types.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="BMSServiceSoapBinding", [Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Class BMSService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate for submitPartsAsync. It stays Nothing until the first asynchronous
        ''' call, then is created once and reused, so later calls do not allocate a new delegate.
        ''' </summary>
        Private submitPartsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Lazily created and reused completion delegate for submitSubletsAsync, following the same
        ''' pattern as the one above.
        ''' </summary>
        Private submitSubletsOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for downloadQuoteAsync, created on its first use.
        ''' </summary>
        Private downloadQuoteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for getTaskListAsync, created on its first use.
        ''' </summary>
        Private getTaskListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for getVehicleInfoAsync, created on its first use.
        ''' </summary>
        Private getVehicleInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for getClaimInfoAsync, created on its first use.
        ''' </summary>
        Private getClaimInfoOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for getFileListAsync, created on its first use.
        ''' </summary>
        Private getFileListOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for downloadFileAsync, created on its first use.
        ''' </summary>
        Private downloadFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for submitFileAsync, created on its first use.
        ''' </summary>
        Private submitFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for submitLabourAsync, created on its first use.
        ''' </summary>
        Private submitLabourOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for submitPaintAsync, created on its first use.
        ''' </summary>
        Private submitPaintOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' Cached completion delegate for submitQuoteAsync, created on its first use.
        ''' </summary>
        Private submitQuoteOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has set UseDefaultCredentials through this class, or when the
        ''' constructor found a non-local endpoint. Only while it is False may the Url setter switch
        ''' default credentials off by itself.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' Initialises the base protocol first, so the Url assignment below can go through the
            ' shadowed setter.
            MyBase.New
            ' Goes through the shadowed Url setter. MyBase.Url is still Nothing at this point, so
            ' IsLocalFileSystemWebService returns False for it, the setter's condition fails at
            ' once, and the value is simply stored.
            Me.Url = My.MySettings.Default.TelraVel_Audatex_BMSService
            ' A localhost endpoint on port 1024 or above gets the current user's credentials
            ' automatically. For example, localhost on port 8080 takes this branch, but localhost
            ' with no port (80 for http) goes to Else.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Goes through the shadowed setter, which also sets
                ' useDefaultCredentialsSetExplicitly to True as a side effect.
                Me.UseDefaultCredentials = true
                ' Must come after the line above. It undoes the side effect so the credentials
                ' count as automatic rather than caller-chosen, which lets a later Url change
                ' revoke them.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local endpoint counts as explicitly configured. Nothing in this class sets
                ' the flag back to False, so the Url setter never changes credentials for this
                ' instance afterwards.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that changing endpoints can revoke automatically granted
        ''' credentials. Because this is Shadows rather than Overrides, the logic only runs through
        ''' a BMSService-typed reference; code holding the object as SoapHttpClientProtocol reaches
        ''' the base property directly.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                ' Reads straight from the base, so there is no separate stored copy of the
                ' endpoint.
                Return MyBase.Url
            End Get
            Set
                ' Turns default credentials off only when all three conditions hold: the current
                ' endpoint is localhost on port 1024 or above; the constructor enabled credentials
                ' automatically and no caller has set them since; and the new value is not such a
                ' localhost URL. Example: moving from localhost port 8080 to a remote host turns
                ' them off, while moving to localhost port 9000 keeps them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit flag stays False. Going
                    ' through Me.UseDefaultCredentials would wrongly mark the value as
                    ' caller-chosen.
                    MyBase.UseDefaultCredentials = false
                End If
                ' Assigned only after the check, so the condition above compares the old endpoint
                ' with the new one.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so that every assignment made through this class is recorded
        ''' as a deliberate caller choice.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any assignment, even one that repeats the current value, marks the choice as
                ' explicit. From then on the Url setter no longer alters credentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event submitPartsCompleted As submitPartsCompletedEventHandler
        
        '''<remarks/>
        Public Event submitSubletsCompleted As submitSubletsCompletedEventHandler
        
        '''<remarks/>
        Public Event downloadQuoteCompleted As downloadQuoteCompletedEventHandler
        
        '''<remarks/>
        Public Event getTaskListCompleted As getTaskListCompletedEventHandler
        
        '''<remarks/>
        Public Event getVehicleInfoCompleted As getVehicleInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event getClaimInfoCompleted As getClaimInfoCompletedEventHandler
        
        '''<remarks/>
        Public Event getFileListCompleted As getFileListCompletedEventHandler
        
        '''<remarks/>
        Public Event downloadFileCompleted As downloadFileCompletedEventHandler
        
        '''<remarks/>
        Public Event submitFileCompleted As submitFileCompletedEventHandler
        
        '''<remarks/>
        Public Event submitLabourCompleted As submitLabourCompletedEventHandler
        
        '''<remarks/>
        Public Event submitPaintCompleted As submitPaintCompletedEventHandler
        
        '''<remarks/>
        Public Event submitQuoteCompleted As submitQuoteCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function submitParts(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> ByVal submitPartsRequest As submitPartsRequest) As <System.Xml.Serialization.XmlElementAttribute("submitPartsResponse", [Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> submitPartsResponse
            ' Sends the request object itself as the literal, bare SOAP body, with no wrapper
            ' element and an empty SOAPAction, and blocks until the reply arrives. Invoke locates
            ' this method by the name string, so the string must match the function name. A SOAP
            ' fault or transport failure comes out as an exception from Invoke, not as a returned
            ' value.
            Dim results() As Object = Me.Invoke("submitParts", New Object() {submitPartsRequest})
            ' With the bare style there is a single response element, so index 0 holds the whole
            ' deserialized response.
            Return CType(results(0),submitPartsResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub submitPartsAsync(ByVal submitPartsRequest As submitPartsRequest)
            ' Passes Nothing as the state, so handlers receive Nothing as UserState. When several
            ' calls may be pending at once, use the overload that takes a state so their
            ' completions can be told apart.
            Me.submitPartsAsync(submitPartsRequest, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub submitPartsAsync(ByVal submitPartsRequest As submitPartsRequest, ByVal userState As Object)
            ' Builds the completion delegate on first use and keeps it in the field for every
            ' later submitParts call.
            If (Me.submitPartsOperationCompleted Is Nothing) Then
                Me.submitPartsOperationCompleted = AddressOf Me.OnsubmitPartsOperationCompleted
            End If
            ' Returns at once while the base class runs the call in the background. The callback
            ' is posted through the synchronization context captured at this point, so under a UI
            ' context the Completed event is raised on the thread that started the call. userState
            ' comes back unchanged in the event args.
            Me.InvokeAsync("submitParts", New Object() {submitPartsRequest}, Me.submitPartsOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Receives the base class's InvokeCompletedEventArgs as Object. Any error or cancellation
        ''' is not thrown here; it is passed to handlers inside the event args instead.
        ''' </summary>
        Private Sub OnsubmitPartsOperationCompleted(ByVal arg As Object)
            ' submitPartsCompletedEvent is the hidden field that Visual Basic creates to back the
            ' event. When nobody has subscribed, the result is discarded and no event args are
            ' built.
            If (Not (Me.submitPartsCompletedEvent) Is Nothing) Then
                ' The cast matches what InvokeAsync delivers to its callback.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Copies Results, Error, Cancelled and UserState into the operation-specific args,
                ' giving handlers a wrapper typed for this operation.
                RaiseEvent submitPartsCompleted(Me, New submitPartsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function submitSublets(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> ByVal submitSubletsRequest As submitSubletsRequest) As <System.Xml.Serialization.XmlElementAttribute("submitSubletsResponse", [Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> submitSubletsResponse
            ' Same blocking pattern as submitParts: the request is sent as the bare literal body
            ' and the single response element is cast from index 0.
            Dim results() As Object = Me.Invoke("submitSublets", New Object() {submitSubletsRequest})
            Return CType(results(0),submitSubletsResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub submitSubletsAsync(ByVal submitSubletsRequest As submitSubletsRequest)
            Me.submitSubletsAsync(submitSubletsRequest, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub submitSubletsAsync(ByVal submitSubletsRequest As submitSubletsRequest, ByVal userState As Object)
            ' Lazy delegate creation as in submitPartsAsync; the delegate is then reused for later
            ' submitSublets calls.
            If (Me.submitSubletsOperationCompleted Is Nothing) Then
                Me.submitSubletsOperationCompleted = AddressOf Me.OnsubmitSubletsOperationCompleted
            End If
            Me.InvokeAsync("submitSublets", New Object() {submitSubletsRequest}, Me.submitSubletsOperationCompleted, userState)
        End Sub
        
        Private Sub OnsubmitSubletsOperationCompleted(ByVal arg As Object)
            ' Event args are built only when at least one handler is attached to submitSublets.
            If (Not (Me.submitSubletsCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent submitSubletsCompleted(Me, New submitSubletsCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function downloadQuote(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> ByVal downloadQuoteRequest As downloadQuoteRequest) As <System.Xml.Serialization.XmlElementAttribute("downloadQuoteResponse", [Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> downloadQuoteResponse
            ' Blocking call for downloadQuote. The name string must equal the method name for
            ' Invoke to find the SOAP mapping.
            Dim results() As Object = Me.Invoke("downloadQuote", New Object() {downloadQuoteRequest})
            Return CType(results(0),downloadQuoteResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub downloadQuoteAsync(ByVal downloadQuoteRequest As downloadQuoteRequest)
            Me.downloadQuoteAsync(downloadQuoteRequest, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub downloadQuoteAsync(ByVal downloadQuoteRequest As downloadQuoteRequest, ByVal userState As Object)
            If (Me.downloadQuoteOperationCompleted Is Nothing) Then
                Me.downloadQuoteOperationCompleted = AddressOf Me.OndownloadQuoteOperationCompleted
            End If
            ' Completion for downloadQuote arrives through the captured synchronization context,
            ' and userState is echoed back to handlers.
            Me.InvokeAsync("downloadQuote", New Object() {downloadQuoteRequest}, Me.downloadQuoteOperationCompleted, userState)
        End Sub
        
        Private Sub OndownloadQuoteOperationCompleted(ByVal arg As Object)
            ' Completion of downloadQuote is dropped when no handler is attached.
            If (Not (Me.downloadQuoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent downloadQuoteCompleted(Me, New downloadQuoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function getTaskList(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> ByVal getTaskListRequest As getTaskListRequest) As <System.Xml.Serialization.XmlElementAttribute("getTaskListResponse", [Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> getTaskListResponse
            ' Blocking call for getTaskList; faults come back as exceptions rather than a Nothing
            ' result.
            Dim results() As Object = Me.Invoke("getTaskList", New Object() {getTaskListRequest})
            Return CType(results(0),getTaskListResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getTaskListAsync(ByVal getTaskListRequest As getTaskListRequest)
            Me.getTaskListAsync(getTaskListRequest, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getTaskListAsync(ByVal getTaskListRequest As getTaskListRequest, ByVal userState As Object)
            ' Builds the getTaskList callback only on its first asynchronous use.
            If (Me.getTaskListOperationCompleted Is Nothing) Then
                Me.getTaskListOperationCompleted = AddressOf Me.OngetTaskListOperationCompleted
            End If
            Me.InvokeAsync("getTaskList", New Object() {getTaskListRequest}, Me.getTaskListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetTaskListOperationCompleted(ByVal arg As Object)
            ' getTaskListCompletedEvent is the hidden event backing field; without subscribers
            ' nothing is raised.
            If (Not (Me.getTaskListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getTaskListCompleted(Me, New getTaskListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function getVehicleInfo(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> ByVal getVehicleInfoRequest As getVehicleInfoRequest) As <System.Xml.Serialization.XmlElementAttribute("getVehicleInfoResponse", [Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> getVehicleInfoResponse
            ' Blocking call for getVehicleInfo, returning the single bare response element at
            ' index 0.
            Dim results() As Object = Me.Invoke("getVehicleInfo", New Object() {getVehicleInfoRequest})
            Return CType(results(0),getVehicleInfoResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getVehicleInfoAsync(ByVal getVehicleInfoRequest As getVehicleInfoRequest)
            Me.getVehicleInfoAsync(getVehicleInfoRequest, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getVehicleInfoAsync(ByVal getVehicleInfoRequest As getVehicleInfoRequest, ByVal userState As Object)
            If (Me.getVehicleInfoOperationCompleted Is Nothing) Then
                Me.getVehicleInfoOperationCompleted = AddressOf Me.OngetVehicleInfoOperationCompleted
            End If
            ' Returns immediately; the outcome is reported only through getVehicleInfoCompleted,
            ' including any error.
            Me.InvokeAsync("getVehicleInfo", New Object() {getVehicleInfoRequest}, Me.getVehicleInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OngetVehicleInfoOperationCompleted(ByVal arg As Object)
            ' Skips building event args for getVehicleInfo when no handler is attached.
            If (Not (Me.getVehicleInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getVehicleInfoCompleted(Me, New getVehicleInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function getClaimInfo(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> ByVal getClaimInfoRequest As getClaimInfoRequest) As <System.Xml.Serialization.XmlElementAttribute("getClaimInfoResponse", [Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> getClaimInfoResponse
            ' Blocking call for getClaimInfo using the same Invoke-by-name mechanism.
            Dim results() As Object = Me.Invoke("getClaimInfo", New Object() {getClaimInfoRequest})
            Return CType(results(0),getClaimInfoResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getClaimInfoAsync(ByVal getClaimInfoRequest As getClaimInfoRequest)
            Me.getClaimInfoAsync(getClaimInfoRequest, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getClaimInfoAsync(ByVal getClaimInfoRequest As getClaimInfoRequest, ByVal userState As Object)
            If (Me.getClaimInfoOperationCompleted Is Nothing) Then
                Me.getClaimInfoOperationCompleted = AddressOf Me.OngetClaimInfoOperationCompleted
            End If
            ' userState travels unchanged to getClaimInfoCompleted, so callers can match replies
            ' to requests.
            Me.InvokeAsync("getClaimInfo", New Object() {getClaimInfoRequest}, Me.getClaimInfoOperationCompleted, userState)
        End Sub
        
        Private Sub OngetClaimInfoOperationCompleted(ByVal arg As Object)
            ' getClaimInfo's completion is raised only if someone has subscribed.
            If (Not (Me.getClaimInfoCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getClaimInfoCompleted(Me, New getClaimInfoCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function getFileList(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> ByVal getFileListRequest As getFileListRequest) As <System.Xml.Serialization.XmlElementAttribute("getFileListResponse", [Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> getFileListResponse
            ' Blocking call for getFileList; the request object is the entire SOAP body.
            Dim results() As Object = Me.Invoke("getFileList", New Object() {getFileListRequest})
            Return CType(results(0),getFileListResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getFileListAsync(ByVal getFileListRequest As getFileListRequest)
            Me.getFileListAsync(getFileListRequest, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getFileListAsync(ByVal getFileListRequest As getFileListRequest, ByVal userState As Object)
            If (Me.getFileListOperationCompleted Is Nothing) Then
                Me.getFileListOperationCompleted = AddressOf Me.OngetFileListOperationCompleted
            End If
            ' Starts getFileList in the background with the cached callback.
            Me.InvokeAsync("getFileList", New Object() {getFileListRequest}, Me.getFileListOperationCompleted, userState)
        End Sub
        
        Private Sub OngetFileListOperationCompleted(ByVal arg As Object)
            ' Event args for getFileList are created only when a handler is attached.
            If (Not (Me.getFileListCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getFileListCompleted(Me, New getFileListCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function downloadFile(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> ByVal downloadFileRequest As downloadFileRequest) As <System.Xml.Serialization.XmlElementAttribute("downloadFileResponse", [Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> downloadFileResponse
            ' Blocking call for downloadFile; the whole reply is deserialized before this returns.
            Dim results() As Object = Me.Invoke("downloadFile", New Object() {downloadFileRequest})
            Return CType(results(0),downloadFileResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub downloadFileAsync(ByVal downloadFileRequest As downloadFileRequest)
            Me.downloadFileAsync(downloadFileRequest, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub downloadFileAsync(ByVal downloadFileRequest As downloadFileRequest, ByVal userState As Object)
            If (Me.downloadFileOperationCompleted Is Nothing) Then
                Me.downloadFileOperationCompleted = AddressOf Me.OndownloadFileOperationCompleted
            End If
            ' Starts downloadFile in the background; any error surfaces in the event args, not as
            ' an exception here.
            Me.InvokeAsync("downloadFile", New Object() {downloadFileRequest}, Me.downloadFileOperationCompleted, userState)
        End Sub
        
        Private Sub OndownloadFileOperationCompleted(ByVal arg As Object)
            ' Drops the downloadFile result when nobody listens.
            If (Not (Me.downloadFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent downloadFileCompleted(Me, New downloadFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function submitFile(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> ByVal submitFileRequest As submitFileRequest) As <System.Xml.Serialization.XmlElementAttribute("submitFileResponse", [Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> submitFileResponse
            ' Blocking call for submitFile, sent as a bare literal body with an empty SOAPAction.
            Dim results() As Object = Me.Invoke("submitFile", New Object() {submitFileRequest})
            Return CType(results(0),submitFileResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub submitFileAsync(ByVal submitFileRequest As submitFileRequest)
            Me.submitFileAsync(submitFileRequest, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub submitFileAsync(ByVal submitFileRequest As submitFileRequest, ByVal userState As Object)
            If (Me.submitFileOperationCompleted Is Nothing) Then
                Me.submitFileOperationCompleted = AddressOf Me.OnsubmitFileOperationCompleted
            End If
            ' Starts submitFile in the background, reusing the cached delegate after the first
            ' call.
            Me.InvokeAsync("submitFile", New Object() {submitFileRequest}, Me.submitFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnsubmitFileOperationCompleted(ByVal arg As Object)
            ' submitFile completion is raised only for subscribed handlers.
            If (Not (Me.submitFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent submitFileCompleted(Me, New submitFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function submitLabour(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> ByVal submitLabourRequest As submitLabourRequest) As <System.Xml.Serialization.XmlElementAttribute("submitLabourResponse", [Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> submitLabourResponse
            ' Blocking call for submitLabour; index 0 holds the response element.
            Dim results() As Object = Me.Invoke("submitLabour", New Object() {submitLabourRequest})
            Return CType(results(0),submitLabourResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub submitLabourAsync(ByVal submitLabourRequest As submitLabourRequest)
            Me.submitLabourAsync(submitLabourRequest, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub submitLabourAsync(ByVal submitLabourRequest As submitLabourRequest, ByVal userState As Object)
            If (Me.submitLabourOperationCompleted Is Nothing) Then
                Me.submitLabourOperationCompleted = AddressOf Me.OnsubmitLabourOperationCompleted
            End If
            ' Starts submitLabour in the background; the Completed event carries Cancelled as True
            ' if it was cancelled through CancelAsync.
            Me.InvokeAsync("submitLabour", New Object() {submitLabourRequest}, Me.submitLabourOperationCompleted, userState)
        End Sub
        
        Private Sub OnsubmitLabourOperationCompleted(ByVal arg As Object)
            ' Skips raising submitLabourCompleted when there are no handlers.
            If (Not (Me.submitLabourCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent submitLabourCompleted(Me, New submitLabourCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function submitPaint(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> ByVal submitPaintRequest As submitPaintRequest) As <System.Xml.Serialization.XmlElementAttribute("submitPaintResponse", [Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> submitPaintResponse
            ' Blocking call for submitPaint, using the same single-element request and response
            ' mapping.
            Dim results() As Object = Me.Invoke("submitPaint", New Object() {submitPaintRequest})
            Return CType(results(0),submitPaintResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub submitPaintAsync(ByVal submitPaintRequest As submitPaintRequest)
            Me.submitPaintAsync(submitPaintRequest, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub submitPaintAsync(ByVal submitPaintRequest As submitPaintRequest, ByVal userState As Object)
            If (Me.submitPaintOperationCompleted Is Nothing) Then
                Me.submitPaintOperationCompleted = AddressOf Me.OnsubmitPaintOperationCompleted
            End If
            ' Starts submitPaint in the background with the lazily created callback.
            Me.InvokeAsync("submitPaint", New Object() {submitPaintRequest}, Me.submitPaintOperationCompleted, userState)
        End Sub
        
        Private Sub OnsubmitPaintOperationCompleted(ByVal arg As Object)
            ' submitPaint completion is forwarded only when a handler is attached.
            If (Not (Me.submitPaintCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent submitPaintCompleted(Me, New submitPaintCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function submitQuote(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> ByVal submitQuoteRequest As submitQuoteRequest) As <System.Xml.Serialization.XmlElementAttribute("submitQuoteResponse", [Namespace]:="http://ws.axnbusiness.b2b.audatex.com")> submitQuoteResponse
            ' Blocking call for submitQuote; a SOAP fault raises an exception from Invoke.
            Dim results() As Object = Me.Invoke("submitQuote", New Object() {submitQuoteRequest})
            Return CType(results(0),submitQuoteResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub submitQuoteAsync(ByVal submitQuoteRequest As submitQuoteRequest)
            Me.submitQuoteAsync(submitQuoteRequest, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub submitQuoteAsync(ByVal submitQuoteRequest As submitQuoteRequest, ByVal userState As Object)
            If (Me.submitQuoteOperationCompleted Is Nothing) Then
                Me.submitQuoteOperationCompleted = AddressOf Me.OnsubmitQuoteOperationCompleted
            End If
            ' Starts submitQuote in the background; the result and any error arrive in
            ' submitQuoteCompleted.
            Me.InvokeAsync("submitQuote", New Object() {submitQuoteRequest}, Me.submitQuoteOperationCompleted, userState)
        End Sub
        
        Private Sub OnsubmitQuoteOperationCompleted(ByVal arg As Object)
            ' submitQuoteCompletedEvent is the hidden backing field; with no subscribers the
            ' result is discarded.
            If (Not (Me.submitQuoteCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent submitQuoteCompleted(Me, New submitQuoteCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Passes the state object to the base class, which cancels the pending asynchronous
            ' call started with that same state unless it has already finished. The matching
            ' Completed event then reports the cancellation.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether a URL counts as a local endpoint whose default credentials can be
        ''' enabled automatically. Both the constructor and the Url setter call it.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing, or the String.Empty reference, returns False before any parsing. This is
            ' what lets the constructor's first Url assignment, made while MyBase.Url is Nothing,
            ' pass without parsing.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' New Uri throws UriFormatException for a relative or malformed string, and that
            ' exception propagates out of the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
