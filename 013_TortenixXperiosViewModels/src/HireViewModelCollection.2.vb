' Lookup methods that each load hire records by one Guid key through a HireProxy built from
' UseMaster, and turn every returned LKHireModel into a HireViewModel tied to this collection.
' Each optionally empties VmList first. Each awaits each new view model's InitialiseDataloadAsync
' one at a time. A failed reply is converted and returned at once; otherwise a fresh
' ServerReplyContext is returned.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModelCollection

    'Lookups
    Public Async Function GetLookupByBursary2Async(ByVal Bursary2 As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' The list is cleared before the server call, so with ClearList a failed lookup still
        ' leaves VmList empty.
        If ClearList Then Me.VmList.Clear()

        Using fp As New HireProxy(Me.UseMaster, False)

            Dim vResponse2 As ServerLKModelListReplyContext(Of LKHireModel) = Await fp.HireLookupByBursary2Async(Bursary2)
            ' The Using block disposes the proxy on this early return as well.
            If vResponse2.Success = False Then
                Return vResponse2.ToServerReplyContext
            End If

            For Each pm As LKHireModel In vResponse2.ModelList
                ' OrElse short-circuits: with ClearList every model is built, even repeated IDs
                ' within one reply; without it, IDs already in VmList are skipped, so existing A,B
                ' plus reply A,C builds only C.
                If ClearList OrElse VmList.Any(Function(vm) vm.ID = pm.ID) = False Then
                    Dim vvm As New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = pm}, False)
                    Await vvm.InitialiseDataloadAsync
                End If
            Next

        End Using

        Return New ServerReplyContext()

    End Function

    Public Async Function GetLookupByDebtorAsync(ByVal Debtor As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Same flow as the Bursary2 lookup, keyed by Debtor.
        If ClearList Then Me.VmList.Clear()

        Using fp As New HireProxy(Me.UseMaster, False)

            Dim vResponse2 As ServerLKModelListReplyContext(Of LKHireModel) = Await fp.HireLookupByDebtorAsync(Debtor)
            If vResponse2.Success = False Then
                Return vResponse2.ToServerReplyContext
            End If

            For Each pm As LKHireModel In vResponse2.ModelList
                ' The ID check runs once per returned model, scanning the whole VmList each time.
                If ClearList OrElse VmList.Any(Function(vm) vm.ID = pm.ID) = False Then
                    Dim vvm As New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = pm}, False)
                    Await vvm.InitialiseDataloadAsync
                End If
            Next

        End Using

        Return New ServerReplyContext()

    End Function

    Public Async Function GetLookupByDiscountCodeIDAsync(ByVal DiscountCodeID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Same flow, keyed by DiscountCodeID.
        If ClearList Then Me.VmList.Clear()

        Using fp As New HireProxy(Me.UseMaster, False)

            Dim vResponse2 As ServerLKModelListReplyContext(Of LKHireModel) = Await fp.HireLookupByDiscountCodeIDAsync(DiscountCodeID)
            If vResponse2.Success = False Then
                Return vResponse2.ToServerReplyContext
            End If

            For Each pm As LKHireModel In vResponse2.ModelList
                If ClearList OrElse VmList.Any(Function(vm) vm.ID = pm.ID) = False Then
                    Dim vvm As New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = pm}, False)
                    Await vvm.InitialiseDataloadAsync
                End If
            Next

        End Using

        Return New ServerReplyContext()

    End Function

    Public Async Function GetLookupByTerm1InvoiceLineIDAsync(ByVal Term1InvoiceLineID As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' Same flow, keyed by Term1InvoiceLineID.
        If ClearList Then Me.VmList.Clear()

        Using fp As New HireProxy(Me.UseMaster, False)

            Dim vResponse2 As ServerLKModelListReplyContext(Of LKHireModel) = Await fp.HireLookupByTerm1InvoiceLineIDAsync(Term1InvoiceLineID)
            If vResponse2.Success = False Then
                Return vResponse2.ToServerReplyContext
            End If

            For Each pm As LKHireModel In vResponse2.ModelList
                If ClearList OrElse VmList.Any(Function(vm) vm.ID = pm.ID) = False Then
                    Dim vvm As New HireViewModel(Me, True, Nothing, New LKHireViewModel With {.LKHireModel = pm}, False)
                    ' Data loads run one after another, so total time grows with the number of
                    ' returned models.
                    Await vvm.InitialiseDataloadAsync
                End If
            Next

        End Using

        Return New ServerReplyContext()

    End Function

End Class
