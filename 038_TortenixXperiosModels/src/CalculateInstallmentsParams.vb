''' <summary>
''' Carries inputs for an installment calculation as settable properties that default to empty
''' GUIDs, zero amounts and false flags, while the term, outstanding debt and as-at date stay
''' Nothing unless set.
''' </summary>
Public Class CalculateInstallmentsParams
    Public Property DebtorID As Guid = Guid.Empty
    Public Property AcademicYear As Guid = Guid.Empty
    Public Property AcademicYearTerm As Guid? = Nothing
    Public Property TotalFee As Decimal = 0.00
    Public Property AddToFirstPayment As Decimal = 0.00
    Public Property DepositAmt As Decimal = 0.00
    Public Property DeliveryAmt As Decimal = 0.00
    Public Property OfferInstallments As Boolean = False
    Public Property ReturnPayNowValue As Boolean = False
    Public Property OutstandingDebt As Decimal? = Nothing
    Public Property ProcessAsAtDate As Date? = Nothing
    Public Property ReturnCalcDesc As Boolean = False
End Class
