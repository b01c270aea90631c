''' <summary>
''' Carries fewer values than the hire and purchase parameter classes: it has no term, finish date,
''' quantity, service or delivery fields, and adds an optional StudyMember reference.
''' </summary>
Public Class StudyMemberCalculateFeeParams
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
    Public Property StudyMember As Guid?
End Class
