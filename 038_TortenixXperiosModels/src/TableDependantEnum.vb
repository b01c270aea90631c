''' <summary>
''' None gets 0 by default, and TableColumnModel follows as 1.
''' </summary>
Public Enum TableDependantEnum
    None
    TableColumnModel
End Enum
