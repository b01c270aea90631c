' Declares the WCF service contract for schedule data: activity plans, provisions, diary venues,
' teacher contract line details and pupil attendance. Reads go by ID, by date range or through
' lookups, and writes take whole entities or lists of them. Every operation takes a
' ConnectionContext first, and every Sub also takes an UpdateContext second, so a client needs
' both before any write. The ToChange queries return Guid lists for a provision period, and the
' BasedOn updates each take one Guid, so a caller can feed the first into the second. The contract
' itself fixes no order between these calls.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
''' <summary>
''' With no Name given, WCF uses the interface and method names as the contract and operation names,
''' and parameter names become message element names. Renaming any of them changes what existing
''' clients must send.
''' </summary>
<ServiceContract()> _
Public Interface ISchedule
    ''' <summary>
    ''' Fetches one tblSchedule by its Guid. Like every operation here, it is request-reply, so a
    ''' failure on the service reaches the caller as a fault rather than being lost.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetSchedule(ByVal ConnectionKey As ConnectionContext, ByVal Schedule As System.Guid) As tblSchedule

    ''' <summary>
    ''' All thirteen parameters are non-nullable value types, so a caller must supply every filter
    ''' and flag on each call. It returns a plain List rather than the DataObjectLookupBase wrapper
    ''' that ProvisionLK uses, so the two lookups cannot be handled through one code path.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function ActivityPlanLK( _
                            ByVal ConnectionKey As ConnectionContext, _
                            ByVal CacheDate As System.DateTime, _
                            ByVal VenueContactID As System.Guid, _
                            ByVal TeacherID As System.Guid, _
                            ByVal ProvisionType As System.Guid, _
                            ByVal CourseModuleID As System.Guid, _
                            ByVal SchoolBilled As System.Boolean, _
                            ByVal IncludeCourseModuleActivityPlans As System.Boolean, _
                            ByVal FilterOutAutoDiarised As System.Boolean, _
                            ByVal FromDate As System.DateTime, _
                            ByVal ToDate As System.DateTime, _
                            ByVal GroupID As System.Guid, _
                            ByVal AdhocBillingType As System.Guid _
                            ) As List(Of dtoActivityPlanLookup)

    ''' <summary>
    ''' Takes nothing but the connection, so any filtering of the lookup is decided entirely by the
    ''' service.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function ProvisionLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoProvisionLookup)

    ''' <summary>
    ''' A Sub without IsOneWay still waits for the reply. It returns nothing, though, so any values
    ''' the service sets on the provision must be read back with a separate Get call.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateProvision(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblProvision As tblProvision)

    ''' <summary>
    ''' Sends a whole tblOnlineTuition entity rather than pupil and tuition IDs.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub AddPupilToTuition(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblOnlineTuition As tblOnlineTuition)

    ''' <summary>
    ''' This and the ByTeacher, ByGroup and ByPupilTuitionID reads share one shape: a single Guid
    ''' key, a FromDate to ToDate range and a DisplayVersion flag. They differ only in the key they
    ''' filter on.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetActivityPlanListByVenue(ByVal ConnectionKey As ConnectionContext, ByVal VenueContactId As System.Guid, ByVal FromDate As System.DateTime, ByVal ToDate As System.DateTime, ByVal DisplayVersion As System.Boolean) As List(Of tblActivityPlan)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetActivityPlanListByTeacher(ByVal ConnectionKey As ConnectionContext, ByVal TeacherId As System.Guid, ByVal FromDate As System.DateTime, ByVal ToDate As System.DateTime, ByVal DisplayVersion As System.Boolean) As List(Of tblActivityPlan)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetActivityPlanListByGroup(ByVal ConnectionKey As ConnectionContext, ByVal GroupID As System.Guid, ByVal FromDate As System.DateTime, ByVal ToDate As System.DateTime, ByVal DisplayVersion As System.Boolean) As List(Of tblActivityPlan)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetActivityPlanListByPupilTuitionID(ByVal ConnectionKey As ConnectionContext, ByVal VenueContactId As System.Guid, ByVal FromDate As System.DateTime, ByVal ToDate As System.DateTime, ByVal DisplayVersion As System.Boolean) As List(Of tblActivityPlan)

    ''' <summary>
    ''' Single-entity counterpart of UpdateActivityPlanList. The list form sends a batch in one
    ''' request instead of one round trip per plan.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateActivityPlan(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblActivityPlan As tblActivityPlan)

    ''' <summary>
    ''' Returns the provisions under one activity plan within a date range, as full tblProvision
    ''' entities.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetScheduleProvisionsByActivityPlan(ByVal ConnectionKey As ConnectionContext, ByVal ActivityPlan As System.Guid, ByVal FromDate As System.DateTime, ByVal ToDate As System.DateTime, ByVal DisplayVersion As System.Boolean) As List(Of tblProvision)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetActivityPlanWithSummaries(ByVal ConnectionKey As ConnectionContext, ByVal ActivityPlan As System.Guid) As tblActivityPlan

    ''' <summary>
    ''' IncludeChildRecords lets the caller choose per call whether related records come back with
    ''' each diary venue, which changes the size of the reply.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetDiaryVenuesByProvision(ByVal ConnectionKey As ConnectionContext, ByVal Provision As System.Guid, ByVal IncludeChildRecords As System.Boolean) As List(Of tblDiaryVenue)

    ''' <summary>
    ''' Returns only Guids, which keeps the reply small for wide date ranges. The four Include flags
    ''' are independent booleans, so any combination can be requested.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetActivityPlanIdsByDateRange(ByVal ConnectionKey As ConnectionContext, _
                                           ByVal ProvisionTypeID As System.Guid, _
                                           ByVal fromDate As System.DateTime, _
                                           ByVal toDate As System.DateTime, _
                                           ByVal includeSchoolSchedule As System.Boolean, _
                                           ByVal IncludeCentreSchedules As System.Boolean, _
                                           ByVal IncludeGroupSchedules As System.Boolean, _
                                           ByVal IncludeAllowanceActivities As System.Boolean) As List(Of Guid)

    ''' <summary>
    ''' A write that takes only an activity plan ID and a date range. What is rebuilt is decided by
    ''' the service, not by entities the client sends.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub RediariseActivityPlan(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal ActivityPlan As System.Guid, ByVal fromDate As System.DateTime, ByVal ToDate As System.DateTime)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetDiaryByActivityPlan(ByVal ConnectionKey As ConnectionContext, ByVal ActivityPlan As System.Guid, ByVal FromDate As System.DateTime, ByVal ToDate As System.DateTime) As List(Of tblDiaryVenue)


    ''' <summary>
    ''' Single-entity form; UpdateDiaryVenueList below sends many diary venues in one request.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateDiaryVenue(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblDiaryVenue As tblDiaryVenue)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetTeacherContractLineDetailsForSchedule(ByVal ConnectionKey As ConnectionContext, ByVal Schedule As Guid) As List(Of tblTeacherContractLineDetail)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetProvisionListByPupilTuitionId(ByVal ConnectionKey As ConnectionContext, ByVal PupilTuitionId As System.Guid) As List(Of tblProvision)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetDiaryVenuesByPupilTuitionDetail(ByVal ConnectionKey As ConnectionContext, ByVal PupilTuitionDetail As System.Guid) As List(Of tblDiaryVenue)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
            Sub UpdateDiaryVenueList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblDiaryVenueList As List(Of tblDiaryVenue))

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
            Sub UpdatePupilAttendanceList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblPupilAttendanceList As List(Of tblPupilAttendance))

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateActivityPlanList(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblActivityPlanList As List(Of tblActivityPlan))

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetActivityPlanListByTeacherForManualDiarise(ByVal ConnectionKey As ConnectionContext, ByVal TeacherId As System.Guid, ByVal FromDate As System.DateTime, ByVal ToDate As System.DateTime, ByVal DisplayVersion As System.Boolean) As List(Of tblActivityPlan)

    ''' <summary>
    ''' Returns a bare Guid rather than an entity, so the caller must call GetSchedule to load the
    ''' schedule it identifies.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetScheduleIDFromProvisionForManualDiarise(ByVal ConnectionKey As ConnectionContext, ByVal Provision As System.Guid) As Guid

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetTeacherContractLineDetailsForScheduleAndTeacher(ByVal ConnectionKey As ConnectionContext, ByVal Schedule As Guid, ByVal TeacherID As Guid) As List(Of tblTeacherContractLineDetail)

    ''' <summary>
    ''' Returns one tblDiaryVenue, unlike GetDiaryVenuesByProvision, which returns the full list.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetLatestDiaryVenueByProvision(ByVal ConnectionKey As ConnectionContext, ByVal Provision As System.Guid) As tblDiaryVenue

    ''' <summary>
    ''' The plan is matched by a description string plus a venue Guid rather than by its own ID.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetActivityPlanByNameAndVenue(ByVal ConnectionKey As ConnectionContext, ByVal ActiviyPlanDsc As System.String, ByVal VenueID As System.Guid) As tblActivityPlan

    ''' <summary>
    ''' Sends five collections and the SaveVenueSchedule flag in a single message. A large schedule
    ''' can therefore exceed the binding's configured maximum message size. No TransactionFlow
    ''' attribute is declared, so a client transaction does not flow into this call.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateSchedule(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblActivityPlanList As List(Of tblActivityPlan), ByVal tblDiaryVenueList As List(Of tblDiaryVenue), ByVal tblPupilTuitionList As List(Of tblPupilTuition), ByVal tblPupilWaitingListList As List(Of tblPupilWaitingList), ByVal SaveVenueSchedule As Boolean)

    ''' <summary>
    ''' TeacherID is the only nullable parameter in this contract, so a caller may pass Nothing for
    ''' it. Every other key must be a real Guid value.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetActivityPlanForTuition(ByVal ConnectionKey As ConnectionContext, ByVal LessonName As String, ByVal SchoolID As Guid, ByVal TeacherID As Guid?, ByVal StartDate As Date) As tblActivityPlan

    ''' <summary>
    ''' One call per provision period, in contrast to the finer-grained path of the ToChange queries
    ''' followed by the per-ID BasedOn updates.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateScheduleAndTeacherDurationsBasedOnPupilDurations(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal ProvisionPeriod As System.Guid)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetActivityPlanWithSchedule(ByVal ConnectionKey As ConnectionContext, ByVal FromDate As System.DateTime, ByVal ToDate As System.DateTime, ByVal ActivityPlan As System.Guid) As tblActivityPlan

    ''' <summary>
    ''' Each BasedOn update takes exactly one ID. Updating many records means one request each, and
    ''' nothing in the contract groups those requests into a single transaction.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateScheduleBasedOnPupilDurations(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal Schedule As System.Guid)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateTeacherContractLineDetailBasedOnSchedules(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal TeacherContractLineDetail As System.Guid)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateDiaryVenueBasedOnSchedules(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal DiaryVenueID As System.Guid)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Sub UpdateDiaryUserBasedOnTeacherContractLineDetail(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal DiaryUserID As System.Guid)

    ''' <summary>
    ''' The only ToChange query that also takes an UpdateContext; the other three take just the
    ''' connection and the provision period.
    ''' </summary>
    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetSchedulesToChange(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal ProvisionPeriod As System.Guid) As List(Of System.Guid)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetTeacherContractLineDetailsToChange(ByVal ConnectionKey As ConnectionContext, ByVal ProvisionPeriod As System.Guid) As List(Of System.Guid)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetDiaryVenuesToChange(ByVal ConnectionKey As ConnectionContext, ByVal ProvisionPeriod As System.Guid) As List(Of System.Guid)

    <OperationContract()> _
    <Operation()> _
    <SvcErrorHandlerBehaviour()> _
    Function GetDiaryUsersToChange(ByVal ConnectionKey As ConnectionContext, ByVal ProvisionPeriod As System.Guid) As List(Of System.Guid)

End Interface
