' Fetches purchase records filtered by one of four Guid keys and loads them into this collection.
' Every method follows the same path: it builds a PurchaseProxy with UseMaster, awaits the
' matching list query, and passes the reply and ClearList to LoadListAsync. It then loads lookups
' unless IsDependancyViewModel is set. The list is loaded before lookups, and the raw reply is
' returned so callers can inspect it afterwards.
Partial Public Class PurchaseViewModelCollection
  Inherits ListBaseViewModelCollection(Of PurchaseViewModel)

  Public Async Function GetItemsByTerm6InvoiceLineIDAsync(ByVal Term6InvoiceLineID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.PurchaseModel))
    ' A new proxy on each call picks up the current UseMaster value.
    Dim oProxy As DataProxy.PurchaseProxy = New DataProxy.PurchaseProxy(UseMaster, False)
    Dim oResult = Await oProxy.GetPurchaseModelListByTerm6InvoiceLineIDAsync(Term6InvoiceLineID)

    ' ClearList defaults to False, so callers must pass True for LoadListAsync to be told to clear
    ' first.
    Await LoadListAsync(oResult, ClearList)
    ' When IsDependancyViewModel is True, LookupsLoaded keeps its previous value.
    If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookupsAsync()

    Return oResult
  End Function
  Public Async Function GetItemsByAdditionalInformationFormAsync(ByVal AdditionalInformationForm As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.PurchaseModel))
    Dim oProxy As DataProxy.PurchaseProxy = New DataProxy.PurchaseProxy(UseMaster, False)
    Dim oResult = Await oProxy.GetPurchaseModelListByAdditionalInformationFormAsync(AdditionalInformationForm)

    Await LoadListAsync(oResult, ClearList)
    If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookupsAsync()

    Return oResult
  End Function

  Public Async Function GetItemsByPupilIDAsync(ByVal PupilID As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.PurchaseModel))
    Dim oProxy As DataProxy.PurchaseProxy = New DataProxy.PurchaseProxy(UseMaster, False)
    Dim oResult = Await oProxy.GetPurchaseModelListByPupilIDAsync(PupilID)

    Await LoadListAsync(oResult, ClearList)
    If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookupsAsync()

    Return oResult
  End Function

  Public Async Function GetItemsByResourceGroupAsync(ByVal ResourceGroup As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.PurchaseModel))
    Dim oProxy As DataProxy.PurchaseProxy = New DataProxy.PurchaseProxy(UseMaster, False)
    Dim oResult = Await oProxy.GetPurchaseModelListByResourceGroupAsync(ResourceGroup)

    Await LoadListAsync(oResult, ClearList)
    ' Only the proxy query differs between these methods, so a change to these load steps should
    ' be mirrored in all four.
    If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookupsAsync()

    Return oResult
  End Function

End Class
