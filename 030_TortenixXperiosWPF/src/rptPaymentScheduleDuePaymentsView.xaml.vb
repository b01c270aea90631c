''' <summary>
''' Adds no members here, relying on what PrintBaseView provides through inheritance.
''' </summary>
Public Class rptPaymentScheduleDuePaymentsView
    Inherits PrintBaseView
End Class
