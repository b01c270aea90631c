''' <summary>
''' These are DialogWindowViewmModels . They repeat messy code for Dragging, canOK, Canable, Modified.
''' </summary>
Partial Public Interface IDialogWindowBaseViewModel
  Inherits IDragAndDropCollectionViewModel
  Inherits IDragAndDropViewModel
  ReadOnly Property MenuBarButtonCommand As Object

  Property DialogName As String
  ''' <summary>
  ''' Modified and CloseAction share names with UpdateableViewModel members, but this interface
  ''' does not inherit IUpdateableViewModel.
  ''' </summary>
  Property Modified As Boolean
  Property CloseAction As Action


  ''' <summary>
  ''' Takes no parameter, unlike the optional ForceRefresh version in UpdateableViewModel.
  ''' </summary>
  Sub RefreshToolBar()

  Sub ContentRendered()
  Function OKToExit() As Boolean
End Interface
