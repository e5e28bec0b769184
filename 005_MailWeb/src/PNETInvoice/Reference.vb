' Defines the request and reply shapes for a web-service operation that submits a tax invoice,
' plus the types that deliver its result asynchronously. A SubmitTaxInvoice carries a Credential,
' invoice header figures and an array of TaxInvoiceItem. XmlSerializer writes each public property
' as an unqualified child element. The reply is read back into a SubmitTaxInvoiceResponse, whose
' ResponseStatus holds a code and a description. Optional numeric elements are paired with a
' Boolean Specified flag that decides whether they are written, or records whether they were
' present. On the asynchronous path, submitTaxInvoiceCompletedEventArgs stores the raw result
' array, and its Result property rethrows any failure or cancellation before returning the reply.
Option Strict On
Option Explicit On

Imports System
Imports System.CodeDom.Compiler
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace PNETInvoice
    
    ''' <summary>
    ''' AnonymousType:=True means the schema declares this type inline inside its element, so the
    ''' serializer matches it by element and not by a named schema type; SubmitTaxInvoiceResponse is
    ''' declared the same way. DebuggerStepThrough makes the debugger step over these property
    ''' bodies.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://taxinvoice2.webservice.pnet.suncorp.com.au")>  _
    Public Class SubmitTaxInvoice
        
        ''' <summary>
        ''' This reference field and the String fields below are left out of the XML when they are
        ''' Nothing, since their element attributes do not set IsNullable.
        ''' </summary>
        Private credentialField As Credential
        
        Private quoteRequestNumberField As String
        
        Private nameField As String
        
        ''' <summary>
        ''' Being a Long with no Specified flag, abn is written on every request, as 0 if it was
        ''' never assigned.
        ''' </summary>
        Private abnField As Long
        
        Private collectedExcessAmountField As Integer
        
        ''' <summary>
        ''' Defaults to False, so assigning collectedExcessAmount alone sends nothing. With
        ''' collectedExcessAmount = 250 and this flag still False, the element is skipped; the flag
        ''' must also be set True.
        ''' </summary>
        Private collectedExcessAmountFieldSpecified As Boolean
        
        Private collectedContributionAmountField As Double
        
        Private collectedContributionAmountFieldSpecified As Boolean
        
        Private taxInvoiceNumberField As String
        
        ''' <summary>
        ''' The three totals are stored independently. Nothing in this class checks that
        ''' totalAmountExclusiveGst plus gst equals totalAmountInclusiveGst (for example 100 + 10 =
        ''' 110), so consistency rests with the caller.
        ''' </summary>
        Private totalAmountExclusiveGstField As Double
        
        Private gstField As Double
        
        Private totalAmountInclusiveGstField As Double
        
        Private taxInvoiceItemsField() As TaxInvoiceItem
        
        ''' <summary>
        ''' Unqualified form writes this element and its siblings without the target namespace, so
        ''' only the enclosing element is in that namespace.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property credential() As Credential
            Get
                Return Me.credentialField
            End Get
            Set
                Me.credentialField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property quoteRequestNumber() As String
            Get
                Return Me.quoteRequestNumberField
            End Get
            Set
                Me.quoteRequestNumberField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property abn() As Long
            Get
                Return Me.abnField
            End Get
            Set
                Me.abnField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property collectedExcessAmount() As Integer
            Get
                Return Me.collectedExcessAmountField
            End Get
            Set
                Me.collectedExcessAmountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. XmlSerializer finds it through the
        ''' memberSpecified naming pattern to decide whether to emit collectedExcessAmount, and sets
        ''' it True when that element appears in incoming XML.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property collectedExcessAmountSpecified() As Boolean
            Get
                Return Me.collectedExcessAmountFieldSpecified
            End Get
            Set
                Me.collectedExcessAmountFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property collectedContributionAmount() As Double
            Get
                Return Me.collectedContributionAmountField
            End Get
            Set
                Me.collectedContributionAmountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Works the same way as collectedExcessAmountSpecified: collectedContributionAmount is
        ''' written only while this is True.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property collectedContributionAmountSpecified() As Boolean
            Get
                Return Me.collectedContributionAmountFieldSpecified
            End Get
            Set
                Me.collectedContributionAmountFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property taxInvoiceNumber() As String
            Get
                Return Me.taxInvoiceNumberField
            End Get
            Set
                Me.taxInvoiceNumberField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property totalAmountExclusiveGst() As Double
            Get
                Return Me.totalAmountExclusiveGstField
            End Get
            Set
                Me.totalAmountExclusiveGstField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property gst() As Double
            Get
                Return Me.gstField
            End Get
            Set
                Me.gstField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property totalAmountInclusiveGst() As Double
            Get
                Return Me.totalAmountInclusiveGstField
            End Get
            Set
                Me.totalAmountInclusiveGstField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlArray wraps the items in one taxInvoiceItems element, with one taxInvoiceItem child
        ''' per entry. An empty array gives an empty wrapper, and a Nothing array leaves the wrapper
        ''' out. Because IsNullable is False, Nothing entries inside the array are not written as
        ''' nil elements.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
         System.Xml.Serialization.XmlArrayItemAttribute("taxInvoiceItem", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public Property taxInvoiceItems() As TaxInvoiceItem()
            Get
                Return Me.taxInvoiceItemsField
            End Get
            Set
                Me.taxInvoiceItemsField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A named, non-anonymous schema type that appears in SubmitTaxInvoice as its credential
    ''' element. userId and password are each written as ordinary child elements when they are not
    ''' Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://taxinvoice2.webservice.pnet.suncorp.com.au")>  _
    Public Class Credential
        
        Private userIdField As String
        
        Private passwordField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property userId() As String
            Get
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://taxinvoice2.webservice.pnet.suncorp.com.au")>  _
    Public Class ResponseStatus
        
        ''' <summary>
        ''' Because this is a Short, a reply code outside -32768 to 32767 makes deserialization
        ''' fail.
        ''' </summary>
        Private codeField As Short
        
        Private descriptionField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code() As Short
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds one line of the invoice; a SubmitTaxInvoice can carry any number of these in
    ''' taxInvoiceItems.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://taxinvoice2.webservice.pnet.suncorp.com.au")>  _
    Public Class TaxInvoiceItem
        
        Private pnetQuoteNumberField As String
        
        Private authorityNumberField As Integer
        
        Private authorityNumberFieldSpecified As Boolean
        
        ''' <summary>
        ''' amountInclusiveGst has no Specified flag, so it is written for every item, even when it
        ''' is 0.
        ''' </summary>
        Private amountInclusiveGstField As Double
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property pnetQuoteNumber() As String
            Get
                Return Me.pnetQuoteNumberField
            End Get
            Set
                Me.pnetQuoteNumberField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property authorityNumber() As Integer
            Get
                Return Me.authorityNumberField
            End Get
            Set
                Me.authorityNumberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' authorityNumber is an Integer that defaults to 0, so this flag is the only way to tell
        ''' an unset number from a real 0. It must be True for authorityNumber to be written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property authorityNumberSpecified() As Boolean
            Get
                Return Me.authorityNumberFieldSpecified
            End Get
            Set
                Me.authorityNumberFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property amountInclusiveGst() As Double
            Get
                Return Me.amountInclusiveGstField
            End Get
            Set
                Me.amountInclusiveGstField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Filled from the operation's reply. None of its value-type members has a Specified flag, so a
    ''' missing taxInvoiceDate or totalAmountInclusiveGst element leaves the default value
    ''' (Date.MinValue or 0) instead of signalling absence.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://taxinvoice2.webservice.pnet.suncorp.com.au")>  _
    Public Class SubmitTaxInvoiceResponse
        
        Private taxInvoiceNumberField As String
        
        Private taxInvoiceDateField As Date
        
        Private totalAmountInclusiveGstField As Double
        
        ''' <summary>
        ''' Stays Nothing when the reply has no responseStatus element, so callers that read code or
        ''' description need to check for Nothing first.
        ''' </summary>
        Private responseStatusField As ResponseStatus
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property taxInvoiceNumber() As String
            Get
                Return Me.taxInvoiceNumberField
            End Get
            Set
                Me.taxInvoiceNumberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataType "date" maps this property to xs:date, so only the calendar day is exchanged.
        ''' Any time of day is dropped when written and comes back as midnight when read.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date")>  _
        Public Property taxInvoiceDate() As Date
            Get
                Return Me.taxInvoiceDateField
            End Get
            Set
                Me.taxInvoiceDateField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property totalAmountInclusiveGst() As Double
            Get
                Return Me.totalAmountInclusiveGstField
            End Get
            Set
                Me.totalAmountInclusiveGstField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property responseStatus() As ResponseStatus
            Get
                Return Me.responseStatusField
            End Get
            Set
                Me.responseStatusField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries the outcome of an asynchronous submit to submitTaxInvoiceCompletedEventHandler
    ''' subscribers. Because the constructor is Friend, only code in this assembly can create one.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class submitTaxInvoiceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw results of the call; slot 0 is expected to hold the SubmitTaxInvoiceResponse.
        ''' </summary>
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            ' The array is not inspected here. An empty array only fails when Result indexes slot
            ' 0, with IndexOutOfRangeException, and a Nothing array fails there with
            ' NullReferenceException.
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As SubmitTaxInvoiceResponse
            Get
                ' RaiseExceptionIfNecessary throws a TargetInvocationException wrapping Error when
                ' the call failed, or an InvalidOperationException when it was cancelled, so a
                ' failed call never reaches the cast below.
                Me.RaiseExceptionIfNecessary
                ' With Option Strict On, CType throws InvalidCastException if slot 0 holds some
                ' other type; a Nothing slot yields Nothing.
                Return CType(Me.results(0),SubmitTaxInvoiceResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Signature for handlers of the asynchronous submit's completion event. sender is the raising
    ''' object, and e exposes Result together with the Error and Cancelled values inherited from
    ''' AsyncCompletedEventArgs.
    ''' </summary>
    Public Delegate Sub submitTaxInvoiceCompletedEventHandler(ByVal sender As Object, ByVal e As submitTaxInvoiceCompletedEventArgs)
End Namespace
