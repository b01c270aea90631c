' Pushes pending changes of audition applicant models to the server and reads or updates their
' sync records. A list update sends only added, modified or deleted models and clears their change
' tracking once the server reply succeeds. A sync read first validates the local table and passes
' the Boolean result on to the generic sync query. A single sync update is wrapped as a
' one-element list call.
Partial Public Class AuditionApplicantProxy
    Inherits TortenixBaseProxy

    Public Async Function UpdateAuditionApplicantListAsync(AuditionApplicantModels As List(Of Models.AuditionApplicantModel), Optional UseMaster As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        If AuditionApplicantModels.Count > 0 Then
            ' Models with no pending change are filtered out.
            Dim ModelsToUpdate As List(Of Models.AuditionApplicantModel) = AuditionApplicantModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim Reply = Await UpdateListAsync("AuditionApplicant", ModelsToUpdate, UseMaster).ConfigureAwait(False)
            ' Change flags are cleared only on success, so after a failed reply the same models
            ' are selected again on the next call.
            If Reply.Success Then
                For Each model In ModelsToUpdate
                    model.AcceptAllChanges()
                Next
            End If
            Return Reply

        Else
            ' An empty input list returns a fresh reply without contacting the server.
            Return New Xperios.Core.ServerReplyContext
        End If
    End Function
    Public Async Function GetAuditionApplicantToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of Models.ServerLKModelListReplyContext(Of Models.syncAuditionApplicantModel))
        Dim LocalTableReply As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTableReply.Success Then
            ' The Boolean from ValidateLocalTable is passed on as the second argument to
            ' GetToSyncAsync.
            Return Await GetToSyncAsync(Of Models.syncAuditionApplicantModel)("AuditionApplicant", LocalTableReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim ReturnValue As New Models.ServerLKModelListReplyContext(Of Models.syncAuditionApplicantModel)
            ' The validation error context is copied onto the reply with an empty message.
            ReturnValue.SetError(LocalTableReply.ErrorContext, "")
            Return ReturnValue
        End If
    End Function
    Public Async Function UpdateAuditionApplicantToSyncAsync(RecordInSync As Boolean, syncAuditionApplicantModel As Models.syncAuditionApplicantModel, Optional UseMasterDatabase As Boolean = False) As Task(Of Xperios.Core.ServerReplyContext)
        Return Await UpdateAuditionApplicantListToSyncAsync(RecordInSync, New List(Of Models.syncAuditionApplicantModel) From {syncAuditionApplicantModel}, UseMasterDatabase)
    End Function
End Class
