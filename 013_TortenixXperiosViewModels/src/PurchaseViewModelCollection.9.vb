' Loads purchase records from the server filtered by one of four invoice-line IDs, with every
' method following the same steps. Each creates a PurchaseProxy with UseMaster, awaits the
' filtered list, passes the reply and ClearList to LoadListAsync, and then loads lookups. The
' reply context is returned to the caller after the list step finishes.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Partial Public Class PurchaseViewModelCollection
    Inherits ListBaseViewModelCollection(Of PurchaseViewModel)

    Public Async Function GetItemsByTerm2InvoiceLineIDAsync(ByVal Term2InvoiceLineID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PurchaseModel))
        ' A new proxy is built on every call, so the current UseMaster value is read at call time.
        Dim cxt As ServerModelListReplyContext(Of PurchaseModel) = Await New PurchaseProxy(UseMaster, False).GetPurchaseModelListByTerm2InvoiceLineIDAsync(Term2InvoiceLineID)
        ' ClearList defaults to False, and that value is passed through unchanged when the caller
        ' omits it.
        Await LoadListAsync(cxt, ClearList)
        ' Lookups load only after the list step; dependency view models skip it and leave
        ' LookupsLoaded unchanged.
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return cxt
    End Function

    Public Async Function GetItemsByTerm3InvoiceLineIDAsync(ByVal Term3InvoiceLineID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PurchaseModel))
        Dim cxt As ServerModelListReplyContext(Of PurchaseModel) = Await New PurchaseProxy(UseMaster, False).GetPurchaseModelListByTerm3InvoiceLineIDAsync(Term3InvoiceLineID)
        Await LoadListAsync(cxt, ClearList)
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return cxt
    End Function

    Public Async Function GetItemsByTerm4InvoiceLineIDAsync(ByVal Term4InvoiceLineID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PurchaseModel))
        Dim cxt As ServerModelListReplyContext(Of PurchaseModel) = Await New PurchaseProxy(UseMaster, False).GetPurchaseModelListByTerm4InvoiceLineIDAsync(Term4InvoiceLineID)
        Await LoadListAsync(cxt, ClearList)
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return cxt
    End Function

    Public Async Function GetItemsByTerm5InvoiceLineIDAsync(ByVal Term5InvoiceLineID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PurchaseModel))
        Dim cxt As ServerModelListReplyContext(Of PurchaseModel) = Await New PurchaseProxy(UseMaster, False).GetPurchaseModelListByTerm5InvoiceLineIDAsync(Term5InvoiceLineID)
        Await LoadListAsync(cxt, ClearList)
        ' This is the same guard as in the other methods.
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        Return cxt
    End Function

End Class
