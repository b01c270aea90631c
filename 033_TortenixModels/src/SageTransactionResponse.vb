''' <summary>
''' Models a Sage payment transaction response, with its status code and detail, transaction
''' identifiers, card payment method, amount breakdown, currency and status, nested through the
''' classes below.
''' </summary>
Public Class SageTransactionResponse
    Public Property statusCode As String
    Public Property statusDetail As String

    Public Property transactionId As String
    Public Property transactionType As String
    Public Property retrievalReference As String
    Public Property bankAuthorisationCode As String
    Public Property paymentMethod As SagePaymentMethod


    Public Property amount As SageAmount
    Public Property currency As String
    Public Property status As String


End Class
Public Class SagePaymentMethod
    Public Property card As SageCard
End Class
Public Class SageCard
    Public Property cardType As String
    ''' <summary>
    ''' Only the last four digits and the expiry are held, not the full card number.
    ''' </summary>
    Public Property lastFourDigits As String
    Public Property expiryDate As String
End Class

Public Class SageAmount
    ''' <summary>
    ''' The total, sale and surcharge amounts are stored separately as Double values.
    ''' </summary>
    Public Property totalAmount As Double
    Public Property saleAmount As Double
    Public Property surchargeAmount As Double
End Class
