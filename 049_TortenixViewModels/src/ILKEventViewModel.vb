Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The Event interface for the associated view model.
''' </summary>
Public Interface ILKEventViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKEventModel As LKEventModel

	''' <summary>
	''' Gets the EventDsc value
	''' </summary>
	ReadOnly Property EventDsc As String

	''' <summary>
	''' Gets the CentreID value
	''' </summary>
	ReadOnly Property CentreID As Guid

	''' <summary>
	''' Gets the VenueDsc value
	''' </summary>
	ReadOnly Property VenueDsc As String

	''' <summary>
	''' Gets the VenueRoom value
	''' </summary>
	ReadOnly Property VenueRoom As Guid?

	''' <summary>
	''' Gets the StartDate value
	''' </summary>
	ReadOnly Property StartDate As DateTime

	''' <summary>
	''' Gets the EndDate value
	''' </summary>
	ReadOnly Property EndDate As DateTime

	''' <summary>
	''' Gets the Frequency value
	''' </summary>
	ReadOnly Property Frequency As String

	''' <summary>
	''' Gets the FullDsc value
	''' </summary>
	ReadOnly Property FullDsc As String

	''' <summary>
	''' Gets the Audience value
	''' </summary>
	ReadOnly Property Audience As String

	''' <summary>
	''' Gets the ActivitySection value
	''' </summary>
	ReadOnly Property ActivitySection As Guid?

	''' <summary>
	''' Gets the ActivityLevel value
	''' </summary>
	ReadOnly Property ActivityLevel As Guid?

	''' <summary>
	''' Gets the EventCode value
	''' </summary>
	ReadOnly Property EventCode As String

	''' <summary>
	''' Gets the MinimumRequirements value
	''' </summary>
	ReadOnly Property MinimumRequirements As String

	''' <summary>
	''' Gets the Instructions value
	''' </summary>
	ReadOnly Property Instructions As String

	''' <summary>
	''' Gets the AgeFrom value
	''' </summary>
	ReadOnly Property AgeFrom As Byte

	''' <summary>
	''' Gets the AgeTo value
	''' </summary>
	ReadOnly Property AgeTo As Byte

	''' <summary>
	''' Gets the ServiceType value
	''' </summary>
	ReadOnly Property ServiceType As Guid

	''' <summary>
	''' Gets the Cost value
	''' </summary>
	ReadOnly Property Cost As Decimal

	''' <summary>
	''' Gets the Deposit value
	''' </summary>
	ReadOnly Property Deposit As Decimal

	''' <summary>
	''' Gets the LeadDelegateCost value
	''' </summary>
	ReadOnly Property LeadDelegateCost As Decimal

	''' <summary>
	''' Gets the AdditionalInformationForm value
	''' </summary>
	ReadOnly Property AdditionalInformationForm As Guid?

	''' <summary>
	''' Gets the Capacity value
	''' </summary>
	ReadOnly Property Capacity As Integer

	''' <summary>
	''' Gets the Threshold value
	''' </summary>
	ReadOnly Property Threshold As Integer

	''' <summary>
	''' Gets the OverCapacityOption value
	''' </summary>
	ReadOnly Property OverCapacityOption As Byte

	''' <summary>
	''' Gets the LedgerCode value
	''' </summary>
	ReadOnly Property LedgerCode As Guid

	''' <summary>
	''' Gets the EventStatus value
	''' </summary>
	ReadOnly Property EventStatus As String

	''' <summary>
	''' Gets the ActivityCancelReason value
	''' </summary>
	ReadOnly Property ActivityCancelReason As Guid?

	''' <summary>
	''' Gets the CreatedBy value
	''' </summary>
	ReadOnly Property CreatedBy As Guid?

	''' <summary>
	''' Gets the ApprovedBy value
	''' </summary>
	ReadOnly Property ApprovedBy As Guid?

	''' <summary>
	''' Gets the VATCode value
	''' </summary>
	ReadOnly Property VATCode As Guid

	''' <summary>
	''' Gets the ApplicantsRequireApproval value
	''' </summary>
	ReadOnly Property ApplicantsRequireApproval As Boolean

	''' <summary>
	''' Gets the EvidenceRequired value
	''' </summary>
	ReadOnly Property EvidenceRequired As Boolean

	''' <summary>
	''' Gets the EvidenceDsc value
	''' </summary>
	ReadOnly Property EvidenceDsc As String

	''' <summary>
	''' Gets the PrimaryTeacherID value
	''' </summary>
	ReadOnly Property PrimaryTeacherID As Guid?

	''' <summary>
	''' Gets the OpenDate value
	''' </summary>
	ReadOnly Property OpenDate As DateTime

	''' <summary>
	''' Gets the CloseDate value
	''' </summary>
	ReadOnly Property CloseDate As DateTime

	''' <summary>
	''' Gets the OfferInstallments value
	''' </summary>
	ReadOnly Property OfferInstallments As Boolean

	''' <summary>
	''' Gets the PaymentDueBy value
	''' </summary>
	ReadOnly Property PaymentDueBy As DateTime

	''' <summary>
	''' Gets the RequestExperience value
	''' </summary>
	ReadOnly Property RequestExperience As Boolean

	''' <summary>
	''' Gets the RequestReason value
	''' </summary>
	ReadOnly Property RequestReason As Boolean

	''' <summary>
	''' Gets the ImageExists value
	''' </summary>
	ReadOnly Property ImageExists As Boolean

End Interface
