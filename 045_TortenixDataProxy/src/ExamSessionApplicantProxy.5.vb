' Saves and synchronizes exam session applicant records through the base proxy's generic helpers,
' all on the "ExamSessionApplicant" table. Updates send only changed models and clear their change
' flags after a successful reply. Sync reads run only after the local table validates.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Newtonsoft.Json
Imports Microsoft.Data.Sqlite
Imports Microsoft.VisualBasic.CallType

Partial Public Class ExamSessionApplicantProxy
    Inherits TortenixBaseProxy


    Public Async Function UpdateExamSessionApplicantListAsync(ExamSessionApplicantModels As List(Of ExamSessionApplicantModel), Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If ExamSessionApplicantModels.Count > 0 Then
            ' Only added, modified or deleted models are sent; if none qualify, an empty list
            ' still goes to UpdateListAsync.
            Dim UpdateList = ExamSessionApplicantModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList()
            Dim result = Await UpdateListAsync("ExamSessionApplicant", UpdateList, UseMaster).ConfigureAwait(False)
            ' Changes are accepted only on success, so after a failed update the models stay
            ' flagged for a later retry.
            If result.Success Then
                For Each m In UpdateList
                    m.AcceptAllChanges()
                Next
            End If
            Return result
        Else
            ' An empty input list makes no server call and returns a fresh reply.
            Dim result As New ServerReplyContext()
            Return result
        End If
    End Function

#Region "Synchronize"

    Public Async Function GetExamSessionApplicantToSyncAsync(ByVal LastSyncDateTime As DateTime, Offset as Integer, Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncExamSessionApplicantModel))
        Dim connectionresult = ValidateLocalTable(UseMasterDatabase)
        If connectionresult.Success Then
            ' The validated reply object is passed on together with the Offset and Take paging
            ' window.
            Return Await GetToSyncAsync(Of syncExamSessionApplicantModel)("ExamSessionApplicant", connectionresult.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim result As New ServerLKModelListReplyContext(Of syncExamSessionApplicantModel)()
            ' The validation's error context is carried into the typed reply with an empty
            ' message.
            result.SetError(connectionresult.ErrorContext, "")
            Return result
        End If
    End Function

    Public Async Function UpdateExamSessionApplicantToSyncAsync(ByVal RecordInSync As Boolean, syncExamSessionApplicantModel As syncExamSessionApplicantModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-element list and delegates to the list version.
        Return Await UpdateExamSessionApplicantListToSyncAsync(RecordInSync, New List(Of syncExamSessionApplicantModel) From {syncExamSessionApplicantModel}, UseMasterDatabase)
    End Function

#End Region

End Class
