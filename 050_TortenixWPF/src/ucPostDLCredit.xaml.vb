''' <summary>
''' The credit a card posts against an invoice (PostTransactionViewModel, FinanceManager's credit
''' dialog panel): the invoice and outstanding values, the credit, its date and reason, and the
''' dialog's toolbar.
''' </summary>
Public Class ucPostDLCredit
End Class
