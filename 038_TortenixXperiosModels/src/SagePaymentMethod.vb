''' <summary>
''' Wraps a payment method's card details in one SageCard property.
''' </summary>
Public Class SagePaymentMethod

	Property card As SageCard

End Class
