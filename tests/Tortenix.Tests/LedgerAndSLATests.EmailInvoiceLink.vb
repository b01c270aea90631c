Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' The ledger toolbar's Email Invoice Link (ContactLedgerViewModelCollection.SendPrintInvoiceEmailAsync
' over ContactActivityProxy's due invoice mail), pressed on a debtor's contact card with
' OpenDebtorInvoiceAsync's set-up.
Partial Public Class LedgerAndSLATests

    <Fact>
    Public Async Function EmailInvoiceLinkKeyQueuesTheInvoiceLinkToTheDebtor() As Task
        Dim Opened = Await OpenDebtorInvoiceAsync("Sam Lowe", DebtorViewModel.TabIndexEnum.TabInvoices)
        Await ToolbarAsync(Opened.Card, "EmailInvoiceLink")

        Using Proxy As New ContactActivityItemProxy
            Dim Queued = Await Proxy.GetContactActivityItemModelListByLinkTypeLinkIDAsync(XperiosEnums.TransTypeEnum.DebtorLedgerInvoice, Opened.Invoice.TransID)
            Assert.True(Queued.Success, Queued.ErrorContext?.Message)
            Dim Mail = Assert.Single(Queued.ModelList)
            Assert.Equal(Opened.Debtor.ContactID, Mail.ContactID)
            Assert.Equal("payer@example.org", Mail.ToAddress)
        End Using
        Assert.True(Platform.Errors.IsEmpty, String.Join(" | ", Platform.Errors))
    End Function

End Class
