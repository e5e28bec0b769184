' Defines the request and reply shapes for a SOAP quoting service: each request class pairs with a
' ...Response class, and XmlSerializer turns their public read/write properties into child
' elements in the namespace declared on every class. Most requests carry only a Credential and a
' messageId string. submitQuote, submitPhoto and getPhoto carry real payloads, and the replies
' return quote request details, quote bodies, images or status values. Every property is a plain
' field-backed accessor with no checks, so a caller must fill each required value before sending.
' A few value-typed members rely on ...Specified flags or Nullable types to decide whether an
' element appears at all, and byte arrays travel as base64 text.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


''' <summary>
''' The same attribute block precedes every class in this file. Serializable lets runtime
''' serializers copy the private fields. DebuggerStepThrough makes the debugger skip these
''' accessors. DesignerCategory("code") opens the file in code view. XmlType with
''' AnonymousType:=True keeps the type out of the schema as a named type while binding its elements
''' to the namespace string. If that string is edited on one class, the serializer stops matching
''' incoming elements that use the old namespace.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class deleteMail
    
    ''' <summary>
    ''' Serialized as a nested credential element. Leaving it Nothing drops the element from the
    ''' request rather than sending an empty one, because the property carries no IsNullable
    ''' setting.
    ''' </summary>
    Private credentialField As Credential
    
    ''' <summary>
    ''' The request identifies its target only through this string alongside the credential. A
    ''' Nothing value is omitted from the XML, and the class raises no error for it.
    ''' </summary>
    Private messageIdField As String
    
    '''<remarks/>
    Public Property credential() As Credential
        Get
            Return Me.credentialField
        End Get
        Set
            ' The setter stores whatever it receives, Nothing included, so any check on the
            ' credential must happen before the request is built.
            Me.credentialField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property messageId() As String
        Get
            Return Me.messageIdField
        End Get
        Set
            ' No trimming or format check happens here; the string goes on the wire exactly as
            ' assigned.
            Me.messageIdField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class deleteMailResponse
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getQuoteRequest
    
    ''' <summary>
    ''' Same two-member shape as deleteMail, and the same as getQuote, getQuoteDeletion and the
    ''' other fetch requests below. The fields alone cannot tell these requests apart, so the class
    ''' chosen is what selects the operation.
    ''' </summary>
    Private credentialField As Credential
    
    Private messageIdField As String
    
    '''<remarks/>
    Public Property credential() As Credential
        Get
            Return Me.credentialField
        End Get
        Set
            ' Plain assignment; reusing one Credential instance across several request objects
            ' shares that reference rather than copying it.
            Me.credentialField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property messageId() As String
        Get
            Return Me.messageIdField
        End Get
        Set
            Me.messageIdField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getQuoteRequestResponse
    
    ''' <summary>
    ''' The reply that describes a whole quote request: identifiers, claim and customer details,
    ''' vehicle data, scheduling flags and the list of image ids. XmlSerializer writes elements in
    ''' property declaration order, so reordering the properties changes the order they are written
    ''' in.
    ''' </summary>
    Private quoteRequestNumberField As String
    
    ''' <summary>
    ''' Short limits the version to -32768..32767. As a value type with no Specified companion, a
    ''' reply that lacks the element leaves 0, which cannot be told apart from a real version 0.
    ''' </summary>
    Private quoteRequestVersionNumberField As Short
    
    Private claimNumberField As String
    
    Private claimDescriptionField As String
    
    Private processTypeField As String
    
    Private operationalUnitField As String
    
    Private workLocationField As String
    
    ''' <summary>
    ''' Nested element. When the reply omits it, this stays Nothing, so a caller reading members of
    ''' claimManager must check for Nothing first.
    ''' </summary>
    Private claimManagerField As ClaimManager
    
    Private corporateCustomerField As String
    
    ''' <summary>
    ''' Nested ClaimCustomer element with the same Nothing-when-absent behaviour as claimManager.
    ''' </summary>
    Private claimCustomerField As ClaimCustomer
    
    Private vehicleLocationField As String
    
    Private bayNumberField As String
    
    ''' <summary>
    ''' Boolean with no Specified flag: a missing element and an explicit false both deserialize as
    ''' False.
    ''' </summary>
    Private offsiteQuotingField As Boolean
    
    ''' <summary>
    ''' Same rule as offsiteQuoting; absence reads as False.
    ''' </summary>
    Private extraQuoteInformationRequestedField As Boolean
    
    ''' <summary>
    ''' The Nullable type pairs with IsNullable:=True on the property. A reply element marked
    ''' xsi:nil="true" yields Nothing instead of failing to parse an empty date. When this object is
    ''' serialized, Nothing is written as a nil element rather than left out.
    ''' </summary>
    Private quoteDueTimeField As System.Nullable(Of Date)
    
    Private vehicleRegistrationField As String
    
    Private vehicleDescriptionField As String
    
    ''' <summary>
    ''' Nested ExtraVehicleInformation element, left as Nothing when the reply omits it.
    ''' </summary>
    Private extraVehicleInformationField As ExtraVehicleInformation
    
    Private instructionsField As String
    
    ''' <summary>
    ''' Received as a quoteRequestImageIds wrapper holding one quoteRequestImageId child per id, as
    ''' the XmlArrayItem attribute on the property names it. A wrapper with no children gives a
    ''' zero-length array, while a missing wrapper leaves Nothing, so callers should test for both
    ''' before looping.
    ''' </summary>
    Private quoteRequestImageIdsField() As String
    
    ''' <summary>
    ''' Value of QrQuotingMethodIndicator, whose definition lives outside this file; it is stored as
    ''' received, with no conversion here.
    ''' </summary>
    Private quotingMethodIndicatorField As QrQuotingMethodIndicator
    
    '''<remarks/>
    Public Property quoteRequestNumber() As String
        Get
            Return Me.quoteRequestNumberField
        End Get
        Set
            ' Stored as given; an empty string and Nothing are both accepted, though only Nothing
            ' suppresses the element on output.
            Me.quoteRequestNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteRequestVersionNumber() As Short
        Get
            Return Me.quoteRequestVersionNumberField
        End Get
        Set
            Me.quoteRequestVersionNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property claimNumber() As String
        Get
            Return Me.claimNumberField
        End Get
        Set
            Me.claimNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property claimDescription() As String
        Get
            Return Me.claimDescriptionField
        End Get
        Set
            Me.claimDescriptionField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property processType() As String
        Get
            Return Me.processTypeField
        End Get
        Set
            Me.processTypeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property operationalUnit() As String
        Get
            Return Me.operationalUnitField
        End Get
        Set
            Me.operationalUnitField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property workLocation() As String
        Get
            Return Me.workLocationField
        End Get
        Set
            Me.workLocationField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property claimManager() As ClaimManager
        Get
            Return Me.claimManagerField
        End Get
        Set
            Me.claimManagerField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property corporateCustomer() As String
        Get
            Return Me.corporateCustomerField
        End Get
        Set
            Me.corporateCustomerField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property claimCustomer() As ClaimCustomer
        Get
            Return Me.claimCustomerField
        End Get
        Set
            Me.claimCustomerField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property vehicleLocation() As String
        Get
            Return Me.vehicleLocationField
        End Get
        Set
            Me.vehicleLocationField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property bayNumber() As String
        Get
            Return Me.bayNumberField
        End Get
        Set
            Me.bayNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property offsiteQuoting() As Boolean
        Get
            Return Me.offsiteQuotingField
        End Get
        Set
            Me.offsiteQuotingField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property extraQuoteInformationRequested() As Boolean
        Get
            Return Me.extraQuoteInformationRequestedField
        End Get
        Set
            Me.extraQuoteInformationRequestedField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property quoteDueTime() As System.Nullable(Of Date)
        Get
            Return Me.quoteDueTimeField
        End Get
        Set
            ' Assigning Nothing here produces a nil element on output, not an omitted one, because
            ' of the IsNullable setting above.
            Me.quoteDueTimeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property vehicleRegistration() As String
        Get
            Return Me.vehicleRegistrationField
        End Get
        Set
            Me.vehicleRegistrationField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property vehicleDescription() As String
        Get
            Return Me.vehicleDescriptionField
        End Get
        Set
            Me.vehicleDescriptionField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property extraVehicleInformation() As ExtraVehicleInformation
        Get
            Return Me.extraVehicleInformationField
        End Get
        Set
            Me.extraVehicleInformationField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property instructions() As String
        Get
            Return Me.instructionsField
        End Get
        Set
            Me.instructionsField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute("quoteRequestImageId", IsNullable:=false)>  _
    Public Property quoteRequestImageIds() As String()
        Get
            ' Returns the stored array itself, not a copy, so changing an entry through the
            ' returned array changes this response object too.
            Return Me.quoteRequestImageIdsField
        End Get
        Set
            ' Stores the caller's array reference; later changes the caller makes to that array
            ' show up in this object.
            Me.quoteRequestImageIdsField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quotingMethodIndicator() As QrQuotingMethodIndicator
        Get
            Return Me.quotingMethodIndicatorField
        End Get
        Set
            Me.quotingMethodIndicatorField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getPhoto
    
    ''' <summary>
    ''' Requests one image. quoteRequestNumber and quoteRequestVersionNumber have the same names and
    ''' types as the pair in getQuoteRequestResponse, and quoteRequestImageId takes a single string
    ''' where that reply holds an array, so fetching several images takes several requests.
    ''' </summary>
    Private credentialField As Credential
    
    Private quoteRequestNumberField As String
    
    ''' <summary>
    ''' Unlike the version in submitQuote, this has no Specified flag, so it is always written, as 0
    ''' if never set.
    ''' </summary>
    Private quoteRequestVersionNumberField As Short
    
    ''' <summary>
    ''' One id per request; the class accepts any string, including Nothing, which omits the
    ''' element.
    ''' </summary>
    Private quoteRequestImageIdField As String
    
    '''<remarks/>
    Public Property credential() As Credential
        Get
            Return Me.credentialField
        End Get
        Set
            Me.credentialField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteRequestNumber() As String
        Get
            Return Me.quoteRequestNumberField
        End Get
        Set
            Me.quoteRequestNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteRequestVersionNumber() As Short
        Get
            Return Me.quoteRequestVersionNumberField
        End Get
        Set
            Me.quoteRequestVersionNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteRequestImageId() As String
        Get
            Return Me.quoteRequestImageIdField
        End Get
        Set
            Me.quoteRequestImageIdField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getPhotoResponse
    
    ''' <summary>
    ''' Describes the bytes in image; nothing in this class checks that the declared type agrees
    ''' with the content.
    ''' </summary>
    Private imageTypeField As ImageType
    
    ''' <summary>
    ''' Free-text description, Nothing when the reply omits it.
    ''' </summary>
    Private imageDescriptionField As String
    
    ''' <summary>
    ''' Raw image bytes. The base64Binary data type on the property carries them as base64 text, so
    ''' every 3 bytes become 4 characters: a 300,000-byte photo arrives as 400,000 characters of XML
    ''' and is decoded back to a 300,000-byte array.
    ''' </summary>
    Private imageField() As Byte
    
    '''<remarks/>
    Public Property imageType() As ImageType
        Get
            Return Me.imageTypeField
        End Get
        Set
            Me.imageTypeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property imageDescription() As String
        Get
            Return Me.imageDescriptionField
        End Get
        Set
            Me.imageDescriptionField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(dataType:="base64Binary")>  _
    Public Property image() As Byte()
        Get
            ' Hands back the internal byte array itself; writing into it alters this response's
            ' image.
            Return Me.imageField
        End Get
        Set
            Me.imageField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class submitQuote
    
    ''' <summary>
    ''' The request that sends a quote. It combines the quote request identifiers and claim number
    ''' with the quote content (customer, vehicle, QuoteBody, comments and repair days) and the ids
    ''' of the images that go with it. Every member is optional at this level; the class enforces no
    ''' required fields.
    ''' </summary>
    Private credentialField As Credential
    
    Private quoteRequestNumberField As String
    
    Private quoteRequestVersionNumberField As Short
    
    ''' <summary>
    ''' Backs quoteRequestVersionNumberSpecified. XmlSerializer writes quoteRequestVersionNumber
    ''' only while this flag is True, and it starts False. A caller who sets the version must also
    ''' set the flag, or the element is dropped: version 2 with the flag False sends no version
    ''' element at all.
    ''' </summary>
    Private quoteRequestVersionNumberFieldSpecified As Boolean
    
    ''' <summary>
    ''' String claim number; Nothing omits the element.
    ''' </summary>
    Private claimNumberField As String
    
    Private pnetAuthorisedQuoteNumberField As String
    
    Private quotationSoftwareField As String
    
    Private quotationSoftwareVersionField As String
    
    Private quoteCreatorField As String
    
    ''' <summary>
    ''' Nested QuoteClaimCustomer element. Its type differs from the ClaimCustomer in
    ''' getQuoteRequestResponse, so values read from that reply must be copied over member by member
    ''' rather than assigned.
    ''' </summary>
    Private quoteClaimCustomerField As QuoteClaimCustomer
    
    Private vehicleRegistrationField As String
    
    Private vehicleDescriptionField As String
    
    ''' <summary>
    ''' Uses QuoteExtraVehicleInformation, a different type from the ExtraVehicleInformation in
    ''' getQuoteRequestResponse; the two cannot be assigned to each other directly.
    ''' </summary>
    Private quoteExtraVehicleInformationField As QuoteExtraVehicleInformation
    
    Private quoteCommentsField As String
    
    ''' <summary>
    ''' Nullable Short with IsNullable:=True on the property: Nothing is sent as an explicit nil
    ''' element rather than omitted, and any value must fit Short's range of -32768..32767.
    ''' </summary>
    Private repairDaysRequiredField As System.Nullable(Of Short)
    
    ''' <summary>
    ''' Nested QuoteBody; the same type appears in getQuoteResponse, getAdjustedQuoteResponse and
    ''' getAuthorisedQuoteResponse.
    ''' </summary>
    Private quoteBodyField As QuoteBody
    
    ''' <summary>
    ''' Sent independently of quoteImageIds. The caller keeps it in step with quoteImageIds.Length,
    ''' because this class derives neither from the other; attaching 3 ids means setting this to 3
    ''' as well.
    ''' </summary>
    Private imageCountField As Short
    
    ''' <summary>
    ''' Written as a quoteImageIds wrapper with one quoteImageId child per id. A Nothing array omits
    ''' the wrapper entirely, and a zero-length array writes an empty wrapper.
    ''' </summary>
    Private quoteImageIdsField() As String
    
    '''<remarks/>
    Public Property credential() As Credential
        Get
            Return Me.credentialField
        End Get
        Set
            Me.credentialField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteRequestNumber() As String
        Get
            Return Me.quoteRequestNumberField
        End Get
        Set
            Me.quoteRequestNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteRequestVersionNumber() As Short
        Get
            Return Me.quoteRequestVersionNumberField
        End Get
        Set
            Me.quoteRequestVersionNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property quoteRequestVersionNumberSpecified() As Boolean
        Get
            ' XmlIgnore keeps this flag itself off the wire. On deserialization XmlSerializer sets
            ' it True when the version element is present, so it can also be read to see whether a
            ' version arrived.
            Return Me.quoteRequestVersionNumberFieldSpecified
        End Get
        Set
            ' Must be set to True alongside quoteRequestVersionNumber; setting only the number has
            ' no effect on the XML.
            Me.quoteRequestVersionNumberFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property claimNumber() As String
        Get
            Return Me.claimNumberField
        End Get
        Set
            Me.claimNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property pnetAuthorisedQuoteNumber() As String
        Get
            Return Me.pnetAuthorisedQuoteNumberField
        End Get
        Set
            Me.pnetAuthorisedQuoteNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quotationSoftware() As String
        Get
            Return Me.quotationSoftwareField
        End Get
        Set
            Me.quotationSoftwareField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quotationSoftwareVersion() As String
        Get
            Return Me.quotationSoftwareVersionField
        End Get
        Set
            Me.quotationSoftwareVersionField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteCreator() As String
        Get
            Return Me.quoteCreatorField
        End Get
        Set
            Me.quoteCreatorField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteClaimCustomer() As QuoteClaimCustomer
        Get
            Return Me.quoteClaimCustomerField
        End Get
        Set
            Me.quoteClaimCustomerField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property vehicleRegistration() As String
        Get
            Return Me.vehicleRegistrationField
        End Get
        Set
            Me.vehicleRegistrationField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property vehicleDescription() As String
        Get
            Return Me.vehicleDescriptionField
        End Get
        Set
            Me.vehicleDescriptionField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteExtraVehicleInformation() As QuoteExtraVehicleInformation
        Get
            Return Me.quoteExtraVehicleInformationField
        End Get
        Set
            Me.quoteExtraVehicleInformationField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteComments() As String
        Get
            Return Me.quoteCommentsField
        End Get
        Set
            Me.quoteCommentsField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
    Public Property repairDaysRequired() As System.Nullable(Of Short)
        Get
            Return Me.repairDaysRequiredField
        End Get
        Set
            ' Accepts Nothing, which serializes as nil; a Short value goes out as plain text.
            Me.repairDaysRequiredField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteBody() As QuoteBody
        Get
            Return Me.quoteBodyField
        End Get
        Set
            Me.quoteBodyField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property imageCount() As Short
        Get
            Return Me.imageCountField
        End Get
        Set
            ' Stored as given, with no link to quoteImageIds.
            Me.imageCountField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute("quoteImageId", IsNullable:=false)>  _
    Public Property quoteImageIds() As String()
        Get
            Return Me.quoteImageIdsField
        End Get
        Set
            Me.quoteImageIdsField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class submitQuoteResponse
    
    ''' <summary>
    ''' String returned for a submitted quote. submitPhoto, getQuoteResponse and
    ''' getQuoteDeletionResponse each carry a member with this same name and type, so the value can
    ''' be copied into a submitPhoto request unchanged.
    ''' </summary>
    Private pnetQuoteNumberField As String
    
    ''' <summary>
    ''' Submission status. submitPhotoResponse uses the same QuoteSubmissionStatusType, so one
    ''' status handler can serve both replies.
    ''' </summary>
    Private quoteSubmissionStatusField As QuoteSubmissionStatusType
    
    '''<remarks/>
    Public Property pnetQuoteNumber() As String
        Get
            Return Me.pnetQuoteNumberField
        End Get
        Set
            Me.pnetQuoteNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteSubmissionStatus() As QuoteSubmissionStatusType
        Get
            Return Me.quoteSubmissionStatusField
        End Get
        Set
            Me.quoteSubmissionStatusField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class submitPhoto
    
    ''' <summary>
    ''' Sends one image per request, keyed by pnetQuoteNumber and quoteImageId rather than by quote
    ''' request number. Several photos therefore mean several calls, each carrying its own
    ''' credential.
    ''' </summary>
    Private credentialField As Credential
    
    Private pnetQuoteNumberField As String
    
    ''' <summary>
    ''' Single id string; submitQuote lists the same kind of id in its quoteImageIds array, so the
    ''' values used here are expected to match entries sent there.
    ''' </summary>
    Private quoteImageIdField As String
    
    Private imageTypeField As ImageType
    
    Private imageDescriptionField As String
    
    ''' <summary>
    ''' Encoded the same way as getPhotoResponse.image, with 4 characters for every 3 bytes. A
    ''' Nothing array omits the image element instead of sending an empty one.
    ''' </summary>
    Private imageField() As Byte
    
    '''<remarks/>
    Public Property credential() As Credential
        Get
            Return Me.credentialField
        End Get
        Set
            Me.credentialField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property pnetQuoteNumber() As String
        Get
            Return Me.pnetQuoteNumberField
        End Get
        Set
            Me.pnetQuoteNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteImageId() As String
        Get
            Return Me.quoteImageIdField
        End Get
        Set
            Me.quoteImageIdField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property imageType() As ImageType
        Get
            Return Me.imageTypeField
        End Get
        Set
            Me.imageTypeField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property imageDescription() As String
        Get
            Return Me.imageDescriptionField
        End Get
        Set
            Me.imageDescriptionField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(dataType:="base64Binary")>  _
    Public Property image() As Byte()
        Get
            Return Me.imageField
        End Get
        Set
            ' Stores the caller's array reference; changing the array before the request is
            ' serialized changes what gets sent.
            Me.imageField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class submitPhotoResponse
    
    ''' <summary>
    ''' Only a status comes back, with no quote or image identifier, so the caller ties the reply to
    ''' a photo through the call that produced it.
    ''' </summary>
    Private quoteSubmissionStatusField As QuoteSubmissionStatusType
    
    '''<remarks/>
    Public Property quoteSubmissionStatus() As QuoteSubmissionStatusType
        Get
            Return Me.quoteSubmissionStatusField
        End Get
        Set
            Me.quoteSubmissionStatusField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getQuote
    
    ''' <summary>
    ''' Same credential and messageId shape as deleteMail; the matching reply class returns the
    ''' quote's identifiers and QuoteBody.
    ''' </summary>
    Private credentialField As Credential
    
    Private messageIdField As String
    
    '''<remarks/>
    Public Property credential() As Credential
        Get
            Return Me.credentialField
        End Get
        Set
            Me.credentialField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property messageId() As String
        Get
            Return Me.messageIdField
        End Get
        Set
            Me.messageIdField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getQuoteResponse
    
    ''' <summary>
    ''' Carries three identifiers next to the vehicle data and QuoteBody. Each is a plain string
    ''' that stays Nothing when its element is missing from the reply.
    ''' </summary>
    Private pnetQuoteNumberField As String
    
    Private quoteRequestNumberField As String
    
    Private claimNumberField As String
    
    Private vehicleRegistrationField As String
    
    Private vehicleDescriptionField As String
    
    ''' <summary>
    ''' Shared QuoteBody type, so code that reads quote bodies can take them from this reply, from
    ''' getAdjustedQuoteResponse or from getAuthorisedQuoteResponse alike.
    ''' </summary>
    Private quoteBodyField As QuoteBody
    
    '''<remarks/>
    Public Property pnetQuoteNumber() As String
        Get
            Return Me.pnetQuoteNumberField
        End Get
        Set
            Me.pnetQuoteNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteRequestNumber() As String
        Get
            Return Me.quoteRequestNumberField
        End Get
        Set
            Me.quoteRequestNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property claimNumber() As String
        Get
            Return Me.claimNumberField
        End Get
        Set
            Me.claimNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property vehicleRegistration() As String
        Get
            Return Me.vehicleRegistrationField
        End Get
        Set
            Me.vehicleRegistrationField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property vehicleDescription() As String
        Get
            Return Me.vehicleDescriptionField
        End Get
        Set
            Me.vehicleDescriptionField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteBody() As QuoteBody
        Get
            Return Me.quoteBodyField
        End Get
        Set
            Me.quoteBodyField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getQuoteDeletion
    
    ''' <summary>
    ''' Another credential-and-messageId request; only its class distinguishes it from getQuote.
    ''' </summary>
    Private credentialField As Credential
    
    Private messageIdField As String
    
    '''<remarks/>
    Public Property credential() As Credential
        Get
            Return Me.credentialField
        End Get
        Set
            Me.credentialField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property messageId() As String
        Get
            Return Me.messageIdField
        End Get
        Set
            Me.messageIdField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getQuoteDeletionResponse
    
    ''' <summary>
    ''' Both members are strings, so a reply that omits either element leaves Nothing rather than an
    ''' empty string.
    ''' </summary>
    Private pnetQuoteNumberField As String
    
    ''' <summary>
    ''' Free text, stored as received.
    ''' </summary>
    Private reasonField As String
    
    '''<remarks/>
    Public Property pnetQuoteNumber() As String
        Get
            Return Me.pnetQuoteNumberField
        End Get
        Set
            Me.pnetQuoteNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property reason() As String
        Get
            Return Me.reasonField
        End Get
        Set
            Me.reasonField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getReqForRevQte
    
    ''' <summary>
    ''' Same two-member request shape; getReqForRevQteResponse holds its reply.
    ''' </summary>
    Private credentialField As Credential
    
    Private messageIdField As String
    
    '''<remarks/>
    Public Property credential() As Credential
        Get
            Return Me.credentialField
        End Get
        Set
            Me.credentialField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property messageId() As String
        Get
            Return Me.messageIdField
        End Get
        Set
            Me.messageIdField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getReqForRevQteResponse
    
    ''' <summary>
    ''' A quote request number paired with a Short version, the same pair used by
    ''' getQuoteRequestResponse and getPhoto, so these values can be passed to getPhoto without
    ''' conversion.
    ''' </summary>
    Private quoteRequestNumberField As String
    
    ''' <summary>
    ''' A missing element reads as 0, the default for Short, since there is no Specified flag.
    ''' </summary>
    Private quoteRequestVersionNumberField As Short
    
    ''' <summary>
    ''' Free-text comments, Nothing when absent.
    ''' </summary>
    Private commentsField As String
    
    '''<remarks/>
    Public Property quoteRequestNumber() As String
        Get
            Return Me.quoteRequestNumberField
        End Get
        Set
            Me.quoteRequestNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteRequestVersionNumber() As Short
        Get
            Return Me.quoteRequestVersionNumberField
        End Get
        Set
            Me.quoteRequestVersionNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property comments() As String
        Get
            Return Me.commentsField
        End Get
        Set
            Me.commentsField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getQRCancellation
    
    ''' <summary>
    ''' Same credential-and-messageId request shape as the others.
    ''' </summary>
    Private credentialField As Credential
    
    Private messageIdField As String
    
    '''<remarks/>
    Public Property credential() As Credential
        Get
            Return Me.credentialField
        End Get
        Set
            Me.credentialField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property messageId() As String
        Get
            Return Me.messageIdField
        End Get
        Set
            Me.messageIdField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getQRCancellationResponse
    
    ''' <summary>
    ''' Reply with only the quote request number and a reason string; no version number is included,
    ''' unlike getReqForRevQteResponse.
    ''' </summary>
    Private quoteRequestNumberField As String
    
    Private qrCancellationReasonField As String
    
    '''<remarks/>
    Public Property quoteRequestNumber() As String
        Get
            Return Me.quoteRequestNumberField
        End Get
        Set
            Me.quoteRequestNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property qrCancellationReason() As String
        Get
            Return Me.qrCancellationReasonField
        End Get
        Set
            Me.qrCancellationReasonField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getAdjustedQuote
    
    ''' <summary>
    ''' Credential-and-messageId request; getAdjustedQuoteResponse holds its reply.
    ''' </summary>
    Private credentialField As Credential
    
    Private messageIdField As String
    
    '''<remarks/>
    Public Property credential() As Credential
        Get
            Return Me.credentialField
        End Get
        Set
            Me.credentialField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property messageId() As String
        Get
            Return Me.messageIdField
        End Get
        Set
            Me.messageIdField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getAdjustedQuoteResponse
    
    ''' <summary>
    ''' Holds two quote numbers, pnetAdjustedQuoteNumber and pnetOriginalQuoteNumber, so the
    ''' adjusted QuoteBody can be related to the original number as well as to the quote request.
    ''' </summary>
    Private pnetAdjustedQuoteNumberField As String
    
    Private quoteRequestNumberField As String
    
    Private pnetOriginalQuoteNumberField As String
    
    ''' <summary>
    ''' Free-text comment, Nothing when absent.
    ''' </summary>
    Private assessmentCommentField As String
    
    Private quoteBodyField As QuoteBody
    
    '''<remarks/>
    Public Property pnetAdjustedQuoteNumber() As String
        Get
            Return Me.pnetAdjustedQuoteNumberField
        End Get
        Set
            Me.pnetAdjustedQuoteNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteRequestNumber() As String
        Get
            Return Me.quoteRequestNumberField
        End Get
        Set
            Me.quoteRequestNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property pnetOriginalQuoteNumber() As String
        Get
            Return Me.pnetOriginalQuoteNumberField
        End Get
        Set
            Me.pnetOriginalQuoteNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property assessmentComment() As String
        Get
            Return Me.assessmentCommentField
        End Get
        Set
            Me.assessmentCommentField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteBody() As QuoteBody
        Get
            Return Me.quoteBodyField
        End Get
        Set
            Me.quoteBodyField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getAuthorisedQuote
    
    ''' <summary>
    ''' Credential-and-messageId request; getAuthorisedQuoteResponse holds its reply.
    ''' </summary>
    Private credentialField As Credential
    
    Private messageIdField As String
    
    '''<remarks/>
    Public Property credential() As Credential
        Get
            Return Me.credentialField
        End Get
        Set
            Me.credentialField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property messageId() As String
        Get
            Return Me.messageIdField
        End Get
        Set
            Me.messageIdField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getAuthorisedQuoteResponse
    
    ''' <summary>
    ''' The richest reply here: identifiers, claim and customer data, insurer contact, assessment
    ''' comment, QuoteBody and three money amounts, two of which are optional.
    ''' </summary>
    Private pnetAuthorisedQuoteNumberField As String
    
    Private quoteRequestNumberField As String
    
    Private pnetOriginalQuoteNumberField As String
    
    Private claimNumberField As String
    
    ''' <summary>
    ''' Integer rather than Short, so values up to 2,147,483,647 fit. With no Specified flag, a
    ''' missing element reads as 0.
    ''' </summary>
    Private authorityNumberField As Integer
    
    ''' <summary>
    ''' Plain Date with no Nullable wrapper or Specified flag. The date data type on the property
    ''' exchanges only yyyy-MM-dd, so any time of day is dropped on output and reads as midnight on
    ''' input. A reply lacking the element leaves Date.MinValue, 0001-01-01.
    ''' </summary>
    Private repairCompletionDateField As Date
    
    Private claimManagerField As ClaimManager
    
    Private corporateCustomerField As String
    
    Private vehicleRegistrationField As String
    
    ''' <summary>
    ''' Nested PglInsurerContact element, left as Nothing when the reply omits it.
    ''' </summary>
    Private pglInsurerContactField As PglInsurerContact
    
    ''' <summary>
    ''' AuthorisedQuoteClaimCustomer is yet another customer type, distinct from ClaimCustomer and
    ''' QuoteClaimCustomer, so copying between them needs member-by-member mapping.
    ''' </summary>
    Private authorisedQuoteClaimCustomerField As AuthorisedQuoteClaimCustomer
    
    Private assessmentCommentField As String
    
    Private quoteBodyField As QuoteBody
    
    ''' <summary>
    ''' Optional amount: its meaning depends on excessSpecified, not on the number itself.
    ''' </summary>
    Private excessField As Double
    
    ''' <summary>
    ''' XmlSerializer sets this True only when an excess element arrives. An excess of 0.0 with this
    ''' flag False means the element was absent, not that the excess is zero.
    ''' </summary>
    Private excessFieldSpecified As Boolean
    
    Private customerContributionField As Double
    
    ''' <summary>
    ''' Same rule for customerContribution: check this flag before treating 0.0 as a real
    ''' contribution.
    ''' </summary>
    Private customerContributionFieldSpecified As Boolean
    
    ''' <summary>
    ''' No Specified flag, so a missing element and an amount of 0.0 look the same. Double cannot
    ''' hold most decimal fractions exactly, for example 0.1 + 0.2 gives 0.30000000000000004, so
    ''' compare amounts with a tolerance or round them.
    ''' </summary>
    Private authorisedAmountField As Double
    
    '''<remarks/>
    Public Property pnetAuthorisedQuoteNumber() As String
        Get
            Return Me.pnetAuthorisedQuoteNumberField
        End Get
        Set
            Me.pnetAuthorisedQuoteNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteRequestNumber() As String
        Get
            Return Me.quoteRequestNumberField
        End Get
        Set
            Me.quoteRequestNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property pnetOriginalQuoteNumber() As String
        Get
            Return Me.pnetOriginalQuoteNumberField
        End Get
        Set
            Me.pnetOriginalQuoteNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property claimNumber() As String
        Get
            Return Me.claimNumberField
        End Get
        Set
            Me.claimNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property authorityNumber() As Integer
        Get
            Return Me.authorityNumberField
        End Get
        Set
            Me.authorityNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(dataType:="date")>  _
    Public Property repairCompletionDate() As Date
        Get
            ' Returns the stored Date value; check it against Date.MinValue to detect a reply that
            ' carried no date.
            Return Me.repairCompletionDateField
        End Get
        Set
            Me.repairCompletionDateField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property claimManager() As ClaimManager
        Get
            Return Me.claimManagerField
        End Get
        Set
            Me.claimManagerField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property corporateCustomer() As String
        Get
            Return Me.corporateCustomerField
        End Get
        Set
            Me.corporateCustomerField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property vehicleRegistration() As String
        Get
            Return Me.vehicleRegistrationField
        End Get
        Set
            Me.vehicleRegistrationField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property pglInsurerContact() As PglInsurerContact
        Get
            Return Me.pglInsurerContactField
        End Get
        Set
            Me.pglInsurerContactField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property authorisedQuoteClaimCustomer() As AuthorisedQuoteClaimCustomer
        Get
            Return Me.authorisedQuoteClaimCustomerField
        End Get
        Set
            Me.authorisedQuoteClaimCustomerField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property assessmentComment() As String
        Get
            Return Me.assessmentCommentField
        End Get
        Set
            Me.assessmentCommentField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property quoteBody() As QuoteBody
        Get
            Return Me.quoteBodyField
        End Get
        Set
            Me.quoteBodyField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property excess() As Double
        Get
            Return Me.excessField
        End Get
        Set
            Me.excessField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property excessSpecified() As Boolean
        Get
            ' Read this before trusting excess; the XmlIgnore attribute keeps the flag out of the
            ' XML itself.
            Return Me.excessFieldSpecified
        End Get
        Set
            Me.excessFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property customerContribution() As Double
        Get
            Return Me.customerContributionField
        End Get
        Set
            Me.customerContributionField = value
        End Set
    End Property
    
    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property customerContributionSpecified() As Boolean
        Get
            ' Same check applies before using customerContribution.
            Return Me.customerContributionFieldSpecified
        End Get
        Set
            Me.customerContributionFieldSpecified = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property authorisedAmount() As Double
        Get
            Return Me.authorisedAmountField
        End Get
        Set
            Me.authorisedAmountField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getAssmntResult
    
    ''' <summary>
    ''' Credential-and-messageId request; getAssmntResultResponse holds its reply.
    ''' </summary>
    Private credentialField As Credential
    
    Private messageIdField As String
    
    '''<remarks/>
    Public Property credential() As Credential
        Get
            Return Me.credentialField
        End Get
        Set
            Me.credentialField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property messageId() As String
        Get
            Return Me.messageIdField
        End Get
        Set
            Me.messageIdField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getAssmntResultResponse
    
    ''' <summary>
    ''' Named pnetQuoteRequestNumber where the other replies use quoteRequestNumber, so code copying
    ''' between classes must map this name by hand rather than by matching names.
    ''' </summary>
    Private pnetQuoteRequestNumberField As String
    
    ''' <summary>
    ''' Same name and type as the member in getAdjustedQuoteResponse and getAuthorisedQuoteResponse.
    ''' </summary>
    Private pnetOriginalQuoteNumberField As String
    
    ''' <summary>
    ''' Value of ReasonCodes, whose definition lives outside this file; stored exactly as
    ''' deserialized.
    ''' </summary>
    Private reasonCodeField As ReasonCodes
    
    '''<remarks/>
    Public Property pnetQuoteRequestNumber() As String
        Get
            Return Me.pnetQuoteRequestNumberField
        End Get
        Set
            Me.pnetQuoteRequestNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property pnetOriginalQuoteNumber() As String
        Get
            Return Me.pnetOriginalQuoteNumberField
        End Get
        Set
            Me.pnetOriginalQuoteNumberField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property reasonCode() As ReasonCodes
        Get
            Return Me.reasonCodeField
        End Get
        Set
            Me.reasonCodeField = value
        End Set
    End Property
End Class

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4_1.webservice.pnet.suncorp.com.au")>  _
Public Class getBackoutAssmnt
    
    ''' <summary>
    ''' Last request class here, with the same credential-and-messageId shape; no field
    ''' distinguishes it from getAssmntResult, only its type.
    ''' </summary>
    Private credentialField As Credential
    
    Private messageIdField As String
    
    '''<remarks/>
    Public Property credential() As Credential
        Get
            Return Me.credentialField
        End Get
        Set
            ' Plain assignment with no check, as in every setter in this file.
            Me.credentialField = value
        End Set
    End Property
    
    '''<remarks/>
    Public Property messageId() As String
        Get
            Return Me.messageIdField
        End Get
        Set
            Me.messageIdField = value
        End Set
    End Property
End Class
