''' <summary>
''' A view model whose list is shown in a data grid that can be exported: the grid is found by its
''' UID, and the record being exported is tracked while the export runs.
''' </summary>
Public Interface IXamDataGridViewModel
    Property XamDataGridUID As String
    Property CurrentExportRecord As Integer
End Interface
