' The completion delegates of OrmService's ...Async calls, and the event data of the calls
' that Reference.vb has none for.

Public Delegate Sub testConnectionCompletedEventHandler(ByVal sender As Object, ByVal e As testConnectionCompletedEventArgs)
''' <summary>
''' One handler type per operation. Each takes that operation's own event data, whose Result gives
''' the returned value.
''' </summary>
Public Delegate Sub sendXMLCompletedEventHandler(ByVal sender As Object, ByVal e As sendXMLCompletedEventArgs)
Public Delegate Sub sendImageCompletedEventHandler(ByVal sender As Object, ByVal e As sendImageCompletedEventArgs)
Public Delegate Sub ackXMLCompletedEventHandler(ByVal sender As Object, ByVal e As ackXMLCompletedEventArgs)
Public Delegate Sub ackImageCompletedEventHandler(ByVal sender As Object, ByVal e As ackImageCompletedEventArgs)
Public Delegate Sub ackAcknowledgementCompletedEventHandler(ByVal sender As Object, ByVal e As ackAcknowledgementCompletedEventArgs)
Public Delegate Sub getXMLCompletedEventHandler(ByVal sender As Object, ByVal e As getXMLCompletedEventArgs)
Public Delegate Sub getImageCompletedEventHandler(ByVal sender As Object, ByVal e As getImageCompletedEventArgs)
Public Delegate Sub getAcknowledgementCompletedEventHandler(ByVal sender As Object, ByVal e As getAcknowledgementCompletedEventArgs)

''' <summary>
''' Event data for a finished ackImage call. Its constructor is Friend, so only code in this
''' assembly creates it.
''' </summary>
Public Class ackImageCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    ''' <summary>
    ''' The call's return values as passed to the constructor. Result reads element 0 only.
    ''' </summary>
    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        ' The error, the cancelled flag and the caller's state object go to
        ' AsyncCompletedEventArgs, which Result checks before returning anything.
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As TransactionReport
        Get
            ' RaiseExceptionIfNecessary throws InvalidOperationException when the call was
            ' cancelled. When it failed, it throws TargetInvocationException wrapping the error.
            ' So Result only returns after a successful call.
            Me.RaiseExceptionIfNecessary
            ' A cast, not a conversion: a Nothing first element gives Nothing, and any other type
            ' throws InvalidCastException.
            Return CType(Me.results(0),TransactionReport)
        End Get
    End Property
End Class

''' <summary>
''' Same shape as ackImageCompletedEventArgs, for ackAcknowledgement. Its result is also a
''' TransactionReport.
''' </summary>
Public Class ackAcknowledgementCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As TransactionReport
        Get
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),TransactionReport)
        End Get
    End Property
End Class

''' <summary>
''' Same shape for getXML, but its first result is read as a TransactionReportXML.
''' </summary>
Public Class getXMLCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As TransactionReportXML
        Get
            ' Throws for a cancelled or failed call before the first result is cast.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),TransactionReportXML)
        End Get
    End Property
End Class

''' <summary>
''' Same shape for getImage, with the first result read as a TransactionReportImage.
''' </summary>
Public Class getImageCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As TransactionReportImage
        Get
            ' Throws for a cancelled or failed call before the first result is cast.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),TransactionReportImage)
        End Get
    End Property
End Class

''' <summary>
''' Same shape for getAcknowledgement, whose result, like the ack calls', is a TransactionReport.
''' </summary>
Public Class getAcknowledgementCompletedEventArgs
    Inherits System.ComponentModel.AsyncCompletedEventArgs

    Private results() As Object

    Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
        MyBase.New(exception, cancelled, userState)
        Me.results = results
    End Sub

    Public ReadOnly Property Result() As TransactionReport
        Get
            ' Throws for a cancelled or failed call before the first result is cast.
            Me.RaiseExceptionIfNecessary
            Return CType(Me.results(0),TransactionReport)
        End Get
    End Property
End Class
