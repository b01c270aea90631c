' Carries the details of one failure as a data contract: a message, the method it came from, extra
' text, a numeric code and fatal/handled flags. It is built either from plain text or from an
' exception. The exception constructor copies the message and stack trace and wraps each inner
' exception in its own ErrorContext, so a chain of exceptions becomes a chain of InnerErrorContext
' values. ToString renders a readable block of the main fields for display or logs.
Imports System.Runtime.Serialization
Imports System.Text

<DataContract>
Public Class ErrorContext

    Implements IErrorContext

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Title is not set here; callers such as ServerReplyContext.SetError assign it afterwards, and
    ''' StackTrace and ExceptionString start empty.
    ''' </summary>
    Public Sub New(ByVal Message As String, Optional ByVal MethodName As String = "", Optional ByVal AdditionalInformation As String = "")
        Me.Message = Message
        Me.StackTrace = ""
        Me.InnerErrorContext = Nothing
        Me.ExceptionString = ""
        Me.MethodName = MethodName
        Me.AdditionalInformation = AdditionalInformation
        Me.IsFatal = False
        Me.IsHandled = False
        Me.ErrorCode = 0
    End Sub

    Public Sub New(ByVal ex As Exception, ByVal MethodName As String, Optional ByVal AdditionalInformation As String = "")

        Me.Message = ex.Message
        Me.StackTrace = ex.StackTrace
        If ex.InnerException Is Nothing Then
            Me.InnerErrorContext = Nothing
        Else
            ' Recurses once per inner exception, passing the same MethodName down but not
            ' AdditionalInformation; an exception with two nested inner exceptions yields three
            ' linked contexts.
            Me.InnerErrorContext = New ErrorContext(ex.InnerException, MethodName)
        End If
        Me.ExceptionString = ""
        Me.MethodName = MethodName
        Me.AdditionalInformation = AdditionalInformation
        Me.IsFatal = False
        Me.IsHandled = False
        Me.ErrorCode = 0

    End Sub

    ''' <summary>
    ''' Title, StackTrace and inner contexts are left out; the error code is printed last, as 0 when
    ''' none was set.
    ''' </summary>
    Public Overrides Function ToString() As String

        Dim Sb As New StringBuilder

        Sb.AppendLine("ErrorContext")
        Sb.AppendLine("")
        Sb.AppendLine("Message : " & Me.Message)
        Sb.AppendLine("")
        Sb.AppendLine("Method  : " & Me.MethodName)
        Sb.AppendLine("")
        Sb.AppendLine("Additional Information")
        Sb.AppendLine("")
        Sb.AppendLine(Me.AdditionalInformation)
        Sb.AppendLine("")
        Sb.AppendLine(CStr(Me.ErrorCode))
        Sb.AppendLine("")

        Return Sb.ToString()

    End Function

    <DataMember>
    Public Property Title As String Implements IErrorContext.Title

    <DataMember>
    Public Property Message As String Implements IErrorContext.Message

    <DataMember>
    Public Property StackTrace As String Implements IErrorContext.StackTrace

    <DataMember>
    Public Property InnerErrorContext As ErrorContext Implements IErrorContext.InnerErrorContext

    <DataMember>
    Public Property ExceptionString As String Implements IErrorContext.ExceptionString

    <DataMember>
    Public Property MethodName As String Implements IErrorContext.MethodName

    <DataMember>
    Public Property AdditionalInformation As String Implements IErrorContext.AdditionalInformation

    <DataMember>
    Public Property IsFatal As Boolean Implements IErrorContext.IsFatal


    <DataMember>
    Public Property IsHandled As Boolean Implements IErrorContext.IsHandled

    <DataMember>
    Public Property ErrorCode As Integer Implements IErrorContext.ErrorCode


End Class
