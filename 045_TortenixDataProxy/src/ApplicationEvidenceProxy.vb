' Wraps the server calls for application evidence records. Each method builds a query string or
' passes a model, then hands off to the inherited GetListAsync, GetAsync, UpdateAsync or
' UpdateListAsync, passing UseMaster through unchanged. The update methods call AcceptAllChanges
' only when the reply reports success, so models from a failed save keep their pending changes and
' can be resent.
Imports Tortenix.Core
Imports Tortenix.Models

Public Class ApplicationEvidenceProxy
	Inherits TortenixBaseProxy

	Public Sub New()
	End Sub

	Public Sub New(APIKey As String)
		Me.APIKey = APIKey
	End Sub

	Public Async Function GetApplicationEvidenceListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationEvidenceModel))
		' Booleans format as True or False, so IncludeArchive=True, Offset=20, Take=10 gives
		' "IncludeArchive=True&Offset=20&Take=10".
		Dim Qs = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
		Return Await GetListAsync(Of ApplicationEvidenceModel)("ApplicationEvidence/GetApplicationEvidenceListAsync", Qs, UseMaster).ConfigureAwait(False)
	End Function

	Public Async Function GetApplicationEvidenceAsync(ApplicationEvidence As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ApplicationEvidenceModel))
		Dim Qs = String.Format("ApplicationEvidence={0}", ApplicationEvidence)
		' The single-record fetch uses the bare "ApplicationEvidence" path, while the list calls
		' add an action segment.
		Return Await GetAsync(Of ApplicationEvidenceModel)("ApplicationEvidence", Qs, UseMaster).ConfigureAwait(False)
	End Function

	Public Async Function GetApplicationEvidenceByApplicationLineAsync(ApplicationLine As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ApplicationEvidenceModel))
		Dim Qs = String.Format("ApplicationLine={0}", ApplicationLine)
		Return Await GetListAsync(Of ApplicationEvidenceModel)("ApplicationEvidence/GetApplicationEvidenceByApplicationLineAsync", Qs, UseMaster).ConfigureAwait(False)
	End Function

	Public Async Function UpdateApplicationEvidenceAsync(ApplicationEvidenceModel As ApplicationEvidenceModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		Dim Cmd = Await UpdateAsync(Of ApplicationEvidenceModel)("ApplicationEvidence", ApplicationEvidenceModel, UseMaster).ConfigureAwait(False)
		If Cmd.Success Then ApplicationEvidenceModel.AcceptAllChanges()
		Return Cmd
	End Function

	Public Async Function UpdateApplicationEvidenceListAsync(ApplicationEvidenceModels As List(Of ApplicationEvidenceModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
		If ApplicationEvidenceModels.Count > 0 Then
			' Only added, modified or deleted models are sent. If none changed, UpdateListAsync
			' still runs with an empty list. Or evaluates both checks for every model.
			Dim AlteredApplicationEvidence = ApplicationEvidenceModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList()
			Dim Cmd = Await UpdateListAsync(Of ApplicationEvidenceModel)("ApplicationEvidence", AlteredApplicationEvidence, UseMaster).ConfigureAwait(False)
			If Cmd.Success Then
				For Each ApplicationEvidence In AlteredApplicationEvidence
					ApplicationEvidence.AcceptAllChanges()
				Next
			End If
			Return Cmd
		Else
			' An empty input list makes no server call and returns a newly constructed reply.
			Return New ServerReplyContext()
		End If
	End Function

End Class
