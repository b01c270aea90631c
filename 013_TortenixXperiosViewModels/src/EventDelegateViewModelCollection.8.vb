Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class EventDelegateViewModelCollection

  Public Async Function GetLookupByDiscountCodeIDAsync(ByVal DiscountCodeID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    ' The list is cleared before the fetch, so when ClearList is true a failed lookup still leaves
    ' it empty.
    If ClearList Then VmList.Clear()

    Using DP As New EventDelegateProxy(UseMaster, False)
      Dim Reply = Await DP.EventDelegateLookupByDiscountCodeIDAsync(DiscountCodeID)
      ' On failure the reply's own context is returned and the Using block still disposes the
      ' proxy, so no entries are built from this reply.
      If Not Reply.Success Then Return Reply.ToServerReplyContext

      For Each LKEventDelegate In Reply.ModelList
        'select Against the Existing Lines if there are any
        If Not ClearList Then
          ' This check only runs when appending, and it matches the existing ID against
          ' EventDelegateID; with ClearList true no entry is skipped.
          If VmList.Any(Function(x) x.ID = LKEventDelegate.EventDelegate) Then Continue For
        End If

        'If we want all the children at parent children at the same time, then we initialise the dataload here
        'Initialise Data Load
        Dim LKEventDelegateVM As IPupilActivityViewModel = New EventDelegateViewModel(Me, True, Nothing, New LKEventDelegateViewModel With {.LKEventDelegateModel = LKEventDelegate}, False)
        ' Each entry's data load is awaited in turn, so the total time grows with the number of
        ' entries, and a throw here stops the remaining ones.
        Await CType(LKEventDelegateVM, ListItemBaseViewModel).InitialiseDataloadAsync

      Next
    End Using

    ' On success a fresh context is returned rather than the proxy reply.
    Return New ServerReplyContext
  End Function
  Public Async Function GetLookupByInvoiceTransIDAsync(ByVal InvoiceTransID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    ' The list is cleared before the fetch, as in the discount code lookup, so a failed call
    ' leaves it empty.
    If ClearList Then VmList.Clear()

    Using DP As New EventDelegateProxy(UseMaster, False)
      Dim Reply = Await DP.EventDelegateLookupByInvoiceTransIDAsync(InvoiceTransID)
      If Not Reply.Success Then Return Reply.ToServerReplyContext

      For Each LKEventDelegate In Reply.ModelList
        'select Against the Existing Lines if there are any
        If Not ClearList Then
          If VmList.Any(Function(x) x.ID = LKEventDelegate.EventDelegate) Then Continue For
        End If

        'If we want all the children at parent children at the same time, then we initialise the dataload here
        'Initialise Data Load
        Dim LKEventDelegateVM As IPupilActivityViewModel = New EventDelegateViewModel(Me, True, Nothing, New LKEventDelegateViewModel With {.LKEventDelegateModel = LKEventDelegate}, False)
        Await CType(LKEventDelegateVM, ListItemBaseViewModel).InitialiseDataloadAsync

      Next
    End Using

    Return New ServerReplyContext
  End Function
  Public Async Function GetLookupByDepositInvoiceTransIDAsync(ByVal DepositInvoiceTransID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    ' The list is cleared before the fetch, so a failed call leaves it empty.
    If ClearList Then VmList.Clear()

    Using DP As New EventDelegateProxy(UseMaster, False)
      Dim Reply = Await DP.EventDelegateLookupByDepositInvoiceTransIDAsync(DepositInvoiceTransID)
      If Not Reply.Success Then Return Reply.ToServerReplyContext

      For Each LKEventDelegate In Reply.ModelList
        'select Against the Existing Lines if there are any
        If Not ClearList Then
          If VmList.Any(Function(x) x.ID = LKEventDelegate.EventDelegate) Then Continue For
        End If

        'If we want all the children at parent children at the same time, then we initialise the dataload here
        'Initialise Data Load
        Dim LKEventDelegateVM As IPupilActivityViewModel = New EventDelegateViewModel(Me, True, Nothing, New LKEventDelegateViewModel With {.LKEventDelegateModel = LKEventDelegate}, False)
        Await CType(LKEventDelegateVM, ListItemBaseViewModel).InitialiseDataloadAsync

      Next
    End Using

    Return New ServerReplyContext
  End Function
  Public Async Function GetLookupByEventIDAsync(ByVal EventID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
    ' The list is cleared before the fetch, so a failed call leaves it empty.
    If ClearList Then VmList.Clear()

    Using DP As New EventDelegateProxy(UseMaster, False)
      Dim Reply = Await DP.EventDelegateLookupByEventIDAsync(EventID)
      If Not Reply.Success Then Return Reply.ToServerReplyContext

      For Each LKEventDelegate In Reply.ModelList
        'select Against the Existing Lines if there are any
        If Not ClearList Then
          If VmList.Any(Function(x) x.ID = LKEventDelegate.EventDelegate) Then Continue For
        End If

        'If we want all the children at parent children at the same time, then we initialise the dataload here
        'Initialise Data Load
        Dim LKEventDelegateVM As IPupilActivityViewModel = New EventDelegateViewModel(Me, True, Nothing, New LKEventDelegateViewModel With {.LKEventDelegateModel = LKEventDelegate}, False)
        Await CType(LKEventDelegateVM, ListItemBaseViewModel).InitialiseDataloadAsync

      Next
    End Using

    Return New ServerReplyContext
  End Function

End Class
