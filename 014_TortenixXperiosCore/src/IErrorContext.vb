''' <summary>
''' Declares the fields of a captured error: message text, stack trace, exception string, method
''' name, fatal and handled flags, a numeric code, and an inner ErrorContext for chaining errors.
''' </summary>
Public Interface IErrorContext
    Property Title As String
    Property Message As String
    Property StackTrace As String
    Property InnerErrorContext As ErrorContext
    Property ExceptionString As String
    Property MethodName As String
    Property AdditionalInformation As String
    Property IsFatal As Boolean
    Property IsHandled As Boolean
    Property ErrorCode As Integer
End Interface
