''' <summary>
''' This will be coded uniquely for each ItemDropped action
''' </summary>
Partial Public Interface IDragAndDropViewModel
  ''' <summary>
  ''' This will be used as a message after the drop is complete.
  ''' </summary>
  ReadOnly Property DropItemDescription As String
End Interface
