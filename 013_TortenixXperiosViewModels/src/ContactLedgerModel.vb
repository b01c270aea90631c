''' <summary>
''' The posting steps of a contact's ledger (ContactLedgerViewModelCollection.ContactLedgerModel):
''' a payment's values worked out for the account it credits or debits, a receipt added to the
''' ledger on account, and an invoice line flagged as processed. What they add stands in the ledger
''' as new entries, which the ledger's save stores.
''' </summary>
Public Class ContactLedgerModel

    Private ReadOnly Ledger As ContactLedgerViewModelCollection
    ' The posting the account step (CreditAccount, DebitAccount) was last handed, whose receipt the
    ' next PostReceiptAddition posts.
    Private AccountPosting As PostAccountsIntegrationModel

    Public Sub New(Ledger As ContactLedgerViewModelCollection)
        Me.Ledger = Ledger
    End Sub

    ''' <summary>
    ''' The user whose ledger it is: its debtor (a user and their contact share one key), from the
    ''' ledger's debtor, else from its entries; Guid.Empty for a ledger with neither.
    ''' </summary>
    Public ReadOnly Property UserID As Guid
        Get
            If Ledger.DebtorViewModel IsNot Nothing Then Return Ledger.DebtorViewModel.Debtor
            Dim Entry = Ledger.VmList.FirstOrDefault
            Return If(Entry Is Nothing, Guid.Empty, Entry.Debtor)
        End Get
    End Property

    ''' <summary>
    ''' A payment into the account: the whole value is posted and allocated.
    ''' </summary>
    Public Sub CreditAccount(Posting As PostAccountsIntegrationModel)
        Posting.PostingValue1 = Posting.TransValue
        Posting.PostingValue2 = Posting.TransValue
        AccountPosting = Posting
    End Sub

    ''' <summary>
    ''' A payment out of the account (a zero or negative value): the value is posted as it is and
    ''' nothing is allocated.
    ''' </summary>
    Public Sub DebitAccount(Posting As PostAccountsIntegrationModel)
        Posting.PostingValue1 = Posting.TransValue
        Posting.PostingValue2 = 0
        AccountPosting = Posting
    End Sub

    ''' <summary>
    ''' Adds a receipt of PostingValue1 on PostingDate to the ledger's debtor, on account (allocated
    ''' to no invoice), with the receipt type, cheque number and narrative of the posting the account
    ''' step was last handed (a card authority receipt is taken by card), and marks the schedule's
    ''' line it pays paid (S, as the schedule's notices read a paid line). The reply carries the
    ''' receipt's TransID, or the error when the ledger has no debtor or nothing to post.
    ''' </summary>
    Public Function PostReceiptAddition(CurrencyID As Integer, PostingValue1 As Decimal, PostingValue2 As Decimal,
                                        PaymentScheduleID As Guid, PaymentScheduleLineID As Guid, PostingDate As Date,
                                        Optional CreditCardAuthority As Boolean = False) As PostAccountsIntegrationModel
        Dim Posting = If(AccountPosting, New PostAccountsIntegrationModel)
        AccountPosting = Nothing
        Dim Result As New PostAccountsIntegrationModel With {.CurrencyID = CurrencyID, .PostingValue1 = PostingValue1, .PostingValue2 = PostingValue2,
            .PostingDate = PostingDate, .TransValue = PostingValue1,
            .TransactionType = If(CreditCardAuthority, XperiosEnums.TransTypeEnum.ttCreditCardAuthority, XperiosEnums.TransTypeEnum.DebtorLedgerReceipt)}
        Dim Debtor As Guid = If(Ledger.DebtorViewModel?.Debtor, If(Ledger.CurrentListViewModel?.Debtor, Guid.Empty))
        If Debtor = Guid.Empty Then
            Result.SetError("Post Receipt", "The ledger has no debtor to post the receipt to")
            Return Result
        End If
        If PostingValue1 = 0 Then
            Result.SetError("Post Receipt", "There is no value to post")
            Return Result
        End If
        Dim Receipt As New DLReceiptModel With {.TransID = Guid.NewGuid, .TransType = XperiosEnums.TransTypeEnum.DebtorLedgerReceipt, .Debtor = Debtor,
            .TransDate = PostingDate, .TransValue = PostingValue1, .Status = "A", .Narrative = Posting.Narrative, .ChequeNo = Posting.ChequeNo,
            .ReceiptType = If(CreditCardAuthority, CByte(DLReceiptModel.ReceiptTypeEnum.Card), Posting.ReceiptType)}
        Dim ReceiptViewModel As New DLReceiptViewModel(Ledger, True, Receipt)
        Dim Line = Ledger.PaymentScheduleViewModelCollection?.VmList.FirstOrDefault(Function(x) x.PaymentScheduleID = PaymentScheduleID)?.
            PaymentScheduleLineViewModelCollection?.VmList.FirstOrDefault(Function(x) x.PaymentScheduleLineID = PaymentScheduleLineID)
        If Line IsNot Nothing Then Line.Status = PaymentScheduleLineModel.StatusEnum.Successful
        Result.TransID = Receipt.TransID
        Return Result
    End Function

    ''' <summary>
    ''' Flags an invoice line as processed (status P) in the ledger it stands in.
    ''' </summary>
    Public Sub UpdateDeliveryInvoiceLine(DLInvoiceLineViewModel As DLInvoiceLineViewModel, Scope As Integer)
        If DLInvoiceLineViewModel Is Nothing Then Return
        DLInvoiceLineViewModel.Status = "P"
    End Sub

End Class

''' <summary>
''' The scopes a ledger posting step works in.
''' </summary>
Public Module LedgerPostingScopes
    ''' <summary>
    ''' The contact's whole ledger.
    ''' </summary>
    Public Const smgGlobal As Integer = 0
End Module
