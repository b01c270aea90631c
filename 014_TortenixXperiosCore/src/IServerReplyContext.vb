''' <summary>
''' Declares the outcome of a server call: Success, an ErrorContext, result text, and connection and
''' abort flags. SetError overloads fill the error from a title with a message, from another reply,
''' from an exception, from an existing IErrorContext, or from a numeric code. SetFatalError takes
''' an exception or a message, and SetNoConnection records a failed connection for a named API
''' together with another reply.
''' </summary>
Public Interface IServerReplyContext
    Property Success As Boolean
    Property ErrorContext As ErrorContext
    Property ResultInformation As String
    Property InternetConnection As Boolean
    Property Abort As Boolean
    Sub SetError(ByVal ErrorTitle As String, ByVal ErrorMsg As String, Optional ResultInformation As String = "")
    Sub SetError(ByVal ErrorTitle As String, ByVal ServerReplyContext As ServerReplyContext, Optional ResultInformation As String = "")
    Sub SetError(ByVal ErrorTitle As String, ByVal Ex As Exception, Optional ByVal MethodName As String = "", Optional ByVal AdditionalInformation As String = "")
    Sub SetError(ByVal ErrorContext As IErrorContext, Optional ResultInformation As String = "")
    Sub SetError(ByVal ErrorTitle As String, ByVal ErrorCode As Integer, Optional ResultInformation As String = "")
    ''' <summary>
    ''' Unlike the exception overload of SetError, MethodName is required here rather than optional.
    ''' </summary>
    Sub SetFatalError(ByVal ErrorTitle As String, ByVal Ex As Exception, ByVal MethodName As String, Optional ByVal AdditionalInformation As String = "")
    Sub SetFatalError(ByVal ErrorTitle As String, ByVal ErrorMsg As String, Optional ResultInformation As String = "")
    Sub SetNoConnection(ByVal Api As String, ByVal ServerReplyContext As ServerReplyContext)

End Interface
