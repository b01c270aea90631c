' Fetches service request lists filtered by a single Guid key and loads them into this collection.
' Each method builds a new ServiceRequestProxy with the collection's UseMaster setting and awaits
' the filtered query. It then passes the reply and the caller's ClearList flag to LoadListAsync,
' and only after that reloads lookups, unless IsDependancyViewModel is True. The server reply
' itself is returned to the caller.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Context
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ServiceRequestViewModelCollection

    Public Async Function GetItemsByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceRequestModel))
        Dim Ret = Await New ServiceRequestProxy(UseMaster, False).GetServiceRequestModelListByAcademicYearAsync(AcademicYear)
        Await LoadListAsync(Ret, ClearList)
        ' When IsDependancyViewModel is True, LookupsLoaded is not assigned and keeps whatever
        ' value it already had.
        If IsDependancyViewModel = False Then LookupsLoaded = Await LoadLookupsAsync()
        Return Ret
    End Function

    Public Async Function GetItemsByActivityRateAsync(ActivityRate As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceRequestModel))
        Dim Ret = Await New ServiceRequestProxy(UseMaster, False).GetServiceRequestModelListByActivityRateAsync(ActivityRate)
        Await LoadListAsync(Ret, ClearList)
        If IsDependancyViewModel = False Then LookupsLoaded = Await LoadLookupsAsync()
        Return Ret
    End Function

    ''' <summary>
    ''' Same fetch, load and lookup order as the academic-year query, keyed by booker.
    ''' </summary>
    Public Async Function GetItemsByBookerAsync(Booker As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceRequestModel))
        Dim Ret = Await New ServiceRequestProxy(UseMaster, False).GetServiceRequestModelListByBookerAsync(Booker)
        Await LoadListAsync(Ret, ClearList)
        If IsDependancyViewModel = False Then LookupsLoaded = Await LoadLookupsAsync()
        Return Ret
    End Function

    ''' <summary>
    ''' Keyed by debtor; when ClearList is omitted it defaults to False before reaching
    ''' LoadListAsync.
    ''' </summary>
    Public Async Function GetItemsByDebtorAsync(Debtor As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ServiceRequestModel))
        Dim Ret = Await New ServiceRequestProxy(UseMaster, False).GetServiceRequestModelListByDebtorAsync(Debtor)
        Await LoadListAsync(Ret, ClearList)
        If IsDependancyViewModel = False Then LookupsLoaded = Await LoadLookupsAsync()
        Return Ret
    End Function

End Class
