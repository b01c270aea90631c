''' <summary>
''' The debtor ledger's transaction types by their short codes, as DLInvoiceViewModel.RelatedTransactions
''' reads them: an invoice, a credit note (an adjustment), a refund, a journal, a receipt and a debit note.
''' Each is the stored ledger code of XperiosEnums.TransTypeEnum.
''' </summary>
Public Enum ActiveDebtorTransTypeEnum As Integer
    INV = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice
    CN = XperiosEnums.TransTypeEnum.DebtorLedgerCredit
    RF = XperiosEnums.TransTypeEnum.DebtorLedgerRefund
    JE = XperiosEnums.TransTypeEnum.DebtorLedgerJournal
    RE = XperiosEnums.TransTypeEnum.DebtorLedgerReceipt
    DN = XperiosEnums.TransTypeEnum.DebtorLedgerDebit
End Enum
