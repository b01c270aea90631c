''' <summary>
''' Border settings for a display object: a BorderTypeEnum per side, plus stroke and thickness.
''' </summary>
Public Interface IDisplayObjectsBorder

    Property TopBorder As BorderTypeEnum
    Property BottomBorder As BorderTypeEnum
    Property LeftBorder As BorderTypeEnum
    Property RightBorder As BorderTypeEnum
    Property BorderStroke As String
    Property BorderStrokeThickness As Double

End Interface
