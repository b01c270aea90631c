Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The Group interface for the associated view model.
''' </summary>
Public Interface ILKGroupViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKGroupModel As LKGroupModel

	''' <summary>
	''' Gets the GroupDsc value
	''' </summary>
	ReadOnly Property GroupDsc As String

	''' <summary>
	''' Gets the FullDsc value
	''' </summary>
	ReadOnly Property FullDsc As String

	''' <summary>
	''' Gets the Audience value
	''' </summary>
	ReadOnly Property Audience As String

	''' <summary>
	''' Gets the MinimumRequirements value
	''' </summary>
	ReadOnly Property MinimumRequirements As String

	''' <summary>
	''' Gets the Instructions value
	''' </summary>
	ReadOnly Property Instructions As String

	''' <summary>
	''' Gets the Genre value
	''' </summary>
	ReadOnly Property Genre As Guid?

	''' <summary>
	''' Gets the Chargeable value
	''' </summary>
	ReadOnly Property Chargeable As Boolean

	''' <summary>
	''' Gets the ActivityRate value
	''' </summary>
	ReadOnly Property ActivityRate As Guid?

	''' <summary>
	''' Gets the EnrolmentFee value
	''' </summary>
	ReadOnly Property EnrolmentFee As Decimal

	''' <summary>
	''' Gets the VATCode value
	''' </summary>
	ReadOnly Property VATCode As Guid?

	''' <summary>
	''' Gets the GAEnabled value
	''' </summary>
	ReadOnly Property GAEnabled As Boolean

	''' <summary>
	''' Gets the TeacherID value
	''' </summary>
	ReadOnly Property TeacherID As Guid?

	''' <summary>
	''' Gets the Department value
	''' </summary>
	ReadOnly Property Department As Guid?

	''' <summary>
	''' Gets the LedgerCode value
	''' </summary>
	ReadOnly Property LedgerCode As Guid?

	''' <summary>
	''' Gets the CentreID value
	''' </summary>
	ReadOnly Property CentreID As Guid

	''' <summary>
	''' Gets the ServiceType value
	''' </summary>
	ReadOnly Property ServiceType As Guid

	''' <summary>
	''' Gets the StartDateOption value
	''' </summary>
	ReadOnly Property StartDateOption As Byte

	''' <summary>
	''' Gets the AgeFrom value
	''' </summary>
	ReadOnly Property AgeFrom As Byte

	''' <summary>
	''' Gets the AgeTo value
	''' </summary>
	ReadOnly Property AgeTo As Byte

	''' <summary>
	''' Gets the IncludeInCatalog value
	''' </summary>
	ReadOnly Property IncludeInCatalog As Boolean

	''' <summary>
	''' Gets the ActivitySection value
	''' </summary>
	ReadOnly Property ActivitySection As Guid?

	''' <summary>
	''' Gets the ActivityLevel value
	''' </summary>
	ReadOnly Property ActivityLevel As Guid?

	''' <summary>
	''' Gets the InstallmentOption value
	''' </summary>
	ReadOnly Property InstallmentOption As String

	''' <summary>
	''' Gets the ImageExists value
	''' </summary>
	ReadOnly Property ImageExists As Boolean

	''' <summary>
	''' Gets the UsePart value
	''' </summary>
	ReadOnly Property UsePart As Boolean

	''' <summary>
	''' Gets the UseMemberNo value
	''' </summary>
	ReadOnly Property UseMemberNo As Boolean

End Interface
