''' <summary>
''' The refund a card posts to a debtor (PostTransactionViewModel, FinanceManager's refund
''' dialog panel): the refund required, the amount, date and notes, and the dialog's toolbar.
''' </summary>
Public Class ucPostDLRefund
End Class
