' Fetches applicant item lists filtered by a single Guid key and feeds each reply into this
' collection. Every method creates a new proxy per call, awaits the filtered query, and passes the
' reply with ClearList to LoadListAsync. Only when IsDependancyViewModel is False does it then
' reload lookups and store the result in LookupsLoaded. The reply context is returned after
' loading, so callers can inspect it.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class AuditionApplicantItemViewModelCollection

    Public Async Function GetItemsByExamBoardAsync(ExamBoard As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
        ' The proxy is built fresh for each call and takes this collection's UseMaster setting.
        Dim Context = Await (New AuditionApplicantItemProxy(Me.UseMaster, False)).GetAuditionApplicantItemModelListByExamBoardAsync(ExamBoard)

        Await LoadListAsync(Context, ClearList)

        ' Lookups load only after the list. When IsDependancyViewModel is True, this step is
        ' skipped and LookupsLoaded keeps its previous value.
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()

        Return Context
    End Function

    Public Async Function GetItemsByExamBoardGradeAsync(ExamBoardGrade As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
        Dim Context = Await (New AuditionApplicantItemProxy(Me.UseMaster, False)).GetAuditionApplicantItemModelListByExamBoardGradeAsync(ExamBoardGrade)

        Await LoadListAsync(Context, ClearList)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()

        Return Context
    End Function

    Public Async Function GetItemsByExamBoardGradeCurrentEstimateAsync(ExamBoardGradeCurrentEstimate As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
        Dim Context = Await (New AuditionApplicantItemProxy(Me.UseMaster, False)).GetAuditionApplicantItemModelListByExamBoardGradeCurrentEstimateAsync(ExamBoardGradeCurrentEstimate)

        Await LoadListAsync(Context, ClearList)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()

        Return Context
    End Function

    ''' <summary>
    ''' ClearList defaults to False, and LoadListAsync receives it unchanged.
    ''' </summary>
    Public Async Function GetItemsByGenreAsync(Genre As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemModel))
        Dim Context = Await (New AuditionApplicantItemProxy(Me.UseMaster, False)).GetAuditionApplicantItemModelListByGenreAsync(Genre)

        Await LoadListAsync(Context, ClearList)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()

        Return Context
    End Function

End Class
