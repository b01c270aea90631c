''' <summary>
''' Groups the inputs of a tuition fee calculation: academic year, start date, service type, cost,
''' discount, two bursary amounts, debtor and VAT code. Nullable Guids such as term, rate, subsidy,
''' remission, discount code, plan, venue and applicant may be left unset.
''' </summary>
Public Class TuitionApplicantCalculateFeeParams

	Public Property AcademicYear As Guid
	Public Property AcademicYearTerm As Guid?
	Public Property StartDate As Date
	Public Property FinishDate As Date?
	Public Property ServiceType As Guid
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
	Public Property VATCode As Guid
	Public Property ActivityPlan As Guid?
	Public Property VenueID As Guid?
	Public Property ProspectusItem As Guid?
	Public Property TuitionApplicant As Guid?

End Class
