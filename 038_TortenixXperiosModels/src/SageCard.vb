''' <summary>
''' Holds a payment card's type, last four digits and expiry date as text.
''' </summary>
Public Class SageCard

	Property cardType As String
	Property lastFourDigits As String
	Property expiryDate As String

End Class
