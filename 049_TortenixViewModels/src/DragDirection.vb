''' <summary>
''' Drag modes: none, a move, or an extend from one of eight compass edges or corners.
''' </summary>
Public Enum DragDirection
	None
	[Move]
	ExtendNorth
	ExtendNorthEast
	ExtendEast
	ExtendSouthEast
	ExtendSouth
	ExtendSouthWest
	ExtendWest
	ExtendNorthWest
End Enum
