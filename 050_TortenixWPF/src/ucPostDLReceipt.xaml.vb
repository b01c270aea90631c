''' <summary>
''' The receipt a card posts against an invoice (PostTransactionViewModel, FinanceManager's
''' PreparePostDLReceiptAsync, in a dialog panel): the amount, date, receipt type, cheque number
''' and notes, the card payments it reduces, and the dialog's toolbar.
''' </summary>
Public Class ucPostDLReceipt
End Class
