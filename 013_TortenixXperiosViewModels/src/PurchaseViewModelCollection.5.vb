Option Compare Text

Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModelCollection
    Inherits ListBaseViewModelCollection(Of PurchaseViewModel)

#Region "Lookup Implementation"
    ''' <summary>
    ''' Loads purchases for one customer account. With ClearList False, records whose secondary key
    ''' is already listed are skipped, so repeated calls add only new entries.
    ''' </summary>
    Public Async Function GetLookupByDebtorAsync(Debtor As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' The list is cleared before the proxy call, so a failed lookup still leaves it empty.
        If ClearList Then Me.VmList.Clear()

        ' The proxy is disposed at End Using, on the early failure return as well as after the
        ' loop.
        Using PurchaseProxy As New PurchaseProxy(Me.UseMaster, False)

            'First get a list of LKPurchaseModel matching the lookup ID
            Dim LKPurchaseListReply = Await PurchaseProxy.PurchaseLookupByDebtorAsync(Debtor)

            'If there are no matches, simply return
            If Not LKPurchaseListReply.Success Then
                ' Returns the proxy's own failure reply; no entries are built.
                Return LKPurchaseListReply.ToServerReplyContext()
            End If

            'Then build a ViewModel from the respective lookupModel and Dataload
            For Each lookupModel In LKPurchaseListReply.ModelList
                ' The duplicate check runs only when the list was kept, since a cleared list holds
                ' nothing to match.
                If Not ClearList Then
                    ' This scans the whole list for every returned record.
                    If Me.VmList.Any(
                        Function(x) x.ID = lookupModel.ID
                        ) Then
                        Continue For
                    End If
                End If

                Dim LookupVm As New LKPurchaseViewModel() With {.LKPurchaseModel = lookupModel}
                Dim PurchaseVm As New PurchaseViewModel(Me, True, Nothing, LookupVm, False)
                ' Loads run one after another. An exception here leaves the loop, and the Using
                ' block still disposes the proxy.
                Await PurchaseVm.InitialiseDataloadAsync()
            Next

        End Using

        ' Also reached when the lookup succeeds with no records.
        Return New ServerReplyContext()

    End Function
#End Region

#Region "Lookup Implementation"
    ''' <summary>
    ''' Same steps as the debtor lookup, matched on the term 1 invoice line.
    ''' </summary>
    Public Async Function GetLookupByTerm1InvoiceLineIDAsync(Term1InvoiceLineID As Guid,
                                                      Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then Me.VmList.Clear()

        Using PurchaseProxy As New PurchaseProxy(Me.UseMaster, False)

            'First get a list of LKPurchaseModel matching the lookup ID
            Dim LKPurchaseListReply = Await PurchaseProxy.PurchaseLookupByTerm1InvoiceLineIDAsync(Term1InvoiceLineID)

            'If there are no matches, simply return
            If Not LKPurchaseListReply.Success Then
                Return LKPurchaseListReply.ToServerReplyContext()
            End If

            'Then build a ViewModel from the respective lookupModel and Dataload
            For Each lookupModel In LKPurchaseListReply.ModelList
                If Not ClearList Then
                    If Me.VmList.Any(
                        Function(x) x.ID = lookupModel.ID
                        ) Then
                        Continue For
                    End If
                End If

                Dim LookupVm As New LKPurchaseViewModel() With {.LKPurchaseModel = lookupModel}
                Dim PurchaseVm As New PurchaseViewModel(Me, True, Nothing, LookupVm, False)
                Await PurchaseVm.InitialiseDataloadAsync()
            Next

        End Using

        Return New ServerReplyContext()

    End Function
#End Region

#Region "Lookup Implementation"
    ''' <summary>
    ''' Same steps as the debtor lookup, matched on the term 2 invoice line.
    ''' </summary>
    Public Async Function GetLookupByTerm2InvoiceLineIDAsync(Term2InvoiceLineID As Guid,
        Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then Me.VmList.Clear()

        Using PurchaseProxy As New PurchaseProxy(Me.UseMaster, False)

            'First get a list of LKPurchaseModel matching the lookup ID
            Dim LKPurchaseListReply = Await PurchaseProxy.PurchaseLookupByTerm2InvoiceLineIDAsync(Term2InvoiceLineID)

            'If there are no matches, simply return
            If Not LKPurchaseListReply.Success Then
                Return LKPurchaseListReply.ToServerReplyContext()
            End If

            'Then build a ViewModel from the respective lookupModel and Dataload
            For Each lookupModel In LKPurchaseListReply.ModelList
                If Not ClearList Then
                    If Me.VmList.Any(
                        Function(x) x.ID = lookupModel.ID
                        ) Then
                        Continue For
                    End If
                End If

                Dim LookupVm As New LKPurchaseViewModel() With {.LKPurchaseModel = lookupModel}
                Dim PurchaseVm As New PurchaseViewModel(Me, True, Nothing, LookupVm, False)
                Await PurchaseVm.InitialiseDataloadAsync()
            Next

        End Using

        Return New ServerReplyContext()

    End Function
#End Region


#Region "Lookup Implementation"
    ''' <summary>
    ''' Same steps as the debtor lookup, matched on the term 3 invoice line.
    ''' </summary>
    Public Async Function GetLookupByTerm3InvoiceLineIDAsync(Term3InvoiceLineID As Guid,
         Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then Me.VmList.Clear()

        Using PurchaseProxy As New PurchaseProxy(Me.UseMaster, False)

            'First get a list of LKPurchaseModel matching the lookup ID
            Dim LKPurchaseListReply = Await PurchaseProxy.PurchaseLookupByTerm3InvoiceLineIDAsync(Term3InvoiceLineID)

            'If there are no matches, simply return
            If Not LKPurchaseListReply.Success Then
                Return LKPurchaseListReply.ToServerReplyContext()
            End If

            'Then build a ViewModel from the respective lookupModel and Dataload
            For Each lookupModel In LKPurchaseListReply.ModelList
                If Not ClearList Then
                    If Me.VmList.Any(
                        Function(x) x.ID = lookupModel.ID
                        ) Then
                        Continue For
                    End If
                End If

                Dim LookupVm As New LKPurchaseViewModel() With {.LKPurchaseModel = lookupModel}
                Dim PurchaseVm As New PurchaseViewModel(Me, True, Nothing, LookupVm, False)
                Await PurchaseVm.InitialiseDataloadAsync()
            Next

        End Using

        Return New ServerReplyContext()

    End Function
#End Region

End Class
