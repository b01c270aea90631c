Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The ExamSessionApplicant interface for the associated view model.
''' </summary>
Public Interface ILKExamSessionApplicantViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKExamSessionApplicantModel As LKExamSessionApplicantModel

	''' <summary>
	''' Gets the ExamSession value
	''' </summary>
	ReadOnly Property ExamSession As Guid

	''' <summary>
	''' Gets the PupilID value
	''' </summary>
	ReadOnly Property PupilID As Guid

	''' <summary>
	''' Gets the Debtor value
	''' </summary>
	ReadOnly Property Debtor As Guid

	''' <summary>
	''' Gets the Booker value
	''' </summary>
	ReadOnly Property Booker As Guid

	''' <summary>
	''' Gets the InvoiceTransID value
	''' </summary>
	ReadOnly Property InvoiceTransID As Guid?

	''' <summary>
	''' Gets the Status value
	''' </summary>
	ReadOnly Property Status As String

	''' <summary>
	''' Gets the ApplicationDateTime value
	''' </summary>
	ReadOnly Property ApplicationDateTime As DateTime

	''' <summary>
	''' Gets the ApplicationRef value
	''' </summary>
	ReadOnly Property ApplicationRef As String

	''' <summary>
	''' Gets the Fee value
	''' </summary>
	ReadOnly Property Fee As Decimal

	''' <summary>
	''' Gets the DiscountCodeID value
	''' </summary>
	ReadOnly Property DiscountCodeID As Guid?

	''' <summary>
	''' Gets the DiscountCodeAmt value
	''' </summary>
	ReadOnly Property DiscountCodeAmt As Decimal

	''' <summary>
	''' Gets the Bursary1 value
	''' </summary>
	ReadOnly Property Bursary1 As Guid?

	''' <summary>
	''' Gets the Bursary2 value
	''' </summary>
	ReadOnly Property Bursary2 As Guid?

	''' <summary>
	''' Gets the Bursary1Amt value
	''' </summary>
	ReadOnly Property Bursary1Amt As Decimal

	''' <summary>
	''' Gets the Bursary2Amt value
	''' </summary>
	ReadOnly Property Bursary2Amt As Decimal

	''' <summary>
	''' Gets the GoodsValue value
	''' </summary>
	ReadOnly Property GoodsValue As Decimal

	''' <summary>
	''' Gets the VATCode value
	''' </summary>
	ReadOnly Property VATCode As Guid

	''' <summary>
	''' Gets the VATRate value
	''' </summary>
	ReadOnly Property VATRate As Single

	''' <summary>
	''' Gets the VATValue value
	''' </summary>
	ReadOnly Property VATValue As Decimal

	''' <summary>
	''' Gets the InterestSource value
	''' </summary>
	ReadOnly Property InterestSource As Guid?

	''' <summary>
	''' Gets the AdditionalInformationForm value
	''' </summary>
	ReadOnly Property AdditionalInformationForm As Guid?

	''' <summary>
	''' Gets the LeaveRequestDate value
	''' </summary>
	ReadOnly Property LeaveRequestDate As DateTime?

	''' <summary>
	''' Gets the LeaveRequestInfo value
	''' </summary>
	ReadOnly Property LeaveRequestInfo As String

	''' <summary>
	''' Gets the LeaveReason value
	''' </summary>
	ReadOnly Property LeaveReason As Guid?

	''' <summary>
	''' Gets the LeaveReasonInfo value
	''' </summary>
	ReadOnly Property LeaveReasonInfo As String

	''' <summary>
	''' Gets the FinishDate value
	''' </summary>
	ReadOnly Property FinishDate As DateTime?

	''' <summary>
	''' Gets the ChangeRequestDate value
	''' </summary>
	ReadOnly Property ChangeRequestDate As DateTime?

	''' <summary>
	''' Gets the ChangeRequestInfo value
	''' </summary>
	ReadOnly Property ChangeRequestInfo As String

	''' <summary>
	''' Gets the ExamTime value
	''' </summary>
	ReadOnly Property ExamTime As DateTime?

	''' <summary>
	''' Gets the ExamCentre value
	''' </summary>
	ReadOnly Property ExamCentre As Guid?

	''' <summary>
	''' Gets the UnavailableDates value
	''' </summary>
	ReadOnly Property UnavailableDates As String

	''' <summary>
	''' Gets the TeacherGivenPermission value
	''' </summary>
	ReadOnly Property TeacherGivenPermission As Boolean

	''' <summary>
	''' Gets the PrerequisiteResult value
	''' </summary>
	ReadOnly Property PrerequisiteResult As Boolean

	''' <summary>
	''' Gets the PrerequisiteDate value
	''' </summary>
	ReadOnly Property PrerequisiteDate As String

	''' <summary>
	''' Gets the ExamBoardGrade value
	''' </summary>
	ReadOnly Property ExamBoardGrade As Guid?

	''' <summary>
	''' Gets the Subject value
	''' </summary>
	ReadOnly Property Subject As Guid?

	''' <summary>
	''' Gets the Notes value
	''' </summary>
	ReadOnly Property Notes As String

	''' <summary>
	''' Gets the ExamSessionGrade value
	''' </summary>
	ReadOnly Property ExamSessionGrade As Guid

	''' <summary>
	''' Gets the AccompanistRequired value
	''' </summary>
	ReadOnly Property AccompanistRequired As Boolean

	''' <summary>
	''' Gets the AccompanistCost value
	''' </summary>
	ReadOnly Property AccompanistCost As Decimal

	''' <summary>
	''' Gets the ExamSessionDsc value
	''' </summary>
	ReadOnly Property ExamSessionDsc As String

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

	''' <summary>
	''' Gets the TransValue value
	''' </summary>
	ReadOnly Property TransValue As Decimal

	''' <summary>
	''' Gets the PaidValue value
	''' </summary>
	ReadOnly Property PaidValue As Decimal

End Interface
