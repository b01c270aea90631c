' Lines of the first commit's BaseViewModel.Helpers.vb kept out of the build (see the vbproj)
Partial Public Class BaseViewModel
    Public Shared Sub DisplayErrorMessage(Title As String, msg As String)
        Bootstrapper.PlatformHelper.DisplayErrorMessage(Title, msg)
    End Sub

    ''' <summary>
    ''' The full context is shown only when there is exception text or the error is fatal. Logging
    ''' happens only for fatal errors, and only when an action is supplied. Otherwise just Message
    ''' is shown. A Nothing ErrorContext throws.
    ''' </summary>
    Public Shared Sub DisplayErrorMessage(Title As String, ErrorContext As IErrorContext, Optional LogErrorAction As Action(Of IErrorContext) = Nothing)
        If ErrorContext.ExceptionString <> "" OrElse ErrorContext.IsFatal Then
            Bootstrapper.PlatformHelper.DisplayErrorMessage(Title, ErrorContext)
            If ErrorContext.IsFatal AndAlso LogErrorAction IsNot Nothing Then LogErrorAction(ErrorContext)
        Else
            Bootstrapper.PlatformHelper.DisplayErrorMessage(Title, ErrorContext.Message)
        End If
    End Sub
    Public Shared Sub DisplayErrorMessage(Title As String, ex As Exception)
        Bootstrapper.PlatformHelper.DisplayErrorMessage(Title, ex)
    End Sub
End Class
