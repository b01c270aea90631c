''' <summary>
''' Export state for a grid: the current record, the grid identifier and a function returning
''' filtered data.
''' </summary>
Public Interface IExcelViewModel

    Property CurrentExportRecord As Integer
    Property DataGridUID As String
    Property GetFilteredDataAction As Func(Of List(Of Object))

End Interface
