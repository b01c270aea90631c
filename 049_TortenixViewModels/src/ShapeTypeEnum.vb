''' <summary>
''' Shape kinds numbered 0 to 2: Line, Rectangle, Chart.
''' </summary>
Public Enum ShapeTypeEnum
    Line
    Rectangle
    Chart
End Enum
