' Pushes StudyMember changes to the server and reads or marks sync records, delegating to
' inherited base proxy helpers. Updates send only added, modified or deleted models, and accept
' their changes only after a successful reply.
Imports Tortenix.Core
Imports Tortenix.Models

Partial Public Class StudyMemberProxy
    Inherits TortenixBaseProxy

    Public Async Function UpdateStudyMemberListAsync(StudyMemberModels As List(Of StudyMemberModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        ' An empty list returns a new ServerReplyContext without any server call.
        If StudyMemberModels.Count > 0 Then


            Dim ListToUpdate = (From m In StudyMemberModels Where m.IsAddedOrModified() Or m.IsDeleted() Select m).ToList()

            Dim _replyctx = Await UpdateListAsync("StudyMember", ListToUpdate, UseMaster).ConfigureAwait(False)
            ' On failure the models keep their pending state, so a later call resends them.
            If _replyctx.Success Then
                For Each m In ListToUpdate
                    m.AcceptAllChanges()
                Next
            End If

            Return _replyctx
        Else
            Return New ServerReplyContext
        End If

    End Function

    Public Async Function GetStudyMemberToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncStudyMemberModel))

        ' The reply object from validation is passed on to GetToSyncAsync; on failure its error
        ' context is copied into a typed reply.
        Dim _replyCtx = ValidateLocalTable(UseMasterDatabase)
        If _replyCtx.Success Then
            Return Await GetToSyncAsync(Of syncStudyMemberModel)("StudyMember", _replyCtx.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim ctx As New ServerLKModelListReplyContext(Of syncStudyMemberModel)
            ctx.SetError(_replyCtx.ErrorContext, "")
            Return ctx
        End If

    End Function

    Public Async Function UpdateStudyMemberToSyncAsync(RecordInSync As Boolean, syncStudyMemberModel As syncStudyMemberModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        ' Wraps the single record in a one-element list.
        Return Await UpdateStudyMemberListToSyncAsync(RecordInSync, New List(Of syncStudyMemberModel) From {syncStudyMemberModel}, UseMasterDatabase)

    End Function

End Class
