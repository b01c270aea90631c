Namespace WindowsHookLib
''' <summary>Represents Wheel Roll direction</summary>
Public Enum Wheel_Direction
    ''' <summary>
    ''' With no explicit values, WheelUp is 0 and WheelDown is 1, by declaration order.
    ''' </summary>
    WheelUp
    WheelDown
End Enum
End Namespace
