''' <summary>
''' Holds a transaction's total, sale and surcharge amounts as Double values.
''' </summary>
Public Class SageAmount

	Property totalAmount As Double
	Property saleAmount As Double
	Property surchargeAmount As Double

End Class
