''' <summary>
''' Carries fee-calculation inputs for a group member, adding term, optional finish date, activity
''' rate, subsidy, service type, group member and group IDs to the common cost, discount, bursary,
''' debtor and VAT fields; the nullable ones start as Nothing.
''' </summary>
Public Class GroupMemberCalculateFeeParams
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
    Public Property GroupMemberID As Guid?
    Public Property VATCode As Guid
    Public Property ServiceType As Guid
    Public Property GroupID As Guid?
End Class
