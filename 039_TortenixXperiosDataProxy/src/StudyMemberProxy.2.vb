' Wraps the server's StudyMember endpoints for callers of this proxy. Each fetch method formats
' its filter as a query string and passes it, with a "StudyMember/..." route, to the inherited
' list helper. Save methods send models through the inherited update helpers. Only when the reply
' reports success do they call AcceptAllChanges, so the models no longer read as pending, and a
' failed reply leaves their change state untouched. Sync methods pass their paging and scoping
' arguments straight through.
Imports System.Threading.Tasks
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class StudyMemberProxy
    Inherits TortenixBaseProxy

    Public Async Function GetStudyMemberModelListByPupilIDAsync(PupilID As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))
        Dim Params = String.Format("PupilID={0}", PupilID)

        Return Await GetModelListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberModelListByPupilID", Params).ConfigureAwait(False)
    End Function

    Public Async Function GetStudyMemberModelListByStudyAsync(Study As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))
        Dim Params = String.Format("Study={0}", Study)

        Return Await GetModelListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberModelListByStudy", Params).ConfigureAwait(False)
    End Function

    Public Async Function GetStudyMemberModelListByInvoiceTransIDStudyAsync(InvoiceTransID As Guid?, Study As Guid) As Task(Of ServerModelListReplyContext(Of StudyMemberModel))

        ' A Nothing InvoiceTransID formats as an empty string, giving "InvoiceTransID=&Study=..."
        ' with the key still present rather than omitted.
        Dim Params = String.Format("InvoiceTransID={0}&Study={1}", InvoiceTransID, Study)

        Return Await GetModelListAsync(Of StudyMemberModel)("StudyMember/GetStudyMemberModelListByInvoiceTransIDStudy", Params).ConfigureAwait(False)
    End Function

    Public Async Function UpdateStudyMemberModelAsync(StudyMemberModel As StudyMemberModel) As Task(Of ServerReplyContext)
        Dim Reply = Await UpdateModelAsync(Of StudyMemberModel)("StudyMember", StudyMemberModel).ConfigureAwait(False)

        If Reply.Success Then
            StudyMemberModel.AcceptAllChanges()
        End If

        Return Reply
    End Function

    Public Async Function UpdateStudyMemberModelListAsync(StudyMemberModels As List(Of StudyMemberModel)) As Task(Of ServerReplyContext)
        If StudyMemberModels.Count > 0 Then
            ' Only added, modified or deleted models are sent; if none qualify, the update helper
            ' still receives an empty list.
            Dim Models = StudyMemberModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList

            Dim Reply = Await UpdateModelListAsync(Of StudyMemberModel)("StudyMember", Models).ConfigureAwait(False)

            If Reply.Success Then
                For Each m In Models
                    m.AcceptAllChanges()
                Next
            End If

            Return Reply
        End If

        ' An empty input list returns a newly constructed reply without calling the server.
        Return New ServerReplyContext
    End Function

    Public Async Function GetStudyMemberToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of StudyMemberModel))
        Return Await GetToSyncAsync(Of StudyMemberModel)("StudyMember", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

    Public Async Function UpdateStudyMemberToSyncAsync(RecordInSync As Boolean, StudyMemberModel As StudyMemberModel) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-element list so single and batch sync updates follow the
        ' same path.
        Return Await UpdateStudyMemberListToSyncAsync(RecordInSync, New List(Of StudyMemberModel) From {StudyMemberModel}).ConfigureAwait(False)
    End Function

End Class
