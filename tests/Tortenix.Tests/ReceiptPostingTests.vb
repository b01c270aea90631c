Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' The ledger's Post Receipt with a payment schedule chosen (OpenDebtorInvoiceAsync's set-up): the
' receipt is stored on account as the dialog gives it, numbered, and pays the schedule's default line.
Partial Public Class LedgerAndSLATests

    <Fact>
    Public Async Function PostReceiptStoresTheDialogsReceiptNumberedAndPaysTheSchedulesDefaultLine() As Task
        Dim Opened = Await OpenDebtorInvoiceAsync("Morgan Ellis", DebtorViewModel.TabIndexEnum.TabPaymentSchedule, WithPlan:=True)
        Await ToolbarAsync(Opened.Card, "PostReceipt")
        Dim Dialog = CType(Opened.Card.DisplayContainerViewModel.FlyinPanel.ViewModel, PostTransactionViewModel)
        Dim Line = Opened.Card.ContactLedgerViewModelCollection.PaymentScheduleViewModelCollection.CurrentListViewModel.DefaultScheduleLineViewModel.PaymentScheduleLine
        Dialog.TransValue = 50
        Dialog.ReceiptType = DLReceiptModel.ReceiptTypeEnum.Transfer
        Await SaveDialogAsync(Opened.Card)

        Using Proxy As New DLReceiptProxy
            Dim Stored = Await Proxy.GetDLReceiptModelListByDebtorAsync(Opened.Debtor.ContactID)
            Assert.True(Stored.Success, Stored.ErrorContext?.Message)
            Dim Receipt = Assert.Single(Stored.ModelList)
            Assert.Equal((50D, CByte(DLReceiptModel.ReceiptTypeEnum.Transfer), "Receipt re Invoice 4", 1, Guid.Empty),
                         (Receipt.TransValue, Receipt.ReceiptType, Receipt.Narrative, Receipt.TransNo, Receipt.InvoiceTransID))
        End Using
        Using Proxy As New PaymentScheduleLineProxy
            Assert.Equal("S", (Await Proxy.GetPaymentScheduleLineModelAsync(Line)).Model.Status)
        End Using
        Assert.True(Platform.Errors.IsEmpty, String.Join(" | ", Platform.Errors))
    End Function

End Class
