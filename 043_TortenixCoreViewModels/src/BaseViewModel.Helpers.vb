Partial Public Class BaseViewModel
    ''' <summary>
    ''' Resolves the loader again on every call. The cast throws if the registration is not an
    ''' IViewLoader.
    ''' </summary>
    Public Shared Function CreateView(ViewName As String, DataContext As Object) As Object
        Return DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetView(ViewName, DataContext)
    End Function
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

    Public Shared Sub DisplayMessage(Title As String, Message As String)
        Bootstrapper.PlatformHelper.DisplayMessage(Title, Message)
    End Sub

    Public Shared Function Question(Title As String, Prompt As String) As Boolean
        Return Bootstrapper.PlatformHelper.Question(Title, Prompt)
    End Function

    Public Shared Function QuestionAsync(Title As String, Prompt As String) As Task(Of Boolean)
        Return Bootstrapper.PlatformHelper.QuestionAsync(Title, Prompt)
    End Function

    ''' <summary>
    ''' The Integer's meaning comes entirely from the platform helper.
    ''' </summary>
    Public Shared Function Question(Title As String, Prompt As String, IncludeCancel As Boolean) As Integer
        Return Bootstrapper.PlatformHelper.Question(Title, Prompt, IncludeCancel)
    End Function

    Public Shared Function QuestionAsync(Title As String, Prompt As String, IncludeCancel As Boolean) As Task(Of Integer)
        Return Bootstrapper.PlatformHelper.QuestionAsync(Title, Prompt, IncludeCancel)
    End Function

    Public Shared Sub ExportGridToExcel(DataContext As IExcelViewModel)
        DirectCast(Bootstrapper.Resolve(GetType(IExcelManager)), IExcelManager).ExportGridToExcel(DataContext)
    End Sub

    Public Shared Sub ClipboardSave(Data As Object)
        Bootstrapper.PlatformHelper.ClipboardSave(Data)
    End Sub

    Public Shared Function ClipboardGet() As ClipboardContent
        Return Bootstrapper.PlatformHelper.ClipboardGet
    End Function

    ''' <summary>
    ''' Read from Bootstrapper on every access. Nothing here raises PropertyChanged for it.
    ''' </summary>
    Public ReadOnly Property InShowIDs As Boolean
        Get
            Return Bootstrapper.InShowIDsMode
        End Get
    End Property


    Public ReadOnly Property InSupportMode As Boolean
        Get
            Return Bootstrapper.InSupportMode
        End Get
    End Property


End Class
