' Declares WCF operations for pupil tuition, covering tuition records, tuition details and billing
' periods, progressing pupils, provision and diary updates, and teacher report statistics and
' authorisation. Every operation takes a ConnectionContext. Every Update and Progress operation
' also takes an UpdateContext, as does GetListOfVenuesToProgress. The authorisation calls chain
' together: GetPupilProvisionIdListForAuthorisation yields provision Guids,
' GetPupilReportForAuthorisation reads one of them, and UpdateReportStatusForPupilProvisionList
' takes such a list back.
Imports System.ServiceModel
Imports Tortenix.Core
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract()>
Public Interface IPupilTuition

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilTuitionByPupilID(ConnectionKey As ConnectionContext, PupilId As Guid, DisplayVersion As Boolean) As List(Of tblPupilTuition)

	''' <summary>
	''' GetPupilTuition and GetPupilTuitionByPupilTuitionID have identical signatures: one Guid in,
	''' one tblPupilTuition out.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilTuition(ConnectionKey As ConnectionContext, PupilTuitionID As Guid) As tblPupilTuition

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub UpdatePupilTuition(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblPupilTuition As tblPupilTuition)

	''' <summary>
	''' The result is a Dictionary(Of Guid, Guid), so each key Guid appears at most once and maps to
	''' a single value Guid. ProgressFromYear is a Short, so the year must fit in -32768 to 32767.
	''' It takes the same VenueContactCategory and ProgressFromYear as ProgressPupils.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetListOfVenuesToProgress(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, VenueContactCategory As Integer, ProgressFromYear As Short) As Generic.Dictionary(Of Guid, Guid)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilTuitionDetail(ConnectionKey As ConnectionContext, PupilTuitionDetail As Guid) As tblPupilTuitionDetail

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilTuitionByActivityPlan(ConnectionKey As ConnectionContext, FromDate As Date, ToDate As Date, ActivityPlan As Guid) As List(Of tblPupilTuition)

	''' <summary>
	''' Unlike the other writes here, this is a Function: its outcome comes back in a
	''' dtoProcessResult. VenueID and FromActivityPlan are both Guids, so their order matters.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function ProgressPupils(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, VenueContactCategory As Integer, ProgressFromYear As Short, ProgressRemissionInfo As Boolean, VenueID As Guid, FromActivityPlan As Guid) As dtoProcessResult

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilTuitionSummary(ConnectionKey As ConnectionContext, PupilId As Guid) As List(Of dtoPupilTuitionSummary)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilTuitionByPupilTuitionID(ConnectionKey As ConnectionContext, PupilTuitionId As Guid) As tblPupilTuition

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilBillingPeriod(ConnectionKey As ConnectionContext, PupilBillingPeriod As Guid) As tblPupilBillingPeriod

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function IsPupilInActivityPlan(ConnectionKey As ConnectionContext, PupilId As Guid, ActivityPlanID As Guid, AsAtDate As Date) As Boolean

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub UpdatePupilTuitionList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblPupilTuitionList As List(Of tblPupilTuition))

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub UpdatePupilProvisionList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblPupilProvisionList As List(Of tblPupilProvision))

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilAttendanceInfoForManualDiary(ConnectionKey As ConnectionContext, ActivityPlan As Guid, Provision As Guid, LessonDate As Date) As List(Of dtoPupilAttendance)

	''' <summary>
	''' Diary and tuition lists travel in one request, so the service receives both sets together
	''' rather than in two separate calls.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub UpdatePupilTuitionAndDiary(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblDiaryVenueList As List(Of tblDiaryVenue), tblPupilTuitionList As List(Of tblPupilTuition))

	''' <summary>
	''' Differs from GetTeacherReportStatsForPeriod only by the extra ManagerID argument.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetTeacherReportStatsForPeriodAndManager(ConnectionKey As ConnectionContext, ProvisionPeriod As Guid, ManagerID As Guid) As List(Of dtoTeacherReportStats)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetTeacherReportStatsForPeriod(ConnectionKey As ConnectionContext, ProvisionPeriod As Guid) As List(Of dtoTeacherReportStats)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilProvisionIdListForAuthorisation(ConnectionKey As ConnectionContext, ProvisionPeriod As Guid, ManagerID As Guid) As List(Of Guid)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetPupilReportForAuthorisation(ConnectionKey As ConnectionContext, PupilProvision As Guid) As dtoTeacherReport

	''' <summary>
	''' ReportStatus is a free String, so caller and service must agree on its values.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Sub UpdateReportStatusForPupilProvisionList(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, PupilProvisionIDList As List(Of Guid), ReportStatus As String)

	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function GetTeacherNameFromPupilBillingPeriod(ConnectionKey As ConnectionContext, PupilBillingPeriod As Guid) As String

	''' <summary>
	''' Like IsPupilInActivityPlan, this answers with a Boolean for a given date.
	''' </summary>
	<OperationContract()>
	<Operation()>
	<SvcErrorHandlerBehaviour()>
	Function PupilHasTuition(ConnectionKey As ConnectionContext, PupilID As Guid, DateOfAgreement As Date) As Boolean
End Interface
