''' <summary>
''' None is 0, so TableColumnEnumValuesModel implicitly takes the value 1.
''' </summary>
Public Enum TableColumnDependantEnum
    None = 0
    TableColumnEnumValuesModel
End Enum
