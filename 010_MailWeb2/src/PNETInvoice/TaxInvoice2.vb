' Client for a remote SOAP tax-invoice service, with its endpoint address read from application
' settings. All three calling styles (blocking, Begin/End pair, and event-based async) pass the
' single request object to the base protocol under the operation name "submitTaxInvoice" and take
' the first returned element as the response. The shadowed Url and UseDefaultCredentials
' properties share one flag that records whether default credentials were chosen by the caller.
' That flag lets a move from a local test endpoint to a remote one switch default credentials off
' only when the caller never set them.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace PNETInvoice
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="TaxInvoice2", [Namespace]:="http://taxinvoice2.webservice.pnet.suncorp.com.au")>  _
    Public Class TaxInvoice2
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate, created on the first event-based call and reused by every later
        ''' one.
        ''' </summary>
        Private submitTaxInvoiceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller assigns UseDefaultCredentials, or when the constructor's URL is not a
        ''' local endpoint; false only while default credentials came from the local-endpoint rule.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.MailWeb_PNETInvoice_TaxInvoice2
            ' A local endpoint is localhost on port 1024 or above, so port 80 on localhost does
            ' not count. For a local endpoint default credentials are switched on, and the flag
            ' stays false so a later Url change can undo it.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Default credentials are dropped only when all three hold: the current URL is
                ' local, the caller never set them, and the new URL is not local. For example,
                ' moving from localhost on port 8080 to a remote host turns them off, but moving
                ' between two localhost ports keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Sets the base property directly so the explicit-setting flag stays false.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Any caller assignment, even of the current value, stops later Url changes from
                ' altering this setting.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event submitTaxInvoiceCompleted As submitTaxInvoiceCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://taxinvoice2.webservice.pnet.suncorp.com.au/submitTaxInvoice", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare),  _
         NewInjectorAttribute()>  _
        Public Function submitTaxInvoice(<System.Xml.Serialization.XmlElementAttribute("SubmitTaxInvoice", [Namespace]:="http://taxinvoice2.webservice.pnet.suncorp.com.au")> ByVal SubmitTaxInvoice1 As SubmitTaxInvoice) As <System.Xml.Serialization.XmlElementAttribute("SubmitTaxInvoiceResponse", [Namespace]:="http://taxinvoice2.webservice.pnet.suncorp.com.au")> SubmitTaxInvoiceResponse
            ' The request goes out as a bare literal element, and element 0 of the returned array
            ' is the deserialized response.
            Dim results() As Object = Me.Invoke("submitTaxInvoice", New Object() {SubmitTaxInvoice1})
            Return CType(results(0),SubmitTaxInvoiceResponse)
        End Function
        
        '''<remarks/>
        Public Function BeginsubmitTaxInvoice(ByVal SubmitTaxInvoice1 As SubmitTaxInvoice, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("submitTaxInvoice", New Object() {SubmitTaxInvoice1}, callback, asyncState)
        End Function
        
        '''<remarks/>
        Public Function EndsubmitTaxInvoice(ByVal asyncResult As System.IAsyncResult) As SubmitTaxInvoiceResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),SubmitTaxInvoiceResponse)
        End Function
        
        '''<remarks/>
        Public Overloads Sub submitTaxInvoiceAsync(ByVal SubmitTaxInvoice1 As SubmitTaxInvoice)
            Me.submitTaxInvoiceAsync(SubmitTaxInvoice1, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub submitTaxInvoiceAsync(ByVal SubmitTaxInvoice1 As SubmitTaxInvoice, ByVal userState As Object)
            If (Me.submitTaxInvoiceOperationCompleted Is Nothing) Then
                Me.submitTaxInvoiceOperationCompleted = AddressOf Me.OnsubmitTaxInvoiceOperationCompleted
            End If
            Me.InvokeAsync("submitTaxInvoice", New Object() {SubmitTaxInvoice1}, Me.submitTaxInvoiceOperationCompleted, userState)
        End Sub
        
        Private Sub OnsubmitTaxInvoiceOperationCompleted(ByVal arg As Object)
            ' Raises the event only when at least one handler is attached; the raw results array
            ' is passed on so the event args can expose the response.
            If (Not (Me.submitTaxInvoiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent submitTaxInvoiceCompleted(Me, New submitTaxInvoiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing or empty URL is treated as non-local before the Uri constructor is
            ' reached. A relative or malformed URL still throws from that constructor.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            ' The host comparison ignores case, so "LOCALHOST" and "localhost" both match.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
