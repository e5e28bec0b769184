' Plain data classes that XmlSerializer maps to and from XML elements in one shared XML namespace;
' they only store what they are given and contain no other logic. By shape, getMails wraps a
' Credential and getMailsResponse wraps an array of Mail. QuoteBody gathers arrays of Labour,
' Paint, Part, ReportItem and Sublet lines, and alongside them it keeps totals that are stored on
' their own, not worked out from the lines. Many members are paired with a Boolean xxxSpecified
' property, which the serializer reads to decide whether that element is written at all. Element
' names come straight from property names, and declaration order sets element order, so renaming
' or reordering members changes the XML.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace PNET
    
    ''' <summary>
    ''' AnonymousType:=true maps this class to an unnamed schema type, so it is identified only by
    ''' the element that contains it. It carries nothing but a Credential. Every class in this file
    ''' has the same attributes. Serializable also allows runtime serialization, DebuggerStepThrough
    ''' makes debuggers step over the accessors, and DesignerCategory("code") opens the class as
    ''' code rather than in a designer.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4.webservice.pnet.suncorp.com.au")>  _
    Public Class getMails
        
        ''' <summary>
        ''' Holds whatever reference the setter was given. If it is left Nothing, no credential
        ''' element is written, because XmlSerializer omits a null reference member unless that
        ''' member is marked nullable.
        ''' </summary>
        Private credentialField As Credential
        
        ''' <summary>
        ''' The element name is exactly the property name, in lower case. Renaming this property
        ''' renames the element in the XML as well.
        ''' </summary>
        Public Property credential() As Credential
            Get
                Return Me.credentialField
            End Get
            Set
                Me.credentialField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A named schema type holding a user identifier and a password as two string elements, written
    ''' in that order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://quote4.webservice.pnet.suncorp.com.au")>  _
    Public Class Credential
        
        ''' <summary>
        ''' A Nothing value leaves the userId element out of the XML altogether. No check on length
        ''' or content is made here.
        ''' </summary>
        Private userIdField As String
        
        Private passwordField As String
        
        Public Property userId() As String
            Get
                Return Me.userIdField
            End Get
            Set
                Me.userIdField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This is written after userId because element order follows property order; swapping the
        ''' two properties swaps the elements in the output.
        ''' </summary>
        Public Property password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A customer made of five strings, with a single phone field. QuoteClaimCustomer splits the
    ''' phone into private and business numbers, and ClaimCustomer has no phone at all. The three
    ''' classes are unrelated types, so values can only be moved between them member by member.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://quote4.webservice.pnet.suncorp.com.au")>  _
    Public Class AuthorisedQuoteClaimCustomer
        
        ''' <summary>
        ''' Each of the five string fields is optional on its own: Nothing leaves out that one
        ''' element, and no field is checked against another.
        ''' </summary>
        Private titleField As String
        
        Private firstNameField As String
        
        Private surnameField As String
        
        Private companyNameField As String
        
        Private phoneField As String
        
        ''' <summary>
        ''' title, firstName, surname and companyName appear in this same order in
        ''' QuoteClaimCustomer and ClaimCustomer, but each of those classes is still a separate
        ''' type.
        ''' </summary>
        Public Property title() As String
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = value
            End Set
        End Property
        
        Public Property firstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property
        
        Public Property surname() As String
            Get
                Return Me.surnameField
            End Get
            Set
                Me.surnameField = value
            End Set
        End Property
        
        Public Property companyName() As String
            Get
                Return Me.companyNameField
            End Get
            Set
                Me.companyNameField = value
            End Set
        End Property
        
        ''' <summary>
        ''' A plain string, so any format or length passes through unchanged when serialized.
        ''' </summary>
        Public Property phone() As String
            Get
                Return Me.phoneField
            End Get
            Set
                Me.phoneField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Holds name, phone and fax strings. Like the other string-only classes it needs no Specified
    ''' flags, because a Nothing string already keeps its element out of the XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://quote4.webservice.pnet.suncorp.com.au")>  _
    Public Class PglInsurerContact
        
        Private nameField As String
        
        Private phoneField As String
        
        Private faxField As String
        
        Public Property name() As String
            Get
                Return Me.nameField
            End Get
            Set
                Me.nameField = value
            End Set
        End Property
        
        Public Property phone() As String
            Get
                Return Me.phoneField
            End Get
            Set
                Me.phoneField = value
            End Set
        End Property
        
        Public Property fax() As String
            Get
                Return Me.faxField
            End Get
            Set
                Me.faxField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' One sublet line of a quote. Every value-typed member except quoteLineNumber has a Specified
    ''' companion, so only quoteLineNumber is sure to be written. The change indicator, type,
    ''' amount, management flag and authority number appear only when their flags are True.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://quote4.webservice.pnet.suncorp.com.au")>  _
    Public Class Sublet
        
        ''' <summary>
        ''' Paired with the Specified field below. On output the value is ignored unless that flag
        ''' is True, and on input the serializer sets the flag when the element is present.
        ''' </summary>
        Private quoteLineChangeIndicatorField As QuoteLineChangeIndicator
        
        ''' <summary>
        ''' Defaults to False, so a newly constructed Sublet leaves the change indicator out until
        ''' the flag is set.
        ''' </summary>
        Private quoteLineChangeIndicatorFieldSpecified As Boolean
        
        ''' <summary>
        ''' Short limits a line number to the range -32768 through 32767. Under VB's default
        ''' overflow checking, converting an Integer such as 40000 into it throws an
        ''' OverflowException instead of wrapping.
        ''' </summary>
        Private quoteLineNumberField As Short
        
        Private subletTypeField As SubletType
        
        Private subletTypeFieldSpecified As Boolean
        
        Private subletDescriptionField As String
        
        ''' <summary>
        ''' Stored exactly as given. Nothing here adds up sublet amounts, so QuoteBody.subletTotal
        ''' is a separate value and is not recomputed from these lines.
        ''' </summary>
        Private subletAmountField As Double
        
        Private subletAmountFieldSpecified As Boolean
        
        Private subletManagementFlagField As SubletManagement
        
        Private subletManagementFlagFieldSpecified As Boolean
        
        Private subletRepairerField As String
        
        Private subletRepairerAddressField As String
        
        Private subletRepairerPhoneField As String
        
        ''' <summary>
        ''' This member is both nullable and flagged. The Specified flag decides whether the element
        ''' appears at all, and when it does appear, a Nothing value is written as an element marked
        ''' nil because of IsNullable:=true.
        ''' </summary>
        Private subletAuthorityNumberField As System.Nullable(Of Integer)
        
        Private subletAuthorityNumberFieldSpecified As Boolean
        
        ''' <summary>
        ''' Raw bytes that are written as base64 text. A Nothing array becomes a nil element rather
        ''' than being left out, because the property is declared with IsNullable:=true.
        ''' </summary>
        Private subletAuthorityDocumentField() As Byte
        
        Public Property quoteLineChangeIndicator() As QuoteLineChangeIndicator
            Get
                Return Me.quoteLineChangeIndicatorField
            End Get
            Set
                Me.quoteLineChangeIndicatorField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. XmlSerializer still finds it through the
        ''' name pattern memberSpecified and uses it to decide whether quoteLineChangeIndicator is
        ''' written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quoteLineChangeIndicatorSpecified() As Boolean
            Get
                Return Me.quoteLineChangeIndicatorFieldSpecified
            End Get
            Set
                Me.quoteLineChangeIndicatorFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' There is no Specified flag, so this element is always written, and it is written as 0 if
        ''' it was never set.
        ''' </summary>
        Public Property quoteLineNumber() As Short
            Get
                Return Me.quoteLineNumberField
            End Get
            Set
                Me.quoteLineNumberField = value
            End Set
        End Property
        
        Public Property subletType() As SubletType
            Get
                Return Me.subletTypeField
            End Get
            Set
                Me.subletTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' For example, setting subletType but leaving this flag False produces XML with no
        ''' subletType element, so the receiver sees the type as absent rather than as the value
        ''' assigned.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property subletTypeSpecified() As Boolean
            Get
                Return Me.subletTypeFieldSpecified
            End Get
            Set
                Me.subletTypeFieldSpecified = value
            End Set
        End Property
        
        Public Property subletDescription() As String
            Get
                Return Me.subletDescriptionField
            End Get
            Set
                Me.subletDescriptionField = value
            End Set
        End Property
        
        ''' <summary>
        ''' For example, subletAmount = 250.0 with subletAmountSpecified left False writes no amount
        ''' at all; setting the flag True writes 250 as the element text.
        ''' </summary>
        Public Property subletAmount() As Double
            Get
                Return Me.subletAmountField
            End Get
            Set
                Me.subletAmountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' When an object is read back, deserialization sets this True if a subletAmount element
        ''' was present. A False flag after reading therefore means the element was missing, and
        ''' subletAmount holds 0, the Double default.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property subletAmountSpecified() As Boolean
            Get
                Return Me.subletAmountFieldSpecified
            End Get
            Set
                Me.subletAmountFieldSpecified = value
            End Set
        End Property
        
        Public Property subletManagementFlag() As SubletManagement
            Get
                Return Me.subletManagementFlagField
            End Get
            Set
                Me.subletManagementFlagField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property subletManagementFlagSpecified() As Boolean
            Get
                Return Me.subletManagementFlagFieldSpecified
            End Get
            Set
                Me.subletManagementFlagFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' The repairer's name, address and phone are plain strings without flags, and each one is
        ''' omitted when it is Nothing.
        ''' </summary>
        Public Property subletRepairer() As String
            Get
                Return Me.subletRepairerField
            End Get
            Set
                Me.subletRepairerField = value
            End Set
        End Property
        
        Public Property subletRepairerAddress() As String
            Get
                Return Me.subletRepairerAddressField
            End Get
            Set
                Me.subletRepairerAddressField = value
            End Set
        End Property
        
        Public Property subletRepairerPhone() As String
            Get
                Return Me.subletRepairerPhoneField
            End Get
            Set
                Me.subletRepairerPhoneField = value
            End Set
        End Property
        
        ''' <summary>
        ''' With IsNullable:=true, an element marked nil is read back as Nothing here instead of
        ''' failing to parse as a number.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property subletAuthorityNumber() As System.Nullable(Of Integer)
            Get
                Return Me.subletAuthorityNumberField
            End Get
            Set
                Me.subletAuthorityNumberField = value
            End Set
        End Property
        
        ''' <summary>
        ''' When this is False the element is left out entirely, which is different from sending it
        ''' as nil. Read back, either case leaves subletAuthorityNumber as Nothing; only the nil
        ''' case sets this flag True.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property subletAuthorityNumberSpecified() As Boolean
            Get
                Return Me.subletAuthorityNumberFieldSpecified
            End Get
            Set
                Me.subletAuthorityNumberFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataType base64Binary makes the serializer encode the array as base64 text. The setter
        ''' stores the array reference itself, so later changes the caller makes to its bytes show
        ''' up in what gets serialized.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="base64Binary", IsNullable:=true)>  _
        Public Property subletAuthorityDocument() As Byte()
            Get
                Return Me.subletAuthorityDocumentField
            End Get
            Set
                Me.subletAuthorityDocumentField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' The smallest kind of quote line: a change indicator, a line number and a description. It has
    ''' no amount, and QuoteBody has no total that matches it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://quote4.webservice.pnet.suncorp.com.au")>  _
    Public Class ReportItem
        
        Private quoteLineChangeIndicatorField As QuoteLineChangeIndicator
        
        Private quoteLineChangeIndicatorFieldSpecified As Boolean
        
        ''' <summary>
        ''' The same unflagged Short line number used by the other line classes. Nothing here checks
        ''' that line numbers are unique within a quote.
        ''' </summary>
        Private quoteLineNumberField As Short
        
        Private reportItemDescriptionField As String
        
        Public Property quoteLineChangeIndicator() As QuoteLineChangeIndicator
            Get
                Return Me.quoteLineChangeIndicatorField
            End Get
            Set
                Me.quoteLineChangeIndicatorField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quoteLineChangeIndicatorSpecified() As Boolean
            Get
                Return Me.quoteLineChangeIndicatorFieldSpecified
            End Get
            Set
                Me.quoteLineChangeIndicatorFieldSpecified = value
            End Set
        End Property
        
        Public Property quoteLineNumber() As Short
            Get
                Return Me.quoteLineNumberField
            End Get
            Set
                Me.quoteLineNumberField = value
            End Set
        End Property
        
        Public Property reportItemDescription() As String
            Get
                Return Me.reportItemDescriptionField
            End Get
            Set
                Me.reportItemDescriptionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A parts line. Quantity, unit price, amount, mark-up percentage and mark-up amount are each
    ''' stored separately with their own Specified flag. No member works out the amount from
    ''' quantity and unit price, or the mark-up amount from the percentage, so keeping them
    ''' consistent is up to whoever fills the object.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://quote4.webservice.pnet.suncorp.com.au")>  _
    Public Class Part
        
        Private quoteLineChangeIndicatorField As QuoteLineChangeIndicator
        
        Private quoteLineChangeIndicatorFieldSpecified As Boolean
        
        Private quoteLineNumberField As Short
        
        Private partTypeField As PartType
        
        Private partTypeFieldSpecified As Boolean
        
        Private partNumberField As String
        
        Private partDescriptionField As String
        
        ''' <summary>
        ''' A Short, so a quantity above 32767 cannot be held.
        ''' </summary>
        Private partQuantityField As Short
        
        Private partQuantityFieldSpecified As Boolean
        
        ''' <summary>
        ''' For example, partQuantity = 2 with its flag True and partUnitPrice = 45.5 with its flag
        ''' left False writes a quantity of 2 and no unit price.
        ''' </summary>
        Private partUnitPriceField As Double
        
        Private partUnitPriceFieldSpecified As Boolean
        
        ''' <summary>
        ''' Kept apart from partUnitPrice. For 2 × 45.5, this holds 91 only if the caller stores 91;
        ''' otherwise it stays 0.
        ''' </summary>
        Private partAmountField As Double
        
        Private partAmountFieldSpecified As Boolean
        
        ''' <summary>
        ''' The number is written exactly as set, with no scaling, and it is not applied to any
        ''' other member.
        ''' </summary>
        Private partMarkUpPercentageField As Double
        
        Private partMarkUpPercentageFieldSpecified As Boolean
        
        Private partMarkUpAmountField As Double
        
        Private partMarkUpAmountFieldSpecified As Boolean
        
        Public Property quoteLineChangeIndicator() As QuoteLineChangeIndicator
            Get
                Return Me.quoteLineChangeIndicatorField
            End Get
            Set
                Me.quoteLineChangeIndicatorField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This follows the same pattern as Sublet: XmlIgnore hides the flag, and the serializer
        ''' uses it to decide whether the change indicator is written for this part.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quoteLineChangeIndicatorSpecified() As Boolean
            Get
                Return Me.quoteLineChangeIndicatorFieldSpecified
            End Get
            Set
                Me.quoteLineChangeIndicatorFieldSpecified = value
            End Set
        End Property
        
        Public Property quoteLineNumber() As Short
            Get
                Return Me.quoteLineNumberField
            End Get
            Set
                Me.quoteLineNumberField = value
            End Set
        End Property
        
        Public Property partType() As PartType
            Get
                Return Me.partTypeField
            End Get
            Set
                Me.partTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' If this is False, partType is left out even when it holds a value. When an object is
        ''' read back, the flag shows whether a partType element arrived.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property partTypeSpecified() As Boolean
            Get
                Return Me.partTypeFieldSpecified
            End Get
            Set
                Me.partTypeFieldSpecified = value
            End Set
        End Property
        
        Public Property partNumber() As String
            Get
                Return Me.partNumberField
            End Get
            Set
                Me.partNumberField = value
            End Set
        End Property
        
        Public Property partDescription() As String
            Get
                Return Me.partDescriptionField
            End Get
            Set
                Me.partDescriptionField = value
            End Set
        End Property
        
        Public Property partQuantity() As Short
            Get
                Return Me.partQuantityField
            End Get
            Set
                Me.partQuantityField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Deserialization sets this True when a partQuantity element is read. A False flag after
        ''' reading means the quantity was absent and partQuantity is 0.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property partQuantitySpecified() As Boolean
            Get
                Return Me.partQuantityFieldSpecified
            End Get
            Set
                Me.partQuantityFieldSpecified = value
            End Set
        End Property
        
        Public Property partUnitPrice() As Double
            Get
                Return Me.partUnitPriceField
            End Get
            Set
                Me.partUnitPriceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property partUnitPriceSpecified() As Boolean
            Get
                Return Me.partUnitPriceFieldSpecified
            End Get
            Set
                Me.partUnitPriceFieldSpecified = value
            End Set
        End Property
        
        Public Property partAmount() As Double
            Get
                Return Me.partAmountField
            End Get
            Set
                Me.partAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property partAmountSpecified() As Boolean
            Get
                Return Me.partAmountFieldSpecified
            End Get
            Set
                Me.partAmountFieldSpecified = value
            End Set
        End Property
        
        Public Property partMarkUpPercentage() As Double
            Get
                Return Me.partMarkUpPercentageField
            End Get
            Set
                Me.partMarkUpPercentageField = value
            End Set
        End Property
        
        ''' <summary>
        ''' For example, a percentage of 10 with this flag True and the mark-up amount flag False
        ''' sends only the percentage; nothing fills in the amount from it.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property partMarkUpPercentageSpecified() As Boolean
            Get
                Return Me.partMarkUpPercentageFieldSpecified
            End Get
            Set
                Me.partMarkUpPercentageFieldSpecified = value
            End Set
        End Property
        
        Public Property partMarkUpAmount() As Double
            Get
                Return Me.partMarkUpAmountField
            End Get
            Set
                Me.partMarkUpAmountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' QuoteBody.partMarkUpTotal is a separate stored value and is not summed from these
        ''' per-line mark-up amounts.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property partMarkUpAmountSpecified() As Boolean
            Get
                Return Me.partMarkUpAmountFieldSpecified
            End Get
            Set
                Me.partMarkUpAmountFieldSpecified = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A paint line holding a group, work type, description, amount, hours and rate. The amount is
    ''' not derived from hours times rate: hours 2.5 at rate 80 do not set paintAmount to 200 unless
    ''' the caller stores it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://quote4.webservice.pnet.suncorp.com.au")>  _
    Public Class Paint
        
        Private quoteLineChangeIndicatorField As QuoteLineChangeIndicator
        
        Private quoteLineChangeIndicatorFieldSpecified As Boolean
        
        Private quoteLineNumberField As Short
        
        ''' <summary>
        ''' A Short with its own flag, unlike quoteLineNumber, so a group of 0 is written only when
        ''' paintGroupSpecified is True.
        ''' </summary>
        Private paintGroupField As Short
        
        Private paintGroupFieldSpecified As Boolean
        
        Private paintWorkTypeField As PaintWorkType
        
        Private paintWorkTypeFieldSpecified As Boolean
        
        Private paintDescriptionField As String
        
        Private paintAmountField As Double
        
        Private paintAmountFieldSpecified As Boolean
        
        Private paintHoursField As Double
        
        Private paintHoursFieldSpecified As Boolean
        
        Private paintRateField As Double
        
        Private paintRateFieldSpecified As Boolean
        
        Public Property quoteLineChangeIndicator() As QuoteLineChangeIndicator
            Get
                Return Me.quoteLineChangeIndicatorField
            End Get
            Set
                Me.quoteLineChangeIndicatorField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quoteLineChangeIndicatorSpecified() As Boolean
            Get
                Return Me.quoteLineChangeIndicatorFieldSpecified
            End Get
            Set
                Me.quoteLineChangeIndicatorFieldSpecified = value
            End Set
        End Property
        
        Public Property quoteLineNumber() As Short
            Get
                Return Me.quoteLineNumberField
            End Get
            Set
                Me.quoteLineNumberField = value
            End Set
        End Property
        
        Public Property paintGroup() As Short
            Get
                Return Me.paintGroupField
            End Get
            Set
                Me.paintGroupField = value
            End Set
        End Property
        
        ''' <summary>
        ''' If this is left False, the group is dropped from the XML even when paintGroup has been
        ''' assigned.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property paintGroupSpecified() As Boolean
            Get
                Return Me.paintGroupFieldSpecified
            End Get
            Set
                Me.paintGroupFieldSpecified = value
            End Set
        End Property
        
        Public Property paintWorkType() As PaintWorkType
            Get
                Return Me.paintWorkTypeField
            End Get
            Set
                Me.paintWorkTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property paintWorkTypeSpecified() As Boolean
            Get
                Return Me.paintWorkTypeFieldSpecified
            End Get
            Set
                Me.paintWorkTypeFieldSpecified = value
            End Set
        End Property
        
        Public Property paintDescription() As String
            Get
                Return Me.paintDescriptionField
            End Get
            Set
                Me.paintDescriptionField = value
            End Set
        End Property
        
        Public Property paintAmount() As Double
            Get
                Return Me.paintAmountField
            End Get
            Set
                Me.paintAmountField = value
            End Set
        End Property
        
        ''' <summary>
        ''' After reading, False here means no paintAmount element arrived, and paintAmount is 0.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property paintAmountSpecified() As Boolean
            Get
                Return Me.paintAmountFieldSpecified
            End Get
            Set
                Me.paintAmountFieldSpecified = value
            End Set
        End Property
        
        Public Property paintHours() As Double
            Get
                Return Me.paintHoursField
            End Get
            Set
                Me.paintHoursField = value
            End Set
        End Property
        
        ''' <summary>
        ''' hours and rate each have their own flag, so either one can be sent without the other.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property paintHoursSpecified() As Boolean
            Get
                Return Me.paintHoursFieldSpecified
            End Get
            Set
                Me.paintHoursFieldSpecified = value
            End Set
        End Property
        
        Public Property paintRate() As Double
            Get
                Return Me.paintRateField
            End Get
            Set
                Me.paintRateField = value
            End Set
        End Property
        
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
    
    ''' <summary>
    ''' Mirrors Paint field for field, with labour names in place of paint names and LabourType in
    ''' place of PaintWorkType. The two classes share no base type, so code that handles both has to
    ''' handle each one separately.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://quote4.webservice.pnet.suncorp.com.au")>  _
    Public Class Labour
        
        Private quoteLineChangeIndicatorField As QuoteLineChangeIndicator
        
        Private quoteLineChangeIndicatorFieldSpecified As Boolean
        
        Private quoteLineNumberField As Short
        
        Private labourGroupField As Short
        
        Private labourGroupFieldSpecified As Boolean
        
        Private labourTypeField As LabourType
        
        Private labourTypeFieldSpecified As Boolean
        
        Private labourDescriptionField As String
        
        ''' <summary>
        ''' For example, labourHours 3 at labourRate 95 does not set labourAmount to 285. All three
        ''' values are stored and flagged separately.
        ''' </summary>
        Private labourAmountField As Double
        
        Private labourAmountFieldSpecified As Boolean
        
        Private labourHoursField As Double
        
        Private labourHoursFieldSpecified As Boolean
        
        Private labourRateField As Double
        
        Private labourRateFieldSpecified As Boolean
        
        Public Property quoteLineChangeIndicator() As QuoteLineChangeIndicator
            Get
                Return Me.quoteLineChangeIndicatorField
            End Get
            Set
                Me.quoteLineChangeIndicatorField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property quoteLineChangeIndicatorSpecified() As Boolean
            Get
                Return Me.quoteLineChangeIndicatorFieldSpecified
            End Get
            Set
                Me.quoteLineChangeIndicatorFieldSpecified = value
            End Set
        End Property
        
        Public Property quoteLineNumber() As Short
            Get
                Return Me.quoteLineNumberField
            End Get
            Set
                Me.quoteLineNumberField = value
            End Set
        End Property
        
        Public Property labourGroup() As Short
            Get
                Return Me.labourGroupField
            End Get
            Set
                Me.labourGroupField = value
            End Set
        End Property
        
        ''' <summary>
        ''' As with paintGroup, a labour group is written only when this flag is True.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property labourGroupSpecified() As Boolean
            Get
                Return Me.labourGroupFieldSpecified
            End Get
            Set
                Me.labourGroupFieldSpecified = value
            End Set
        End Property
        
        Public Property labourType() As LabourType
            Get
                Return Me.labourTypeField
            End Get
            Set
                Me.labourTypeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' If this is False, labourType is left out of the XML. After reading, it shows whether a
        ''' labourType element arrived.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property labourTypeSpecified() As Boolean
            Get
                Return Me.labourTypeFieldSpecified
            End Get
            Set
                Me.labourTypeFieldSpecified = value
            End Set
        End Property
        
        Public Property labourDescription() As String
            Get
                Return Me.labourDescriptionField
            End Get
            Set
                Me.labourDescriptionField = value
            End Set
        End Property
        
        Public Property labourAmount() As Double
            Get
                Return Me.labourAmountField
            End Get
            Set
                Me.labourAmountField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property labourAmountSpecified() As Boolean
            Get
                Return Me.labourAmountFieldSpecified
            End Get
            Set
                Me.labourAmountFieldSpecified = value
            End Set
        End Property
        
        Public Property labourHours() As Double
            Get
                Return Me.labourHoursField
            End Get
            Set
                Me.labourHoursField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property labourHoursSpecified() As Boolean
            Get
                Return Me.labourHoursFieldSpecified
            End Get
            Set
                Me.labourHoursFieldSpecified = value
            End Set
        End Property
        
        Public Property labourRate() As Double
            Get
                Return Me.labourRateField
            End Get
            Set
                Me.labourRateField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The last flag in Labour. Because element order follows declaration order, labourRate is
        ''' written last whenever it is flagged.
        ''' </summary>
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
    
    ''' <summary>
    ''' Holds one quote: a reference, a type and a quoting method, then each kind of line in its own
    ''' array, plus stored totals, GST and a quote total. The totals are plain Double properties
    ''' without Specified flags, so all of them are written, as 0 if never set, and none is computed
    ''' from the arrays.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://quote4.webservice.pnet.suncorp.com.au")>  _
    Public Class QuoteBody
        
        Private quoteReferenceField As String
        
        ''' <summary>
        ''' Neither quoteType nor quotingMethodIndicator has a Specified flag, so neither can be
        ''' switched off the way the line-level members can.
        ''' </summary>
        Private quoteTypeField As QuoteType
        
        Private quotingMethodIndicatorField As QuotingMethodIndicator
        
        ''' <summary>
        ''' Serialized as a labours wrapper element with one labour element per entry. A Nothing
        ''' array writes no wrapper, and a zero-length array writes an empty wrapper.
        ''' </summary>
        Private laboursField() As Labour
        
        ''' <summary>
        ''' Not recomputed from laboursField. For example, two labour lines of 100 and 150 leave
        ''' this at 0 unless the caller stores 250.
        ''' </summary>
        Private labourTotalField As Double
        
        Private paintsField() As Paint
        
        Private paintTotalField As Double
        
        Private partsField() As Part
        
        Private partTotalField As Double
        
        Private partMarkUpTotalField As Double
        
        ''' <summary>
        ''' Stored separately from quoteTotal. This class does not settle whether quoteTotal already
        ''' includes gst.
        ''' </summary>
        Private gstField As Double
        
        Private quoteTotalField As Double
        
        Private reportItemsField() As ReportItem
        
        Private subletsField() As Sublet
        
        Private subletTotalField As Double
        
        Public Property quoteReference() As String
            Get
                Return Me.quoteReferenceField
            End Get
            Set
                Me.quoteReferenceField = value
            End Set
        End Property
        
        Public Property quoteType() As QuoteType
            Get
                Return Me.quoteTypeField
            End Get
            Set
                Me.quoteTypeField = value
            End Set
        End Property
        
        Public Property quotingMethodIndicator() As QuotingMethodIndicator
            Get
                Return Me.quotingMethodIndicatorField
            End Get
            Set
                Me.quotingMethodIndicatorField = value
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable:=false on the item means that Nothing entries in the array are not written as
        ''' nil labour elements.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("labour", IsNullable:=false)>  _
        Public Property labours() As Labour()
            Get
                ' The getter hands out the stored array itself, so changing an entry through it
                ' changes this QuoteBody.
                Return Me.laboursField
            End Get
            Set
                Me.laboursField = value
            End Set
        End Property
        
        Public Property labourTotal() As Double
            Get
                Return Me.labourTotalField
            End Get
            Set
                Me.labourTotalField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Uses the same wrapper pattern as labours: a paints element containing paint elements,
        ''' left out entirely when the array is Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("paint", IsNullable:=false)>  _
        Public Property paints() As Paint()
            Get
                Return Me.paintsField
            End Get
            Set
                Me.paintsField = value
            End Set
        End Property
        
        Public Property paintTotal() As Double
            Get
                Return Me.paintTotalField
            End Get
            Set
                Me.paintTotalField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Part lines are wrapped the same way, and each entry becomes a part element.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("part", IsNullable:=false)>  _
        Public Property parts() As Part()
            Get
                Return Me.partsField
            End Get
            Set
                Me.partsField = value
            End Set
        End Property
        
        Public Property partTotal() As Double
            Get
                Return Me.partTotalField
            End Get
            Set
                Me.partTotalField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Kept separate from partTotal. This class only stores both values, so it does not settle
        ''' whether partTotal already includes the mark-up.
        ''' </summary>
        Public Property partMarkUpTotal() As Double
            Get
                Return Me.partMarkUpTotalField
            End Get
            Set
                Me.partMarkUpTotalField = value
            End Set
        End Property
        
        Public Property gst() As Double
            Get
                Return Me.gstField
            End Get
            Set
                Me.gstField = value
            End Set
        End Property
        
        ''' <summary>
        ''' For example, with labourTotal 250, paintTotal 200 and partTotal 91, quoteTotal still
        ''' reads 0 until the caller assigns it.
        ''' </summary>
        Public Property quoteTotal() As Double
            Get
                Return Me.quoteTotalField
            End Get
            Set
                Me.quoteTotalField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Report items have no matching total, unlike the other line arrays.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("reportItem", IsNullable:=false)>  _
        Public Property reportItems() As ReportItem()
            Get
                Return Me.reportItemsField
            End Get
            Set
                Me.reportItemsField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlArrayItemAttribute("sublet", IsNullable:=false)>  _
        Public Property sublets() As Sublet()
            Get
                Return Me.subletsField
            End Get
            Set
                Me.subletsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Declared after sublets, so subletTotal is written last, after gst and quoteTotal rather
        ''' than next to the other totals.
        ''' </summary>
        Public Property subletTotal() As Double
            Get
                Return Me.subletTotalField
            End Get
            Set
                Me.subletTotalField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Vehicle details whose members match ExtraVehicleInformation name for name and type for type.
    ''' Because they are separate classes, one cannot be assigned to the other, and values have to
    ''' be copied member by member.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://quote4.webservice.pnet.suncorp.com.au")>  _
    Public Class QuoteExtraVehicleInformation
        
        Private makeField As String
        
        ''' <summary>
        ''' A nullable Short with IsNullable:=true. Nothing writes a yearOfManufacture element
        ''' marked nil instead of omitting it, so the element is always present.
        ''' </summary>
        Private yearOfManufactureField As System.Nullable(Of Short)
        
        ''' <summary>
        ''' Accepts any Short. Nothing limits it to 1 through 12, so a value of 13 is written
        ''' unchanged.
        ''' </summary>
        Private monthOfManufactureField As System.Nullable(Of Short)
        
        Private bodyShapeField As String
        
        Private transmissionTypeField As String
        
        ''' <summary>
        ''' Held as a string rather than a number, so any text is accepted, and arithmetic on it
        ''' requires parsing first.
        ''' </summary>
        Private numberOfCylindersField As String
        
        Private vinChassisField As String
        
        ''' <summary>
        ''' Neither color nor paintType has a Specified flag or a nullable wrapper, so their
        ''' presence cannot be switched off per instance the way the flagged line-item members can.
        ''' </summary>
        Private colorField As ColorCode
        
        Private paintTypeField As PaintType
        
        ''' <summary>
        ''' Nothing is written as a nil element, so an odometer of 0 and an unknown odometer remain
        ''' distinct in the XML.
        ''' </summary>
        Private odometerField As System.Nullable(Of Integer)
        
        ''' <summary>
        ''' No unit or range is enforced here; the number is written as set.
        ''' </summary>
        Private fuelLevelField As System.Nullable(Of Short)
        
        ''' <summary>
        ''' damageDescription and oldDamageDescription are two independent strings, and nothing
        ''' links or merges them.
        ''' </summary>
        Private damageDescriptionField As String
        
        Private oldDamageDescriptionField As String
        
        Public Property make() As String
            Get
                Return Me.makeField
            End Get
            Set
                Me.makeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property yearOfManufacture() As System.Nullable(Of Short)
            Get
                Return Me.yearOfManufactureField
            End Get
            Set
                Me.yearOfManufactureField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property monthOfManufacture() As System.Nullable(Of Short)
            Get
                Return Me.monthOfManufactureField
            End Get
            Set
                Me.monthOfManufactureField = value
            End Set
        End Property
        
        Public Property bodyShape() As String
            Get
                Return Me.bodyShapeField
            End Get
            Set
                Me.bodyShapeField = value
            End Set
        End Property
        
        Public Property transmissionType() As String
            Get
                Return Me.transmissionTypeField
            End Get
            Set
                Me.transmissionTypeField = value
            End Set
        End Property
        
        Public Property numberOfCylinders() As String
            Get
                Return Me.numberOfCylindersField
            End Get
            Set
                Me.numberOfCylindersField = value
            End Set
        End Property
        
        Public Property vinChassis() As String
            Get
                Return Me.vinChassisField
            End Get
            Set
                Me.vinChassisField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The value is written under the element name color, taken directly from the property
        ''' name.
        ''' </summary>
        Public Property color() As ColorCode
            Get
                Return Me.colorField
            End Get
            Set
                Me.colorField = value
            End Set
        End Property
        
        Public Property paintType() As PaintType
            Get
                Return Me.paintTypeField
            End Get
            Set
                Me.paintTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property odometer() As System.Nullable(Of Integer)
            Get
                Return Me.odometerField
            End Get
            Set
                Me.odometerField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property fuelLevel() As System.Nullable(Of Short)
            Get
                Return Me.fuelLevelField
            End Get
            Set
                Me.fuelLevelField = value
            End Set
        End Property
        
        Public Property damageDescription() As String
            Get
                Return Me.damageDescriptionField
            End Get
            Set
                Me.damageDescriptionField = value
            End Set
        End Property
        
        Public Property oldDamageDescription() As String
            Get
                Return Me.oldDamageDescriptionField
            End Get
            Set
                Me.oldDamageDescriptionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A customer with separate private and business phone strings; AuthorisedQuoteClaimCustomer
    ''' holds a single phone instead.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://quote4.webservice.pnet.suncorp.com.au")>  _
    Public Class QuoteClaimCustomer
        
        Private titleField As String
        
        Private firstNameField As String
        
        Private surnameField As String
        
        Private companyNameField As String
        
        ''' <summary>
        ''' Each phone string is omitted when it is Nothing, so either number can be sent without
        ''' the other.
        ''' </summary>
        Private privatePhoneNumberField As String
        
        Private businessPhoneNumberField As String
        
        Public Property title() As String
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = value
            End Set
        End Property
        
        Public Property firstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property
        
        Public Property surname() As String
            Get
                Return Me.surnameField
            End Get
            Set
                Me.surnameField = value
            End Set
        End Property
        
        Public Property companyName() As String
            Get
                Return Me.companyNameField
            End Get
            Set
                Me.companyNameField = value
            End Set
        End Property
        
        Public Property privatePhoneNumber() As String
            Get
                Return Me.privatePhoneNumberField
            End Get
            Set
                Me.privatePhoneNumberField = value
            End Set
        End Property
        
        Public Property businessPhoneNumber() As String
            Get
                Return Me.businessPhoneNumberField
            End Get
            Set
                Me.businessPhoneNumberField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Has the same layout as QuoteExtraVehicleInformation, field for field. A change to one class
    ''' leaves the other as it is, so any change has to be made in both to keep the two element
    ''' layouts the same.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://quote4.webservice.pnet.suncorp.com.au")>  _
    Public Class ExtraVehicleInformation
        
        Private makeField As String
        
        ''' <summary>
        ''' As in the quote variant, Nothing here is written as a nil element rather than left out.
        ''' </summary>
        Private yearOfManufactureField As System.Nullable(Of Short)
        
        Private monthOfManufactureField As System.Nullable(Of Short)
        
        Private bodyShapeField As String
        
        Private transmissionTypeField As String
        
        Private numberOfCylindersField As String
        
        Private vinChassisField As String
        
        Private colorField As ColorCode
        
        Private paintTypeField As PaintType
        
        ''' <summary>
        ''' A nullable Integer with IsNullable:=true, so the odometer element is always present,
        ''' holding either a number or a nil marker.
        ''' </summary>
        Private odometerField As System.Nullable(Of Integer)
        
        Private fuelLevelField As System.Nullable(Of Short)
        
        Private damageDescriptionField As String
        
        Private oldDamageDescriptionField As String
        
        Public Property make() As String
            Get
                Return Me.makeField
            End Get
            Set
                Me.makeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property yearOfManufacture() As System.Nullable(Of Short)
            Get
                Return Me.yearOfManufactureField
            End Get
            Set
                Me.yearOfManufactureField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property monthOfManufacture() As System.Nullable(Of Short)
            Get
                Return Me.monthOfManufactureField
            End Get
            Set
                Me.monthOfManufactureField = value
            End Set
        End Property
        
        Public Property bodyShape() As String
            Get
                Return Me.bodyShapeField
            End Get
            Set
                Me.bodyShapeField = value
            End Set
        End Property
        
        Public Property transmissionType() As String
            Get
                Return Me.transmissionTypeField
            End Get
            Set
                Me.transmissionTypeField = value
            End Set
        End Property
        
        Public Property numberOfCylinders() As String
            Get
                Return Me.numberOfCylindersField
            End Get
            Set
                Me.numberOfCylindersField = value
            End Set
        End Property
        
        Public Property vinChassis() As String
            Get
                Return Me.vinChassisField
            End Get
            Set
                Me.vinChassisField = value
            End Set
        End Property
        
        Public Property color() As ColorCode
            Get
                Return Me.colorField
            End Get
            Set
                Me.colorField = value
            End Set
        End Property
        
        Public Property paintType() As PaintType
            Get
                Return Me.paintTypeField
            End Get
            Set
                Me.paintTypeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property odometer() As System.Nullable(Of Integer)
            Get
                Return Me.odometerField
            End Get
            Set
                Me.odometerField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property fuelLevel() As System.Nullable(Of Short)
            Get
                Return Me.fuelLevelField
            End Get
            Set
                Me.fuelLevelField = value
            End Set
        End Property
        
        Public Property damageDescription() As String
            Get
                Return Me.damageDescriptionField
            End Get
            Set
                Me.damageDescriptionField = value
            End Set
        End Property
        
        Public Property oldDamageDescription() As String
            Get
                Return Me.oldDamageDescriptionField
            End Get
            Set
                Me.oldDamageDescriptionField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A customer with a name only: four strings and no phone fields.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://quote4.webservice.pnet.suncorp.com.au")>  _
    Public Class ClaimCustomer
        
        Private titleField As String
        
        Private firstNameField As String
        
        Private surnameField As String
        
        Private companyNameField As String
        
        Public Property title() As String
            Get
                Return Me.titleField
            End Get
            Set
                Me.titleField = value
            End Set
        End Property
        
        Public Property firstName() As String
            Get
                Return Me.firstNameField
            End Get
            Set
                Me.firstNameField = value
            End Set
        End Property
        
        Public Property surname() As String
            Get
                Return Me.surnameField
            End Get
            Set
                Me.surnameField = value
            End Set
        End Property
        
        Public Property companyName() As String
            Get
                Return Me.companyNameField
            End Get
            Set
                Me.companyNameField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' A single mail entry made of a message identifier and a mail type. mailType has no Specified
    ''' flag, so it is written with every Mail.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://quote4.webservice.pnet.suncorp.com.au")>  _
    Public Class Mail
        
        ''' <summary>
        ''' Nothing leaves out the messageId element. Nothing here checks that identifiers are
        ''' unique among the mails in a response.
        ''' </summary>
        Private messageIdField As String
        
        Private mailTypeField As MailType
        
        Public Property messageId() As String
            Get
                Return Me.messageIdField
            End Get
            Set
                Me.messageIdField = value
            End Set
        End Property
        
        Public Property mailType() As MailType
            Get
                Return Me.mailTypeField
            End Get
            Set
                Me.mailTypeField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' An unnamed schema type, like getMails, that holds nothing but the mails array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3221.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://quote4.webservice.pnet.suncorp.com.au")>  _
    Public Class getMailsResponse
        
        ''' <summary>
        ''' When reading, a missing mails wrapper leaves this Nothing, while an empty wrapper gives
        ''' a zero-length array, so code that iterates over it has to handle both cases.
        ''' </summary>
        Private mailsField() As Mail
        
        ''' <summary>
        ''' Each entry is written as a mail element inside the wrapper, and Nothing entries are
        ''' skipped rather than written as nil.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("mail", IsNullable:=false)>  _
        Public Property mails() As Mail()
            Get
                Return Me.mailsField
            End Get
            Set
                Me.mailsField = value
            End Set
        End Property
    End Class
    
End Namespace
