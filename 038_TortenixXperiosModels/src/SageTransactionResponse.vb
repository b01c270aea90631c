''' <summary>
''' Holds a transaction result: status code and detail, identifiers, authorisation code, payment
''' method, amount and currency.
''' </summary>
Public Class SageTransactionResponse

	Property statusCode As String
	Property statusDetail As String
	Property transactionId As String
	Property transactionType As String
	Property retrievalReference As String
	Property bankAuthorisationCode As String
	Property paymentMethod As SagePaymentMethod
	Property amount As SageAmount
	Property currency As String
	Property status As String

End Class
