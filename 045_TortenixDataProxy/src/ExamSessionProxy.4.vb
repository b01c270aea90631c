' Provides the exam-session side of synchronization: a paged fetch of records to sync since a
' given time, guarded by a local-table check, and a single-record sync-state update that reuses
' the batch update.
Imports Tortenix.Core
Imports Tortenix.Models
Partial Public Class ExamSessionProxy
    Inherits TortenixBaseProxy

#Region "Synchronization Service"
    Public Async Function GetExamSessionToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncExamSessionModel))
        ' The check's reply object is what the generic fetch receives alongside the "ExamSession"
        ' name.
        Dim validate = Me.ValidateLocalTable(UseMasterDatabase)
        If validate.Success Then
            Return Await Me.GetToSyncAsync(Of syncExamSessionModel)("ExamSession", validate.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' On a failed check nothing is fetched; the check's error is returned in an empty
            ' reply instead of thrown.
            Dim result As New ServerLKModelListReplyContext(Of syncExamSessionModel)
            result.SetError(validate.ErrorContext, "")
            Return result
        End If
    End Function

    Public Async Function UpdateExamSessionToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncExamSessionModel As syncExamSessionModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wrapping the one model in a one-item list sends single and batch updates through the
        ' same code.
        Return Await Me.UpdateExamSessionListToSyncAsync(RecordInSync, New List(Of syncExamSessionModel) From {syncExamSessionModel}, UseMasterDatabase)
    End Function
#End Region

End Class
