' Fills this collection with purchase lookup view models fetched through a PurchaseProxy, using
' four variants that differ only in the server filter. Each variant optionally clears VmList,
' awaits the proxy lookup inside a Using block, and hands back the server's failure reply if the
' call fails. Otherwise it wraps each returned LKPurchaseModel in an LKPurchaseViewModel, builds a
' PurchaseViewModel with Me as its parent, and awaits its InitialiseDataloadAsync one item at a
' time.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Partial Public Class PurchaseViewModelCollection
    Inherits ListBaseViewModelCollection(Of PurchaseViewModel)

#Region "Lookup List Fetch"

    Public Overloads Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The list is cleared before the server call, so if the fetch fails while ClearList is
        ' True, the collection is left empty.
        If ClearList = True Then Me.VmList.Clear()

        Using _ClientProxy As New PurchaseProxy(Me.UseMaster, False)
            Dim dRes As ServerLKModelListReplyContext(Of LKPurchaseModel) = Await _ClientProxy.PurchaseLookupAsync(Predicate)
            ' Returning from inside the Using still disposes the proxy, and the items already
            ' loaded stay as they are.
            If dRes.Success = False Then Return dRes.ToServerReplyContext

            For Each itemDto As LKPurchaseModel In dRes.ModelList
                ' Unlike the other three fetches, this one does not check IDs, so with ClearList
                ' False a purchase already in VmList is loaded again.
                Await New PurchaseViewModel(Me, True, Nothing, New LKPurchaseViewModel With {.LKPurchaseModel = itemDto}, False).InitialiseDataloadAsync()
            Next itemDto

        End Using 'ProxyUsing

        ' Only this fetch refreshes the collection list, and it passes none, so no current record
        ' is set.
        Call RefreshCollectionList(DataEnums.SetCurrentRecordEnum.none)

        ' On success a new default reply is returned, and the proxy's reply is not passed back.
        Return New ServerReplyContext
    End Function

    Public Overloads Async Function GetLookupByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then Me.VmList.Clear()

        Using _ClientProxy As New PurchaseProxy(Me.UseMaster, False)
            Dim dRes As ServerLKModelListReplyContext(Of LKPurchaseModel) = Await _ClientProxy.PurchaseLookupByAcademicYearAsync(AcademicYear)
            If dRes.Success = False Then Return dRes.ToServerReplyContext

            For Each itemDto As LKPurchaseModel In dRes.ModelList
                ' This skip applies only when appending. For example, if VmList holds IDs A and B
                ' and the server returns B and C, only C is built. AndAlso short-circuits, so a
                ' cleared list is never scanned.
                If ClearList = False AndAlso Me.VmList.Any(Function(f) f.ID = itemDto.ID) Then Continue For
                Await New PurchaseViewModel(Me, True, Nothing, New LKPurchaseViewModel With {.LKPurchaseModel = itemDto}, False).InitialiseDataloadAsync()
            Next

        End Using 'ProxyUsing

        Return New ServerReplyContext
    End Function

    Public Overloads Async Function GetLookupByActivityRateAsync(ActivityRate As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then Me.VmList.Clear()

        Using _ClientProxy As New PurchaseProxy(Me.UseMaster, False)
            Dim dRes As ServerLKModelListReplyContext(Of LKPurchaseModel) = Await _ClientProxy.PurchaseLookupByActivityRateAsync(ActivityRate)
            If dRes.Success = False Then Return dRes.ToServerReplyContext

            For Each itemDto As LKPurchaseModel In dRes.ModelList
                ' The same append rule applies here, matching on purchase ID regardless of which
                ' activity rate the existing items came from.
                If ClearList = False AndAlso Me.VmList.Any(Function(f) f.ID = itemDto.ID) Then Continue For
                Await New PurchaseViewModel(Me, True, Nothing, New LKPurchaseViewModel With {.LKPurchaseModel = itemDto}, False).InitialiseDataloadAsync()
            Next

        End Using 'ProxyUsing

        Return New ServerReplyContext
    End Function

    Public Overloads Async Function GetLookupByBookerAsync(Booker As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then Me.VmList.Clear()

        Using _ClientProxy As New PurchaseProxy(Me.UseMaster, False)
            Dim dRes As ServerLKModelListReplyContext(Of LKPurchaseModel) = Await _ClientProxy.PurchaseLookupByBookerAsync(Booker)
            If dRes.Success = False Then Return dRes.ToServerReplyContext

            For Each itemDto As LKPurchaseModel In dRes.ModelList
                ' The same append rule applies, so lookups for several bookers can be merged into
                ' one list without repeats.
                If ClearList = False AndAlso Me.VmList.Any(Function(f) f.ID = itemDto.ID) Then Continue For
                Await New PurchaseViewModel(Me, True, Nothing, New LKPurchaseViewModel With {.LKPurchaseModel = itemDto}, False).InitialiseDataloadAsync()
            Next

        End Using 'ProxyUsing

        Return New ServerReplyContext
    End Function

#End Region

End Class
