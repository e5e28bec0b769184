' Defines the completion arguments and handler delegates for the asynchronous calls of a SOAP
' web-service client, plus the enumerations exchanged in its XML messages. Each class whose name
' ends in CompletedEventArgs stores the raw results array, any exception, a cancel flag and the
' caller's user state, and each delegate takes one of these as its e argument. Reading Result
' first rethrows a stored error or cancellation, then casts the first array element to the typed
' response. XmlSerializer maps the enumerations to text by member name in the given XML namespace,
' so their names, not their numeric values, travel in the messages.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace Audatex

    ''' <summary>
    ''' Carries the outcome of an asynchronous quote download to its handler. DebuggerStepThrough
    ''' keeps the debugger from stepping into these members, and the "code" designer category makes
    ''' the designer open the class as code instead of as a component.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class downloadQuoteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw output array of the call. Only its first element is ever read, as the typed
        ''' response, and the array reference passed in is kept as given.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in the same assembly can create these arguments. The exception,
        ''' cancelled and userState values go straight to the base class, which exposes them as
        ''' Error, Cancelled and UserState.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As downloadQuoteResponse
            Get
                ' Runs before any cast. A cancelled call raises InvalidOperationException, and a
                ' set Error raises TargetInvocationException wrapping that error, so handlers
                ' should check Cancelled and Error before reading Result.
                Me.RaiseExceptionIfNecessary
                ' Index 0 must exist. A Nothing array throws NullReferenceException and an empty
                ' one throws IndexOutOfRangeException. A Nothing element returns Nothing, and an
                ' element of another type throws InvalidCastException.
                Return CType(Me.results(0),downloadQuoteResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Task-list counterpart of the quote-download arguments above, with the same error and
    ''' cancellation rethrow followed by a cast of results(0).
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getTaskListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Returns only after a successful, uncancelled call. Otherwise the base check throws
        ''' instead.
        ''' </summary>
        Public ReadOnly Property Result() As getTaskListResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),getTaskListResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Vehicle-information completion arguments. These store and read the results array exactly as
    ''' the classes above do.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getVehicleInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As getVehicleInfoResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),getVehicleInfoResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Claim-information completion arguments. As with the others, the typed response is the first
    ''' element of the results array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getClaimInfoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As getClaimInfoResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),getClaimInfoResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' File-list completion arguments, following the same store-then-cast pattern.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getFileListCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As getFileListResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),getFileListResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' File-download completion arguments. Result throws rather than returning a partial value when
    ''' the call failed or was cancelled.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class downloadFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As downloadFileResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),downloadFileResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' File-submission completion arguments, built with the same four values as the other
    ''' completion classes.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class submitFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As submitFileResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),submitFileResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Labour-submission completion arguments, with the same Result contract as the classes above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class submitLabourCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As submitLabourResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),submitLabourResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Paint-submission completion arguments, using the same results(0) cast.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class submitPaintCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As submitPaintResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),submitPaintResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Quote-submission completion arguments, the last completion class in this file.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class submitQuoteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As submitQuoteResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),submitQuoteResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Handler signature for task-list completion. The sender arrives as Object, so a handler must
    ''' cast it to reach the raising object's members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
    Public Delegate Sub getTaskListCompletedEventHandler(ByVal sender As Object, ByVal e As getTaskListCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for quote-download completion. The e argument supplies the typed response
    ''' through Result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
    Public Delegate Sub downloadQuoteCompletedEventHandler(ByVal sender As Object, ByVal e As downloadQuoteCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for file-download completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
    Public Delegate Sub downloadFileCompletedEventHandler(ByVal sender As Object, ByVal e As downloadFileCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for paint-submission completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
    Public Delegate Sub submitPaintCompletedEventHandler(ByVal sender As Object, ByVal e As submitPaintCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for labour-submission completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
    Public Delegate Sub submitLabourCompletedEventHandler(ByVal sender As Object, ByVal e As submitLabourCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for quote-submission completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
    Public Delegate Sub submitQuoteCompletedEventHandler(ByVal sender As Object, ByVal e As submitQuoteCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for file-submission completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
    Public Delegate Sub submitFileCompletedEventHandler(ByVal sender As Object, ByVal e As submitFileCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for sublet-submission completion, taking submitSubletsCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
    Public Delegate Sub submitSubletsCompletedEventHandler(ByVal sender As Object, ByVal e As submitSubletsCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for parts-submission completion, taking submitPartsCompletedEventArgs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
    Public Delegate Sub submitPartsCompletedEventHandler(ByVal sender As Object, ByVal e As submitPartsCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for claim-information completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
    Public Delegate Sub getClaimInfoCompletedEventHandler(ByVal sender As Object, ByVal e As getClaimInfoCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for vehicle-information completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
    Public Delegate Sub getVehicleInfoCompletedEventHandler(ByVal sender As Object, ByVal e As getVehicleInfoCompletedEventArgs)

    ''' <summary>
    ''' Handler signature for file-list completion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.7.3062.0")>  _
    Public Delegate Sub getFileListCompletedEventHandler(ByVal sender As Object, ByVal e As getFileListCompletedEventArgs)

    ''' <summary>
    ''' XmlSerializer writes values as the member name text, for example "REPR", in the stated
    ''' namespace. Renaming a member therefore changes what is sent and accepted, and incoming text
    ''' that matches no member makes deserialization throw.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Enum LabourType
        ''' <summary>
        ''' Members take Int32 values from 0 in declaration order, so RR is 0 and PLAS is 5.
        ''' Reordering changes these numbers but not the XML text.
        ''' </summary>
        RR
        REPR
        OTH
        RI
        MECH
        PLAS
    End Enum

    ''' <summary>
    ''' Serialized by name like the other enumerations here, so "main", "sup1" and so on are the
    ''' exact wire values.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Enum Calculation
        main
        sup1
        sup2
        sup3
        ''' <summary>
        ''' Its numeric value is 4, one above sup3, so any numeric ordering of Calculation places it
        ''' after sup3.
        ''' </summary>
        inProgress
    End Enum

    ''' <summary>
    ''' IncludeInSchema false leaves this enum out of any XML schema exported for these types, so it
    ''' exists only on the .NET side. The names of its members are the XML names it maps to.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com", IncludeInSchema:=false)>  _
    Public Enum ItemsChoiceType
        claimNumber
        displayName
        quoteRequestNumber
        quoteRequestVersionNumber
    End Enum

    ''' <summary>
    ''' Serialized by member name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Enum LossParty
        ''' <summary>
        ''' As the first member, its value is 0, the default of any LossParty field. A field that is
        ''' never assigned therefore reads as thirdParty rather than as no value.
        ''' </summary>
        thirdParty
        insured
    End Enum

    ''' <summary>
    ''' Part categories, serialized by member name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Enum PartType
        ''' <summary>
        ''' The brackets only escape the Visual Basic keyword New. The member is named NEW, and
        ''' XmlSerializer writes it as "NEW".
        ''' </summary>
        [NEW]
        RECY
        EXCH
        ALTN
        AFT
        CAFT
        AFTA
        PAR
    End Enum

    ''' <summary>
    ''' Paint work categories. OTH here is a separate member from LabourType.OTH, so the two are not
    ''' interchangeable without conversion.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Enum PaintWorkType
        PAIN
        PAINM
        OTH
    End Enum

    ''' <summary>
    ''' Quote categories, sent as their member names.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Enum QuoteType
        R
        S
        ADJR
        ADJS
        AUTR
        AUTS
    End Enum

    ''' <summary>
    ''' Same four members as ItemsChoiceType but a distinct type. A cast between them maps by
    ''' numeric value, so the member order must stay identical for such casts to keep the names
    ''' aligned.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com", IncludeInSchema:=false)>  _
    Public Enum ItemsChoiceType1
        claimNumber
        displayName
        quoteRequestNumber
        quoteRequestVersionNumber
    End Enum

    ''' <summary>
    ''' C is 0 and H is 1. The single letters themselves are the XML text.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Enum QuotingMethodIndicator
        C
        H
    End Enum

    ''' <summary>
    ''' Another distinct copy of the four-member choice enum, kept out of exported schemas like the
    ''' others.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com", IncludeInSchema:=false)>  _
    Public Enum ItemsChoiceType2
        claimNumber
        displayName
        quoteRequestNumber
        quoteRequestVersionNumber
    End Enum

    ''' <summary>
    ''' Distinct copy of the choice enum. Its values line up with the other copies only while the
    ''' member order matches.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com", IncludeInSchema:=false)>  _
    Public Enum ItemsChoiceType3
        claimNumber
        displayName
        quoteRequestNumber
        quoteRequestVersionNumber
    End Enum

    ''' <summary>
    ''' Distinct copy of the choice enum, with claimNumber as 0 through quoteRequestVersionNumber as
    ''' 3.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com", IncludeInSchema:=false)>  _
    Public Enum ItemsChoiceType4
        claimNumber
        displayName
        quoteRequestNumber
        quoteRequestVersionNumber
    End Enum

    ''' <summary>
    ''' Distinct copy of the choice enum, excluded from exported schemas.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com", IncludeInSchema:=false)>  _
    Public Enum ItemsChoiceType5
        claimNumber
        displayName
        quoteRequestNumber
        quoteRequestVersionNumber
    End Enum

    ''' <summary>
    ''' INT is 0 and EXT is 1. An unassigned field of this type reads as INT.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Enum SubletManagement
        INT
        EXT
    End Enum

    ''' <summary>
    ''' Distinct copy of the choice enum. Keep its member names unchanged, because they are the
    ''' names it maps to in XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com", IncludeInSchema:=false)>  _
    Public Enum ItemsChoiceType6
        claimNumber
        displayName
        quoteRequestNumber
        quoteRequestVersionNumber
    End Enum

    ''' <summary>
    ''' Has forty-five members, valued 0 to 44 in declaration order, each sent as its name.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Enum SubletType
        ALRM
        BLBR
        BUMP
        CPTR
        DCLS
        ELTR
        ENGN
        EXHS
        FLTK
        HLMP
        LPG
        PHNE
        PNTP
        RADI
        RSTP
        SFTP
        SGNW
        SUSP
        TOWB
        TRIM
        TRNS
        TYRE
        WHEL
        WLGN
        ''' <summary>
        ''' OTH is not the last member. It has value 24, and DIFF through THEFTREPORT follow it with
        ''' values 25 to 44.
        ''' </summary>
        OTH
        DIFF
        MECH
        SSYS
        RCDR
        CHASSIS
        CONDENSER
        COOLING
        DATADOT
        DVD
        FUELCONTAMINATION
        KEYSLOCKS
        MECHANICALREPORT
        MOTORGLASS
        OCCUPANTSAFETY
        PANELWORK
        PDR
        SATNAV
        SHARPS
        SUNROOF
        THEFTREPORT
    End Enum

    ''' <summary>
    ''' all is an ordinary member with value 4. It carries no Flags attribute, so its value does not
    ''' combine the other members.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com")>  _
    Public Enum View
        open
        closed
        sent
        copied
        all
    End Enum

    ''' <summary>
    ''' Distinct copy of the choice enum, matching the others by name and order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com", IncludeInSchema:=false)>  _
    Public Enum ItemsChoiceType7
        claimNumber
        displayName
        quoteRequestNumber
        quoteRequestVersionNumber
    End Enum

    ''' <summary>
    ''' Distinct copy of the choice enum. Casts between copies rely on the shared member order.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com", IncludeInSchema:=false)>  _
    Public Enum ItemsChoiceType8
        claimNumber
        displayName
        quoteRequestNumber
        quoteRequestVersionNumber
    End Enum

    ''' <summary>
    ''' Distinct copy of the choice enum, excluded from exported schemas.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com", IncludeInSchema:=false)>  _
    Public Enum ItemsChoiceType9
        claimNumber
        displayName
        quoteRequestNumber
        quoteRequestVersionNumber
    End Enum

    ''' <summary>
    ''' Final copy of the choice enum, with the same four members and the same 0 to 3 values as the
    ''' others.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.7.3163.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://ws.axnbusiness.b2b.audatex.com", IncludeInSchema:=false)>  _
    Public Enum ItemsChoiceType10
        claimNumber
        displayName
        quoteRequestNumber
        quoteRequestVersionNumber
    End Enum

End Namespace
