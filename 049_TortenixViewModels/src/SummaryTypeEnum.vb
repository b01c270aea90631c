''' <summary>
''' Summary functions, numbered 0 to 3 in declared order.
''' </summary>
Public Enum SummaryTypeEnum
    Sum
    Max
    Min
    Avg
End Enum
