Imports Tortenix.Core.ViewModels
Imports Tortenix.Models

''' <summary>
''' The ExamSession interface for the associated view model.
''' </summary>
Public Interface ILKExamSessionViewModel
	Inherits ILKBaseViewModel

	''' <summary>
	''' The Model
	''' </summary>
	Property LKExamSessionModel As LKExamSessionModel

	''' <summary>
	''' Gets the ExamSessionDsc value
	''' </summary>
	ReadOnly Property ExamSessionDsc As String

	''' <summary>
	''' Gets the ExamSessionCode value
	''' </summary>
	ReadOnly Property ExamSessionCode As String

	''' <summary>
	''' Gets the ServiceType value
	''' </summary>
	ReadOnly Property ServiceType As Guid

	''' <summary>
	''' Gets the StartDate value
	''' </summary>
	ReadOnly Property StartDate As DateTime

	''' <summary>
	''' Gets the EndDate value
	''' </summary>
	ReadOnly Property EndDate As DateTime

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
	''' Gets the MinimumRequirements value
	''' </summary>
	ReadOnly Property MinimumRequirements As String

	''' <summary>
	''' Gets the Instructions value
	''' </summary>
	ReadOnly Property Instructions As String

	''' <summary>
	''' Gets the Cost value
	''' </summary>
	ReadOnly Property Cost As Decimal

	''' <summary>
	''' Gets the LedgerCode value
	''' </summary>
	ReadOnly Property LedgerCode As Guid

	''' <summary>
	''' Gets the ExamSessionStatus value
	''' </summary>
	ReadOnly Property ExamSessionStatus As String

	''' <summary>
	''' Gets the ExamBoard value
	''' </summary>
	ReadOnly Property ExamBoard As Guid

	''' <summary>
	''' Gets the VATCode value
	''' </summary>
	ReadOnly Property VATCode As Guid

	''' <summary>
	''' Gets the AdditionalInformationForm value
	''' </summary>
	ReadOnly Property AdditionalInformationForm As Guid?

	''' <summary>
	''' Gets the OpenDate value
	''' </summary>
	ReadOnly Property OpenDate As DateTime

	''' <summary>
	''' Gets the CloseDate value
	''' </summary>
	ReadOnly Property CloseDate As DateTime

	''' <summary>
	''' Gets the RequestSubject value
	''' </summary>
	ReadOnly Property RequestSubject As Boolean

	''' <summary>
	''' Gets the RequestGrade value
	''' </summary>
	ReadOnly Property RequestGrade As Boolean

	''' <summary>
	''' Gets the RequestTimeSlot value
	''' </summary>
	ReadOnly Property RequestTimeSlot As Boolean

	''' <summary>
	''' Gets the RequestUnavailableDates value
	''' </summary>
	ReadOnly Property RequestUnavailableDates As Boolean

	''' <summary>
	''' Gets the RequestTeacherPermission value
	''' </summary>
	ReadOnly Property RequestTeacherPermission As Boolean

	''' <summary>
	''' Gets the RequestPrerequisite value
	''' </summary>
	ReadOnly Property RequestPrerequisite As Boolean

	''' <summary>
	''' Gets the PrerequisiteQuestion value
	''' </summary>
	ReadOnly Property PrerequisiteQuestion As String

	''' <summary>
	''' Gets the RequestPrerequisiteDate value
	''' </summary>
	ReadOnly Property RequestPrerequisiteDate As Boolean

	''' <summary>
	''' Gets the ImageExists value
	''' </summary>
	ReadOnly Property ImageExists As Boolean

End Interface
