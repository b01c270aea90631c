' Fills this hire collection from the server, with each method filtering by a single Guid key:
' booker, either bursary, debtor or discount code. Every method follows the same order: a new
' HireProxy fetches the matching list, LoadListAsync loads that reply into the collection, and
' lookups are loaded afterwards unless the collection is a dependency view model. The shared
' UseMaster setting is passed to every proxy.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class HireViewModelCollection

    ''' <summary>
    ''' ClearList defaults to False and is passed straight to LoadListAsync, which decides how the
    ''' new reply meets existing items.
    ''' </summary>
    Public Async Function GetItemsByBookerAsync(Booker As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))

        ' A fresh proxy is built on each call, so calls share no proxy state.
        Dim LReplyContext As ServerModelListReplyContext(Of HireModel) = Await New HireProxy(Me.UseMaster, False).GetHireModelListByBookerAsync(Booker)
        Await LoadListAsync(LReplyContext, ClearList)
        ' When IsDependancyViewModel is true, the lookup load is skipped and LookupsLoaded keeps
        ' its previous value.
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        ' The raw reply context is returned so callers can inspect the server reply beyond the
        ' loaded items.
        Return LReplyContext
    End Function

    Public Async Function GetItemsByBursary1Async(Bursary1 As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))

        Dim LReplyContext As ServerModelListReplyContext(Of HireModel) = Await New HireProxy(Me.UseMaster, False).GetHireModelListByBursary1Async(Bursary1)
        Await LoadListAsync(LReplyContext, ClearList)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        Return LReplyContext
    End Function

    Public Async Function GetItemsByBursary2Async(Bursary2 As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))

        Dim LReplyContext As ServerModelListReplyContext(Of HireModel) = Await New HireProxy(Me.UseMaster, False).GetHireModelListByBursary2Async(Bursary2)
        Await LoadListAsync(LReplyContext, ClearList)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        Return LReplyContext
    End Function

    Public Async Function GetItemsByDebtorAsync(Debtor As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))

        Dim LReplyContext As ServerModelListReplyContext(Of HireModel) = Await New HireProxy(Me.UseMaster, False).GetHireModelListByDebtorAsync(Debtor)
        Await LoadListAsync(LReplyContext, ClearList)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        Return LReplyContext
    End Function

    ''' <summary>
    ''' Follows the same fetch, load and lookup steps as the other four methods, keyed by discount
    ''' code.
    ''' </summary>
    Public Async Function GetItemsByDiscountCodeIDAsync(DiscountCodeID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of HireModel))

        Dim LReplyContext As ServerModelListReplyContext(Of HireModel) = Await New HireProxy(Me.UseMaster, False).GetHireModelListByDiscountCodeIDAsync(DiscountCodeID)
        Await LoadListAsync(LReplyContext, ClearList)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        Return LReplyContext
    End Function

End Class
