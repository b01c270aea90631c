' Fetches exam records from the server, filtered by one Guid key (exam board subject, group
' member, pupil or subject), and loads them into this collection. Each of the four loaders runs
' the same steps: query a new ExamRecordProxy, pass the reply to LoadListAsync, load lookups
' unless this is a dependency view model, then return the reply.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamRecordViewModelCollection
    Inherits ListBaseViewModelCollection(Of ExamRecordViewModel)

    Public Async Function GetItemsByExamBoardSubjectAsync(ByVal ExamBoardSubject As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))
        ' A new proxy is built on every call and carries this collection's UseMaster setting, so
        ' no proxy is reused between calls.
        Dim ReturnMe As ServerModelListReplyContext(Of ExamRecordModel) = Await New ExamRecordProxy(Me.UseMaster, False).GetExamRecordModelListByExamBoardSubjectAsync(ExamBoardSubject)
        ' The list is loaded before any lookups, and ClearList is forwarded unchanged, so it is
        ' False when the caller omits it.
        Await Me.LoadListAsync(ReturnMe, ClearList)
        ' A dependency view model skips the lookup load and leaves LookupsLoaded untouched.
        If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        ' The reply is handed back as received, so callers can inspect it.
        Return ReturnMe
    End Function

    Public Async Function GetItemsByGroupMemberIDAsync(ByVal GroupMemberID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))
        Dim ReturnMe As ServerModelListReplyContext(Of ExamRecordModel) = Await New ExamRecordProxy(Me.UseMaster, False).GetExamRecordModelListByGroupMemberIDAsync(GroupMemberID)
        Await Me.LoadListAsync(ReturnMe, ClearList)
        If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return ReturnMe
    End Function

    Public Async Function GetItemsByPupilIDAsync(ByVal PupilID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))
        ' Same sequence as the exam board subject loader, keyed on the pupil.
        Dim ReturnMe As ServerModelListReplyContext(Of ExamRecordModel) = Await New ExamRecordProxy(Me.UseMaster, False).GetExamRecordModelListByPupilIDAsync(PupilID)
        Await Me.LoadListAsync(ReturnMe, ClearList)
        If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return ReturnMe
    End Function

    Public Async Function GetItemsBySubjectAsync(ByVal Subject As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))
        Dim ReturnMe As ServerModelListReplyContext(Of ExamRecordModel) = Await New ExamRecordProxy(Me.UseMaster, False).GetExamRecordModelListBySubjectAsync(Subject)
        Await Me.LoadListAsync(ReturnMe, ClearList)
        If Me.IsDependancyViewModel = False Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return ReturnMe
    End Function

End Class
