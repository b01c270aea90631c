Partial Public Interface IDragAndDropCollectionViewModel

  ''' <summary>
  ''' Runs a drop on the collection (the drop command's work).
  ''' </summary>
  Function DropExecuteAsync(DropDetail As DropDetail) As System.Threading.Tasks.Task
  ''' <summary>
  ''' Loads the record whose lists take the drops, when not yet held.
  ''' </summary>
  Function EnsureItemLoadedAsync() As System.Threading.Tasks.Task(Of ServerReplyContext)

End Interface
