''' <summary>
''' Border settings for display objects: a line style for each side, plus a stroke string and
''' thickness.
''' </summary>
Public Interface IDisplayObjectsBorder

	Property TopBorder As BorderTypeEnum
	Property BottomBorder As BorderTypeEnum
	Property LeftBorder As BorderTypeEnum
	Property RightBorder As BorderTypeEnum
	Property BorderStroke As String
	Property BorderStrokeThickness As Double

End Interface
