''' <summary>
''' Kinds of input mask; Any comes first, so it is the default value zero.
''' </summary>
Public Enum MaskType
    Any
    [Integer]
    [Decimal]
    Currency
    Time
    Chraracter
    PercentInteger
    PercentDecimal
End Enum
