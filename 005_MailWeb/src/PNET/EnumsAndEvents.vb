Imports System.Xml.Serialization

' The Quote4 reference's enums, the messages that Types.vb and Messages.vb lack, and the
' completion delegates and event data of Quote4's ...Async calls.
' 011 compiles it too (QUOTE4_1), into its own namespace MailWebAN.PNET, for Quote4_1, where its
' messages take Quote4_1's namespace.
#If Not QUOTE4_1 Then
Namespace PNET
#End If

    ''' <summary>The namespace of the messages below: Quote4's, or Quote4_1's where 011 compiles them.</summary>
    Friend Module Quote4Messages
#If QUOTE4_1 Then
        ''' <summary>
        ''' A Const, so the attribute arguments below can use it; one build symbol moves every
        ''' message class here into the same XML namespace at once, and XmlSerializer then matches
        ''' only elements in that namespace.
        ''' </summary>
        Friend Const XmlNamespace As String = "http://quote4_1.webservice.pnet.suncorp.com.au"
#Else
        ''' <summary>
        ''' Taken whenever QUOTE4_1 is not defined, which is also when the Namespace PNET wrapper
        ''' above is compiled in.
        ''' </summary>
        Friend Const XmlNamespace As String = "http://quote4.webservice.pnet.solvatra.com.au"
#End If
    End Module

    ''' <summary>The mail types that PNetMail reads; XmlSerializer refuses any other value.</summary>
    Public Enum MailType
        ''' <summary>
        ''' XmlSerializer reads and writes these members by their exact names, so the spelling is
        ''' the wire value. The MailWeb tests read one mail of each of these twelve types, each
        ''' through its own operation.
        ''' </summary>
        QREQ
        QMQR
        ADQT
        AUQT
        EWAP
        ARES
        RRQT
        QRCN
        QTDL
        BACA
        MANQ
        BCQR
    End Enum

    ''' <summary>
    ''' JPEG is the only member, so XmlSerializer fails to read any other image type text rather
    ''' than mapping it to a default.
    ''' </summary>
    Public Enum ImageType
        JPEG
    End Enum

    ''' <summary>
    ''' The MailWeb tests expect photos to go with a quote only when it is sent as a draft.
    ''' </summary>
    Public Enum QuoteSubmissionStatusType
        Draft
        Submitted
    End Enum

    ''' <summary>
    ''' One-letter members; as with every enum here, the letters themselves are what goes over the
    ''' wire.
    ''' </summary>
    Public Enum QuoteLineChangeIndicator
        A
        C
        D
        U
    End Enum

    ''' <summary>
    ''' Members in upper case as the wire carries them; renaming one changes the XML that is written
    ''' and accepted.
    ''' </summary>
    Public Enum SubletType
        ALRM
        BLBR
    End Enum

    ''' <summary>
    ''' Same rule: member names are the wire values, so they stay upper case.
    ''' </summary>
    Public Enum SubletManagement
        INT
        EXT
    End Enum

    Public Enum PartType
        ''' <summary>
        ''' NEW is bracketed because New is a Visual Basic keyword; XmlSerializer still writes and
        ''' reads it as NEW.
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
    ''' PAIN and PAINM are distinct values; the serializer compares the whole text, so one is never
    ''' read as the other.
    ''' </summary>
    Public Enum PaintWorkType
        PAIN
        PAINM
        OTH
    End Enum

    ''' <summary>
    ''' OTH also appears in PaintWorkType, but the two are separate types, so a value of one does
    ''' not convert to the other without a cast.
    ''' </summary>
    Public Enum LabourType
        RR
        REPR
        OTH
        RI
        MECH
        PLAS
    End Enum

    ''' <summary>
    ''' Six members; text outside these names makes deserialization of the whole message fail.
    ''' </summary>
    Public Enum QuoteType
        R
        S
        ADJR
        ADJS
        AUTR
        AUTS
    End Enum

    ''' <summary>
    ''' Same members as QrQuotingMethodIndicator below, but a different type, so moving a value
    ''' between them needs a conversion by name or number.
    ''' </summary>
    Public Enum QuotingMethodIndicator
        C
        H
    End Enum

    ''' <summary>
    ''' Kept apart from QuotingMethodIndicator; its members match it one for one in both name and
    ''' order.
    ''' </summary>
    Public Enum QrQuotingMethodIndicator
        C
        H
    End Enum

    ''' <summary>
    ''' ColorCode and PaintType below have identical members, yet neither type converts implicitly
    ''' to the other.
    ''' </summary>
    Public Enum ColorCode
        SOLID
        METALLIC
        PEARL
    End Enum

    ''' <summary>
    ''' Same three members as ColorCode, in the same order, so a numeric cast between them keeps the
    ''' meaning.
    ''' </summary>
    Public Enum PaintType
        SOLID
        METALLIC
        PEARL
    End Enum

    ''' <summary>
    ''' Two members; any other text in this field rejects the message.
    ''' </summary>
    Public Enum ClaimManager
        INSURER
        REPAIRER
    End Enum

    ''' <summary>
    ''' OTHER is the only reason code this build can read or write.
    ''' </summary>
    Public Enum ReasonCodes
        OTHER
    End Enum

    ''' <summary>
    ''' No members: any child elements of the response are skipped by XmlSerializer, which by
    ''' default ignores elements it does not know, so the call only signals completion.
    ''' </summary>
    <XmlTypeAttribute(AnonymousType:=True, [Namespace]:=Quote4Messages.XmlNamespace)>  _
    Public Class getBackoutAssmntResponse
    End Class

    ''' <summary>
    ''' The request for backing out a cancelled quote request; the MailWeb tests expect BCQR mails
    ''' to be saved as this call's response.
    ''' </summary>
    <XmlTypeAttribute(AnonymousType:=True, [Namespace]:=Quote4Messages.XmlNamespace)>  _
    Public Class getBackoutCancelledQR
        ''' <summary>
        ''' Serialized as a child element named credential, in the namespace set by the attribute
        ''' above.
        ''' </summary>
        Public Property credential() As Credential
        ''' <summary>
        ''' Left as Nothing, XmlSerializer omits the element from the request.
        ''' </summary>
        Public Property messageId() As String
    End Class

    ''' <summary>
    ''' Empty, like getBackoutAssmntResponse, so the reply's content is not read into any field.
    ''' </summary>
    <XmlTypeAttribute(AnonymousType:=True, [Namespace]:=Quote4Messages.XmlNamespace)>  _
    Public Class getBackoutCancelledQRResponse
    End Class

    ''' <summary>
    ''' Carries only the credential element when serialized.
    ''' </summary>
    <XmlTypeAttribute(AnonymousType:=True, [Namespace]:=Quote4Messages.XmlNamespace)>  _
    Public Class updateRepairStatus
        Public Property credential() As Credential
    End Class

    ''' <summary>
    ''' Empty response; completion of the call is its only result.
    ''' </summary>
    <XmlTypeAttribute(AnonymousType:=True, [Namespace]:=Quote4Messages.XmlNamespace)>  _
    Public Class updateRepairStatusResponse
    End Class

    ''' <summary>
    ''' One handler type per asynchronous operation; each receives its own args class below, whose
    ''' Result is typed to that operation's response.
    ''' </summary>
    Public Delegate Sub getMailsCompletedEventHandler(ByVal sender As Object, ByVal e As getMailsCompletedEventArgs)
    Public Delegate Sub deleteMailCompletedEventHandler(ByVal sender As Object, ByVal e As deleteMailCompletedEventArgs)
    Public Delegate Sub getQuoteRequestCompletedEventHandler(ByVal sender As Object, ByVal e As getQuoteRequestCompletedEventArgs)
    Public Delegate Sub getPhotoCompletedEventHandler(ByVal sender As Object, ByVal e As getPhotoCompletedEventArgs)
    Public Delegate Sub submitQuoteCompletedEventHandler(ByVal sender As Object, ByVal e As submitQuoteCompletedEventArgs)
    Public Delegate Sub submitPhotoCompletedEventHandler(ByVal sender As Object, ByVal e As submitPhotoCompletedEventArgs)
    Public Delegate Sub getQuoteCompletedEventHandler(ByVal sender As Object, ByVal e As getQuoteCompletedEventArgs)
    Public Delegate Sub getQuoteDeletionCompletedEventHandler(ByVal sender As Object, ByVal e As getQuoteDeletionCompletedEventArgs)
    Public Delegate Sub getReqForRevQteCompletedEventHandler(ByVal sender As Object, ByVal e As getReqForRevQteCompletedEventArgs)
    Public Delegate Sub getQRCancellationCompletedEventHandler(ByVal sender As Object, ByVal e As getQRCancellationCompletedEventArgs)
    Public Delegate Sub getAdjustedQuoteCompletedEventHandler(ByVal sender As Object, ByVal e As getAdjustedQuoteCompletedEventArgs)
    Public Delegate Sub getAuthorisedQuoteCompletedEventHandler(ByVal sender As Object, ByVal e As getAuthorisedQuoteCompletedEventArgs)
    Public Delegate Sub getAssmntResultCompletedEventHandler(ByVal sender As Object, ByVal e As getAssmntResultCompletedEventArgs)
    Public Delegate Sub getBackoutAssmntCompletedEventHandler(ByVal sender As Object, ByVal e As getBackoutAssmntCompletedEventArgs)
    Public Delegate Sub getBackoutCancelledQRCompletedEventHandler(ByVal sender As Object, ByVal e As getBackoutCancelledQRCompletedEventArgs)
    Public Delegate Sub updateRepairStatusCompletedEventHandler(ByVal sender As Object, ByVal e As updateRepairStatusCompletedEventArgs)

    ''' <summary>
    ''' Every args class below has this same shape: a results array from the proxy's invocation,
    ''' with the typed response at index 0.
    ''' </summary>
    Public Class getMailsCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Holds the raw return values; only element 0 is ever read.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly builds it; the base class keeps the error, the
        ''' cancel flag and the caller's state object.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As getMailsResponse
            Get
                ' Throws when the call failed or was cancelled, so a handler must check Error or
                ' Cancelled first or catch the exception.
                Me.RaiseExceptionIfNecessary
                ' CType lets Nothing through as Nothing, but raises InvalidCastException if
                ' element 0 holds any other type.
                Return CType(Me.results(0),getMailsResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same pattern as getMailsCompletedEventArgs, typed to deleteMailResponse.
    ''' </summary>
    Public Class deleteMailCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As deleteMailResponse
            Get
                ' A failed deletion surfaces here as an exception, not as a Nothing result.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),deleteMailResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Typed to getQuoteRequestResponse; the response comes from results(0).
    ''' </summary>
    Public Class getQuoteRequestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As getQuoteRequestResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),getQuoteRequestResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Photo download results; a failed call throws when Result is read.
    ''' </summary>
    Public Class getPhotoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As getPhotoResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),getPhotoResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Typed to submitQuoteResponse; same error and cancel handling as the classes above.
    ''' </summary>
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
    ''' Result of a photo upload, read from results(0).
    ''' </summary>
    Public Class submitPhotoCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As submitPhotoResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),submitPhotoResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' The MailWeb tests expect a QMQR mail to be saved as a getQuoteResponse, so this type also
    ''' carries that mail's reply.
    ''' </summary>
    Public Class getQuoteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As getQuoteResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),getQuoteResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Typed to getQuoteDeletionResponse.
    ''' </summary>
    Public Class getQuoteDeletionCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As getQuoteDeletionResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),getQuoteDeletionResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Same pattern, typed to getReqForRevQteResponse.
    ''' </summary>
    Public Class getReqForRevQteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As getReqForRevQteResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),getReqForRevQteResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Typed to getQRCancellationResponse.
    ''' </summary>
    Public Class getQRCancellationCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As getQRCancellationResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),getQRCancellationResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Typed to getAdjustedQuoteResponse.
    ''' </summary>
    Public Class getAdjustedQuoteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As getAdjustedQuoteResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),getAdjustedQuoteResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Typed to getAuthorisedQuoteResponse.
    ''' </summary>
    Public Class getAuthorisedQuoteCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As getAuthorisedQuoteResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),getAuthorisedQuoteResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Typed to getAssmntResultResponse.
    ''' </summary>
    Public Class getAssmntResultCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As getAssmntResultResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),getAssmntResultResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Its Result is the empty getBackoutAssmntResponse defined above, so success is told only by
    ''' Result not throwing.
    ''' </summary>
    Public Class getBackoutAssmntCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As getBackoutAssmntResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),getBackoutAssmntResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Result is the empty getBackoutCancelledQRResponse above; reading it confirms that the call
    ''' succeeded.
    ''' </summary>
    Public Class getBackoutCancelledQRCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As getBackoutCancelledQRResponse
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),getBackoutCancelledQRResponse)
            End Get
        End Property
    End Class

    ''' <summary>
    ''' Result is the empty updateRepairStatusResponse above.
    ''' </summary>
    Public Class updateRepairStatusCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        Public ReadOnly Property Result() As updateRepairStatusResponse
            Get
                ' Reading Result is how a handler learns whether the status update failed.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),updateRepairStatusResponse)
            End Get
        End Property
    End Class

#If Not QUOTE4_1 Then
End Namespace
#End If
