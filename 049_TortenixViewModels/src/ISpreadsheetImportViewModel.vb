' Contract for a spreadsheet import with three async steps, validate, cross-reference and commit,
' each returning a Boolean and each matched by a settable passed flag. It also logs issues by line
' and column, counts them, and offers a Reset and a parent import view model.
Imports System.Threading.Tasks
Imports Tortenix.Core.ViewModels

Public Interface ISpreadsheetImportViewModel
    Inherits ISpreadsheetViewModel

#Region " Properties "

    Property Parent As DataImportViewModel

    Property ShowJoinTriangle As Boolean

    Property IssuesFound As Integer
    Property ValidationPassed As Boolean
    Property CrossRefPassed As Boolean
    Property CommitPassed As Boolean
    Property Processing As Boolean

#End Region

    Function ValidateExcel() As Task(Of Boolean)
    Function CrossRefExcel() As Task(Of Boolean)
    Function CommitExcel() As Task(Of Boolean)

    Sub LogIssue(ByVal LineNo As Integer, ByVal ColNo As Integer, ByVal Message As String)

    Sub Reset()

End Interface
