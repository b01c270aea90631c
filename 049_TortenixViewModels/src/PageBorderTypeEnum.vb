''' <summary>
''' Page border weights, from None at 0 up to Thick at 4.
''' </summary>
Public Enum PageBorderTypeEnum
    None
    Fine
    Thin
    Medium
    Thick
End Enum
