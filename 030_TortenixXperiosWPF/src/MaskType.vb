''' <summary>
''' Integer-backed mask kinds numbered 0 through 8, starting at Any and ending at BigInt.
''' </summary>
Public Enum MaskType As Integer
    Any = 0
    [Integer] = 1
    [Decimal] = 2
    Currency = 3
    Time = 4
    Chraracter = 5
    PercentInteger = 6
    PercentDecimal = 7
    BigInt = 8
End Enum
