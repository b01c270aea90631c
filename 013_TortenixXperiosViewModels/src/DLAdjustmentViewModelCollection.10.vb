' Loads DLAdjustment records into this collection, filtered by one Guid key: Bursary1, Bursary2,
' CreditReason or Debtor. Each method builds a new proxy using the collection's UseMaster setting
' and awaits the filtered list. It passes the reply and ClearList to LoadListAsync. Unless the
' collection is a dependency view model, it then awaits LoadLookupsAsync and stores the result in
' LookupsLoaded.
Imports Microsoft.CodeAnalysis
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


Partial Public Class DLAdjustmentViewModelCollection
    Public Async Function GetItemsByBursary1Async(ByVal Bursary1 As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.DLAdjustmentModel))
        Dim proxy = New DataProxy.DLAdjustmentProxy(UseMaster, False)
        Dim reply = Await proxy.GetDLAdjustmentModelListByBursary1Async(Bursary1)
        Await LoadListAsync(reply, ClearList)
        ' Dependency view models skip the lookup load, so LookupsLoaded keeps whatever value it
        ' already had.
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return reply
    End Function


    Public Async Function GetItemsByBursary2Async(ByVal Bursary2 As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.DLAdjustmentModel))
        Dim proxy = New DataProxy.DLAdjustmentProxy(UseMaster, False)
        Dim reply = Await proxy.GetDLAdjustmentModelListByBursary2Async(Bursary2)
        Await LoadListAsync(reply, ClearList)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        ' The reply is returned whether or not lookups were loaded, so callers always receive the
        ' server result.
        Return reply
    End Function


    Public Async Function GetItemsByCreditReasonAsync(ByVal CreditReason As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.DLAdjustmentModel))
        Dim proxy = New DataProxy.DLAdjustmentProxy(UseMaster, False)
        Dim reply = Await proxy.GetDLAdjustmentModelListByCreditReasonAsync(CreditReason)
        Await LoadListAsync(reply, ClearList)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return reply
    End Function


    Public Async Function GetItemsByDebtorAsync(ByVal Debtor As System.Guid, Optional ByVal ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of Models.DLAdjustmentModel))
        Dim proxy = New DataProxy.DLAdjustmentProxy(UseMaster, False)
        Dim reply = Await proxy.GetDLAdjustmentModelListByDebtorAsync(Debtor)
        Await LoadListAsync(reply, ClearList)
        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If
        ' The Debtor reply goes back only after both the list load and any lookup load have
        ' completed.
        Return reply
    End Function

End Class
