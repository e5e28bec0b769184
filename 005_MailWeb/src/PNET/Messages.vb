' These classes are the XML message bodies for a remote quoting service. Each class without the
' Response suffix is a request that starts with a Credential. Ten of them carry only a messageId
' besides it; getPhoto, submitQuote and submitPhoto carry quote identifiers or image data instead.
' Each Response class holds what comes back from the call of the same base name. A caller fills a
' request object, XmlSerializer writes it as XML in the namespace set on every type, and the reply
' XML is read back into the matching response class. The objects share no state. The only ordering
' rule is that each Specified flag is set together with its value.
Namespace PNET

    ''' <summary>
    ''' Every class here uses the same set of attributes. AnonymousType:=True gives the class no
    ''' named schema type, so its XML shape is declared inline wherever the element appears, in the
    ''' namespace the attribute gives. Serializable allows runtime serialization of the backing
    ''' fields. DebuggerStepThrough makes stepping skip the accessor bodies. The generated
    ''' properties only store and return values: none validates, copies or normalises. By default
    ''' each property's XML element name is the property's own name, so renaming a property changes
    ''' what goes over the wire.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class deleteMail

        ''' <summary>
        ''' Stores the caller's Credential reference as is. When it is Nothing, XmlSerializer leaves
        ''' the credential element out because the member is not marked IsNullable, so the message
        ''' is still written and any rejection happens on the receiving side.
        ''' </summary>
        Private credentialField As Credential

        ''' <summary>
        ''' A Nothing string is omitted from the XML. An empty string is written as an empty
        ''' messageId element, so the service sees two different cases.
        ''' </summary>
        Private messageIdField As String

        ''' <summary>
        ''' Reordering properties in any class changes the order of the child elements that
        ''' XmlSerializer writes, because it follows member declaration order. A service that checks
        ''' a schema sequence may then reject the message.
        ''' </summary>
        Public Property credential() As Credential
            Get
                Return Me.credentialField
            End Get
            Set
                Me.credentialField = value
            End Set
        End Property

        ''' <summary>
        ''' Whatever identifier is assigned is sent verbatim. This setter neither trims nor checks
        ''' it.
        ''' </summary>
        Public Property messageId() As String
            Get
                Return Me.messageIdField
            End Get
            Set
                Me.messageIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Has no members, so it serializes to an element with no children. When a reply is read into
    ''' it, XmlSerializer skips any child elements it does not recognise instead of failing, so only
    ''' the reply's presence has meaning.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class deleteMailResponse
    End Class

    ''' <summary>
    ''' Has the same shape as deleteMail: a credential followed by a messageId. It is still a
    ''' separate class because XmlSerializer maps each class to its own element, and the element
    ''' name tells the service which operation is asked for.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getQuoteRequest

        ''' <summary>
        ''' Held by reference. A Credential shared between several request objects is seen by all of
        ''' them, so a change to it shows up in every message serialized afterwards.
        ''' </summary>
        Private credentialField As Credential

        ''' <summary>
        ''' Names one message for the service to return. This class does not check that the
        ''' identifier is non-empty.
        ''' </summary>
        Private messageIdField As String

        Public Property credential() As Credential
            Get
                Return Me.credentialField
            End Get
            Set
                Me.credentialField = value
            End Set
        End Property

        Public Property messageId() As String
            Get
                Return Me.messageIdField
            End Get
            Set
                Me.messageIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Receives the largest reply body in this set. Members are filled from child elements by name,
    ''' and any element missing from the reply leaves its member at the type default: Nothing for
    ''' strings and objects, 0 for numbers, False for Booleans.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getQuoteRequestResponse

        ''' <summary>
        ''' Null when the reply has no quoteRequestNumber element. Reading code should check for
        ''' Nothing before using it.
        ''' </summary>
        Private quoteRequestNumberField As String

        ''' <summary>
        ''' A Short has no Specified companion here, so a missing element reads as 0 and cannot be
        ''' told apart from a real version 0. Text outside the Short range, such as 40000, makes
        ''' deserialization fail.
        ''' </summary>
        Private quoteRequestVersionNumberField As Short

        Private claimNumberField As String

        Private claimDescriptionField As String

        Private processTypeField As String

        Private operationalUnitField As String

        Private workLocationField As String

        ''' <summary>
        ''' Takes a nested ClaimManager object read from a child element. It is Nothing when the
        ''' reply leaves that element out.
        ''' </summary>
        Private claimManagerField As ClaimManager

        Private corporateCustomerField As String

        Private claimCustomerField As ClaimCustomer

        Private vehicleLocationField As String

        Private bayNumberField As String

        ''' <summary>
        ''' XML booleans accept true, false, 1 or 0 when read. The value is always written back as
        ''' true or false.
        ''' </summary>
        Private offsiteQuotingField As Boolean

        ''' <summary>
        ''' Always present when serialized because a Boolean has no Specified flag. An absent
        ''' element on read therefore looks the same as an explicit false.
        ''' </summary>
        Private extraQuoteInformationRequestedField As Boolean

        ''' <summary>
        ''' Uses Nullable so that a nil quoteDueTime element can be represented distinctly from a
        ''' missing one (see the property's IsNullable attribute).
        ''' </summary>
        Private quoteDueTimeField As System.Nullable(Of Date)

        Private vehicleRegistrationField As String

        Private vehicleDescriptionField As String

        Private extraVehicleInformationField As ExtraVehicleInformation

        Private instructionsField As String

        ''' <summary>
        ''' Stores the array reference directly. Changes the caller later makes to the array's
        ''' elements are visible through this object.
        ''' </summary>
        Private quoteRequestImageIdsField() As String

        Private quotingMethodIndicatorField As QrQuotingMethodIndicator

        ''' <summary>
        ''' Each accessor below is a straight pass-through to its backing field, so setting a value
        ''' and reading it back always returns the same instance or value.
        ''' </summary>
        Public Property quoteRequestNumber() As String
            Get
                Return Me.quoteRequestNumberField
            End Get
            Set
                Me.quoteRequestNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' A quote request can appear in several versions. Callers that need to fetch its photos
        ''' pass this number unchanged into getPhoto.quoteRequestVersionNumber, which uses the same
        ''' Short type.
        ''' </summary>
        Public Property quoteRequestVersionNumber() As Short
            Get
                Return Me.quoteRequestVersionNumberField
            End Get
            Set
                Me.quoteRequestVersionNumberField = value
            End Set
        End Property

        Public Property claimNumber() As String
            Get
                Return Me.claimNumberField
            End Get
            Set
                Me.claimNumberField = value
            End Set
        End Property

        Public Property claimDescription() As String
            Get
                Return Me.claimDescriptionField
            End Get
            Set
                Me.claimDescriptionField = value
            End Set
        End Property

        Public Property processType() As String
            Get
                Return Me.processTypeField
            End Get
            Set
                Me.processTypeField = value
            End Set
        End Property

        Public Property operationalUnit() As String
            Get
                Return Me.operationalUnitField
            End Get
            Set
                Me.operationalUnitField = value
            End Set
        End Property

        Public Property workLocation() As String
            Get
                Return Me.workLocationField
            End Get
            Set
                Me.workLocationField = value
            End Set
        End Property

        Public Property claimManager() As ClaimManager
            Get
                Return Me.claimManagerField
            End Get
            Set
                Me.claimManagerField = value
            End Set
        End Property

        Public Property corporateCustomer() As String
            Get
                Return Me.corporateCustomerField
            End Get
            Set
                Me.corporateCustomerField = value
            End Set
        End Property

        Public Property claimCustomer() As ClaimCustomer
            Get
                Return Me.claimCustomerField
            End Get
            Set
                Me.claimCustomerField = value
            End Set
        End Property

        Public Property vehicleLocation() As String
            Get
                Return Me.vehicleLocationField
            End Get
            Set
                Me.vehicleLocationField = value
            End Set
        End Property

        Public Property bayNumber() As String
            Get
                Return Me.bayNumberField
            End Get
            Set
                Me.bayNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' Is False unless the reply contains this element with a true value.
        ''' </summary>
        Public Property offsiteQuoting() As Boolean
            Get
                Return Me.offsiteQuotingField
            End Get
            Set
                Me.offsiteQuotingField = value
            End Set
        End Property

        Public Property extraQuoteInformationRequested() As Boolean
            Get
                Return Me.extraQuoteInformationRequestedField
            End Get
            Set
                Me.extraQuoteInformationRequestedField = value
            End Set
        End Property

        ''' <summary>
        ''' IsNullable:=true makes a Nothing value serialize as an element marked xsi:nil instead of
        ''' dropping it. A nil element reads back as Nothing. A present value is written in full
        ''' xs:dateTime form, including the time of day.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property quoteDueTime() As System.Nullable(Of Date)
            Get
                Return Me.quoteDueTimeField
            End Get
            Set
                Me.quoteDueTimeField = value
            End Set
        End Property

        Public Property vehicleRegistration() As String
            Get
                Return Me.vehicleRegistrationField
            End Get
            Set
                Me.vehicleRegistrationField = value
            End Set
        End Property

        Public Property vehicleDescription() As String
            Get
                Return Me.vehicleDescriptionField
            End Get
            Set
                Me.vehicleDescriptionField = value
            End Set
        End Property

        Public Property extraVehicleInformation() As ExtraVehicleInformation
            Get
                Return Me.extraVehicleInformationField
            End Get
            Set
                Me.extraVehicleInformationField = value
            End Set
        End Property

        Public Property instructions() As String
            Get
                Return Me.instructionsField
            End Get
            Set
                Me.instructionsField = value
            End Set
        End Property

        ''' <summary>
        ''' Serializes as a wrapper element named quoteRequestImageIds with one quoteRequestImageId
        ''' child per entry. For example, an array of two IDs becomes two children. An empty wrapper
        ''' reads as an empty array, while a missing wrapper leaves the property Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("quoteRequestImageId", IsNullable:=false)>  _
        Public Property quoteRequestImageIds() As String()
            Get
                Return Me.quoteRequestImageIdsField
            End Get
            Set
                Me.quoteRequestImageIdsField = value
            End Set
        End Property

        ''' <summary>
        ''' Read from the element of the same name. Its possible values are defined by the
        ''' QrQuotingMethodIndicator type, not here.
        ''' </summary>
        Public Property quotingMethodIndicator() As QrQuotingMethodIndicator
            Get
                Return Me.quotingMethodIndicatorField
            End Get
            Set
                Me.quotingMethodIndicatorField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Requests one image by three keys that match fields of getQuoteRequestResponse: the request
    ''' number, its version and one entry taken from that response's quoteRequestImageIds.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getPhoto

        Private credentialField As Credential

        Private quoteRequestNumberField As String

        ''' <summary>
        ''' Always serialized because there is no Specified flag. An unset value is sent as 0, not
        ''' omitted.
        ''' </summary>
        Private quoteRequestVersionNumberField As Short

        ''' <summary>
        ''' Is one ID, sent as a plain string element, not an array like the response's list of IDs.
        ''' </summary>
        Private quoteRequestImageIdField As String

        Public Property credential() As Credential
            Get
                Return Me.credentialField
            End Get
            Set
                Me.credentialField = value
            End Set
        End Property

        Public Property quoteRequestNumber() As String
            Get
                Return Me.quoteRequestNumberField
            End Get
            Set
                Me.quoteRequestNumberField = value
            End Set
        End Property

        Public Property quoteRequestVersionNumber() As Short
            Get
                Return Me.quoteRequestVersionNumberField
            End Get
            Set
                Me.quoteRequestVersionNumberField = value
            End Set
        End Property

        Public Property quoteRequestImageId() As String
            Get
                Return Me.quoteRequestImageIdField
            End Get
            Set
                Me.quoteRequestImageIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Returns one image with its type and description. The image bytes are decoded from base64
    ''' into the byte array when the reply is read.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getPhotoResponse

        Private imageTypeField As ImageType

        Private imageDescriptionField As String

        ''' <summary>
        ''' Holds the complete decoded image in memory. It is Nothing when the reply has no image
        ''' element.
        ''' </summary>
        Private imageField() As Byte

        Public Property imageType() As ImageType
            Get
                Return Me.imageTypeField
            End Get
            Set
                Me.imageTypeField = value
            End Set
        End Property

        Public Property imageDescription() As String
            Get
                Return Me.imageDescriptionField
            End Get
            Set
                Me.imageDescriptionField = value
            End Set
        End Property

        ''' <summary>
        ''' DataType base64Binary makes the serializer encode the bytes as base64 text. Every 3
        ''' bytes become 4 characters, so a 300,000-byte image arrives as 400,000 characters before
        ''' decoding.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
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
    ''' The largest request. Unlike the other requests it uses a Specified flag, so one of its
    ''' value-type members can be left out of the XML completely.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class submitQuote

        Private credentialField As Credential

        Private quoteRequestNumberField As String

        Private quoteRequestVersionNumberField As Short

        ''' <summary>
        ''' The companion flag that XmlSerializer checks, by naming convention, before it writes
        ''' quoteRequestVersionNumber.
        ''' </summary>
        Private quoteRequestVersionNumberFieldSpecified As Boolean

        Private claimNumberField As String

        Private pnetAuthorisedQuoteNumberField As String

        Private quotationSoftwareField As String

        Private quotationSoftwareVersionField As String

        Private quoteCreatorField As String

        Private quoteClaimCustomerField As QuoteClaimCustomer

        Private vehicleRegistrationField As String

        Private vehicleDescriptionField As String

        Private quoteExtraVehicleInformationField As QuoteExtraVehicleInformation

        Private quoteCommentsField As String

        ''' <summary>
        ''' Nullable lets the caller send no number at all. Combined with IsNullable on the
        ''' property, Nothing goes out as a nil element instead of 0.
        ''' </summary>
        Private repairDaysRequiredField As System.Nullable(Of Short)

        Private quoteBodyField As QuoteBody

        ''' <summary>
        ''' The class does not compute this from quoteImageIds. Whatever number is assigned is sent
        ''' as is, even if it differs from that array's length.
        ''' </summary>
        Private imageCountField As Short

        ''' <summary>
        ''' Stored by reference, like the other arrays here. Entries added to the caller's array
        ''' before serialization are included in the message.
        ''' </summary>
        Private quoteImageIdsField() As String

        Public Property credential() As Credential
            Get
                Return Me.credentialField
            End Get
            Set
                Me.credentialField = value
            End Set
        End Property

        Public Property quoteRequestNumber() As String
            Get
                Return Me.quoteRequestNumberField
            End Get
            Set
                Me.quoteRequestNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' Is written only when quoteRequestVersionNumberSpecified is True. If this is set to 2 and
        ''' the flag stays False, the element is left out and the 2 never reaches the service.
        ''' </summary>
        Public Property quoteRequestVersionNumber() As Short
            Get
                Return Me.quoteRequestVersionNumberField
            End Get
            Set
                Me.quoteRequestVersionNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML; it only controls whether the version is
        ''' written. On read, the serializer sets it to True when the version element is present, so
        ''' False after reading means the element was absent.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quoteRequestVersionNumberSpecified() As Boolean
            Get
                Return Me.quoteRequestVersionNumberFieldSpecified
            End Get
            Set
                Me.quoteRequestVersionNumberFieldSpecified = value
            End Set
        End Property

        Public Property claimNumber() As String
            Get
                Return Me.claimNumberField
            End Get
            Set
                Me.claimNumberField = value
            End Set
        End Property

        Public Property pnetAuthorisedQuoteNumber() As String
            Get
                Return Me.pnetAuthorisedQuoteNumberField
            End Get
            Set
                Me.pnetAuthorisedQuoteNumberField = value
            End Set
        End Property

        Public Property quotationSoftware() As String
            Get
                Return Me.quotationSoftwareField
            End Get
            Set
                Me.quotationSoftwareField = value
            End Set
        End Property

        Public Property quotationSoftwareVersion() As String
            Get
                Return Me.quotationSoftwareVersionField
            End Get
            Set
                Me.quotationSoftwareVersionField = value
            End Set
        End Property

        Public Property quoteCreator() As String
            Get
                Return Me.quoteCreatorField
            End Get
            Set
                Me.quoteCreatorField = value
            End Set
        End Property

        Public Property quoteClaimCustomer() As QuoteClaimCustomer
            Get
                Return Me.quoteClaimCustomerField
            End Get
            Set
                Me.quoteClaimCustomerField = value
            End Set
        End Property

        Public Property vehicleRegistration() As String
            Get
                Return Me.vehicleRegistrationField
            End Get
            Set
                Me.vehicleRegistrationField = value
            End Set
        End Property

        Public Property vehicleDescription() As String
            Get
                Return Me.vehicleDescriptionField
            End Get
            Set
                Me.vehicleDescriptionField = value
            End Set
        End Property

        Public Property quoteExtraVehicleInformation() As QuoteExtraVehicleInformation
            Get
                Return Me.quoteExtraVehicleInformationField
            End Get
            Set
                Me.quoteExtraVehicleInformationField = value
            End Set
        End Property

        Public Property quoteComments() As String
            Get
                Return Me.quoteCommentsField
            End Get
            Set
                Me.quoteCommentsField = value
            End Set
        End Property

        ''' <summary>
        ''' With IsNullable:=true, Nothing is written as a nil repairDaysRequired element, and a nil
        ''' element is read back as Nothing instead of 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property repairDaysRequired() As System.Nullable(Of Short)
            Get
                Return Me.repairDaysRequiredField
            End Get
            Set
                Me.repairDaysRequiredField = value
            End Set
        End Property

        ''' <summary>
        ''' Takes a QuoteBody object that is serialized as a nested element. The same type comes
        ''' back in getQuoteResponse, getAdjustedQuoteResponse and getAuthorisedQuoteResponse.
        ''' </summary>
        Public Property quoteBody() As QuoteBody
            Get
                Return Me.quoteBodyField
            End Get
            Set
                Me.quoteBodyField = value
            End Set
        End Property

        ''' <summary>
        ''' Always written, even when it is 0, because there is no imageCountSpecified flag.
        ''' </summary>
        Public Property imageCount() As Short
            Get
                Return Me.imageCountField
            End Get
            Set
                Me.imageCountField = value
            End Set
        End Property

        ''' <summary>
        ''' Each entry is written as a quoteImageId child inside the quoteImageIds wrapper. An array
        ''' left Nothing drops the whole wrapper from the message.
        ''' </summary>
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

    ''' <summary>
    ''' Reports the outcome of submitQuote. Its pnetQuoteNumber has the same name and type as the
    ''' field submitPhoto sends, and is the value to pass there to attach images to the submitted
    ''' quote.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class submitQuoteResponse

        ''' <summary>
        ''' Null when the reply has no pnetQuoteNumber element. The status below should be checked
        ''' before this number is relied on.
        ''' </summary>
        Private pnetQuoteNumberField As String

        Private quoteSubmissionStatusField As QuoteSubmissionStatusType

        Public Property pnetQuoteNumber() As String
            Get
                Return Me.pnetQuoteNumberField
            End Get
            Set
                Me.pnetQuoteNumberField = value
            End Set
        End Property

        Public Property quoteSubmissionStatus() As QuoteSubmissionStatusType
            Get
                Return Me.quoteSubmissionStatusField
            End Get
            Set
                Me.quoteSubmissionStatusField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Carries one image per message. Several photos for one quote mean several submitPhoto
    ''' objects, each with its own quoteImageId and the same pnetQuoteNumber.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class submitPhoto

        Private credentialField As Credential

        Private pnetQuoteNumberField As String

        ''' <summary>
        ''' Names this image. It can be one of the IDs listed in the quoteImageIds array that
        ''' submitQuote sent.
        ''' </summary>
        Private quoteImageIdField As String

        Private imageTypeField As ImageType

        Private imageDescriptionField As String

        ''' <summary>
        ''' Serialization base64-encodes the whole array into the message, so a large image enlarges
        ''' the XML by about a third.
        ''' </summary>
        Private imageField() As Byte

        Public Property credential() As Credential
            Get
                Return Me.credentialField
            End Get
            Set
                Me.credentialField = value
            End Set
        End Property

        Public Property pnetQuoteNumber() As String
            Get
                Return Me.pnetQuoteNumberField
            End Get
            Set
                Me.pnetQuoteNumberField = value
            End Set
        End Property

        Public Property quoteImageId() As String
            Get
                Return Me.quoteImageIdField
            End Get
            Set
                Me.quoteImageIdField = value
            End Set
        End Property

        Public Property imageType() As ImageType
            Get
                Return Me.imageTypeField
            End Get
            Set
                Me.imageTypeField = value
            End Set
        End Property

        Public Property imageDescription() As String
            Get
                Return Me.imageDescriptionField
            End Get
            Set
                Me.imageDescriptionField = value
            End Set
        End Property

        ''' <summary>
        ''' As with getPhotoResponse.image, the bytes go out as base64 text. A Nothing array leaves
        ''' the image element out of the message.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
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
    ''' Returns only a status, with no number, since the image is tied to the pnetQuoteNumber
    ''' already sent in the request.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class submitPhotoResponse

        Private quoteSubmissionStatusField As QuoteSubmissionStatusType

        Public Property quoteSubmissionStatus() As QuoteSubmissionStatusType
            Get
                Return Me.quoteSubmissionStatusField
            End Get
            Set
                Me.quoteSubmissionStatusField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A credential and messageId request whose reply is read into getQuoteResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getQuote

        Private credentialField As Credential

        Private messageIdField As String

        Public Property credential() As Credential
            Get
                Return Me.credentialField
            End Get
            Set
                Me.credentialField = value
            End Set
        End Property

        Public Property messageId() As String
            Get
                Return Me.messageIdField
            End Get
            Set
                Me.messageIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Returns a quote's identifying numbers and its QuoteBody. Any element missing from the reply
    ''' leaves its property Nothing, because every member here is a reference type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getQuoteResponse

        Private pnetQuoteNumberField As String

        Private quoteRequestNumberField As String

        Private claimNumberField As String

        Private vehicleRegistrationField As String

        Private vehicleDescriptionField As String

        Private quoteBodyField As QuoteBody

        Public Property pnetQuoteNumber() As String
            Get
                Return Me.pnetQuoteNumberField
            End Get
            Set
                Me.pnetQuoteNumberField = value
            End Set
        End Property

        Public Property quoteRequestNumber() As String
            Get
                Return Me.quoteRequestNumberField
            End Get
            Set
                Me.quoteRequestNumberField = value
            End Set
        End Property

        Public Property claimNumber() As String
            Get
                Return Me.claimNumberField
            End Get
            Set
                Me.claimNumberField = value
            End Set
        End Property

        Public Property vehicleRegistration() As String
            Get
                Return Me.vehicleRegistrationField
            End Get
            Set
                Me.vehicleRegistrationField = value
            End Set
        End Property

        Public Property vehicleDescription() As String
            Get
                Return Me.vehicleDescriptionField
            End Get
            Set
                Me.vehicleDescriptionField = value
            End Set
        End Property

        Public Property quoteBody() As QuoteBody
            Get
                Return Me.quoteBodyField
            End Get
            Set
                Me.quoteBodyField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Asks for a deletion notice by messageId. The reply names the quote and gives a reason as
    ''' free text.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getQuoteDeletion

        Private credentialField As Credential

        Private messageIdField As String

        Public Property credential() As Credential
            Get
                Return Me.credentialField
            End Get
            Set
                Me.credentialField = value
            End Set
        End Property

        Public Property messageId() As String
            Get
                Return Me.messageIdField
            End Get
            Set
                Me.messageIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Both members are plain strings. The reason is passed on exactly as received, without being
    ''' mapped to a code.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getQuoteDeletionResponse

        Private pnetQuoteNumberField As String

        Private reasonField As String

        Public Property pnetQuoteNumber() As String
            Get
                Return Me.pnetQuoteNumberField
            End Get
            Set
                Me.pnetQuoteNumberField = value
            End Set
        End Property

        Public Property reason() As String
            Get
                Return Me.reasonField
            End Get
            Set
                Me.reasonField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Has the same credential and messageId shape. Its reply is read into getReqForRevQteResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getReqForRevQte

        Private credentialField As Credential

        Private messageIdField As String

        Public Property credential() As Credential
            Get
                Return Me.credentialField
            End Get
            Set
                Me.credentialField = value
            End Set
        End Property

        Public Property messageId() As String
            Get
                Return Me.messageIdField
            End Get
            Set
                Me.messageIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Identifies a quote request and version together with free-text comments. The version reads
    ''' as 0 when the element is missing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getReqForRevQteResponse

        Private quoteRequestNumberField As String

        ''' <summary>
        ''' Has the same Short type and the same default-0 behaviour as quoteRequestVersionNumber in
        ''' getQuoteRequestResponse.
        ''' </summary>
        Private quoteRequestVersionNumberField As Short

        Private commentsField As String

        Public Property quoteRequestNumber() As String
            Get
                Return Me.quoteRequestNumberField
            End Get
            Set
                Me.quoteRequestNumberField = value
            End Set
        End Property

        Public Property quoteRequestVersionNumber() As Short
            Get
                Return Me.quoteRequestVersionNumberField
            End Get
            Set
                Me.quoteRequestVersionNumberField = value
            End Set
        End Property

        Public Property comments() As String
            Get
                Return Me.commentsField
            End Get
            Set
                Me.commentsField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A credential and messageId request whose reply is read into getQRCancellationResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getQRCancellation

        Private credentialField As Credential

        Private messageIdField As String

        Public Property credential() As Credential
            Get
                Return Me.credentialField
            End Get
            Set
                Me.credentialField = value
            End Set
        End Property

        Public Property messageId() As String
            Get
                Return Me.messageIdField
            End Get
            Set
                Me.messageIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Returns the cancelled request's number and a free-text reason. Both are Nothing when their
    ''' elements are missing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getQRCancellationResponse

        Private quoteRequestNumberField As String

        Private qrCancellationReasonField As String

        Public Property quoteRequestNumber() As String
            Get
                Return Me.quoteRequestNumberField
            End Get
            Set
                Me.quoteRequestNumberField = value
            End Set
        End Property

        Public Property qrCancellationReason() As String
            Get
                Return Me.qrCancellationReasonField
            End Get
            Set
                Me.qrCancellationReasonField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A credential and messageId request whose reply is read into getAdjustedQuoteResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getAdjustedQuote

        Private credentialField As Credential

        Private messageIdField As String

        Public Property credential() As Credential
            Get
                Return Me.credentialField
            End Get
            Set
                Me.credentialField = value
            End Set
        End Property

        Public Property messageId() As String
            Get
                Return Me.messageIdField
            End Get
            Set
                Me.messageIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Links an adjusted quote to the original through pnetOriginalQuoteNumber and carries the
    ''' adjusted QuoteBody. Both numbers are kept as strings, so they are compared as text.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getAdjustedQuoteResponse

        Private pnetAdjustedQuoteNumberField As String

        Private quoteRequestNumberField As String

        Private pnetOriginalQuoteNumberField As String

        Private assessmentCommentField As String

        Private quoteBodyField As QuoteBody

        Public Property pnetAdjustedQuoteNumber() As String
            Get
                Return Me.pnetAdjustedQuoteNumberField
            End Get
            Set
                Me.pnetAdjustedQuoteNumberField = value
            End Set
        End Property

        Public Property quoteRequestNumber() As String
            Get
                Return Me.quoteRequestNumberField
            End Get
            Set
                Me.quoteRequestNumberField = value
            End Set
        End Property

        Public Property pnetOriginalQuoteNumber() As String
            Get
                Return Me.pnetOriginalQuoteNumberField
            End Get
            Set
                Me.pnetOriginalQuoteNumberField = value
            End Set
        End Property

        Public Property assessmentComment() As String
            Get
                Return Me.assessmentCommentField
            End Get
            Set
                Me.assessmentCommentField = value
            End Set
        End Property

        Public Property quoteBody() As QuoteBody
            Get
                Return Me.quoteBodyField
            End Get
            Set
                Me.quoteBodyField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A credential and messageId request whose reply is read into getAuthorisedQuoteResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getAuthorisedQuote

        Private credentialField As Credential

        Private messageIdField As String

        Public Property credential() As Credential
            Get
                Return Me.credentialField
            End Get
            Set
                Me.credentialField = value
            End Set
        End Property

        Public Property messageId() As String
            Get
                Return Me.messageIdField
            End Get
            Set
                Me.messageIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Has the most value-type members among the responses. Only excess and customerContribution
    ''' have Specified flags; authorityNumber, repairCompletionDate and authorisedAmount always take
    ''' a value, even when their elements are missing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getAuthorisedQuoteResponse

        Private pnetAuthorisedQuoteNumberField As String

        Private quoteRequestNumberField As String

        Private pnetOriginalQuoteNumberField As String

        Private claimNumberField As String

        ''' <summary>
        ''' An Integer, unlike the string quote numbers. A missing element reads as 0, and
        ''' non-numeric text makes deserialization fail.
        ''' </summary>
        Private authorityNumberField As Integer

        ''' <summary>
        ''' A non-nullable Date. If the element is missing, it stays at Date's default of
        ''' 0001-01-01.
        ''' </summary>
        Private repairCompletionDateField As Date

        Private claimManagerField As ClaimManager

        Private corporateCustomerField As String

        Private vehicleRegistrationField As String

        Private pglInsurerContactField As PglInsurerContact

        Private authorisedQuoteClaimCustomerField As AuthorisedQuoteClaimCustomer

        Private assessmentCommentField As String

        Private quoteBodyField As QuoteBody

        ''' <summary>
        ''' Holds a valid amount only when excessSpecified is True after reading. Otherwise it stays
        ''' 0.0, which could be mistaken for a zero excess.
        ''' </summary>
        Private excessField As Double

        ''' <summary>
        ''' Set by the serializer when the excess element is present, and read by it before writing
        ''' excess back out.
        ''' </summary>
        Private excessFieldSpecified As Boolean

        Private customerContributionField As Double

        Private customerContributionFieldSpecified As Boolean

        ''' <summary>
        ''' Has no Specified flag, so it is always written and reads as 0.0 when missing.
        ''' </summary>
        Private authorisedAmountField As Double

        Public Property pnetAuthorisedQuoteNumber() As String
            Get
                Return Me.pnetAuthorisedQuoteNumberField
            End Get
            Set
                Me.pnetAuthorisedQuoteNumberField = value
            End Set
        End Property

        Public Property quoteRequestNumber() As String
            Get
                Return Me.quoteRequestNumberField
            End Get
            Set
                Me.quoteRequestNumberField = value
            End Set
        End Property

        Public Property pnetOriginalQuoteNumber() As String
            Get
                Return Me.pnetOriginalQuoteNumberField
            End Get
            Set
                Me.pnetOriginalQuoteNumberField = value
            End Set
        End Property

        Public Property claimNumber() As String
            Get
                Return Me.claimNumberField
            End Get
            Set
                Me.claimNumberField = value
            End Set
        End Property

        Public Property authorityNumber() As Integer
            Get
                Return Me.authorityNumberField
            End Get
            Set
                Me.authorityNumberField = value
            End Set
        End Property

        ''' <summary>
        ''' DataType date writes only the yyyy-MM-dd part, so any time of day is dropped. A value
        ''' read back comes in at midnight.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property repairCompletionDate() As Date
            Get
                Return Me.repairCompletionDateField
            End Get
            Set
                Me.repairCompletionDateField = value
            End Set
        End Property

        Public Property claimManager() As ClaimManager
            Get
                Return Me.claimManagerField
            End Get
            Set
                Me.claimManagerField = value
            End Set
        End Property

        Public Property corporateCustomer() As String
            Get
                Return Me.corporateCustomerField
            End Get
            Set
                Me.corporateCustomerField = value
            End Set
        End Property

        Public Property vehicleRegistration() As String
            Get
                Return Me.vehicleRegistrationField
            End Get
            Set
                Me.vehicleRegistrationField = value
            End Set
        End Property

        Public Property pglInsurerContact() As PglInsurerContact
            Get
                Return Me.pglInsurerContactField
            End Get
            Set
                Me.pglInsurerContactField = value
            End Set
        End Property

        Public Property authorisedQuoteClaimCustomer() As AuthorisedQuoteClaimCustomer
            Get
                Return Me.authorisedQuoteClaimCustomerField
            End Get
            Set
                Me.authorisedQuoteClaimCustomerField = value
            End Set
        End Property

        Public Property assessmentComment() As String
            Get
                Return Me.assessmentCommentField
            End Get
            Set
                Me.assessmentCommentField = value
            End Set
        End Property

        Public Property quoteBody() As QuoteBody
            Get
                Return Me.quoteBodyField
            End Get
            Set
                Me.quoteBodyField = value
            End Set
        End Property

        ''' <summary>
        ''' Double values are written in round-trip form through XmlConvert, so reading the XML back
        ''' gives the same Double.
        ''' </summary>
        Public Property excess() As Double
            Get
                Return Me.excessField
            End Get
            Set
                Me.excessField = value
            End Set
        End Property

        ''' <summary>
        ''' Serialization writes excess only when this flag is True. Code that builds this object
        ''' and sets excess must also set the flag, or the amount is left out.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property excessSpecified() As Boolean
            Get
                Return Me.excessFieldSpecified
            End Get
            Set
                Me.excessFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Follows the same optional pattern as excess, with its own independent flag.
        ''' </summary>
        Public Property customerContribution() As Double
            Get
                Return Me.customerContributionField
            End Get
            Set
                Me.customerContributionField = value
            End Set
        End Property

        ''' <summary>
        ''' Behaves like excessSpecified, but for customerContribution. Each flag affects only its
        ''' own amount.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property customerContributionSpecified() As Boolean
            Get
                Return Me.customerContributionFieldSpecified
            End Get
            Set
                Me.customerContributionFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Is written whenever the object is serialized, even at 0.0, because no Specified flag
        ''' controls it.
        ''' </summary>
        Public Property authorisedAmount() As Double
            Get
                Return Me.authorisedAmountField
            End Get
            Set
                Me.authorisedAmountField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' A credential and messageId request whose reply is read into getAssmntResultResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getAssmntResult

        Private credentialField As Credential

        Private messageIdField As String

        Public Property credential() As Credential
            Get
                Return Me.credentialField
            End Get
            Set
                Me.credentialField = value
            End Set
        End Property

        Public Property messageId() As String
            Get
                Return Me.messageIdField
            End Get
            Set
                Me.messageIdField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Returns the request and original quote numbers together with a ReasonCodes value. The values
    ''' ReasonCodes can take are set by that type, not here.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getAssmntResultResponse

        Private pnetQuoteRequestNumberField As String

        Private pnetOriginalQuoteNumberField As String

        ''' <summary>
        ''' Takes the reasonCode element's content as the ReasonCodes type defines it. This class
        ''' adds no mapping or check of its own.
        ''' </summary>
        Private reasonCodeField As ReasonCodes

        Public Property pnetQuoteRequestNumber() As String
            Get
                Return Me.pnetQuoteRequestNumberField
            End Get
            Set
                Me.pnetQuoteRequestNumberField = value
            End Set
        End Property

        Public Property pnetOriginalQuoteNumber() As String
            Get
                Return Me.pnetOriginalQuoteNumberField
            End Get
            Set
                Me.pnetOriginalQuoteNumberField = value
            End Set
        End Property

        Public Property reasonCode() As ReasonCodes
            Get
                Return Me.reasonCodeField
            End Get
            Set
                Me.reasonCodeField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Has the same credential and messageId shape as the other simple requests.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://quote4.webservice.pnet.solvatra.com.au")>  _
    Public Class getBackoutAssmnt

        Private credentialField As Credential

        Private messageIdField As String

        Public Property credential() As Credential
            Get
                Return Me.credentialField
            End Get
            Set
                Me.credentialField = value
            End Set
        End Property

        Public Property messageId() As String
            Get
                Return Me.messageIdField
            End Get
            Set
                Me.messageIdField = value
            End Set
        End Property
    End Class

End Namespace
