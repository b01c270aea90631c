Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels
Imports Xunit

' An invoice's allocated transactions (DLInvoiceViewModel.RelatedTransactions), read on a debtor's
' contact card opened on its ledger as LedgerAndSLATests opens it, and unlinked by the ledger's Reset Item;
' a credit allocated to an invoice shows its discount code.
Partial Public Class LedgerAndSLATests

    <Fact>
    Public Async Function InvoiceListsItsAllocatedTransactionsByDateAndARejectedRefundOnlyWhenAsked() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Await StoreAcademicYearAsync()
        Dim Debtor = Await StoreDebtorContactAsync("Lea Marsh")
        Dim Fees As New DLInvoiceModel With {.TransNo = 5, .TransDate = Date.Today.AddDays(-10), .Debtor = Debtor.ContactID, .TransValue = 120, .Status = "N", .InvoiceHeading = "Lessons"}
        Dim Other As New DLInvoiceModel With {.TransNo = 6, .TransDate = Date.Today.AddDays(-9), .Debtor = Debtor.ContactID, .TransValue = 80, .Status = "N", .InvoiceHeading = "Exams"}
        Using Proxy As New DLInvoiceProxy
            Assert.True((Await Proxy.UpdateDLInvoiceModelListAsync(New List(Of DLInvoiceModel) From {Fees, Other})).Success)
        End Using
        Dim Paid As New DLReceiptModel With {.TransID = Guid.NewGuid, .TransNo = 8, .TransDate = Date.Today.AddDays(-5), .TransType = XperiosEnums.TransTypeEnum.DebtorLedgerReceipt, .Debtor = Debtor.ContactID, .TransValue = 50, .Status = "A", .InvoiceTransID = Fees.TransID}
        Using Proxy As New DLReceiptProxy
            Assert.True((Await Proxy.UpdateDLReceiptModelListAsync(New List(Of DLReceiptModel) From {Paid})).Success)
        End Using
        Dim Refused As New DLRefundModel With {.TransID = Guid.NewGuid, .TransNo = 9, .TransDate = Date.Today.AddDays(-2), .TransType = XperiosEnums.TransTypeEnum.DebtorLedgerRefund, .Debtor = Debtor.ContactID, .TransValue = 20, .Status = "R", .InvoiceTransID = Fees.TransID}
        Using Proxy As New DLRefundProxy
            Assert.True((Await Proxy.UpdateDLRefundModelListAsync(New List(Of DLRefundModel) From {Refused})).Success)
        End Using
        Await OpenCardTablesAsync()
        Await SyncOnceAsync()

        Dim Card = Await OpenContactCardAsync(Debtor)
        Await TabChoice.ChooseDebtorTabAsync(Card, DebtorViewModel.TabIndexEnum.TabLedger, Function() String.Join(" | ", Platform.Errors))
        Dim Ledger = Card.ContactLedgerViewModelCollection
        Dim Invoice = CType(Ledger.InvoiceList.Single(Function(x) x.TransID = Fees.TransID), DLInvoiceViewModel)

        ' The invoice itself, then the receipt allocated to it; the other invoice and the rejected refund are left out.
        Assert.Equal({Fees.TransID, Paid.TransID}, Invoice.RelatedTransactions.Select(Function(x) x.TransID).ToArray())
        Invoice.ShowRejected = True
        Assert.Equal({Fees.TransID, Paid.TransID, Refused.TransID}, Invoice.RelatedTransactions.Select(Function(x) x.TransID).ToArray())
    End Function

    <Fact>
    Public Async Function ResetItemOnAnInvoiceUnlinksTheReceiptAllocatedToIt() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Await StoreAcademicYearAsync()
        Dim Debtor = Await StoreDebtorContactAsync("Ian Moss")
        Dim Fees As New DLInvoiceModel With {.TransNo = 5, .Debtor = Debtor.ContactID, .TransValue = 120, .Status = "N", .InvoiceHeading = "Lessons"}
        Using Proxy As New DLInvoiceProxy
            Assert.True((Await Proxy.UpdateDLInvoiceModelListAsync(New List(Of DLInvoiceModel) From {Fees})).Success)
        End Using
        Dim Paid As New DLReceiptModel With {.TransID = Guid.NewGuid, .TransNo = 8, .TransType = XperiosEnums.TransTypeEnum.DebtorLedgerReceipt, .Debtor = Debtor.ContactID, .TransValue = 50, .Status = "A", .InvoiceTransID = Fees.TransID}
        Using Proxy As New DLReceiptProxy
            Assert.True((Await Proxy.UpdateDLReceiptModelListAsync(New List(Of DLReceiptModel) From {Paid})).Success)
        End Using
        Await OpenCardTablesAsync()
        Await SyncOnceAsync()

        ' The invoice chosen on the card's ledger tab and Reset Item pressed: the receipt is no longer allocated to it.
        Dim Card = Await OpenContactCardAsync(Debtor)
        Await TabChoice.ChooseDebtorTabAsync(Card, DebtorViewModel.TabIndexEnum.TabLedger, Function() String.Join(" | ", Platform.Errors))
        Dim Ledger = Card.ContactLedgerViewModelCollection
        Await Ledger.SetCurrentListItemAsync(Ledger.InvoiceList.Single(Function(x) x.TransID = Fees.TransID))
        Platform.Clear()
        Await ToolbarAsync(Card, "ResetItem")

        Assert.True(Platform.Errors.IsEmpty, String.Join(" | ", Platform.Errors))
        Assert.Equal(Guid.Empty, Ledger.VmList.Single(Function(x) x.TransID = Paid.TransID).InvoiceTransID)
    End Function

    <Fact>
    Public Async Function CreditAllocatedToAnInvoiceShowsItsDiscountCode() As Task
        Await PickDatabaseAsync(SignedIn:=True, Syncing:=True)
        Await StoreAcademicYearAsync()
        Dim Debtor = Await StoreDebtorContactAsync("Eva Hart")
        Dim Code As New DiscountCodeModel With {.DiscountCode = "SIBLING10", .DiscountCodeDsc = "Second child", .DiscountCodeValue = 10, .Email = ""}
        Using Proxy As New DiscountCodeProxy
            Assert.True((Await Proxy.UpdateDiscountCodeModelAsync(Code)).Success)
        End Using
        Dim Fees As New DLInvoiceModel With {.TransNo = 5, .Debtor = Debtor.ContactID, .TransValue = 120, .Status = "N", .InvoiceHeading = "Lessons"}
        Using Proxy As New DLInvoiceProxy
            Assert.True((Await Proxy.UpdateDLInvoiceModelListAsync(New List(Of DLInvoiceModel) From {Fees})).Success)
        End Using
        Dim Credit As New DLAdjustmentModel With {.TransNo = 9, .TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit, .Debtor = Debtor.ContactID,
            .InvoiceTransID = Fees.TransID, .GoodsValue = -12, .TransDate = Date.Today, .Narrative = "Sibling discount", .DiscountCodeID = Code.DiscountCodeID}
        Using Proxy As New DLAdjustmentProxy
            Assert.True((Await Proxy.UpdateDLAdjustmentModelAsync(Credit)).Success)
        End Using
        Await OpenCardTablesAsync()
        Await SyncOnceAsync()

        ' The credit as the card's ledger tab lists it (with the ledger's lookups), its record loaded.
        Dim Card = Await OpenContactCardAsync(Debtor)
        Await TabChoice.ChooseDebtorTabAsync(Card, DebtorViewModel.TabIndexEnum.TabLedger, Function() String.Join(" | ", Platform.Errors))
        Dim Adjustment = CType(Card.ContactLedgerViewModelCollection.VmList.Single(Function(x) x.TransID = Credit.TransID), DLAdjustmentViewModel)
        Dim Loaded = Await Adjustment.EnsureLedgerItemLoadedAsync()
        Assert.True(Loaded.Success, Loaded.ErrorContext?.Message)

        Assert.Equal("SIBLING10", Adjustment.DiscountCodeID_DiscountCode)
    End Function

End Class
