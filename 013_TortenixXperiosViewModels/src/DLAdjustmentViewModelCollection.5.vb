' Loads DLAdjustment lookup rows filtered by one Guid key (activity rate, either bursary, or
' credit reason) and builds a DLAdjustmentViewModel tied to this collection for each row. All four
' methods share one path: optionally clear VmList, query a DLAdjustmentProxy built with UseMaster,
' stop on a failed reply, then create and initialise one view model per returned model. With
' ClearList set to False, several lookups can add to the same VmList.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentViewModelCollection

    Public Async Function GetLookupByActivityRateAsync(ActivityRate As Guid,
                                                       Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The list is cleared before the server is queried, so a failed lookup with ClearList True
        ' leaves VmList empty instead of keeping the earlier results.
        If ClearList Then VmList.Clear()
        ' The Using block disposes the proxy on every exit, including the early return on failure.
        Using DataProxy As DLAdjustmentProxy = New DataProxy.DLAdjustmentProxy(UseMaster, False)
            Dim sResult As ServerLKModelListReplyContext(Of LKDLAdjustmentModel) = Await DataProxy.DLAdjustmentLookupByActivityRateAsync(ActivityRate)
            ' The proxy's failure is passed back as a converted reply, and no view models are
            ' built for this call.
            If Not (sResult.Success) Then Return sResult.ToServerReplyContext
            For Each oModel As LKDLAdjustmentModel In sResult.ModelList
                ' Example: with ClearList False, VmList holding TransIDs A and B, and a reply of B
                ' and C, only C gets a new view model.
                If Not (ClearList) Then
                    ' Every item already in VmList must be a DLAdjustmentViewModel, or this cast
                    ' throws. Matching is by TransID only, and each entry scans the whole list.
                    If VmList.Any(Function(x) CType(x, DLAdjustmentViewModel).TransID = oModel.TransID) Then Continue For
                End If
                ' Each view model finishes InitialiseDataloadAsync before the next row is handled,
                ' so rows are processed one at a time in reply order.
                Await New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {.LKDLAdjustmentModel = oModel}, False).InitialiseDataloadAsync
            Next
        End Using
        ' Success returns a new default reply rather than the proxy's own reply.
        Return New ServerReplyContext()
    End Function

    Public Async Function GetLookupByBursary1Async(Bursary1 As Guid,
                                                   Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The same clear-then-query order is used here, keyed by Bursary1.
        If ClearList Then VmList.Clear()
        Using DataProxy As DLAdjustmentProxy = New DataProxy.DLAdjustmentProxy(UseMaster, False)
            Dim sResult As ServerLKModelListReplyContext(Of LKDLAdjustmentModel) = Await DataProxy.DLAdjustmentLookupByBursary1Async(Bursary1)
            If Not (sResult.Success) Then Return sResult.ToServerReplyContext
            For Each oModel As LKDLAdjustmentModel In sResult.ModelList
                If Not (ClearList) Then
                    If VmList.Any(Function(x) CType(x, DLAdjustmentViewModel).TransID = oModel.TransID) Then Continue For
                End If
                Await New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {.LKDLAdjustmentModel = oModel}, False).InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext()
    End Function

    Public Async Function GetLookupByBursary2Async(Bursary2 As Guid,
                                                   Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The same flow is used here, filtered by Bursary2.
        If ClearList Then VmList.Clear()
        Using DataProxy As DLAdjustmentProxy = New DataProxy.DLAdjustmentProxy(UseMaster, False)
            Dim sResult As ServerLKModelListReplyContext(Of LKDLAdjustmentModel) = Await DataProxy.DLAdjustmentLookupByBursary2Async(Bursary2)
            If Not (sResult.Success) Then Return sResult.ToServerReplyContext
            For Each oModel As LKDLAdjustmentModel In sResult.ModelList
                If Not (ClearList) Then
                    If VmList.Any(Function(x) CType(x, DLAdjustmentViewModel).TransID = oModel.TransID) Then Continue For
                End If
                Await New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {.LKDLAdjustmentModel = oModel}, False).InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext()
    End Function

    Public Async Function GetLookupByCreditReasonAsync(CreditReason As Guid,
                                                       Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' A failure here with ClearList True also leaves the list empty.
        If ClearList Then VmList.Clear()
        Using DataProxy As DLAdjustmentProxy = New DataProxy.DLAdjustmentProxy(UseMaster, False)
            Dim sResult As ServerLKModelListReplyContext(Of LKDLAdjustmentModel) = Await DataProxy.DLAdjustmentLookupByCreditReasonAsync(CreditReason)
            If Not (sResult.Success) Then Return sResult.ToServerReplyContext
            For Each oModel As LKDLAdjustmentModel In sResult.ModelList
                If Not (ClearList) Then
                    If VmList.Any(Function(x) CType(x, DLAdjustmentViewModel).TransID = oModel.TransID) Then Continue For
                End If
                Await New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {.LKDLAdjustmentModel = oModel}, False).InitialiseDataloadAsync
            Next
        End Using
        ' Success is reported with a fresh reply however many rows came back, including none.
        Return New ServerReplyContext()
    End Function

End Class
