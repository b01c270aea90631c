' Contract for a dialog that combines drag-and-drop, update tracking and a menu bar, knows its
' parent container, and builds its list from a string parameter.
Partial Public Interface IDialogViewModel
  Inherits IDragAndDropCollectionViewModel
  Inherits IDragAndDropViewModel
  Inherits IUpdateableViewModel

  ReadOnly Property MenuBarButtonCommand As Object
  Property ParentContainerViewModel As IContainerViewModel
  Property UseStandardMenuActions As Boolean

  Property MenuItem As MenuItem
  Property SaveAction As Action

  Function InitialiseList(ByVal Param As String) As ILKBaseViewModelCollection
End Interface
