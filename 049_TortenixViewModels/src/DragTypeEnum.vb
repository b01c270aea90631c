''' <summary>
''' What a drag acts on: nothing, a sub-area or a display object.
''' </summary>
Public Enum DragTypeEnum
	None
	SubArea
	DisplayObject
End Enum
