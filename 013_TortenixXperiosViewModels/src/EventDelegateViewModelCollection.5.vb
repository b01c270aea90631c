' Fetches event delegate records filtered by one key and loads them into this collection's view
' models. Each public method creates a new proxy, passes the reply to LoadListAsync, and then
' reloads lookups unless this is a dependency view model. It returns the raw reply. LoadListAsync
' changes VmList only when the reply succeeded.
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModelCollection


    ''' <summary>
    ''' ClearList defaults to False here, so a plain call keeps whatever VmList already holds; pass
    ''' True to replace it.
    ''' </summary>
    Public Async Function GetItemsByRemissionAsync(ByVal Remission As Guid, Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of EventDelegateModel))
        Dim listServerReply = Await (New DataProxy.EventDelegateProxy(UseMaster, False)).GetEventDelegateModelListByRemissionAsync(Remission)

        Await LoadListAsync(listServerReply, ClearList)
        ' This also runs when the reply failed, and each fetch overwrites LookupsLoaded.
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        ' A failed reply comes back without an exception, so callers must check Success.
        Return listServerReply
    End Function

    Public Async Function GetItemsBySubsidyAsync(ByVal Subsidy As Guid, Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of EventDelegateModel))
        Dim listServerReply = Await (New DataProxy.EventDelegateProxy(UseMaster, False)).GetEventDelegateModelListBySubsidyAsync(Subsidy)

        Await LoadListAsync(listServerReply, ClearList)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        Return listServerReply
    End Function

    Public Async Function GetItemsByVATCodeAsync(ByVal VATCode As Guid, Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of EventDelegateModel))
        Dim listServerReply = Await (New DataProxy.EventDelegateProxy(UseMaster, False)).GetEventDelegateModelListByVATCodeAsync(VATCode)

        Await LoadListAsync(listServerReply, ClearList)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        Return listServerReply
    End Function

    Public Async Function GetItemsByInvoiceTransIDEventIDAsync(ByVal InvoiceTransID As Guid?, ByVal EventID As Guid, Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of EventDelegateModel))
        Dim listServerReply = Await (New DataProxy.EventDelegateProxy(UseMaster, False)).GetEventDelegateModelListByInvoiceTransIDEventIDAsync(InvoiceTransID, EventID)

        Await LoadListAsync(listServerReply, ClearList)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        Return listServerReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As Core.ServerModelListReplyContext(Of EventDelegateModel), Optional ClearList As Boolean = True) As Task
        ' On failure nothing is cleared and no notifications are raised, so the existing items are
        ' kept.
        If ServerReply.Success Then
            If ClearList Then VmList.Clear()
            For Each model As EventDelegateModel In ServerReply.ModelList
                ' Models are initialised one after another, and each is awaited before the next
                ' starts.
                Await New EventDelegateViewModel(Me, True, model, Nothing, False).InitialiseDataloadAsync()
            Next
            ' Both notifications are raised once after the whole batch, not once per item.
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function

End Class
