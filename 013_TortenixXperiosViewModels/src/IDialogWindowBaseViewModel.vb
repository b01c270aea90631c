''' <summary>
''' Dialog window contract: name, modified flag, close action, a content-rendered hook and an exit
''' check.
''' </summary>
Public Interface IDialogWindowBaseViewModel
    Inherits IDragAndDropCollectionViewModel, IDragAndDropViewModel

    ReadOnly Property MenuBarButtonCommand As Object
    Property DialogName As String
    Property Modified As Boolean
    Property CloseAction As Action

    Sub ContentRendered()
    Function OKToExit() As Boolean

End Interface
