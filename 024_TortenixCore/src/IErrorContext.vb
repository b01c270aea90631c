''' <summary>
''' Holds the details of an error: title, message, stack trace, method and extra information, an
''' optional nested context, and fatal and handled flags.
''' </summary>
Public Interface IErrorContext

    Property Title() As String
    Property Message() As String
    Property StackTrace() As String
    Property InnerErrorContext() As ErrorContext
    Property ExceptionString() As String
    Property MethodName() As String
    Property AdditionalInformation() As String
    Property IsFatal() As Boolean
    Property IsHandled() As Boolean

End Interface
