''' <summary>
''' Tab content kinds; DataGrid is 0, the default value.
''' </summary>
Public Enum TabType
    DataGrid
    Chart
    Document
End Enum
