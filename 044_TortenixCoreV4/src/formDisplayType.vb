''' <summary>
''' None is zero, which is the default for an unset field of this type.
''' </summary>
Public Enum formDisplayType As Integer
    None = 0
    SingleDisplay = 1
    MultpleDisplay = 2
End Enum
