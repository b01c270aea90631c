''' <summary>
''' A server reply that carries a Success flag, an ErrorContext, result information and internet
''' connection state. SetError takes a title with a message, another reply, an exception or an
''' existing error. SetFatalError takes a title with an exception or a message.
''' </summary>
Public Interface IServerReplyContext
    Property Success() As Boolean
    Property ErrorContext() As ErrorContext

    Property ResultInformation() As String

    Property InternetConnection() As Boolean

    Sub SetError(ByVal ErrorTitle As String, ByVal ErrorMsg As String, Optional ResultInformation As String = "")
    Sub SetError(ByVal ErrorTitle As String, ByVal ServerReplyContext As ServerReplyContext, Optional ResultInformation As String = "")
    Sub SetError(ByVal ErrorTitle As String, ByVal [Ex] As Exception, ByVal MethodName As String, Optional ByVal AdditionalInformation As String = "")
    Sub SetError(ByVal ErrorContext As IErrorContext, Optional ResultInformation As String = "")

    Sub SetFatalError(ByVal ErrorTitle As String, ByVal [Ex] As Exception, ByVal MethodName As String, Optional ByVal AdditionalInformation As String = "")
    Sub SetFatalError(ByVal ErrorTitle As String, ByVal ErrorMsg As String, Optional ResultInformation As String = "")

    ''' <summary>
    ''' GetLookupListAsync calls this when CheckConnectionAsync reports failure and passes the Api
    ''' name and that failed reply.
    ''' </summary>
    Sub SetNoConnection(ByVal Api As String, ByVal ServerReplyContext As ServerReplyContext)

End Interface
