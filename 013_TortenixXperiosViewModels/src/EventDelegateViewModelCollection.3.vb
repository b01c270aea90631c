' Fills this collection with event delegate models fetched by one related key: a discount code, an
' invoice transaction, a deposit invoice transaction or an event. Each loader creates a proxy
' using the collection's UseMaster setting, awaits the filtered list and hands the reply to
' LoadListAsync. It then loads lookups unless the collection is a dependency view model. The reply
' is returned so the caller can inspect it.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModelCollection

#Region "Get Methods"

    Public Async Function GetItemsByDiscountCodeIDAsync(DiscountCodeID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))

        Dim ReplyContext As ServerModelListReplyContext(Of EventDelegateModel)
        ' The proxy is created per call and exists only inside this With block; the second
        ' constructor argument is always False in these loaders.
        With New EventDelegateProxy(UseMaster, False)
            ReplyContext = Await .GetEventDelegateModelListByDiscountCodeIDAsync(DiscountCodeID)
        End With

        ' The list is loaded before lookups. ClearList defaults to False, and LoadListAsync
        ' decides what that means for items already in the collection.
        Await LoadListAsync(ReplyContext, ClearList)

        ' LookupsLoaded is assigned only when lookups run, so a dependency view model keeps its
        ' previous value.
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()

        Return ReplyContext

    End Function

    Public Async Function GetItemsByInvoiceTransIDAsync(InvoiceTransID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))

        Dim ReplyContext As ServerModelListReplyContext(Of EventDelegateModel)
        With New EventDelegateProxy(UseMaster, False)
            ReplyContext = Await .GetEventDelegateModelListByInvoiceTransIDAsync(InvoiceTransID)
        End With

        Await LoadListAsync(ReplyContext, ClearList)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()

        ' The reply is returned whatever its outcome, so callers must check it themselves.
        Return ReplyContext

    End Function

    Public Async Function GetItemsByDepositInvoiceTransIDAsync(DepositInvoiceTransID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))

        Dim ReplyContext As ServerModelListReplyContext(Of EventDelegateModel)
        With New EventDelegateProxy(UseMaster, False)
            ReplyContext = Await .GetEventDelegateModelListByDepositInvoiceTransIDAsync(DepositInvoiceTransID)
        End With

        Await LoadListAsync(ReplyContext, ClearList)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()

        Return ReplyContext

    End Function

    Public Async Function GetItemsByEventIDAsync(EventID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateModel))

        Dim ReplyContext As ServerModelListReplyContext(Of EventDelegateModel)
        With New EventDelegateProxy(UseMaster, False)
            ReplyContext = Await .GetEventDelegateModelListByEventIDAsync(EventID)
        End With

        Await LoadListAsync(ReplyContext, ClearList)

        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()

        Return ReplyContext

    End Function

#End Region

End Class
