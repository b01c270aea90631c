' Import row contract: a row number, a validated flag, and four asynchronous steps that each
' report errors through a callback and return a success flag.
Imports System.Threading.Tasks

Public Interface IImportModel

	Property RowNo As String

	Property Validated As Boolean

	Function Validate(ErrorAction As Action(Of Integer, String)) As Task(Of Boolean)
	Function CrossRef(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)
	Function CommitDependencyRecords(Parent As DataImportViewModel, ProgressAction As Action(Of Integer, Integer, String), ErrorAction As Action(Of String)) As Task(Of Boolean)
	Function Commit(Parent As DataImportViewModel, ErrorAction As Action(Of String)) As Task(Of Boolean)

End Interface
