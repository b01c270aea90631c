''' <summary>
''' Carries a set of values as plain settable properties with no logic or validation: academic year
''' and optional term, start and optional finish dates, cost, quantity, optional rate, subsidy,
''' remission and discount references, bursary amounts, and debtor and VAT references. It matches
''' HireCalculateFeeParams except that it has PurchaseID in place of HireID.
''' </summary>
Public Class PurchaseCalculateFeeParams
    Public Property AcademicYear As Guid
    Public Property AcademicYearTerm As Guid?
    Public Property StartDate As Date
    Public Property FinishDate As Date?
    Public Property Cost As Decimal
    Public Property ActivityRate As Guid?
    Public Property Subsidy As Guid?
    Public Property Remission As Guid?
    Public Property DiscountCodeID As Guid?
    Public Property Discount As Decimal
    Public Property Bursary1Amt As Decimal
    Public Property Bursary2Amt As Decimal
    Public Property Debtor As Guid
    Public Property PupilID As Guid?
    Public Property PurchaseID As Guid?
    Public Property VATCode As Guid
    Public Property ServiceType As Guid
    Public Property Quantity As Integer
    Public Property DeliveryRequired As Boolean
    Public Property DepositRequired As Boolean
    Public Property ResourceGroup As Guid?
End Class
