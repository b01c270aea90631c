' Sends changed AuditionApplicant models to the server as one list and fetches a page of records
' to sync. Server replies decide whether local change tracking is cleared. A single record's sync
' flag is set through the list-based sync update.
Imports System.Net.Http
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Partial Public Class AuditionApplicantProxy
    Inherits TortenixBaseProxy

#Region "UpdateAuditionApplicantModelListAsync"

    Public Async Function UpdateAuditionApplicantModelListAsync(AuditionApplicantModels As List(Of AuditionApplicantModel)) As Task(Of ServerReplyContext)
        ' An empty input list returns a fresh reply without any server call. A non-empty list
        ' whose models are all unchanged still goes through the update call.
        If AuditionApplicantModels.Count > 0 Then
            Dim Mods = AuditionApplicantModels.Where(
                Function(m)
                    ' Only added, modified or deleted models are sent. Unchanged ones are filtered
                    ' out.
                    Return m.IsAddedOrModified() Or m.IsDeleted()
                End Function).ToList()

            Dim rc = Await UpdateModelListAsync(Of AuditionApplicantModel)("AuditionApplicant", Mods).ConfigureAwait(False)
            ' Changes are accepted only after a successful reply, so a failed update keeps each
            ' model's pending state for a retry.
            If rc.Success Then
                For Each m In Mods
                    m.AcceptAllChanges()
                Next
            End If

            Return rc
        Else
            Return New ServerReplyContext()
        End If
    End Function

#End Region

#Region "SyncAuditionApplicantAsync"

    Public Async Function GetAuditionApplicantToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of AuditionApplicantModel))
        Dim rc = Await GetToSyncAsync(Of AuditionApplicantModel)("AuditionApplicant", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

        Return rc
    End Function

    Public Async Function UpdateAuditionApplicantToSyncAsync(RecordInSync As Boolean, AuditionApplicantModel As AuditionApplicantModel) As Task(Of ServerReplyContext)
        ' The single model is wrapped in a one-item list and handed to the list version.
        Dim rc = Await UpdateAuditionApplicantListToSyncAsync(RecordInSync, New List(Of AuditionApplicantModel) From {AuditionApplicantModel})

        Return rc
    End Function

#End Region

End Class
