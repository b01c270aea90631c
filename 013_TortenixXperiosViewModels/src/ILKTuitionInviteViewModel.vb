' Gives a read-only view of one tuition invite. It carries the pupil and debtor details, the plan
' year and rate references, optional remission, subsidy and hire settings, discounts, status,
' dates and tags. Only the model is settable.
Imports Tortenix.Xperios.Models

Public Interface ILKTuitionInviteViewModel
	Inherits ILKBaseViewModel

	Overloads Property LKTuitionInviteModel As LKTuitionInviteModel

	ReadOnly Property PupilID As Guid?
	ReadOnly Property PupilFirstName As String
	''' <summary>
	''' Pupil and debtor ids are both nullable, so an invite can exist without either being linked.
	''' </summary>
	ReadOnly Property Debtor As Guid?
	ReadOnly Property DebtorTitle As String
	ReadOnly Property DebtorFirstName As String
	ReadOnly Property DebtorLastName As String
	ReadOnly Property DebtorEmail As String
	ReadOnly Property ActivityPlanYear As Guid
	ReadOnly Property Subject As Guid?
	''' <summary>
	''' ActivityPlanYear and TuitionActivityRate are the only non-nullable Guids here; the hire rate
	''' and all remissions and subsidies are optional.
	''' </summary>
	ReadOnly Property TuitionActivityRate As Guid
	ReadOnly Property TuitionRemission As Guid?
	ReadOnly Property TuitionSubsidy As Guid?
	ReadOnly Property TuitionDiscountDsc As String
	''' <summary>
	''' Discount amounts are Decimal and come paired with a free-text description; nothing here ties
	''' the text to the amount.
	''' </summary>
	ReadOnly Property TuitionDiscount As Decimal
	ReadOnly Property HireAvailable As Boolean
	ReadOnly Property ResourceGroup As Guid?
	ReadOnly Property HireActivityRate As Guid?
	ReadOnly Property HireRemission As Guid?
	ReadOnly Property HireSubsidy As Guid?
	ReadOnly Property HireDiscountDsc As String
	ReadOnly Property HireDiscount As Decimal
	''' <summary>
	''' Status is a free String rather than an enum, so valid values are not fixed by this
	''' interface.
	''' </summary>
	ReadOnly Property Status As String
	ReadOnly Property InviteDate As Date
	ReadOnly Property NotificationDate As Date?
	ReadOnly Property ProcessedDate As Date?
	ReadOnly Property TuitionApplicant As Guid?
	ReadOnly Property Tags As String


End Interface
