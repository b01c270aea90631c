' When the selected ledger entry changes, the entries linked to it through a shared invoice
' transaction ID are highlighted inside one toolbar coordinator scope. A toolbar refresh is then
' requested and the base handler runs. Data loading fills the payment schedule and deposit
' collections, in that order, before this collection's own base load.
Imports Tortenix.Xperios.Core

Partial Public Class ContactLedgerViewModelCollection
    Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)
    Implements IContactLedgerViewModelCollection
    Implements IExcelViewModel

    Public Overrides Async Function CurrentListViewModelChangedAsync(value As IContactLedgerViewModel) As Task(Of Boolean)
        Using Coord = ToolbarCoordinator.BeginScope
            If CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice Then
                ' DirectCast throws if an entry with the invoice trans type is not a
                ' DLInvoiceViewModel. The first related transaction, or Nothing when there are
                ' none, becomes current.
                DirectCast(CurrentListViewModel, DLInvoiceViewModel).CurrentRelatedTransaction = DirectCast(CurrentListViewModel, DLInvoiceViewModel).RelatedTransactions.FirstOrDefault

                For Each VmListSingle As IContactLedgerViewModel In Me.VmList.Where(Function(x)
                                                                                        ' Entries are matched on InvoiceTransID against the
                                                                                        ' selected invoice's own TransID.
                                                                                        Return x.TransType = 100 AndAlso x.InvoiceTransID = CurrentListViewModel.TransID
                                                                                    End Function)
                    VmListSingle.AllocatedBaseColour = TortenixCoreEnums.StandardColoursEnum.ForegroundContrast4
                    ' Listeners are notified of the colour change by name.
                    VmListSingle.RaisePropertyChanged("AllocatedBaseColour")
                Next
            ElseIf CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.TransType <> XperiosEnums.TransTypeEnum.DebtorLedgerInvoice AndAlso CurrentListViewModel.InvoiceTransID <> Guid.Empty Then
                'Invoice items related to this invoice
                For Each VmListSingle As IContactLedgerViewModel In Me.VmList.Where(Function(x)
                                                                                        ' A non-invoice entry that carries an invoice ID
                                                                                        ' finds entries of the invoice type by comparing
                                                                                        ' InvoiceTransID with InvoiceTransID, not with
                                                                                        ' TransID.
                                                                                        Return x.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice AndAlso x.InvoiceTransID = CurrentListViewModel.InvoiceTransID
                                                                                    End Function)
                    VmListSingle.AllocatedBaseColour = TortenixCoreEnums.StandardColoursEnum.ForegroundContrast4
                    VmListSingle.RaisePropertyChanged("AllocatedBaseColour")
                Next
            End If

            Me.ToolbarCoordinator.RequestToolbarRefresh()
            ' The base handler runs after the highlighting and the refresh request, and before the
            ' coordinator scope is disposed.
            Return Await MyBase.CurrentListViewModelChangedAsync(value)
        End Using
    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        Await Me.PaymentScheduleViewModelCollection.InitialiseDataloadAsync

        Await Me.DepositViewModelCollection.InitialiseDataloadAsync

        ' Each child load is awaited before the next starts, and only the base load's
        ' ServerReplyContext is returned.
        Return Await MyBase.InitialiseDataloadAsync()
    End Function

End Class
