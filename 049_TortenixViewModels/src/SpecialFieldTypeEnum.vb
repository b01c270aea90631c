''' <summary>
''' Special field kinds; PageNo is 0 and CurrentDate is 1.
''' </summary>
Public Enum SpecialFieldTypeEnum
    PageNo
    CurrentDate
End Enum
