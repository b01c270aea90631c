Partial Public MustInherit Class RecordCardBaseViewModel(Of T As IRecordCardBaseModel)

    ''' <summary>
    ''' The drop command's work (DropExecuteAsync), as the drag-and-drop interface calls it.
    ''' </summary>
    Private Function IDragAndDropCollectionViewModel_DropExecuteAsync(DropDetail As DropDetail) As Task Implements IDragAndDropCollectionViewModel.DropExecuteAsync
        Return DropExecuteAsync(DropDetail)
    End Function

    ''' <summary>
    ''' The card's record, loaded when not yet held (EnsureItemLoadedAsync).
    ''' </summary>
    Private Function IDragAndDropCollectionViewModel_EnsureItemLoadedAsync() As Task(Of ServerReplyContext) Implements IDragAndDropCollectionViewModel.EnsureItemLoadedAsync
        Return EnsureItemLoadedAsync()
    End Function

End Class
