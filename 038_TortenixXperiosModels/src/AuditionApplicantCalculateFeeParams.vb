''' <summary>
''' Holds the inputs for an audition applicant fee calculation as plain settable properties with no
''' logic of its own; the nullable Guid links, such as remission, discount code, pupil and audition,
''' may be left as Nothing.
''' </summary>
Public Class AuditionApplicantCalculateFeeParams
    Public Sub New()
    End Sub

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

    Public Property Audition As Guid?
End Class
