' Adds four filtered loaders to the exam record collection, each fetching ExamRecordModel lists
' from the server by a single Guid key. Every method follows the same path: a new ExamRecordProxy
' built with the collection's UseMaster setting runs the filtered query, and LoadListAsync feeds
' the reply into the list. Lookups load afterwards unless the collection is a dependency view
' model. The raw server reply is returned to the caller.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ExamRecordViewModelCollection
    Inherits ListBaseViewModelCollection(Of ExamRecordViewModel)

#Region "Additional Getters Methods"

    ''' <summary>
    ''' The Guid goes unchanged to the proxy's by-activity query, and ClearList is only forwarded to
    ''' LoadListAsync.
    ''' </summary>
    Public Async Function GetItemsByActivityAsync(Activity As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))

        Dim ServerReply As ServerModelListReplyContext(Of ExamRecordModel)
        ' A fresh proxy is created on every call and carries the collection's UseMaster flag.
        ServerReply = Await New ExamRecordProxy(Me.UseMaster, False).GetExamRecordModelListByActivityAsync(Activity)
        ' The list is loaded before lookups are requested.
        Await Me.LoadListAsync(ServerReply, ClearList)

        ' Dependency view models skip lookup loading, so LookupsLoaded keeps its previous value
        ' for them.
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return ServerReply

    End Function
    ''' <summary>
    ''' Same sequence as GetItemsByActivityAsync, keyed by exam board.
    ''' </summary>
    Public Async Function GetItemsByExamBoardAsync(ExamBoard As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))

        Dim ServerReply As ServerModelListReplyContext(Of ExamRecordModel)
        ServerReply = Await New ExamRecordProxy(Me.UseMaster, False).GetExamRecordModelListByExamBoardAsync(ExamBoard)
        Await Me.LoadListAsync(ServerReply, ClearList)

        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return ServerReply

    End Function
    ''' <summary>
    ''' Same sequence, keyed by exam board grade.
    ''' </summary>
    Public Async Function GetItemsByExamBoardGradeAsync(ExamBoardGrade As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))

        Dim ServerReply As ServerModelListReplyContext(Of ExamRecordModel)
        ServerReply = Await New ExamRecordProxy(Me.UseMaster, False).GetExamRecordModelListByExamBoardGradeAsync(ExamBoardGrade)
        Await Me.LoadListAsync(ServerReply, ClearList)

        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return ServerReply

    End Function
    ''' <summary>
    ''' Same sequence, keyed by exam session applicant.
    ''' </summary>
    Public Async Function GetItemsByExamSessionApplicantAsync(ExamSessionApplicant As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ExamRecordModel))

        Dim ServerReply As ServerModelListReplyContext(Of ExamRecordModel)
        ServerReply = Await New ExamRecordProxy(Me.UseMaster, False).GetExamRecordModelListByExamSessionApplicantAsync(ExamSessionApplicant)
        Await Me.LoadListAsync(ServerReply, ClearList)

        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return ServerReply

    End Function

#End Region

End Class
