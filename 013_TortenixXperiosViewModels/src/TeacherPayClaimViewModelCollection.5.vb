Imports System.Threading.Tasks
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class TeacherPayClaimViewModelCollection

    ''' <summary>
    ''' ClearList defaults to False; pass True to have LoadListAsync clear the list before these
    ''' results are loaded.
    ''' </summary>
    Public Async Function GetItemsByActivityPlanYearAsync(ByVal ActivityPlanYear As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherPayClaimModel))
        'create the data proxy and get the results
        Dim _DataProxy = New TeacherPayClaimProxy(Me.UseMaster, False)
        Dim _ItemListResponse = Await _DataProxy.GetTeacherPayClaimModelListByActivityPlanYearAsync(ActivityPlanYear)
        'try to load the items into the list
        Await LoadListAsync(_ItemListResponse, ClearList)
        ' When this collection serves another view model, lookups are skipped and
        ' LookupsLoaded keeps its earlier value; otherwise each load overwrites it with the
        ' new lookup result.
        If (IsDependancyViewModel = False) Then Me.LookupsLoaded = Await LoadLookupsAsync()
        ' The reply is returned as well as loaded, so the caller can inspect it directly.
        Return _ItemListResponse
    End Function

    Public Async Function GetItemsByDiaryIDAsync(ByVal DiaryID As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherPayClaimModel))
        'create the data proxy and get the results
        Dim _DataProxy = New TeacherPayClaimProxy(Me.UseMaster, False)
        Dim _ItemListResponse = Await _DataProxy.GetTeacherPayClaimModelListByDiaryIDAsync(DiaryID)
        'try to load the items into the list
        Await LoadListAsync(_ItemListResponse, ClearList)
        ' Same lookup rule as the activity plan year overload.
        If (IsDependancyViewModel = False) Then Me.LookupsLoaded = Await LoadLookupsAsync()
        Return _ItemListResponse
    End Function

    Public Async Function GetItemsByPayScaleAsync(ByVal PayScale As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherPayClaimModel))
        'create the data proxy and get the results
        Dim _DataProxy = New TeacherPayClaimProxy(Me.UseMaster, False)
        Dim _ItemListResponse = Await _DataProxy.GetTeacherPayClaimModelListByPayScaleAsync(PayScale)
        'try to load the items into the list
        Await LoadListAsync(_ItemListResponse, ClearList)
        ' Same lookup rule as the activity plan year overload.
        If (IsDependancyViewModel = False) Then Me.LookupsLoaded = Await LoadLookupsAsync()
        Return _ItemListResponse
    End Function

    Public Async Function GetItemsByTaskResultAsync(ByVal TaskResult As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherPayClaimModel))
        'create the data proxy and get the results
        Dim _DataProxy = New TeacherPayClaimProxy(Me.UseMaster, False)
        Dim _ItemListResponse = Await _DataProxy.GetTeacherPayClaimModelListByTaskResultAsync(TaskResult)
        'try to load the items into the list
        Await LoadListAsync(_ItemListResponse, ClearList)
        ' Same lookup rule as the activity plan year overload.
        If (IsDependancyViewModel = False) Then Me.LookupsLoaded = Await LoadLookupsAsync()
        Return _ItemListResponse
    End Function

End Class
