Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

''' <summary>
''' Client for the schedule service; every call passes this instance's ConnectionKey.
''' </summary>
Partial Public Class Schedule
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.ISchedule)

    ''' <summary>
    ''' The kind of activity plan a form creates or shows.
    ''' </summary>
    Public Enum ActivityType
        SchoolActivity
        CentreActivity
        GroupActivity
        ModuleActivity
        Allowance
        ExperienceActivity
        ExternalActivity
        HomeEducation
    End Enum

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As ServiceModel.EndpointAddress
        Return New ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("Schedule", "Education"))
    End Function

    Public Function GetSchedule(ByVal Schedule As System.Guid) As tblSchedule
        Return Client.GetSchedule(ConnectionKey, Schedule)
    End Function

    Public Function ActivityPlanLK(ByVal CacheDate As System.DateTime, ByVal VenueContactID As System.Guid, ByVal TeacherID As System.Guid, ByVal ProvisionType As System.Guid, ByVal CourseModuleID As System.Guid, ByVal SchoolBilled As System.Boolean, ByVal IncludeCourseModuleActivityPlans As System.Boolean, ByVal FilterOutAutoDiarised As System.Boolean, ByVal FromDate As System.DateTime, ByVal ToDate As System.DateTime, ByVal GroupID As System.Guid, ByVal AdhocBillingType As System.Guid) As List(Of dtoActivityPlanLookup)
        Return Client.ActivityPlanLK(ConnectionKey, CacheDate, VenueContactID, TeacherID, ProvisionType, CourseModuleID, SchoolBilled, IncludeCourseModuleActivityPlans, FilterOutAutoDiarised, FromDate, ToDate, GroupID, AdhocBillingType)
    End Function

    Public Function ProvisionLK() As DataObjectLookupBase(Of dtoProvisionLookup)
        Return Client.ProvisionLK(ConnectionKey)
    End Function

    Public Sub UpdateProvision(ByVal UpdateContext As UpdateContext, ByVal tblProvision As tblProvision)
        Client.UpdateProvision(ConnectionKey, UpdateContext, tblProvision)
    End Sub

    Public Sub AddPupilToTuition(ByVal UpdateContext As UpdateContext, ByVal tblOnlineTuition As tblOnlineTuition)
        Client.AddPupilToTuition(ConnectionKey, UpdateContext, tblOnlineTuition)
    End Sub

    Public Function GetActivityPlanListByVenue(ByVal VenueContactId As System.Guid, ByVal FromDate As System.DateTime, ByVal ToDate As System.DateTime, ByVal DisplayVersion As System.Boolean) As List(Of tblActivityPlan)
        Return Client.GetActivityPlanListByVenue(ConnectionKey, VenueContactId, FromDate, ToDate, DisplayVersion)
    End Function

    Public Function GetActivityPlanListByTeacher(ByVal TeacherId As System.Guid, ByVal FromDate As System.DateTime, ByVal ToDate As System.DateTime, ByVal DisplayVersion As System.Boolean) As List(Of tblActivityPlan)
        Return Client.GetActivityPlanListByTeacher(ConnectionKey, TeacherId, FromDate, ToDate, DisplayVersion)
    End Function

    Public Function GetActivityPlanListByGroup(ByVal GroupID As System.Guid, ByVal FromDate As System.DateTime, ByVal ToDate As System.DateTime, ByVal DisplayVersion As System.Boolean) As List(Of tblActivityPlan)
        Return Client.GetActivityPlanListByGroup(ConnectionKey, GroupID, FromDate, ToDate, DisplayVersion)
    End Function

    Public Function GetActivityPlanListByPupilTuitionID(ByVal VenueContactId As System.Guid, ByVal FromDate As System.DateTime, ByVal ToDate As System.DateTime, ByVal DisplayVersion As System.Boolean) As List(Of tblActivityPlan)
        Return Client.GetActivityPlanListByPupilTuitionID(ConnectionKey, VenueContactId, FromDate, ToDate, DisplayVersion)
    End Function

    Public Sub UpdateActivityPlan(ByVal UpdateContext As UpdateContext, ByVal tblActivityPlan As tblActivityPlan)
        Client.UpdateActivityPlan(ConnectionKey, UpdateContext, tblActivityPlan)
    End Sub

    Public Function GetScheduleProvisionsByActivityPlan(ByVal ActivityPlan As System.Guid, ByVal FromDate As System.DateTime, ByVal ToDate As System.DateTime, ByVal DisplayVersion As System.Boolean) As List(Of tblProvision)
        Return Client.GetScheduleProvisionsByActivityPlan(ConnectionKey, ActivityPlan, FromDate, ToDate, DisplayVersion)
    End Function

    ''' <summary>
    ''' The activity plan, read with its summaries.
    ''' </summary>
    Public Function GetActivityPlan(ByVal ActivityPlan As System.Guid) As tblActivityPlan
        Return GetActivityPlanWithSummaries(ActivityPlan)
    End Function

    Public Function GetActivityPlanWithSummaries(ByVal ActivityPlan As System.Guid) As tblActivityPlan
        Return Client.GetActivityPlanWithSummaries(ConnectionKey, ActivityPlan)
    End Function

    Public Function GetDiaryVenuesByProvision(ByVal Provision As System.Guid, ByVal IncludeChildRecords As System.Boolean) As List(Of tblDiaryVenue)
        Return Client.GetDiaryVenuesByProvision(ConnectionKey, Provision, IncludeChildRecords)
    End Function

    Public Function GetActivityPlanIdsByDateRange(ByVal ProvisionTypeID As System.Guid, ByVal fromDate As System.DateTime, ByVal toDate As System.DateTime, ByVal includeSchoolSchedule As System.Boolean, ByVal IncludeCentreSchedules As System.Boolean, ByVal IncludeGroupSchedules As System.Boolean, ByVal IncludeAllowanceActivities As System.Boolean) As List(Of Guid)
        Return Client.GetActivityPlanIdsByDateRange(ConnectionKey, ProvisionTypeID, fromDate, toDate, includeSchoolSchedule, IncludeCentreSchedules, IncludeGroupSchedules, IncludeAllowanceActivities)
    End Function

    Public Sub RediariseActivityPlan(ByVal UpdateContext As UpdateContext, ByVal ActivityPlan As System.Guid, ByVal fromDate As System.DateTime, ByVal ToDate As System.DateTime)
        Client.RediariseActivityPlan(ConnectionKey, UpdateContext, ActivityPlan, fromDate, ToDate)
    End Sub

    Public Function GetDiaryByActivityPlan(ByVal ActivityPlan As System.Guid, ByVal FromDate As System.DateTime, ByVal ToDate As System.DateTime) As List(Of tblDiaryVenue)
        Return Client.GetDiaryByActivityPlan(ConnectionKey, ActivityPlan, FromDate, ToDate)
    End Function

    Public Sub UpdateDiaryVenue(ByVal UpdateContext As UpdateContext, ByVal tblDiaryVenue As tblDiaryVenue)
        Client.UpdateDiaryVenue(ConnectionKey, UpdateContext, tblDiaryVenue)
    End Sub

    Public Function GetTeacherContractLineDetailsForSchedule(ByVal Schedule As Guid) As List(Of tblTeacherContractLineDetail)
        Return Client.GetTeacherContractLineDetailsForSchedule(ConnectionKey, Schedule)
    End Function

    Public Function GetProvisionListByPupilTuitionId(ByVal PupilTuitionId As System.Guid) As List(Of tblProvision)
        Return Client.GetProvisionListByPupilTuitionId(ConnectionKey, PupilTuitionId)
    End Function

    Public Function GetDiaryVenuesByPupilTuitionDetail(ByVal PupilTuitionDetail As System.Guid) As List(Of tblDiaryVenue)
        Return Client.GetDiaryVenuesByPupilTuitionDetail(ConnectionKey, PupilTuitionDetail)
    End Function

    Public Sub UpdateDiaryVenueList(ByVal UpdateContext As UpdateContext, ByVal tblDiaryVenueList As List(Of tblDiaryVenue))
        Client.UpdateDiaryVenueList(ConnectionKey, UpdateContext, tblDiaryVenueList)
    End Sub

    Public Sub UpdatePupilAttendanceList(ByVal UpdateContext As UpdateContext, ByVal tblPupilAttendanceList As List(Of tblPupilAttendance))
        Client.UpdatePupilAttendanceList(ConnectionKey, UpdateContext, tblPupilAttendanceList)
    End Sub

    Public Sub UpdateActivityPlanList(ByVal UpdateContext As UpdateContext, ByVal tblActivityPlanList As List(Of tblActivityPlan))
        Client.UpdateActivityPlanList(ConnectionKey, UpdateContext, tblActivityPlanList)
    End Sub

    Public Function GetActivityPlanListByTeacherForManualDiarise(ByVal TeacherId As System.Guid, ByVal FromDate As System.DateTime, ByVal ToDate As System.DateTime, ByVal DisplayVersion As System.Boolean) As List(Of tblActivityPlan)
        Return Client.GetActivityPlanListByTeacherForManualDiarise(ConnectionKey, TeacherId, FromDate, ToDate, DisplayVersion)
    End Function

    Public Function GetScheduleIDFromProvisionForManualDiarise(ByVal Provision As System.Guid) As Guid
        Return Client.GetScheduleIDFromProvisionForManualDiarise(ConnectionKey, Provision)
    End Function

    Public Function GetTeacherContractLineDetailsForScheduleAndTeacher(ByVal Schedule As Guid, ByVal TeacherID As Guid) As List(Of tblTeacherContractLineDetail)
        Return Client.GetTeacherContractLineDetailsForScheduleAndTeacher(ConnectionKey, Schedule, TeacherID)
    End Function

    Public Function GetLatestDiaryVenueByProvision(ByVal Provision As System.Guid) As tblDiaryVenue
        Return Client.GetLatestDiaryVenueByProvision(ConnectionKey, Provision)
    End Function

    Public Function GetActivityPlanByNameAndVenue(ByVal ActiviyPlanDsc As System.String, ByVal VenueID As System.Guid) As tblActivityPlan
        Return Client.GetActivityPlanByNameAndVenue(ConnectionKey, ActiviyPlanDsc, VenueID)
    End Function

    Public Sub UpdateSchedule(ByVal UpdateContext As UpdateContext, ByVal tblActivityPlanList As List(Of tblActivityPlan), ByVal tblDiaryVenueList As List(Of tblDiaryVenue), ByVal tblPupilTuitionList As List(Of tblPupilTuition), ByVal tblPupilWaitingListList As List(Of tblPupilWaitingList), ByVal SaveVenueSchedule As Boolean)
        Client.UpdateSchedule(ConnectionKey, UpdateContext, tblActivityPlanList, tblDiaryVenueList, tblPupilTuitionList, tblPupilWaitingListList, SaveVenueSchedule)
    End Sub

    Public Function GetActivityPlanForTuition(ByVal LessonName As String, ByVal SchoolID As Guid, ByVal TeacherID As Guid?, ByVal StartDate As Date) As tblActivityPlan
        Return Client.GetActivityPlanForTuition(ConnectionKey, LessonName, SchoolID, TeacherID, StartDate)
    End Function

    Public Sub UpdateScheduleAndTeacherDurationsBasedOnPupilDurations(ByVal UpdateContext As UpdateContext, ByVal ProvisionPeriod As System.Guid)
        Client.UpdateScheduleAndTeacherDurationsBasedOnPupilDurations(ConnectionKey, UpdateContext, ProvisionPeriod)
    End Sub

    Public Function GetActivityPlanWithSchedule(ByVal FromDate As System.DateTime, ByVal ToDate As System.DateTime, ByVal ActivityPlan As System.Guid) As tblActivityPlan
        Return Client.GetActivityPlanWithSchedule(ConnectionKey, FromDate, ToDate, ActivityPlan)
    End Function

    Public Sub UpdateScheduleBasedOnPupilDurations(ByVal UpdateContext As UpdateContext, ByVal Schedule As System.Guid)
        Client.UpdateScheduleBasedOnPupilDurations(ConnectionKey, UpdateContext, Schedule)
    End Sub

    Public Sub UpdateTeacherContractLineDetailBasedOnSchedules(ByVal UpdateContext As UpdateContext, ByVal TeacherContractLineDetail As System.Guid)
        Client.UpdateTeacherContractLineDetailBasedOnSchedules(ConnectionKey, UpdateContext, TeacherContractLineDetail)
    End Sub

    Public Sub UpdateDiaryVenueBasedOnSchedules(ByVal UpdateContext As UpdateContext, ByVal DiaryVenueID As System.Guid)
        Client.UpdateDiaryVenueBasedOnSchedules(ConnectionKey, UpdateContext, DiaryVenueID)
    End Sub

    Public Sub UpdateDiaryUserBasedOnTeacherContractLineDetail(ByVal UpdateContext As UpdateContext, ByVal DiaryUserID As System.Guid)
        Client.UpdateDiaryUserBasedOnTeacherContractLineDetail(ConnectionKey, UpdateContext, DiaryUserID)
    End Sub

    Public Function GetSchedulesToChange(ByVal UpdateContext As UpdateContext, ByVal ProvisionPeriod As System.Guid) As List(Of System.Guid)
        Return Client.GetSchedulesToChange(ConnectionKey, UpdateContext, ProvisionPeriod)
    End Function

    Public Function GetTeacherContractLineDetailsToChange(ByVal ProvisionPeriod As System.Guid) As List(Of System.Guid)
        Return Client.GetTeacherContractLineDetailsToChange(ConnectionKey, ProvisionPeriod)
    End Function

    Public Function GetDiaryVenuesToChange(ByVal ProvisionPeriod As System.Guid) As List(Of System.Guid)
        Return Client.GetDiaryVenuesToChange(ConnectionKey, ProvisionPeriod)
    End Function

    Public Function GetDiaryUsersToChange(ByVal ProvisionPeriod As System.Guid) As List(Of System.Guid)
        Return Client.GetDiaryUsersToChange(ConnectionKey, ProvisionPeriod)
    End Function

End Class
