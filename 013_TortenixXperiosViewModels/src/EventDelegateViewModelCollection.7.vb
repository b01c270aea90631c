' Loads event-delegate lookup rows from the server into this collection, filtered by one Guid key:
' bursary 1, bursary 2, booker or debtor. Each method optionally empties VmList first, opens an
' EventDelegateProxy that honours UseMaster, and asks for the matching rows. Each returned model
' is wrapped in an LKEventDelegateViewModel, handed to a new EventDelegateViewModel built with
' this collection, and initialised before the next row. The four methods differ only in the proxy
' call they make.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class EventDelegateViewModelCollection
#Region "GetLookupBy functions"

    ''' <summary>
    ''' When ClearList is False, the method appends to the current list and skips any row whose
    ''' EventDelegate already appears in it.
    ''' </summary>
    Public Async Function GetLookupByBursary1Async(Bursary1 As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The list is cleared before the server call, so a failed lookup with ClearList True
        ' leaves the list empty.
        If ClearList Then VmList.Clear()
        Using oProxy = New EventDelegateProxy(UseMaster)
            Dim oServerResponse = Await oProxy.EventDelegateLookupByBursary1Async(Bursary1)
            ' On failure, the server's reply is converted and returned, and no rows are loaded.
            If Not oServerResponse.Success Then Return oServerResponse.ToServerReplyContext
            For Each ModelItem In oServerResponse.ModelList
                If Not ClearList Then
                    ' For example, if VmList already holds delegate A and the reply holds A and B,
                    ' only B is loaded. This check runs only in append mode.
                    If VmList.Any(Function(l) DirectCast(l, EventDelegateViewModel).EventDelegate = ModelItem.EventDelegate) Then
                        Continue For
                    End If
                End If
                ' Each view model is awaited in turn, so rows load one after another in reply
                ' order.
                Dim LoadResponse = Await New EventDelegateViewModel(Me, True, Nothing, New LKEventDelegateViewModel With {.LKEventDelegateModel = ModelItem}).InitialiseDataloadAsync()
            Next
        End Using
        ' Success is reported with a new, default ServerReplyContext rather than the proxy's
        ' reply.
        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByBursary2Async(Bursary2 As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()
        Using oProxy = New EventDelegateProxy(UseMaster)
            Dim oServerResponse = Await oProxy.EventDelegateLookupByBursary2Async(Bursary2)
            If Not oServerResponse.Success Then Return oServerResponse.ToServerReplyContext
            For Each ModelItem In oServerResponse.ModelList
                If Not ClearList Then
                    If VmList.Any(Function(l) DirectCast(l, EventDelegateViewModel).EventDelegate = ModelItem.EventDelegate) Then
                        Continue For
                    End If
                End If
                Dim LoadResponse = Await New EventDelegateViewModel(Me, True, Nothing, New LKEventDelegateViewModel With {.LKEventDelegateModel = ModelItem}).InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' The steps match the bursary lookups, keyed on the booker Guid.
    ''' </summary>
    Public Async Function GetLookupByBookerAsync(Booker As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()
        Using oProxy = New EventDelegateProxy(UseMaster)
            Dim oServerResponse = Await oProxy.EventDelegateLookupByBookerAsync(Booker)
            If Not oServerResponse.Success Then Return oServerResponse.ToServerReplyContext
            For Each ModelItem In oServerResponse.ModelList
                If Not ClearList Then
                    If VmList.Any(Function(l) DirectCast(l, EventDelegateViewModel).EventDelegate = ModelItem.EventDelegate) Then
                        Continue For
                    End If
                End If
                Dim LoadResponse = Await New EventDelegateViewModel(Me, True, Nothing, New LKEventDelegateViewModel With {.LKEventDelegateModel = ModelItem}).InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' The steps match the bursary lookups, keyed on the debtor Guid.
    ''' </summary>
    Public Async Function GetLookupByDebtorAsync(Debtor As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()
        Using oProxy = New EventDelegateProxy(UseMaster)
            Dim oServerResponse = Await oProxy.EventDelegateLookupByDebtorAsync(Debtor)
            If Not oServerResponse.Success Then Return oServerResponse.ToServerReplyContext
            For Each ModelItem In oServerResponse.ModelList
                If Not ClearList Then
                    If VmList.Any(Function(l) DirectCast(l, EventDelegateViewModel).EventDelegate = ModelItem.EventDelegate) Then
                        Continue For
                    End If
                End If
                Dim LoadResponse = Await New EventDelegateViewModel(Me, True, Nothing, New LKEventDelegateViewModel With {.LKEventDelegateModel = ModelItem}).InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext
    End Function
#End Region

End Class
