''' <summary>
''' Combines the drag-and-drop and updateable contracts in one dialog view model.
''' </summary>
Partial Public Interface IDialogViewModel
    Inherits IDragAndDropCollectionViewModel, IDragAndDropViewModel, IUpdateableViewModel

    Property UseAsSelectionDialog As Boolean


End Interface
