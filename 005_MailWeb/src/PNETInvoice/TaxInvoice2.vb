' Client for a SOAP endpoint that takes one tax invoice and returns a response object. The same
' "submitTaxInvoice" call can be made synchronously, as a Begin/End pair, or through an event. The
' constructor takes the endpoint address from application settings. A flag records whether the
' caller has set UseDefaultCredentials. The constructor and the Url setter read it so that
' credentials switched on for a localhost service are switched off when the address moves to
' another host, while a choice the caller made is left alone.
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
        ''' Completion delegate for submitTaxInvoiceAsync, created on first use and reused by every
        ''' later asynchronous call.
        ''' </summary>
        Private submitTaxInvoiceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once the credential choice belongs to the caller, or when the starting address was
        ''' not local; only while it is False may the Url setter turn default credentials off.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.MailWeb_PNETInvoice_TaxInvoice2
            ' A localhost address on port 1024 or above gets default credentials without counting
            ' as a caller's choice; any other starting address marks the choice as made, so later
            ' Url changes leave credentials alone.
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
                ' Example: moving from localhost on port 8080 to a remote host, with no explicit
                ' credential choice, turns default credentials off; moving between two high
                ' localhost ports leaves them on.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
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
                ' Any assignment, even of the current value, stops the Url setter from changing
                ' credentials later.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event submitTaxInvoiceCompleted As submitTaxInvoiceCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://taxinvoice2.webservice.pnet.suncorp.com.au/submitTaxInvoice", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare), NewInjectorAttribute()>  _
        Public Function submitTaxInvoice(<System.Xml.Serialization.XmlElementAttribute("SubmitTaxInvoice", [Namespace]:="http://taxinvoice2.webservice.pnet.suncorp.com.au")> ByVal SubmitTaxInvoice1 As SubmitTaxInvoice) As <System.Xml.Serialization.XmlElementAttribute("SubmitTaxInvoiceResponse", [Namespace]:="http://taxinvoice2.webservice.pnet.suncorp.com.au")> SubmitTaxInvoiceResponse
            ' With the bare parameter style the argument is serialized as the SubmitTaxInvoice
            ' element itself, and the first returned value is the decoded response.
            Dim results() As Object = Me.Invoke("submitTaxInvoice", New Object() {SubmitTaxInvoice1})
            Return CType(results(0),SubmitTaxInvoiceResponse)
        End Function
        
        Public Function BeginsubmitTaxInvoice(ByVal SubmitTaxInvoice1 As SubmitTaxInvoice, ByVal callback As System.AsyncCallback, ByVal asyncState As Object) As System.IAsyncResult
            Return Me.BeginInvoke("submitTaxInvoice", New Object() {SubmitTaxInvoice1}, callback, asyncState)
        End Function
        
        Public Function EndsubmitTaxInvoice(ByVal asyncResult As System.IAsyncResult) As SubmitTaxInvoiceResponse
            Dim results() As Object = Me.EndInvoke(asyncResult)
            Return CType(results(0),SubmitTaxInvoiceResponse)
        End Function
        
        Public Overloads Sub submitTaxInvoiceAsync(ByVal SubmitTaxInvoice1 As SubmitTaxInvoice)
            Me.submitTaxInvoiceAsync(SubmitTaxInvoice1, Nothing)
        End Sub
        
        Public Overloads Sub submitTaxInvoiceAsync(ByVal SubmitTaxInvoice1 As SubmitTaxInvoice, ByVal userState As Object)
            If (Me.submitTaxInvoiceOperationCompleted Is Nothing) Then
                Me.submitTaxInvoiceOperationCompleted = AddressOf Me.OnsubmitTaxInvoiceOperationCompleted
            End If
            Me.InvokeAsync("submitTaxInvoice", New Object() {SubmitTaxInvoice1}, Me.submitTaxInvoiceOperationCompleted, userState)
        End Sub
        
        Private Sub OnsubmitTaxInvoiceOperationCompleted(ByVal arg As Object)
            ' submitTaxInvoiceCompletedEvent is the hidden delegate field behind the event; with
            ' no handler attached the completion is dropped.
            If (Not (Me.submitTaxInvoiceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent submitTaxInvoiceCompleted(Me, New submitTaxInvoiceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A value that is not an absolute URI makes the Uri constructor throw, and that
            ' exception leaves the constructor or Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Example: localhost on port 8080 counts as local, localhost on the default port 80
            ' does not, and the host name is compared without regard to case.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
