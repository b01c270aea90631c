' Loads adjustment lookup rows from the server into this collection, with one method per search
' key: debtor, discount code ID, debtor plus invoice transaction ID, and ledger code. Each method
' can first empty VmList, then opens a DLAdjustmentProxy using UseMaster and awaits the matching
' lookup call. If that call fails, the method returns the proxy's reply converted to a
' ServerReplyContext. On success, each returned LKDLAdjustmentModel is wrapped in an
' LKDLAdjustmentViewModel and passed to a new DLAdjustmentViewModel constructed with this
' collection as its first argument, and that view model's data load is awaited. When ClearList is
' False, rows whose TransID already appears in VmList are skipped.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class DLAdjustmentViewModelCollection

    Public Async Function GetLookupByDebtorAsync(Debtor As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            ' Clearing happens before the server call, so a failed lookup with ClearList True
            ' leaves the list empty.
            Me.VmList.Clear()
        End If

        ' The proxy is disposed when the Using block is left, including by the early failure
        ' return below.
        Using Proxy As New DataProxy.DLAdjustmentProxy(Me.UseMaster, False)
            Dim SearchList As ServerLKModelListReplyContext(Of LKDLAdjustmentModel) = Await Proxy.DLAdjustmentLookupByDebtorAsync(Debtor)

            If Not SearchList.Success Then Return SearchList.ToServerReplyContext

            For Each SearchItem As LKDLAdjustmentModel In SearchList.ModelList
                ' With ClearList True the TransID scan is skipped, so duplicate TransIDs within
                ' one reply are all loaded. Otherwise each row rescans VmList. A Nothing entry
                ' never matches, and an entry that is not an IDLAdjustmentViewModel makes
                ' DirectCast throw.
                If ClearList OrElse Not Me.VmList.Any(Function(a) DirectCast(a, IDLAdjustmentViewModel)?.TransID = SearchItem.TransID) Then
                    ' Rows load one at a time, and each InitialiseDataloadAsync finishes before
                    ' the next row starts.
                    Await New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {.LKDLAdjustmentModel = SearchItem}, False).InitialiseDataloadAsync()
                End If
            Next
        End Using

        ' Success returns a new ServerReplyContext rather than the proxy's reply.
        Return New ServerReplyContext
    End Function

    Public Async Function GetLookupByDiscountCodeIDAsync(DiscountCodeID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using Proxy As New DataProxy.DLAdjustmentProxy(Me.UseMaster, False)
            Dim SearchList As ServerLKModelListReplyContext(Of LKDLAdjustmentModel) = Await Proxy.DLAdjustmentLookupByDiscountCodeIDAsync(DiscountCodeID)

            If Not SearchList.Success Then Return SearchList.ToServerReplyContext

            For Each SearchItem As LKDLAdjustmentModel In SearchList.ModelList
                If ClearList OrElse Not Me.VmList.Any(Function(a) DirectCast(a, IDLAdjustmentViewModel)?.TransID = SearchItem.TransID) Then
                    Await New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {.LKDLAdjustmentModel = SearchItem}, False).InitialiseDataloadAsync()
                End If
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same flow as the debtor lookup, but the server query filters on both the debtor and the
    ''' invoice transaction ID.
    ''' </summary>
    Public Async Function GetLookupByDebtorInvoiceTransIDAsync(Debtor As Guid, InvoiceTransID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using Proxy As New DataProxy.DLAdjustmentProxy(Me.UseMaster, False)
            Dim SearchList As ServerLKModelListReplyContext(Of LKDLAdjustmentModel) = Await Proxy.DLAdjustmentLookupByDebtorInvoiceTransIDAsync(Debtor, InvoiceTransID)

            If Not SearchList.Success Then Return SearchList.ToServerReplyContext

            For Each SearchItem As LKDLAdjustmentModel In SearchList.ModelList
                If ClearList OrElse Not Me.VmList.Any(Function(a) DirectCast(a, IDLAdjustmentViewModel)?.TransID = SearchItem.TransID) Then
                    Await New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {.LKDLAdjustmentModel = SearchItem}, False).InitialiseDataloadAsync()
                End If
            Next
        End Using

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same flow again, keyed on LedgerCode, and the duplicate check still compares TransID.
    ''' </summary>
    Public Async Function GetLookupByLedgerCodeAsync(LedgerCode As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If

        Using Proxy As New DataProxy.DLAdjustmentProxy(Me.UseMaster, False)
            Dim SearchList As ServerLKModelListReplyContext(Of LKDLAdjustmentModel) = Await Proxy.DLAdjustmentLookupByLedgerCodeAsync(LedgerCode)

            If Not SearchList.Success Then Return SearchList.ToServerReplyContext

            For Each SearchItem As LKDLAdjustmentModel In SearchList.ModelList
                If ClearList OrElse Not Me.VmList.Any(Function(a) DirectCast(a, IDLAdjustmentViewModel)?.TransID = SearchItem.TransID) Then
                    Await New DLAdjustmentViewModel(Me, True, Nothing, New LKDLAdjustmentViewModel With {.LKDLAdjustmentModel = SearchItem}, False).InitialiseDataloadAsync()
                End If
            Next
        End Using

        Return New ServerReplyContext
    End Function

End Class
