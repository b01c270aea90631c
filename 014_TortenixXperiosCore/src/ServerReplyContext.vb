Imports System.Runtime.Serialization

''' <summary>
''' Base for server replies. A new instance reports success, and every SetError, SetFatalError
''' and SetNoConnection call sets Success to False.
''' </summary>
<DataContract>
Public Class ServerReplyContext
    Implements IServerReplyContext, IDisposable

    Private disposedValue As Boolean ' Beantragt, um redundante Aufrufe zu erkennen.

    Public Sub New()
        Success = True
        ErrorContext = Nothing
        ResultInformation = ""
        ' Only SetNoConnection clears this flag.
        InternetConnection = True
        Abort = False
    End Sub

    ''' <summary>
    ''' A reply that reports the given outcome, with no error detail.
    ''' </summary>
    Public Sub New(Success As Boolean)
        Me.New()
        Me.Success = Success
    End Sub

    ''' <summary>
    ''' A reply that reports the given outcome and carries an entity (ReplyEntity): the record read,
    ''' or the view model a load filled.
    ''' </summary>
    Public Sub New(Success As Boolean, ResultInformation As String, ReplyEntity As Object)
        Me.New(Success)
        Me.ResultInformation = ResultInformation
        Me.ReplyEntity = ReplyEntity
    End Sub

    ''' <summary>
    ''' The entity the reply carries (Nothing when none): the record read, or the view model a load
    ''' filled. It is not sent.
    ''' </summary>
    <IgnoreDataMember, System.Text.Json.Serialization.JsonIgnore>
    Public Property ReplyEntity As Object

    ''' <summary>
    ''' The record a controller's action sends back (039 WebControllerProxy.PostAsync): the reply's
    ''' entity.
    ''' </summary>
    <IgnoreDataMember, System.Text.Json.Serialization.JsonIgnore>
    Public Property WebResult As Object
        Get
            Return ReplyEntity
        End Get
        Set(value As Object)
            ReplyEntity = value
        End Set
    End Property

    ''' <summary>
    ''' A reply that reports the given message's outcome (Class_ActionSuccessful: success).
    ''' </summary>
    Public Sub New(Message As ServerReplyMessage)
        Me.New(Message = ServerReplyMessage.Class_ActionSuccessful)
    End Sub

    ''' <summary>
    ''' The reply's outcome as a message: Class_ActionSuccessful when it succeeded.
    ''' </summary>
    Public ReadOnly Property ServerReplyMessage As ServerReplyMessage
        Get
            Return If(Success, ServerReplyMessage.Class_ActionSuccessful, ServerReplyMessage.Class_ActionFailed)
        End Get
    End Property

    ''' <summary>
    ''' A reply that reports another reply's outcome; a failure is re-titled with ErrorTitle (as the
    ''' posting calls report a posting result "on account").
    ''' </summary>
    Public Sub New(Reply As ServerReplyContext, ErrorTitle As String, ResultInformation As String)
        Me.New()
        If Not Reply.Success Then SetError(ErrorTitle, Reply, ResultInformation)
    End Sub

    ''' <summary>
    ''' The reply of a posted transaction: a failed posting is re-titled with the transaction type
    ''' it was posted as; a successful one reports success.
    ''' </summary>
    Public Shared Function SharedSetTransactionError(Reply As ServerReplyContext, ErrorTitle As String, TransactionType As Integer) As ServerReplyContext
        Return New ServerReplyContext(Reply, ErrorTitle & " (" & TransactionType & ")", "")
    End Function

    ''' <summary>
    ''' A new reply that reports success.
    ''' </summary>
    Public Shared ReadOnly Property Successful As ServerReplyContext
        Get
            Return New ServerReplyContext
        End Get
    End Property

    <DataMember>
    Public Property Success As Boolean Implements IServerReplyContext.Success

    <DataMember>
    Public Property ErrorContext As ErrorContext Implements IServerReplyContext.ErrorContext

    <DataMember>
    Public Property ResultInformation As String Implements IServerReplyContext.ResultInformation

    <DataMember>
    Public Property InternetConnection As Boolean Implements IServerReplyContext.InternetConnection

    <DataMember>
    Public Property Abort As Boolean Implements IServerReplyContext.Abort

    ''' <summary>
    ''' The server's message to the user, if it sent one.
    ''' </summary>
    <DataMember>
    Public Property ServerMessage As String = ""

    ''' <summary>
    ''' The reply's outcome as a status code: Ok when it succeeded.
    ''' </summary>
    Public ReadOnly Property Status As ServerReplyCodeEnum
        Get
            Return If(Success, ServerReplyCodeEnum.Ok, ServerReplyCodeEnum.Error)
        End Get
    End Property

    ''' <summary>
    ''' The status of a record's reply, as a save of several records reads each one's.
    ''' </summary>
    Public Enum ServerReplyStatusEnum
        Ok = 0
        [Error] = 1
    End Enum

    ''' <summary>
    ''' The reply for the record it was given for: this reply.
    ''' </summary>
    Public ReadOnly Property RecordReply As ServerReplyContext
        Get
            Return Me
        End Get
    End Property

    ''' <summary>
    ''' The record reply's status: Error when it failed.
    ''' </summary>
    Public ReadOnly Property ReplyStatus As ServerReplyStatusEnum
        Get
            Return If(Success, ServerReplyStatusEnum.Ok, ServerReplyStatusEnum.Error)
        End Get
    End Property

    ''' <summary>
    ''' Set on the reply of a save that covered the record's dependant child records.
    ''' </summary>
    Public Property ReferenceDependantChildItems As Boolean

    ''' <summary>
    ''' A successful reply that tells the user what was done (ServerMessage), under a title
    ''' (ResultInformation).
    ''' </summary>
    Public Shared Function CreateSingleServerReplyContext(Message As String, Optional Title As String = "") As ServerReplyContext
        Return New ServerReplyContext With {.ServerMessage = Message, .ResultInformation = Title}
    End Function

    ''' <summary>
    ''' Whether the reply was abandoned (Abort), under the name the fee calculation's callers read.
    ''' </summary>
    Public ReadOnly Property Cancel As Boolean
        Get
            Return Abort
        End Get
    End Property

    ''' <summary>
    ''' Drops any subclass payload. ErrorContext is shared with the copy, not cloned.
    ''' </summary>
    Public Function ToServerReplyContext() As ServerReplyContext
        Dim Reply As New ServerReplyContext

        Reply.Success = Success
        Reply.ErrorContext = ErrorContext
        Reply.ResultInformation = ResultInformation
        Reply.InternetConnection = InternetConnection
        Reply.Abort = Abort
        Return Reply
    End Function

    ''' <summary>
    ''' InternetConnection is not copied, so the result always reports True. Success set by the
    ''' constructor is then overwritten from this reply.
    ''' </summary>
    Public Function ToCommandReplyContext(Optional CommandProcessed As Boolean = True) As CommandReplyContext
        Dim Reply As New CommandReplyContext(CommandProcessed)

        Reply.Success = Success
        Reply.ErrorContext = ErrorContext
        Reply.ResultInformation = ResultInformation
        Reply.Abort = Abort
        Return Reply
    End Function

    Public Overridable Sub SetError(
                                    ByVal ErrorTitle As String,
                                    ByVal ErrorMsg As String,
                                    Optional ByVal ResultInformation As String = "") Implements IServerReplyContext.SetError

        Me.Success = False
        ' The ErrorContext must exist before Title and IsFatal can be set on it.
        Me.ErrorContext = New ErrorContext(ErrorMsg)
        Me.ResultInformation = ResultInformation
        Me.ErrorContext.Title = ErrorTitle
        Me.ErrorContext.IsFatal = False
    End Sub

    Public Overridable Sub SetError(
                                    ByVal ErrorTitle As String,
                                    ByVal ServerReplyContext As ServerReplyContext,
                                    Optional ByVal ResultInformation As String = "") Implements IServerReplyContext.SetError
        Me.Success = False
        ' Shares the source's ErrorContext, so later edits show in both, the Title included. A
        ' new one is made if the source held no error.
        If ServerReplyContext.ErrorContext Is Nothing Then
            Me.ErrorContext = New ErrorContext("")
        Else
            Me.ErrorContext = ServerReplyContext.ErrorContext
        End If
        Me.ErrorContext.Title = ErrorTitle

        Me.ResultInformation = ResultInformation
    End Sub

    Public Sub SetError(ByVal ErrorTitle As String, ByVal Ex As System.Exception, Optional ByVal MethodName As String = "", Optional ByVal AdditionalInformation As String = "") Implements IServerReplyContext.SetError
        Me.Success = False
        Me.ErrorContext = New ErrorContext(Ex, MethodName, AdditionalInformation)
        Me.ErrorContext.Title = ErrorTitle
        Me.ErrorContext.IsFatal = False
    End Sub

    Public Sub SetError(ByVal ErrorContext As IErrorContext, Optional ByVal ResultInformation As String = "") Implements IServerReplyContext.SetError
        Me.Success = False
        ' CType throws InvalidCastException for any other IErrorContext implementation.
        Me.ErrorContext = CType(ErrorContext, ErrorContext)
        Me.ResultInformation = ResultInformation
    End Sub

    Public Overridable Sub SetError(
                                    ByVal ErrorTitle As String,
                                    ByVal ErrorCode As Integer,
                                    Optional ByVal ResultInformation As String = "") Implements IServerReplyContext.SetError

        Me.Success = False
        ' Message and MethodName are empty; only Title and ErrorCode identify this error.
        Me.ErrorContext = New ErrorContext("", "")
        Me.ResultInformation = ResultInformation
        Me.ErrorContext.Title = ErrorTitle
        Me.ErrorContext.IsFatal = False
        Me.ErrorContext.ErrorCode = ErrorCode
    End Sub

    Public Sub SetFatalError(ByVal ErrorTitle As String, ByVal Ex As System.Exception, ByVal MethodName As String, Optional ByVal AdditionalInformation As String = "") Implements IServerReplyContext.SetFatalError
        Me.Success = False
        Me.ErrorContext = New ErrorContext(Ex, MethodName, AdditionalInformation)
        Me.ErrorContext.Title = ErrorTitle
        Me.ErrorContext.IsFatal = True
    End Sub

    Public Sub SetFatalError(
                             ByVal ErrorTitle As String,
                             ByVal ErrorMsg As String,
                             Optional ByVal ResultInformation As String = "") Implements IServerReplyContext.SetFatalError
        Me.Success = False
        Me.ErrorContext = New ErrorContext(ErrorMsg)
        Me.ResultInformation = ResultInformation
        Me.ErrorContext.Title = ErrorTitle
        Me.ErrorContext.IsFatal = True
    End Sub

    Public Sub SetNoConnection(ByVal Api As String, ByVal ServerReplyContext As ServerReplyContext) Implements IServerReplyContext.SetNoConnection
        Me.Success = False
        Me.ErrorContext = ServerReplyContext.ErrorContext
        ' The source must carry an ErrorContext, or this line throws. Because the object is
        ' shared, the source's Title becomes Api too.
        Me.ErrorContext.Title = Api
        Me.ErrorContext.IsFatal = False
        Me.InternetConnection = False
    End Sub


    ' IDisposable
    Protected Overridable Sub Dispose(disposing As Boolean)
        ' Only drops this reply's references, and a shared ErrorContext stays intact. Repeat
        ' calls do nothing.
        If Not Me.disposedValue Then
            Me.ErrorContext = Nothing
            Me.ResultInformation = Nothing
            Me.disposedValue = True
        End If
    End Sub

    ' Dieser Code wird von Visual Basic hinzugefügt, um das Dispose-Muster korrekt zu implementieren.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Ändern Sie diesen Code nicht. Fügen Sie Bereinigungscode in Dispose(disposing As Boolean) weiter oben in dieser Datei ein.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>
    ''' Takes over the outcome of the first failed reply of Replies (its success flag, error and
    ''' result information); when none failed, this reply is left as it is.
    ''' </summary>
    Public Sub MergeFromFirstFailedReply(Replies As IEnumerable(Of ServerReplyContext))
        Dim Failed As ServerReplyContext = Replies?.FirstOrDefault(Function(x) x IsNot Nothing AndAlso x.Success = False)
        If Failed Is Nothing Then Exit Sub
        Success = False
        ErrorContext = Failed.ErrorContext
        ResultInformation = Failed.ResultInformation
    End Sub

End Class
