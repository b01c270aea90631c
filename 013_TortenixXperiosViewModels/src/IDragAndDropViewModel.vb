''' <summary>
''' Gives a read-only text description of the item being dropped.
''' </summary>
Public Interface IDragAndDropViewModel

    ReadOnly Property DropItemDescription As String

End Interface
