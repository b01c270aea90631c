''' <summary>
''' Import runs in three passes: validate, cross-reference and commit. Each pass has its own
''' Passed flag and returns a Boolean.
''' </summary>
Public Interface ISpreadsheetImportViewModel
    Inherits ISpreadsheetViewModel


    Property Parent As IDataImportViewModel
    Property ShowJoinTriangle As Boolean
    Property IssuesFound As Integer
    Property ValidationPassed As Boolean
    Property CrossRefPassed As Boolean
    Property CommitPassed As Boolean
    Property Processing As Boolean
    Function ValidateExcelAsync() As Task(Of Boolean)
    Function CrossRefExcelAsync() As Task(Of Boolean)
    Function CommitExcelAsync() As Task(Of Boolean)
    ''' <summary>
    ''' LineNo and ColNo locate the issue in the sheet. ColName and Message describe it.
    ''' </summary>
    Sub LogIssue(LineNo As Integer, ColNo As Integer, ColName As String, Message As String)
    ReadOnly Property GetFirstErrorMessage As String
    Sub Reset()
    Property DataModelList As List(Of IImportModel)
    ''' <summary>
    ''' Reads the file's rows as records of SpreadsheetDataType (validated), each knowing this sheet
    ''' as its ParentViewModel. ImportName names the import in the message of a file that can't be
    ''' opened; ImportTable, the records it fills, is the caller's note.
    ''' </summary>
    Function ImportSpreadsheetAsync(Filename As String, ImportName As String, ImportTable As String) As Task(Of List(Of IImportModel))
    ''' <summary>
    ''' Called once the rows have been taken: reports the sheet's first issue, if any.
    ''' </summary>
    Function CheckForImportCompletedAsync() As Task

End Interface
