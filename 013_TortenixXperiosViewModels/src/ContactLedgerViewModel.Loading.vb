''' <summary>
''' What the ledger documents' loaders call on the entry and the ledger: a lookup row
''' read again through a proxy's link (DLInvoiceViewModel.UpdateLKDataAsync), and the ledger's
''' work in progress (DLInvoiceViewModel.LoadAssociatedTransactionsAsync).
''' </summary>
Partial Public Class ContactLedgerViewModel

    ''' <summary>
    ''' Reads the entry's lookup row again (by its TransID) through LookupLink, a proxy's read of
    ''' one lookup row (DLInvoiceProxy.CLGIPLink), and hands it to the entry (LookupRowRead); after
    ''' a failed read the entry keeps its old row.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(Of TLKModel As ILKRowBaseModel)(LookupLink As Func(Of Guid, Task(Of ServerLKModelReplyContext(Of TLKModel)))) As Task
        Dim Reply = Await LookupLink(TransID)
        If Reply.Success Then LookupRowRead(Reply.Model)
    End Function

    ''' <summary>
    ''' Takes a lookup row UpdateLKDataAsync read into the entry's lookup; each document holds its own.
    ''' </summary>
    Protected Overridable Sub LookupRowRead(Model As Object)
    End Sub

End Class

Partial Public Class ContactLedgerViewModelCollection

    ''' <summary>
    ''' Work on the ledger begins: shown busy while it runs, when ShowBusy.
    ''' </summary>
    Public Sub RegisterWork(ShowBusy As Boolean)
        If ShowBusy Then StartScreenUpdate("Loading")
    End Sub

    ''' <summary>
    ''' Work on the ledger ends: the busy display goes.
    ''' </summary>
    Public Sub UnRegisterWork()
        EndScreenUpdate()
    End Sub

End Class

Partial Public Class ContactLedgerViewModelCollection

    ''' <summary>
    ''' An invoice or credit, whose payment schedule counts towards the scheduled payments.
    ''' </summary>
    Private Function CreditOrInvoiceProvision(Entry As IContactLedgerViewModel) As Boolean
        Return Entry.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice OrElse Entry.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit
    End Function

    ''' <summary>
    ''' A schedule paid in instalments, monthly (recurring) or termly (deferred to the terms).
    ''' </summary>
    Private Function DeferredOrRecurring(Schedule As PaymentScheduleViewModel) As Boolean
        Return Schedule.InstallmentOption = Models.PaymentScheduleModel.InstallmentOptionEnum.Monthly OrElse Schedule.InstallmentOption = Models.PaymentScheduleModel.InstallmentOptionEnum.Termly
    End Function

    ''' <summary>
    ''' A schedule line still to be taken: one already taken (Successful) is left out, as the
    ''' debtor summary's ScheduledPayments leaves it out.
    ''' </summary>
    Private Function ExcludeSuspendedAndDisabled(Line As PaymentScheduleLineViewModel) As Boolean
        Return Line.Status <> Models.PaymentScheduleLineModel.StatusEnum.Successful
    End Function

    Private Function SumAmount(Line As PaymentScheduleLineViewModel) As Decimal
        Return Line.Amount
    End Function

End Class
