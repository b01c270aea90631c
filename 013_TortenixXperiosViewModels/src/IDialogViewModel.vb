''' <summary>
''' Dialog contract combining drag-and-drop and updatable behaviour with selection mode, menu
''' actions, a save action and list initialisation.
''' </summary>
Public Interface IDialogViewModel
    Inherits IDragAndDropCollectionViewModel, IDragAndDropViewModel, IUpdateableViewModel

    Property UseAsSelectionDialog As Boolean
    ReadOnly Property MenuBarButtonCommand As Object
    Property UseStandardMenuActions As Boolean
    Property MenuItem As MenuItem
    Property SaveAction As Action

    Function InitialiseList(Param As String) As ILKBaseViewModelCollection

End Interface
