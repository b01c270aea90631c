Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The GroupMember interface for the associated view model.
''' </summary>
Public Interface ILKGroupMemberViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKGroupMemberModel As LKGroupMemberModel

	''' <summary>
	''' Gets the GroupID value
	''' </summary>
	ReadOnly Property GroupID As Guid

	''' <summary>
	''' Gets the PupilID value
	''' </summary>
	ReadOnly Property PupilID As Guid

	''' <summary>
	''' Gets the Status value
	''' </summary>
	ReadOnly Property Status As String

	''' <summary>
	''' Gets the StartDate value
	''' </summary>
	ReadOnly Property StartDate As DateTime?

	''' <summary>
	''' Gets the FinishDate value
	''' </summary>
	ReadOnly Property FinishDate As DateTime?

	''' <summary>
	''' Gets the Subject value
	''' </summary>
	ReadOnly Property Subject As Guid?

	''' <summary>
	''' Gets the Part value
	''' </summary>
	ReadOnly Property Part As String

	''' <summary>
	''' Gets the MemberNo value
	''' </summary>
	ReadOnly Property MemberNo As String

	''' <summary>
	''' Gets the Notes value
	''' </summary>
	ReadOnly Property Notes As String

	''' <summary>
	''' Gets the Booker value
	''' </summary>
	ReadOnly Property Booker As Guid?

	''' <summary>
	''' Gets the LeaveReason value
	''' </summary>
	ReadOnly Property LeaveReason As Guid?

	''' <summary>
	''' Gets the ApplicationDateTime value
	''' </summary>
	ReadOnly Property ApplicationDateTime As DateTime

	''' <summary>
	''' Gets the ApplicationRef value
	''' </summary>
	ReadOnly Property ApplicationRef As String

	''' <summary>
	''' Gets the AdditionalInformationForm value
	''' </summary>
	ReadOnly Property AdditionalInformationForm As Guid?

	''' <summary>
	''' Gets the AdditionalInformationXML value
	''' </summary>
	ReadOnly Property AdditionalInformationXML As String

	''' <summary>
	''' Gets the AuditionApplicant value
	''' </summary>
	ReadOnly Property AuditionApplicant As Guid?

	''' <summary>
	''' Gets the InvoiceTransID value
	''' </summary>
	ReadOnly Property InvoiceTransID As Guid?

	''' <summary>
	''' Gets the Debtor value
	''' </summary>
	ReadOnly Property Debtor As Guid?

	''' <summary>
	''' Gets the Tags value
	''' </summary>
	ReadOnly Property Tags As String

	''' <summary>
	''' Gets the GroupDsc value
	''' </summary>
	ReadOnly Property GroupDsc As String

	''' <summary>
	''' Gets the ServiceType value
	''' </summary>
	ReadOnly Property ServiceType As Guid

	''' <summary>
	''' Gets the FirstName value
	''' </summary>
	ReadOnly Property FirstName As String

	''' <summary>
	''' Gets the LastName value
	''' </summary>
	ReadOnly Property LastName As String

	''' <summary>
	''' Gets the BlockAllCommunication value
	''' </summary>
	ReadOnly Property BlockAllCommunication As Boolean

End Interface
