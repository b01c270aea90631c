' Exposes sync calls for exam session applicant records: one fetch that hands off to the shared
' generic sync helper, and a single-record update that reuses the list update path.
Imports Tortenix.Xperios.Core.VBExtensions
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports System.Threading.Tasks
Imports System.Net.Http
Imports Tortenix.Xperios.Core.DataEnums

Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy

    Public Async Function GetExamSessionApplicantToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Integer, ByVal Take As Integer, ByVal CustomerID As Guid, ByVal Owner As Guid, ByVal SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ExamSessionApplicantModel))
        ' Passes the fixed entity name "ExamSessionApplicant" along with the caller's paging and
        ' filter values, and ConfigureAwait(False) skips resuming on the captured context.
        Return Await Me.GetToSyncAsync(Of ExamSessionApplicantModel)("ExamSessionApplicant", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    'UPDATE ONE
    Public Async Function UpdateExamSessionApplicantToSyncAsync(ByVal RecordInSync As Boolean, ByVal ExamSessionApplicantModel As ExamSessionApplicantModel) As Task(Of ServerReplyContext)
        ' Wraps the one model in a one-item list so single and batch updates share the same list
        ' method.
        Return Await Me.UpdateExamSessionApplicantListToSyncAsync(RecordInSync, New List(Of ExamSessionApplicantModel) From {ExamSessionApplicantModel}).ConfigureAwait(False)
    End Function

End Class
