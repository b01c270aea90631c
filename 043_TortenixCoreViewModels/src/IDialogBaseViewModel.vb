''' <summary>
''' A dialog's view model as its container sees it: the container it stands in, its name, and
''' whether it may close.
''' </summary>
Public Interface IDialogBaseViewModel
  Property ParentContainerViewModel As IContainerViewModel
  Property DialogName As String
  Function OKToExit() As Boolean
End Interface
