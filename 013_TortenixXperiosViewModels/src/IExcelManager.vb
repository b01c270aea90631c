' Builds Excel workbooks from view models with named columns or from an SQL query, opens them or
' returns their bytes, and exports or reads grid data.
Imports Tortenix.Xperios.Core

Public Interface IExcelManager

    Function OpenWorkbookInExcel() As ServerReplyContext
    Function WorkbookAsBytes() As Byte()
    Function CreateWorkbookFromListOfViewModels(DataList As IEnumerable(Of BaseViewModel), Columns As List(Of String)) As ServerReplyContext
    Function CreateWorkbookFromQueryAsync(QuerySQL As String) As Task(Of ServerReplyContext)
    Sub ExportGridToExcel(DataContext As IExcelViewModel)
    Function GetGridData(DataContext As IExcelViewModel) As List(Of DataRow)

End Interface
