''' <summary>
''' Carries fee-calculation inputs of cost, discount, bursaries, year, start date, debtor and VAT
''' code, with remission, discount code, pupil and event as nullable GUIDs left Nothing unless set.
''' </summary>
Public Class EventDelegateCalculateFeeParams
    Public Property AcademicYear As Guid
    Public Property StartDate As Date
    Public Property Cost As Decimal
    Public Property Remission As Guid?
    Public Property DiscountCodeID As Guid?
    Public Property Discount As Decimal
    Public Property Bursary1Amt As Decimal
    Public Property Bursary2Amt As Decimal
    Public Property Debtor As Guid
    Public Property PupilID As Guid?
    Public Property VATCode As Guid
    Public Property EventID As Guid?
End Class
