' Grid export state: current record, grid identifier and a filtered-rows delegate.
Partial Public Interface IExcelViewModel

  Property CurrentExportRecord As Integer
  Property DataGridUID As String
  Property GetFilteredDataAction As Func(Of List(Of Object))

End Interface
