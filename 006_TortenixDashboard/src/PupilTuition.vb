Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.Core
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

''' <summary>
''' Client for the pupilTuition service; every call passes this instance's ConnectionKey.
''' </summary>
Public Class PupilTuition
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IPupilTuition)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As ServiceModel.EndpointAddress
        Return New ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("PupilTuition", "Education"))
    End Function

    Public Function GetPupilTuitionByPupilID(PupilId As Guid, DisplayVersion As Boolean) As List(Of tblPupilTuition)
        Return Client.GetPupilTuitionByPupilID(ConnectionKey, PupilId, DisplayVersion)
    End Function

    Public Function GetPupilTuition(PupilTuitionID As Guid) As tblPupilTuition
        Return Client.GetPupilTuition(ConnectionKey, PupilTuitionID)
    End Function

    Public Sub UpdatePupilTuition(UpdateContext As UpdateContext, tblPupilTuition As tblPupilTuition)
        Client.UpdatePupilTuition(ConnectionKey, UpdateContext, tblPupilTuition)
    End Sub

    Public Function GetListOfVenuesToProgress(UpdateContext As UpdateContext, VenueContactCategory As Integer, ProgressFromYear As Short) As Generic.Dictionary(Of Guid, Guid)
        Return Client.GetListOfVenuesToProgress(ConnectionKey, UpdateContext, VenueContactCategory, ProgressFromYear)
    End Function

    Public Function GetPupilTuitionDetail(PupilTuitionDetail As Guid) As tblPupilTuitionDetail
        Return Client.GetPupilTuitionDetail(ConnectionKey, PupilTuitionDetail)
    End Function

    Public Function GetPupilTuitionByActivityPlan(FromDate As Date, ToDate As Date, ActivityPlan As Guid) As List(Of tblPupilTuition)
        Return Client.GetPupilTuitionByActivityPlan(ConnectionKey, FromDate, ToDate, ActivityPlan)
    End Function

    Public Function ProgressPupils(UpdateContext As UpdateContext, VenueContactCategory As Integer, ProgressFromYear As Short, ProgressRemissionInfo As Boolean, VenueID As Guid, FromActivityPlan As Guid) As dtoProcessResult
        Return Client.ProgressPupils(ConnectionKey, UpdateContext, VenueContactCategory, ProgressFromYear, ProgressRemissionInfo, VenueID, FromActivityPlan)
    End Function

    Public Function GetPupilTuitionSummary(PupilId As Guid) As List(Of dtoPupilTuitionSummary)
        Return Client.GetPupilTuitionSummary(ConnectionKey, PupilId)
    End Function

    Public Function GetPupilTuitionByPupilTuitionID(PupilTuitionId As Guid) As tblPupilTuition
        Return Client.GetPupilTuitionByPupilTuitionID(ConnectionKey, PupilTuitionId)
    End Function

    Public Function GetPupilBillingPeriod(PupilBillingPeriod As Guid) As tblPupilBillingPeriod
        Return Client.GetPupilBillingPeriod(ConnectionKey, PupilBillingPeriod)
    End Function

    Public Function IsPupilInActivityPlan(PupilId As Guid, ActivityPlanID As Guid, AsAtDate As Date) As Boolean
        Return Client.IsPupilInActivityPlan(ConnectionKey, PupilId, ActivityPlanID, AsAtDate)
    End Function

    Public Sub UpdatePupilTuitionList(UpdateContext As UpdateContext, tblPupilTuitionList As List(Of tblPupilTuition))
        Client.UpdatePupilTuitionList(ConnectionKey, UpdateContext, tblPupilTuitionList)
    End Sub

    Public Sub UpdatePupilProvisionList(UpdateContext As UpdateContext, tblPupilProvisionList As List(Of tblPupilProvision))
        Client.UpdatePupilProvisionList(ConnectionKey, UpdateContext, tblPupilProvisionList)
    End Sub

    Public Function GetPupilAttendanceInfoForManualDiary(ActivityPlan As Guid, Provision As Guid, LessonDate As Date) As List(Of dtoPupilAttendance)
        Return Client.GetPupilAttendanceInfoForManualDiary(ConnectionKey, ActivityPlan, Provision, LessonDate)
    End Function

    Public Sub UpdatePupilTuitionAndDiary(UpdateContext As UpdateContext, tblDiaryVenueList As List(Of tblDiaryVenue), tblPupilTuitionList As List(Of tblPupilTuition))
        Client.UpdatePupilTuitionAndDiary(ConnectionKey, UpdateContext, tblDiaryVenueList, tblPupilTuitionList)
    End Sub

    Public Function GetTeacherReportStatsForPeriodAndManager(ProvisionPeriod As Guid, ManagerID As Guid) As List(Of dtoTeacherReportStats)
        Return Client.GetTeacherReportStatsForPeriodAndManager(ConnectionKey, ProvisionPeriod, ManagerID)
    End Function

    Public Function GetTeacherReportStatsForPeriod(ProvisionPeriod As Guid) As List(Of dtoTeacherReportStats)
        Return Client.GetTeacherReportStatsForPeriod(ConnectionKey, ProvisionPeriod)
    End Function

    Public Function GetPupilProvisionIdListForAuthorisation(ProvisionPeriod As Guid, ManagerID As Guid) As List(Of Guid)
        Return Client.GetPupilProvisionIdListForAuthorisation(ConnectionKey, ProvisionPeriod, ManagerID)
    End Function

    Public Function GetPupilReportForAuthorisation(PupilProvision As Guid) As dtoTeacherReport
        Return Client.GetPupilReportForAuthorisation(ConnectionKey, PupilProvision)
    End Function

    Public Sub UpdateReportStatusForPupilProvisionList(UpdateContext As UpdateContext, PupilProvisionIDList As List(Of Guid), ReportStatus As String)
        Client.UpdateReportStatusForPupilProvisionList(ConnectionKey, UpdateContext, PupilProvisionIDList, ReportStatus)
    End Sub

    Public Function GetTeacherNameFromPupilBillingPeriod(PupilBillingPeriod As Guid) As String
        Return Client.GetTeacherNameFromPupilBillingPeriod(ConnectionKey, PupilBillingPeriod)
    End Function

    Public Function PupilHasTuition(PupilID As Guid, DateOfAgreement As Date) As Boolean
        Return Client.PupilHasTuition(ConnectionKey, PupilID, DateOfAgreement)
    End Function

End Class
