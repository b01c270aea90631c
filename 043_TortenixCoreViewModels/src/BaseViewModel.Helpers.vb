' Shared helpers that pass view creation, localised text, message boxes, yes/no questions, Excel
' export and clipboard work on to services reached through Bootstrapper. Some services are
' resolved by interface type and others are reached through its PlatformHelper. The helpers keep
' no state of their own, and each call goes back to the bootstrapper, so it must be set up before
' any helper runs. The two instance properties only report the bootstrapper's show-IDs and support
' flags.
Partial Public Class BaseViewModel
    Public Shared Function CreateView(ViewName As String, DataContext As Object) As Object
        ' If Resolve returns Nothing, DirectCast passes Nothing through and the GetView call then
        ' throws a NullReferenceException; a service that does not implement IViewLoader makes
        ' DirectCast throw an InvalidCastException.
        Return DirectCast(Bootstrapper.Resolve(GetType(IViewLoader)), IViewLoader).GetView(ViewName, DataContext)
    End Function
    ''' <summary>
    ''' Text by key from the core language strings, or Fallback where they hold no such key.
    ''' </summary>
    Public Shared Function GetTextString(Key As String, Fallback As String) As String
        Return TortenixLanguage.GetLanguageString(Key, Fallback)
    End Function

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
    ''' This overload returns an Integer rather than a Boolean, so a third, cancel answer can be
    ''' told apart; the platform helper decides what each number means.
    ''' </summary>
    Public Shared Function Question(Title As String, Prompt As String, IncludeCancel As Boolean) As Integer
        Return Bootstrapper.PlatformHelper.Question(Title, Prompt, IncludeCancel)
    End Function

    Public Shared Function QuestionAsync(Title As String, Prompt As String, IncludeCancel As Boolean) As Task(Of Integer)
        Return Bootstrapper.PlatformHelper.QuestionAsync(Title, Prompt, IncludeCancel)
    End Function

    Public Shared Sub ExportGridToExcel(DataContext As IExcelViewModel)
        ' The DirectCast here fails the same way as in CreateView when no IExcelManager is
        ' resolved.
        DirectCast(Bootstrapper.Resolve(GetType(IExcelManager)), IExcelManager).ExportGridToExcel(DataContext)
    End Sub

    Public Shared Sub ClipboardSave(Data As Object)
        Bootstrapper.PlatformHelper.ClipboardSave(Data)
    End Sub

    Public Shared Function ClipboardGet() As ClipboardContent
        Return Bootstrapper.PlatformHelper.ClipboardGet
    End Function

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
