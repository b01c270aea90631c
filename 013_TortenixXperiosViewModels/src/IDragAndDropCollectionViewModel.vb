''' <summary>
''' Drag-and-drop contract for collections: a drop command object and a switch that allows dragging.
''' </summary>
Public Interface IDragAndDropCollectionViewModel

    ReadOnly Property DropCommandCommand As Object
    Property AllowDrag As Boolean

End Interface
