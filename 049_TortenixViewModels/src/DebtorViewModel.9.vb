' Adds saves of related child lists to the debtor record's save sequence. Before the update, each
' invoice-type ledger entry saves its card schedules and then, if the current schedule is new or
' changed, that schedule's lines. A failed reply ends this work. After the update, pupil
' activities are saved, then the finance manager. Each hook starts from the base class reply and
' returns the last reply it got.
Imports Tortenix.Models
Imports Zendevio.ViewModels

Partial Public Class DebtorViewModel
    Inherits RecordCardBaseViewModel(Of DebtorModel)
    Implements IContactTypeViewModel


#Region "Update/Add, BeforeUpdateUserCode, AfterUpdateUserCode - .g.vb"

    Public Overrides Async Function BeforeUpdateUserCode() As Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim reply As Tortenix.Xperios.Core.ServerReplyContext

        reply = Await MyBase.BeforeUpdateUserCode()

        If Not IsNothing(Debtor_SelectLedgerViewModelCollection) Then
            ' Only invoice-type ledger entries carry card schedules, and each is reached through
            ' its collection's current list item.
            For Each parent In (From x In Debtor_SelectLedgerViewModelCollection.vmList Where x.TransType = TransTypeEnum.DebtorLedgerInvoice)
                If Not IsNothing(parent.DLInvoiceViewModelCollection) AndAlso Not IsNothing(parent.DLInvoiceViewModelCollection.CurrentListViewModel.CardScheduleViewModelCollection) Then
                    reply = Await parent.DLInvoiceViewModelCollection.CurrentListViewModel.CardScheduleViewModelCollection.UpdateListAsync
                    ' Schedule lines are saved only after their schedule saves successfully, and
                    ' that failed reply is returned.
                    If reply.Success Then
                        Dim schedule = parent.DLInvoiceViewModelCollection.CurrentListViewModel.CardScheduleViewModelCollection.CurrentListViewModel
                        If Not IsNothing(schedule) AndAlso schedule.ItemModel.IsAddedOrModified Then
                            reply = Await schedule.CardScheduleLineViewModelCollection.UpdateListAsync
                            If Not reply.Success Then Exit For
                        End If
                    Else
                        Exit For
                    End If
                End If
            Next
        End If
        Return reply

    End Function

    Public Overrides Async Function AfterUpdateUserCode() As Threading.Tasks.Task(Of Tortenix.Xperios.Core.ServerReplyContext)

        Dim reply As Tortenix.Xperios.Core.ServerReplyContext

        reply = Await MyBase.AfterUpdateUserCode()

        If Not IsNothing(PupilActivityViewModelCollection) Then
            reply = Await PupilActivityViewModelCollection.UpdateListAsync
            ' A failed activity save returns before the finance manager is saved.
            If Not reply.Success Then Return reply
        End If

        ' The finance manager's reply becomes the result and replaces any earlier successful
        ' reply.
        reply = Await FinanceManager.UpdateAsync
        Return reply

    End Function

#End Region

End Class
