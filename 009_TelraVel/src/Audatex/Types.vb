' Holds the data shapes that XmlSerializer reads and writes for a remote quoting service. The
' types are a parts-submission request (login, item choices and two part lists), claim, vehicle,
' task and attachment records, a quote body that nests labour, paint, part and sublet lines, and a
' code/severity/message response. Each class is private fields behind pass-through properties with
' no logic of its own, so all behaviour comes from the serialization attributes. An optional
' value-typed field is paired with a Boolean ...Specified property that decides whether its
' element is written. Callers build the object graph, set each flag for the optional values they
' fill, and then hand the graph to the serializer.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Audatex
    
    ''' <summary>
    ''' AnonymousType maps this class to the content of a request element declared inline in the
    ''' schema rather than to a named type, and the namespace given here applies to every child
    ''' element. This class and every class below rely on the implicit public parameterless
    ''' constructor, which XmlSerializer needs to create instances while reading, so adding only
    ''' parameterized constructors would stop deserialization.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Class submitPartsRequest
        
        ''' <summary>
        ''' This field is reference-typed and has no Specified flag. A Nothing credential drops the
        ''' element from the request, and a set one is written as a nested element holding its
        ''' userId and password.
        ''' </summary>
        Private credentialField As Credential
        
        ''' <summary>
        ''' Holds the values of the choice elements declared on Items. Entry i is written under the
        ''' element name held at index i of itemsElementNameField, so both arrays must stay the same
        ''' length and in step.
        ''' </summary>
        Private itemsField() As Object
        
        ''' <summary>
        ''' Runs parallel to itemsField and tells the serializer which of the four declared element
        ''' names each Items entry takes. Three of those names share the String type, so the type
        ''' alone cannot pick the element.
        ''' </summary>
        Private itemsElementNameField() As ItemsChoiceType
        
        ''' <summary>
        ''' Written only when not Nothing; its contents are whatever the Versions type defines.
        ''' </summary>
        Private versionsField As Versions
        
        ''' <summary>
        ''' Both part arrays use the same Part shape and the same item name. Only the wrapper
        ''' element they sit under separates the lists, so the array a part is placed in is what
        ''' marks its kind for the receiver.
        ''' </summary>
        Private audaNetPartsField() As Part
        
        Private nonAudaNetPartsField() As Part
        
        ''' <summary>
        ''' Has no Specified companion and no default-value attribute, so the element is written on
        ''' every serialization, as false unless a caller sets it.
        ''' </summary>
        Private unlockQuoteField As Boolean = false
        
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
        <System.Xml.Serialization.XmlElementAttribute("claimNumber", GetType(String)),  _
         System.Xml.Serialization.XmlElementAttribute("displayName", GetType(String)),  _
         System.Xml.Serialization.XmlElementAttribute("quoteRequestNumber", GetType(String)),  _
         System.Xml.Serialization.XmlElementAttribute("quoteRequestVersionNumber", GetType(Short)),  _
         System.Xml.Serialization.XmlChoiceIdentifierAttribute("ItemsElementName")>  _
        Public Property Items() As Object()
            Get
                ' XmlChoiceIdentifier ties this array to ItemsElementName. Example: Items =
                ' {"CLM-1", CShort(2)} with ItemsElementName = {claimNumber,
                ' quoteRequestVersionNumber} writes a claimNumber element holding CLM-1 and then a
                ' quoteRequestVersionNumber element holding 2. A value whose type does not match
                ' its chosen element, such as a String paired with quoteRequestVersionNumber,
                ' makes the serializer throw when it writes the object.
                Return Me.itemsField
            End Get
            Set
                ' Stores the array as given without checking it. The pairing with ItemsElementName
                ' is tested only when the object is serialized, so assign both arrays before
                ' serializing.
                Me.itemsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("ItemsElementName"),  _
         System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ItemsElementName() As ItemsChoiceType()
            Get
                ' XmlIgnore takes precedence over the XmlElement attribute, so this array never
                ' appears in the XML as an element of its own. On reading, the serializer fills it
                ' with the name of each element it placed into Items, index for index.
                Return Me.itemsElementNameField
            End Get
            Set
                Me.itemsElementNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property versions() As Versions
            Get
                Return Me.versionsField
            End Get
            Set
                Me.versionsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("part", IsNullable:=false)>  _
        Public Property audaNetParts() As Part()
            Get
                ' Written as a wrapper element named after this property, holding one part element
                ' per entry. Because IsNullable is false, Nothing entries produce no element. A
                ' Nothing array omits the wrapper entirely, while an empty array still writes an
                ' empty wrapper.
                Return Me.audaNetPartsField
            End Get
            Set
                Me.audaNetPartsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("part", IsNullable:=false)>  _
        Public Property nonAudaNetParts() As Part()
            Get
                ' Uses the same item name as the other list, so on reading, a part lands in this
                ' array only when it sits under this property's wrapper element.
                Return Me.nonAudaNetPartsField
            End Get
            Set
                Me.nonAudaNetPartsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property unlockQuote() As Boolean
            Get
                ' A request built without touching this property still sends the element with
                ' false, so an explicit false and an untouched value look the same on the wire.
                Return Me.unlockQuoteField
            End Get
            Set
                Me.unlockQuoteField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Class Credential
        
        ''' <summary>
        ''' A plain string with no Specified flag. Nothing omits the element, while an empty string
        ''' writes an empty one.
        ''' </summary>
        Private userIdField As String
        
        ''' <summary>
        ''' Kept and returned exactly as assigned, and written as the element's text with no change
        ''' made in this class.
        ''' </summary>
        Private passwordField As String
        
        '''<remarks/>
        Public Property userId() As String
            Get
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Class Attachment
        
        ''' <summary>
        ''' Carried as given; nothing in this class creates, formats or checks it.
        ''' </summary>
        Private attachmentIdField As String
        
        ''' <summary>
        ''' Written as an xs:dateTime only when creationDateTimeSpecified is True. The value's Kind
        ''' shapes the text: a Utc value ends in Z, a Local one carries the machine's offset, and an
        ''' Unspecified one carries no zone.
        ''' </summary>
        Private creationDateTimeField As DateTime
        
        ''' <summary>
        ''' A value-typed field cannot be Nothing, so this flag stands in for "absent". Setting
        ''' creationDateTime alone leaves the flag False, and the element is left out without any
        ''' error. Reading XML that contains the element sets the flag to True.
        ''' </summary>
        Private creationDateTimeFieldSpecified As Boolean
        
        ''' <summary>
        ''' Not derived from the attachment array. A caller sending 2048 bytes sets bytesCount to
        ''' 2048 and bytesCountSpecified to True itself, and nothing keeps the two in agreement
        ''' afterwards.
        ''' </summary>
        Private bytesCountField As Long
        
        Private bytesCountFieldSpecified As Boolean
        
        ''' <summary>
        ''' fileName and fileExtension are separate strings. The class never splits or joins them,
        ''' so each is sent exactly as assigned.
        ''' </summary>
        Private fileNameField As String
        
        Private fileExtensionField As String
        
        Private descriptionField As String
        
        ''' <summary>
        ''' Starts as "Photo" and has a matching DefaultValue attribute, so XmlSerializer leaves the
        ''' element out whenever the value still equals "Photo". A reply that lacks the element
        ''' leaves the value at "Photo". Only a different non-Nothing string is actually sent.
        ''' </summary>
        Private attachmentPropertyField As String = "Photo"
        
        ''' <summary>
        ''' Unlike most string fields here, this one has a Specified flag, and the serializer
        ''' honours it for reference types too. A non-Nothing quoteStage is still omitted while
        ''' quoteStageSpecified is False.
        ''' </summary>
        Private quoteStageField As String
        
        Private quoteStageFieldSpecified As Boolean
        
        ''' <summary>
        ''' Holds the raw file contents, written as base64 text. Every 3 bytes become 4 characters,
        ''' so a 3000-byte file adds 4000 characters to the message.
        ''' </summary>
        Private attachmentField() As Byte
        
        '''<remarks/>
        Public Property attachmentId() As String
            Get
                Return Me.attachmentIdField
            End Get
            Set
                Me.attachmentIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property creationDateTime() As DateTime
            Get
                Return Me.creationDateTimeField
            End Get
            Set
                Me.creationDateTimeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property creationDateTimeSpecified() As Boolean
            Get
                ' Callers must set this to True after assigning creationDateTime, or the timestamp
                ' is not sent.
                Return Me.creationDateTimeFieldSpecified
            End Get
            Set
                Me.creationDateTimeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property bytesCount() As Long
            Get
                ' Long allows counts beyond the Integer range, so sizes above 2147483647 bytes
                ' still fit.
                Return Me.bytesCountField
            End Get
            Set
                Me.bytesCountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property bytesCountSpecified() As Boolean
            Get
                Return Me.bytesCountFieldSpecified
            End Get
            Set
                Me.bytesCountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fileName() As String
            Get
                Return Me.fileNameField
            End Get
            Set
                Me.fileNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property fileExtension() As String
            Get
                Return Me.fileExtensionField
            End Get
            Set
                Me.fileExtensionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property description() As String
            Get
                Return Me.descriptionField
            End Get
            Set
                Me.descriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.ComponentModel.DefaultValueAttribute("Photo")>  _
        Public Property attachmentProperty() As String
            Get
                ' Returns "Photo" for a new instance even before anything is assigned, because the
                ' field initializer runs at construction.
                Return Me.attachmentPropertyField
            End Get
            Set
                Me.attachmentPropertyField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property quoteStage() As String
            Get
                Return Me.quoteStageField
            End Get
            Set
                Me.quoteStageField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quoteStageSpecified() As Boolean
            Get
                ' After deserialization, False here means the reply had no quoteStage element,
                ' even if quoteStage holds a value.
                Return Me.quoteStageFieldSpecified
            End Get
            Set
                Me.quoteStageFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property attachment() As Byte()
            Get
                ' Returns the stored array itself, not a copy, so changes a caller makes to the
                ' returned bytes change what this attachment will send.
                Return Me.attachmentField
            End Get
            Set
                Me.attachmentField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Class MainContact
        
        ''' <summary>
        ''' All six contact fields are strings without Specified flags. Each is written when
        ''' non-Nothing and omitted when Nothing, so an unset value and one cleared to Nothing look
        ''' the same to the receiver.
        ''' </summary>
        Private firstNameField As String
        
        Private lastNameField As String
        
        Private companyNameField As String
        
        Private phoneField As String
        
        Private mobileField As String
        
        ''' <summary>
        ''' Stored as given; no format check happens in this class.
        ''' </summary>
        Private emailField As String
        
        '''<remarks/>
        Public Property firstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lastName() As String
            Get
                Return Me.lastNameField
            End Get
            Set
                Me.lastNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property companyName() As String
            Get
                Return Me.companyNameField
            End Get
            Set
                Me.companyNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property phone() As String
            Get
                Return Me.phoneField
            End Get
            Set
                Me.phoneField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property mobile() As String
            Get
                Return Me.mobileField
            End Get
            Set
                Me.mobileField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Class Claim
        
        ''' <summary>
        ''' Claim numbers also appear on Task and as a choice item on the request. These classes
        ''' share no reference to one another, so keeping the values equal is up to the caller.
        ''' </summary>
        Private claimNumberField As String
        
        Private workProviderField As String
        
        ''' <summary>
        ''' An enum field defaults to its zero value and cannot be Nothing, so the paired flag
        ''' decides whether it is sent. When the flag is set, the serializer writes the XML name
        ''' that LossParty defines for the value.
        ''' </summary>
        Private lossPartyField As LossParty
        
        Private lossPartyFieldSpecified As Boolean
        
        ''' <summary>
        ''' Decimal, unlike the Double amounts in the quote classes, so a figure like 250.10 is held
        ''' exactly. It is sent only when totalExcessAmountSpecified is True.
        ''' </summary>
        Private totalExcessAmountField As Decimal
        
        Private totalExcessAmountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Stored independently of the total. Nothing here checks, for instance, that an
        ''' outstanding 100 stays within a total of 250.
        ''' </summary>
        Private outstandingExcessAmountField As Decimal
        
        Private outstandingExcessAmountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Carries a full date and time and is written only when its flag is True. An appointment
        ''' at 9:30 with Local kind is written with the machine's offset appended.
        ''' </summary>
        Private bookingAppointmentDateTimeField As DateTime
        
        Private bookingAppointmentDateTimeFieldSpecified As Boolean
        
        ''' <summary>
        ''' A nested contact object. Nothing omits it; otherwise each of its non-Nothing strings
        ''' becomes a child element.
        ''' </summary>
        Private mainContactField As MainContact
        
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
        Public Property workProvider() As String
            Get
                Return Me.workProviderField
            End Get
            Set
                Me.workProviderField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property lossParty() As LossParty
            Get
                Return Me.lossPartyField
            End Get
            Set
                Me.lossPartyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property lossPartySpecified() As Boolean
            Get
                ' Set to True by the serializer when a received claim contains a lossParty
                ' element, which is how a zero enum value is told apart from a missing one.
                Return Me.lossPartyFieldSpecified
            End Get
            Set
                Me.lossPartyFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property totalExcessAmount() As Decimal
            Get
                Return Me.totalExcessAmountField
            End Get
            Set
                Me.totalExcessAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property totalExcessAmountSpecified() As Boolean
            Get
                Return Me.totalExcessAmountFieldSpecified
            End Get
            Set
                Me.totalExcessAmountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property outstandingExcessAmount() As Decimal
            Get
                Return Me.outstandingExcessAmountField
            End Get
            Set
                Me.outstandingExcessAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property outstandingExcessAmountSpecified() As Boolean
            Get
                Return Me.outstandingExcessAmountFieldSpecified
            End Get
            Set
                Me.outstandingExcessAmountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property bookingAppointmentDateTime() As DateTime
            Get
                Return Me.bookingAppointmentDateTimeField
            End Get
            Set
                Me.bookingAppointmentDateTimeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property bookingAppointmentDateTimeSpecified() As Boolean
            Get
                Return Me.bookingAppointmentDateTimeFieldSpecified
            End Get
            Set
                Me.bookingAppointmentDateTimeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property mainContact() As MainContact
            Get
                Return Me.mainContactField
            End Get
            Set
                Me.mainContactField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Class Vehicle
        
        ''' <summary>
        ''' The identifying strings have no Specified flags and no checks here, so a registration or
        ''' vin of any length or case passes through unchanged.
        ''' </summary>
        Private registrationField As String
        
        Private makeField As String
        
        Private modelField As String
        
        Private submodelField As String
        
        Private manufacturerCodeField As String
        
        Private modelCodeField As String
        
        Private submodelCodeField As String
        
        Private vinField As String
        
        Private colorField As String
        
        ''' <summary>
        ''' The only numeric field of the vehicle. Example: odometer = 84000 is sent only after
        ''' odometerSpecified = True; without the flag the reading is dropped, and the receiver sees
        ''' no odometer element rather than 0.
        ''' </summary>
        Private odometerField As Integer
        
        ''' <summary>
        ''' Set to True when a received vehicle has an odometer element, so a reading of 0 can be
        ''' told apart from a missing one by checking this flag.
        ''' </summary>
        Private odometerFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property registration() As String
            Get
                Return Me.registrationField
            End Get
            Set
                Me.registrationField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property make() As String
            Get
                Return Me.makeField
            End Get
            Set
                Me.makeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property model() As String
            Get
                Return Me.modelField
            End Get
            Set
                Me.modelField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property submodel() As String
            Get
                Return Me.submodelField
            End Get
            Set
                Me.submodelField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property manufacturerCode() As String
            Get
                Return Me.manufacturerCodeField
            End Get
            Set
                Me.manufacturerCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property modelCode() As String
            Get
                Return Me.modelCodeField
            End Get
            Set
                Me.modelCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property submodelCode() As String
            Get
                Return Me.submodelCodeField
            End Get
            Set
                Me.submodelCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property vin() As String
            Get
                Return Me.vinField
            End Get
            Set
                Me.vinField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property color() As String
            Get
                Return Me.colorField
            End Get
            Set
                Me.colorField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property odometer() As Integer
            Get
                Return Me.odometerField
            End Get
            Set
                Me.odometerField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property odometerSpecified() As Boolean
            Get
                Return Me.odometerFieldSpecified
            End Get
            Set
                Me.odometerFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Class Task
        
        ''' <summary>
        ''' This class is named Task and lives in this namespace, so the namespace's own type is
        ''' found first. Code inside the namespace that means System.Threading.Tasks.Task has to
        ''' qualify it.
        ''' </summary>
        Private taskIdField As String
        
        Private caseIdField As String
        
        Private claimNumberField As String
        
        Private displayNameField As String
        
        Private foreignCaseIdField As String
        
        ''' <summary>
        ''' An Integer version number with a Specified flag. A received task without the element
        ''' leaves it at 0 and the flag at False.
        ''' </summary>
        Private claimStatusVersionField As Integer
        
        Private claimStatusVersionFieldSpecified As Boolean
        
        ''' <summary>
        ''' The status fields are free-text strings with no enum constraining them, so any value
        ''' received is accepted and passed through.
        ''' </summary>
        Private taskStatusField As String
        
        Private businessStatusKindField As String
        
        Private businessStatusTextField As String
        
        ''' <summary>
        ''' Declared as DateTime without a date-only data type, so both the date and the time of day
        ''' are written and read, not just the calendar day.
        ''' </summary>
        Private creationDateField As DateTime
        
        Private creationDateFieldSpecified As Boolean
        
        Private taskTypeField As String
        
        '''<remarks/>
        Public Property taskId() As String
            Get
                Return Me.taskIdField
            End Get
            Set
                Me.taskIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property caseId() As String
            Get
                Return Me.caseIdField
            End Get
            Set
                Me.caseIdField = value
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
        Public Property displayName() As String
            Get
                Return Me.displayNameField
            End Get
            Set
                Me.displayNameField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property foreignCaseId() As String
            Get
                Return Me.foreignCaseIdField
            End Get
            Set
                Me.foreignCaseIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property claimStatusVersion() As Integer
            Get
                Return Me.claimStatusVersionField
            End Get
            Set
                Me.claimStatusVersionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property claimStatusVersionSpecified() As Boolean
            Get
                Return Me.claimStatusVersionFieldSpecified
            End Get
            Set
                Me.claimStatusVersionFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property taskStatus() As String
            Get
                Return Me.taskStatusField
            End Get
            Set
                Me.taskStatusField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property businessStatusKind() As String
            Get
                Return Me.businessStatusKindField
            End Get
            Set
                Me.businessStatusKindField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property businessStatusText() As String
            Get
                Return Me.businessStatusTextField
            End Get
            Set
                Me.businessStatusTextField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property creationDate() As DateTime
            Get
                Return Me.creationDateField
            End Get
            Set
                Me.creationDateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property creationDateSpecified() As Boolean
            Get
                Return Me.creationDateFieldSpecified
            End Get
            Set
                Me.creationDateFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property taskType() As String
            Get
                Return Me.taskTypeField
            End Get
            Set
                Me.taskTypeField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Class Paint
        
        ''' <summary>
        ''' A Short line number with its own flag. Its range is -32768 to 32767, so converting a
        ''' number such as 40000 into it throws an OverflowException.
        ''' </summary>
        Private quoteLineNumberField As Short
        
        Private quoteLineNumberFieldSpecified As Boolean
        
        ''' <summary>
        ''' The group number follows the same Short-plus-flag pattern; it is omitted unless
        ''' paintGroupSpecified is True.
        ''' </summary>
        Private paintGroupField As Short
        
        Private paintGroupFieldSpecified As Boolean
        
        ''' <summary>
        ''' Uses the enum-plus-flag pattern: the value is written only when paintWorkTypeSpecified
        ''' is True, using the name PaintWorkType gives it.
        ''' </summary>
        Private paintWorkTypeField As PaintWorkType
        
        Private paintWorkTypeFieldSpecified As Boolean
        
        Private paintDescriptionField As String
        
        ''' <summary>
        ''' No code here ties amount to hours and rate. With paintHours 2.5 and paintRate 80, a
        ''' caller must set paintAmount to 200 itself and flag all three values.
        ''' </summary>
        Private paintAmountField As Double
        
        Private paintAmountFieldSpecified As Boolean
        
        Private paintHoursField As Double
        
        Private paintHoursFieldSpecified As Boolean
        
        Private paintRateField As Double
        
        ''' <summary>
        ''' Each of the three numbers has its own flag, so a line can send only an amount, such as a
        ''' fixed 150, and leave hours and rate out.
        ''' </summary>
        Private paintRateFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property quoteLineNumber() As Short
            Get
                Return Me.quoteLineNumberField
            End Get
            Set
                Me.quoteLineNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quoteLineNumberSpecified() As Boolean
            Get
                Return Me.quoteLineNumberFieldSpecified
            End Get
            Set
                Me.quoteLineNumberFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property paintGroup() As Short
            Get
                Return Me.paintGroupField
            End Get
            Set
                Me.paintGroupField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property paintGroupSpecified() As Boolean
            Get
                Return Me.paintGroupFieldSpecified
            End Get
            Set
                Me.paintGroupFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property paintWorkType() As PaintWorkType
            Get
                Return Me.paintWorkTypeField
            End Get
            Set
                Me.paintWorkTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property paintWorkTypeSpecified() As Boolean
            Get
                Return Me.paintWorkTypeFieldSpecified
            End Get
            Set
                Me.paintWorkTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property paintDescription() As String
            Get
                ' Plain string with no flag, written whenever it is not Nothing.
                Return Me.paintDescriptionField
            End Get
            Set
                Me.paintDescriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property paintAmount() As Double
            Get
                Return Me.paintAmountField
            End Get
            Set
                Me.paintAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property paintAmountSpecified() As Boolean
            Get
                Return Me.paintAmountFieldSpecified
            End Get
            Set
                Me.paintAmountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property paintHours() As Double
            Get
                Return Me.paintHoursField
            End Get
            Set
                Me.paintHoursField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property paintHoursSpecified() As Boolean
            Get
                Return Me.paintHoursFieldSpecified
            End Get
            Set
                Me.paintHoursFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property paintRate() As Double
            Get
                Return Me.paintRateField
            End Get
            Set
                Me.paintRateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property paintRateSpecified() As Boolean
            Get
                Return Me.paintRateFieldSpecified
            End Get
            Set
                Me.paintRateFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Class Labour
        
        ''' <summary>
        ''' Mirrors Paint field for field (line number, group, type, description, amount, hours and
        ''' rate), and every value-typed one has its own Specified flag.
        ''' </summary>
        Private quoteLineNumberField As Short
        
        Private quoteLineNumberFieldSpecified As Boolean
        
        Private labourGroupField As Short
        
        Private labourGroupFieldSpecified As Boolean
        
        ''' <summary>
        ''' Assigning a labourType without setting labourTypeSpecified leaves the element out, even
        ''' though the property returns the assigned value.
        ''' </summary>
        Private labourTypeField As LabourType
        
        Private labourTypeFieldSpecified As Boolean
        
        Private labourDescriptionField As String
        
        ''' <summary>
        ''' Not computed from hours and rate. Three hours at 95 give 285 only if the caller stores
        ''' 285 here and sets labourAmountSpecified.
        ''' </summary>
        Private labourAmountField As Double
        
        Private labourAmountFieldSpecified As Boolean
        
        Private labourHoursField As Double
        
        Private labourHoursFieldSpecified As Boolean
        
        ''' <summary>
        ''' The three money and time figures are Doubles, so fractional values such as 1.5 hours are
        ''' held directly.
        ''' </summary>
        Private labourRateField As Double
        
        Private labourRateFieldSpecified As Boolean
        
        '''<remarks/>
        Public Property quoteLineNumber() As Short
            Get
                Return Me.quoteLineNumberField
            End Get
            Set
                Me.quoteLineNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quoteLineNumberSpecified() As Boolean
            Get
                Return Me.quoteLineNumberFieldSpecified
            End Get
            Set
                Me.quoteLineNumberFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property labourGroup() As Short
            Get
                Return Me.labourGroupField
            End Get
            Set
                Me.labourGroupField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property labourGroupSpecified() As Boolean
            Get
                Return Me.labourGroupFieldSpecified
            End Get
            Set
                Me.labourGroupFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property labourType() As LabourType
            Get
                Return Me.labourTypeField
            End Get
            Set
                Me.labourTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property labourTypeSpecified() As Boolean
            Get
                Return Me.labourTypeFieldSpecified
            End Get
            Set
                Me.labourTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property labourDescription() As String
            Get
                ' Plain string with no flag; Nothing omits the element.
                Return Me.labourDescriptionField
            End Get
            Set
                Me.labourDescriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property labourAmount() As Double
            Get
                Return Me.labourAmountField
            End Get
            Set
                Me.labourAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property labourAmountSpecified() As Boolean
            Get
                Return Me.labourAmountFieldSpecified
            End Get
            Set
                Me.labourAmountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property labourHours() As Double
            Get
                Return Me.labourHoursField
            End Get
            Set
                Me.labourHoursField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property labourHoursSpecified() As Boolean
            Get
                Return Me.labourHoursFieldSpecified
            End Get
            Set
                Me.labourHoursFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property labourRate() As Double
            Get
                Return Me.labourRateField
            End Get
            Set
                Me.labourRateField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property labourRateSpecified() As Boolean
            Get
                Return Me.labourRateFieldSpecified
            End Get
            Set
                Me.labourRateFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Class QuoteBody
        
        ''' <summary>
        ''' Carried as given; nothing in this class creates or checks it.
        ''' </summary>
        Private quoteReferenceField As String
        
        ''' <summary>
        ''' Unlike Attachment's quoteStage, this one has no Specified flag, so it is written
        ''' whenever it is not Nothing.
        ''' </summary>
        Private quoteStageField As String
        
        ''' <summary>
        ''' quoteType and quotingMethodIndicator have no Specified flags. Both are written on every
        ''' serialization, holding the enum's zero value when never set, and a reply that lacks them
        ''' leaves them at that value.
        ''' </summary>
        Private quoteTypeField As QuoteType
        
        Private quotingMethodIndicatorField As QuotingMethodIndicator
        
        ''' <summary>
        ''' The line arrays follow the wrapper pattern of the request's part lists: labours wraps
        ''' labour items, paints wraps paint items, and sublets wraps sublet items. Nothing entries
        ''' are skipped, and a Nothing array omits its wrapper.
        ''' </summary>
        Private laboursField() As Labour
        
        ''' <summary>
        ''' Stored, not computed: nothing here sums the labours array into labourTotal. Two labour
        ''' lines of 285 and 150 give a labourTotal of 435 only if the caller or the reply puts 435
        ''' there.
        ''' </summary>
        Private labourTotalField As Double
        
        Private paintsField() As Paint
        
        ''' <summary>
        ''' A Double with no Specified flag, so it is written on every serialization, as 0 when
        ''' unset.
        ''' </summary>
        Private paintTotalField As Double
        
        Private audaNetPartsField() As Part
        
        Private nonAudaNetPartsField() As Part
        
        ''' <summary>
        ''' Kept apart from both Part arrays; the class never adds up their partAmount values.
        ''' </summary>
        Private partTotalField As Double
        
        ''' <summary>
        ''' Stored separately from partTotal; nothing here checks it against the partMarkUpAmount
        ''' values on the individual parts.
        ''' </summary>
        Private partMarkUpTotalField As Double
        
        Private subletsField() As Sublet
        
        Private subletTotalField As Double
        
        ''' <summary>
        ''' Held as a ready figure, not a rate; no code here derives it from the other totals.
        ''' </summary>
        Private gstField As Double
        
        Private discountField As Double
        
        ''' <summary>
        ''' Nothing recomputes this when a line, a total, gst or discount changes, so every figure
        ''' that feeds it must be updated by whoever edits the quote.
        ''' </summary>
        Private quoteTotalField As Double
        
        ''' <summary>
        ''' calculationId and calculationStatus are strings carried as given and omitted when
        ''' Nothing.
        ''' </summary>
        Private calculationIdField As String
        
        Private calculationStatusField As String
        
        '''<remarks/>
        Public Property quoteReference() As String
            Get
                Return Me.quoteReferenceField
            End Get
            Set
                Me.quoteReferenceField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property quoteStage() As String
            Get
                Return Me.quoteStageField
            End Get
            Set
                Me.quoteStageField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property quoteType() As QuoteType
            Get
                Return Me.quoteTypeField
            End Get
            Set
                Me.quoteTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property quotingMethodIndicator() As QuotingMethodIndicator
            Get
                Return Me.quotingMethodIndicatorField
            End Get
            Set
                Me.quotingMethodIndicatorField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("labour", IsNullable:=false)>  _
        Public Property labours() As Labour()
            Get
                Return Me.laboursField
            End Get
            Set
                Me.laboursField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property labourTotal() As Double
            Get
                Return Me.labourTotalField
            End Get
            Set
                Me.labourTotalField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("paint", IsNullable:=false)>  _
        Public Property paints() As Paint()
            Get
                Return Me.paintsField
            End Get
            Set
                Me.paintsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property paintTotal() As Double
            Get
                Return Me.paintTotalField
            End Get
            Set
                Me.paintTotalField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("part", IsNullable:=false)>  _
        Public Property audaNetParts() As Part()
            Get
                Return Me.audaNetPartsField
            End Get
            Set
                Me.audaNetPartsField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("part", IsNullable:=false)>  _
        Public Property nonAudaNetParts() As Part()
            Get
                Return Me.nonAudaNetPartsField
            End Get
            Set
                Me.nonAudaNetPartsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property partTotal() As Double
            Get
                Return Me.partTotalField
            End Get
            Set
                Me.partTotalField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property partMarkUpTotal() As Double
            Get
                Return Me.partMarkUpTotalField
            End Get
            Set
                Me.partMarkUpTotalField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("sublet", IsNullable:=false)>  _
        Public Property sublets() As Sublet()
            Get
                Return Me.subletsField
            End Get
            Set
                Me.subletsField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subletTotal() As Double
            Get
                Return Me.subletTotalField
            End Get
            Set
                Me.subletTotalField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property gst() As Double
            Get
                Return Me.gstField
            End Get
            Set
                Me.gstField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property discount() As Double
            Get
                Return Me.discountField
            End Get
            Set
                Me.discountField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property quoteTotal() As Double
            Get
                Return Me.quoteTotalField
            End Get
            Set
                Me.quoteTotalField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property calculationId() As String
            Get
                Return Me.calculationIdField
            End Get
            Set
                Me.calculationIdField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property calculationStatus() As String
            Get
                Return Me.calculationStatusField
            End Get
            Set
                Me.calculationStatusField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Class Part
        
        ''' <summary>
        ''' A Short line number with its own flag. It is not tied to the part's index in either
        ''' array, so reordering an array leaves the numbers unchanged.
        ''' </summary>
        Private quoteLineNumberField As Short
        
        Private quoteLineNumberFieldSpecified As Boolean
        
        ''' <summary>
        ''' Written only when partTypeSpecified is True, using the name PartType defines for the
        ''' value.
        ''' </summary>
        Private partTypeField As PartType
        
        Private partTypeFieldSpecified As Boolean
        
        ''' <summary>
        ''' partNumber, partDescription and partSupplier are strings with no flags and no checks
        ''' here.
        ''' </summary>
        Private partNumberField As String
        
        Private partDescriptionField As String
        
        ''' <summary>
        ''' A Short quantity. With the flag True, a quantity of 0 is sent as 0; with the flag False,
        ''' it is not sent at all.
        ''' </summary>
        Private partQuantityField As Short
        
        Private partQuantityFieldSpecified As Boolean
        
        Private partUnitPriceField As Double
        
        Private partUnitPriceFieldSpecified As Boolean
        
        ''' <summary>
        ''' Not derived from quantity and unit price. A quantity of 2 at 45.5 gives 91 only if the
        ''' caller sets partAmount to 91 and flags it.
        ''' </summary>
        Private partAmountField As Double
        
        Private partAmountFieldSpecified As Boolean
        
        ''' <summary>
        ''' The percentage and the markup amount are stored independently. At 10 percent on 91, the
        ''' caller sets partMarkUpAmount to 9.1 itself, and nothing here keeps the two consistent.
        ''' </summary>
        Private partMarkUpPercentageField As Double
        
        Private partMarkUpPercentageFieldSpecified As Boolean
        
        Private partMarkUpAmountField As Double
        
        Private partMarkUpAmountFieldSpecified As Boolean
        
        Private partSupplierField As String
        
        '''<remarks/>
        Public Property quoteLineNumber() As Short
            Get
                Return Me.quoteLineNumberField
            End Get
            Set
                Me.quoteLineNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quoteLineNumberSpecified() As Boolean
            Get
                Return Me.quoteLineNumberFieldSpecified
            End Get
            Set
                Me.quoteLineNumberFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property partType() As PartType
            Get
                Return Me.partTypeField
            End Get
            Set
                Me.partTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property partTypeSpecified() As Boolean
            Get
                Return Me.partTypeFieldSpecified
            End Get
            Set
                Me.partTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property partNumber() As String
            Get
                Return Me.partNumberField
            End Get
            Set
                Me.partNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property partDescription() As String
            Get
                Return Me.partDescriptionField
            End Get
            Set
                Me.partDescriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property partQuantity() As Short
            Get
                Return Me.partQuantityField
            End Get
            Set
                Me.partQuantityField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property partQuantitySpecified() As Boolean
            Get
                Return Me.partQuantityFieldSpecified
            End Get
            Set
                Me.partQuantityFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property partUnitPrice() As Double
            Get
                Return Me.partUnitPriceField
            End Get
            Set
                Me.partUnitPriceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property partUnitPriceSpecified() As Boolean
            Get
                Return Me.partUnitPriceFieldSpecified
            End Get
            Set
                Me.partUnitPriceFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property partAmount() As Double
            Get
                Return Me.partAmountField
            End Get
            Set
                Me.partAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property partAmountSpecified() As Boolean
            Get
                Return Me.partAmountFieldSpecified
            End Get
            Set
                Me.partAmountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property partMarkUpPercentage() As Double
            Get
                Return Me.partMarkUpPercentageField
            End Get
            Set
                Me.partMarkUpPercentageField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property partMarkUpPercentageSpecified() As Boolean
            Get
                Return Me.partMarkUpPercentageFieldSpecified
            End Get
            Set
                Me.partMarkUpPercentageFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property partMarkUpAmount() As Double
            Get
                Return Me.partMarkUpAmountField
            End Get
            Set
                Me.partMarkUpAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property partMarkUpAmountSpecified() As Boolean
            Get
                Return Me.partMarkUpAmountFieldSpecified
            End Get
            Set
                Me.partMarkUpAmountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property partSupplier() As String
            Get
                Return Me.partSupplierField
            End Get
            Set
                Me.partSupplierField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Class Sublet
        
        ''' <summary>
        ''' Uses the same Short line-number-plus-flag pattern as the other quote lines.
        ''' </summary>
        Private quoteLineNumberField As Short
        
        Private quoteLineNumberFieldSpecified As Boolean
        
        ''' <summary>
        ''' Written only when subletTypeSpecified is True, using the name SubletType defines for the
        ''' value.
        ''' </summary>
        Private subletTypeField As SubletType
        
        Private subletTypeFieldSpecified As Boolean
        
        Private subletDescriptionField As String
        
        ''' <summary>
        ''' A Double amount with its own flag; leaving the flag False omits it even when the amount
        ''' is set.
        ''' </summary>
        Private subletAmountField As Double
        
        Private subletAmountFieldSpecified As Boolean
        
        ''' <summary>
        ''' Despite its name, this holds a SubletManagement value rather than a Boolean, and it is
        ''' written only when its own flag is True.
        ''' </summary>
        Private subletManagementFlagField As SubletManagement
        
        Private subletManagementFlagFieldSpecified As Boolean
        
        ''' <summary>
        ''' The repairer's name, address and phone are strings with no flags, each sent when not
        ''' Nothing.
        ''' </summary>
        Private subletRepairerField As String
        
        Private subletRepairerAddressField As String
        
        Private subletRepairerPhoneField As String
        
        ''' <summary>
        ''' An Integer, so an authority number entered as 00123 loses its leading zeros and is sent
        ''' as 123. It is written only when its flag is True.
        ''' </summary>
        Private subletAuthorityNumberField As Integer
        
        Private subletAuthorityNumberFieldSpecified As Boolean
        
        ''' <summary>
        ''' The authority document's bytes, written as base64 text and omitted when Nothing.
        ''' </summary>
        Private subletAuthorityDocumentField() As Byte
        
        '''<remarks/>
        Public Property quoteLineNumber() As Short
            Get
                Return Me.quoteLineNumberField
            End Get
            Set
                Me.quoteLineNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quoteLineNumberSpecified() As Boolean
            Get
                Return Me.quoteLineNumberFieldSpecified
            End Get
            Set
                Me.quoteLineNumberFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subletType() As SubletType
            Get
                Return Me.subletTypeField
            End Get
            Set
                Me.subletTypeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property subletTypeSpecified() As Boolean
            Get
                Return Me.subletTypeFieldSpecified
            End Get
            Set
                Me.subletTypeFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subletDescription() As String
            Get
                Return Me.subletDescriptionField
            End Get
            Set
                Me.subletDescriptionField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subletAmount() As Double
            Get
                Return Me.subletAmountField
            End Get
            Set
                Me.subletAmountField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property subletAmountSpecified() As Boolean
            Get
                Return Me.subletAmountFieldSpecified
            End Get
            Set
                Me.subletAmountFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subletManagementFlag() As SubletManagement
            Get
                Return Me.subletManagementFlagField
            End Get
            Set
                Me.subletManagementFlagField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property subletManagementFlagSpecified() As Boolean
            Get
                Return Me.subletManagementFlagFieldSpecified
            End Get
            Set
                Me.subletManagementFlagFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subletRepairer() As String
            Get
                Return Me.subletRepairerField
            End Get
            Set
                Me.subletRepairerField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subletRepairerAddress() As String
            Get
                Return Me.subletRepairerAddressField
            End Get
            Set
                Me.subletRepairerAddressField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subletRepairerPhone() As String
            Get
                Return Me.subletRepairerPhoneField
            End Get
            Set
                Me.subletRepairerPhoneField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property subletAuthorityNumber() As Integer
            Get
                Return Me.subletAuthorityNumberField
            End Get
            Set
                Me.subletAuthorityNumberField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property subletAuthorityNumberSpecified() As Boolean
            Get
                Return Me.subletAuthorityNumberFieldSpecified
            End Get
            Set
                Me.subletAuthorityNumberFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary")>  _
        Public Property subletAuthorityDocument() As Byte()
            Get
                ' Returns the stored array itself, so changes to the returned bytes alter what is
                ' sent.
                Return Me.subletAuthorityDocumentField
            End Get
            Set
                Me.subletAuthorityDocumentField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Class serviceResponse
        
        ''' <summary>
        ''' These property names start with capitals and carry no element-name attribute, so the
        ''' elements are named Code, Severity and Message, unlike the lower-case names used
        ''' elsewhere. Renaming a property renames its element.
        ''' </summary>
        Private codeField As String
        
        ''' <summary>
        ''' An Integer with no Specified flag, so a response missing this element reads as 0, the
        ''' same as an explicit severity of 0.
        ''' </summary>
        Private severityField As Integer
        
        ''' <summary>
        ''' Plain string; a response without the element leaves it Nothing.
        ''' </summary>
        Private messageField As String
        
        '''<remarks/>
        Public Property Code() As String
            Get
                Return Me.codeField
            End Get
            Set
                Me.codeField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Severity() As Integer
            Get
                ' Returns the received number as is; this class attaches no meaning to particular
                ' values.
                Return Me.severityField
            End Get
            Set
                Me.severityField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Message() As String
            Get
                ' Callers reading a response should allow for Nothing here when the element was
                ' absent.
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
    End Class
    
End Namespace
