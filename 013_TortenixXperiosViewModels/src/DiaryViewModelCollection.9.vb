' Fetches diary records for this list view model, filtered by one Guid key: academic year term,
' activity plan year, assessment or centre. Each method makes a new DiaryProxy, awaits the
' filtered list, feeds the reply to LoadListAsync with the caller's ClearList flag, loads lookups
' unless this is a dependency view model, and returns the reply to the caller.
Imports System.Threading.Tasks
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class DiaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of DiaryViewModel)

    ''' <summary>
    ''' Get the items by AcademicYearTerm
    ''' </summary>
    Public Async Function GetItemsByAcademicYearTermAsync(AcademicYearTerm As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        ' A new proxy is built on every call, with this collection's UseMaster setting passed
        ' through.
        Dim reply = Await New DiaryProxy(UseMaster, False).GetDiaryModelListByAcademicYearTermAsync(AcademicYearTerm)
        Await LoadListAsync(reply, ClearList)
        ' Dependency view models skip lookup loading, so LookupsLoaded keeps its previous value
        ' for them.
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' The reply is returned after loading, so callers can still inspect it.
        Return reply
    End Function
    ''' <summary>
    ''' Get the items by ActivityPlanYear
    ''' </summary>
    Public Async Function GetItemsByActivityPlanYearAsync(ActivityPlanYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim reply = Await New DiaryProxy(UseMaster, False).GetDiaryModelListByActivityPlanYearAsync(ActivityPlanYear)
        Await LoadListAsync(reply, ClearList)
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return reply
    End Function
    ''' <summary>
    ''' Get the items by Assessment
    ''' </summary>
    Public Async Function GetItemsByAssessmentAsync(Assessment As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        ' This follows the same fetch, load and lookup order as the methods above, keyed by
        ' assessment.
        Dim reply = Await New DiaryProxy(UseMaster, False).GetDiaryModelListByAssessmentAsync(Assessment)
        Await LoadListAsync(reply, ClearList)
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return reply
    End Function
    ''' <summary>
    ''' Get the items by CentreID
    ''' </summary>
    Public Async Function GetItemsByCentreIDAsync(CentreID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DiaryModel))
        Dim reply = Await New DiaryProxy(UseMaster, False).GetDiaryModelListByCentreIDAsync(CentreID)
        Await LoadListAsync(reply, ClearList)
        ' Lookups load only after the list, matching the other filters.
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return reply
    End Function

End Class
