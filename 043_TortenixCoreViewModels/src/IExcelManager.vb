Imports System.Threading.Tasks

Partial Public Interface IExcelManager

  ''' <summary>
  ''' Builds the workbook from a SQL query string and reports the outcome through
  ''' ServerReplyContext.
  ''' </summary>
  Function CreateWorkbookFromQueryAsync(ByVal QuerySQL As String) As Task(Of ServerReplyContext)

  Function OpenWorkbookInExcel() As ServerReplyContext
  ''' <summary>
  ''' Returns the workbook content as a byte array rather than as a ServerReplyContext.
  ''' </summary>
  Function WorkbookAsBytes() As Byte()

  ''' <summary>
  ''' Creates a workbook from a list of Viewmodels. Top line is used as a header row.ColumnNames should match properties of the viewModel
  ''' For each column there must be a method called "Get" & ColumnNames.Replace(" ","") must refer to the method that will populate the cell
  ''' Alternatively the method must exist in the base class of the viewMOdel.
  ''' </summary>
  ''' <param name="DataList"></param>
  ''' <param name="Columns"></param>
  ''' <returns></returns>
  Function CreateWorkbookFromListOfViewModels(DataList As IEnumerable(Of BaseViewModel), Columns As List(Of String)) As ServerReplyContext

  ''' <summary>
  ''' Called from GridControl, WebGridControl
  ''' </summary>
  ''' <param name="DataContext">
  ''' </param>
  Sub ExportGridToExcel(DataContext As IExcelViewModel)


End Interface
