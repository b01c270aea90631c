Partial Public Interface IDialogWindowBaseViewModel
    Inherits IDragAndDropCollectionViewModel, IDragAndDropViewModel

End Interface
