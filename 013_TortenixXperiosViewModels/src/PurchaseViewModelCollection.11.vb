' Fetches purchase models filtered by one Guid (resource type, service type or VAT code) through a
' PurchaseProxy and loads them into this collection. Each public method passes the server reply to
' LoadListAsync, which wraps every model in a PurchaseViewModel and raises change notifications.
' Lookups load afterwards unless this is a dependency view model. The raw reply is returned so
' callers can check its success themselves.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModelCollection
  Inherits ListBaseViewModelCollection(Of PurchaseViewModel)

  Public Async Function GetItemsByResourceTypeAsync(ByVal ResourceType As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PurchaseModel))
    Dim Proxy As New PurchaseProxy(Me.UseMaster, False)
    Dim Result = Await Proxy.GetPurchaseModelListByResourceTypeAsync(ResourceType)

    ' ClearList defaults to False here, so repeated calls append to the current items unless the
    ' caller asks for a clear.
    Await Me.LoadListAsync(Result, ClearList)
    ' Lookups load even when the reply failed, since this runs whatever Result.Success is.
    If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

    Return Result
  End Function

  Public Async Function GetItemsByServiceTypeAsync(ByVal ServiceType As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PurchaseModel))
    Dim Proxy As New PurchaseProxy(Me.UseMaster, False)
    Dim Result = Await Proxy.GetPurchaseModelListByServiceTypeAsync(ServiceType)

    Await Me.LoadListAsync(Result, ClearList)
    If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

    Return Result
  End Function

  Public Async Function GetItemsByVATCodeAsync(ByVal VATCode As Guid, Optional ByVal ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of PurchaseModel))
    Dim Proxy As New PurchaseProxy(Me.UseMaster, False)
    Dim Result = Await Proxy.GetPurchaseModelListByVATCodeAsync(VATCode)

    Await Me.LoadListAsync(Result, ClearList)
    If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await Me.LoadLookupsAsync()

    Return Result
  End Function

  Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of PurchaseModel), Optional ByVal ClearList As Boolean = True) As Task
    ' On a failed reply the list stays as it was and no notifications are raised.
    If ServerReply.Success Then
      If ClearList Then Me.VmList.Clear()

      For Each Model In ServerReply.ModelList
        Await (New PurchaseViewModel(Me, True, Model, Nothing, False)).InitialiseDataloadAsync()
      Next Model

      Call Me.RaisePropertyChanged(NameOf(Me.VmList))
      ' The filtered list is notified too, so bindings to either list refresh after the load.
      Call Me.RaisePropertyChanged(NameOf(Me.VmFilteredList))
    End If
  End Function

End Class
