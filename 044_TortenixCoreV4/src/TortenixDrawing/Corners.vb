' Bit flags for rectangle corners; All (15) is all four Or-ed together.
Namespace TortenixDrawing
<Flags>
Public Enum Corners As Integer
    None = 0
    TopLeft = 1
    TopRight = 2
    BottomRight = 4
    BottomLeft = 8
    All = 15
End Enum
End Namespace
