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

    ''' <summary>
    ''' Saves the tuitions together with the diary venues whose attendance the checks below changed.
    ''' </summary>
    Public Sub UpdatePupilTuitionList(UpdateContext As UpdateContext, tblPupilTuitionList As List(Of tblPupilTuition), tblDiaryVenueList As List(Of tblDiaryVenue))
        Client.UpdatePupilTuitionAndDiary(ConnectionKey, UpdateContext, tblDiaryVenueList, tblPupilTuitionList)
    End Sub

    ''' <summary>
    ''' Adds the plan's tuitions between the two dates to the list; tuitions already in it are kept
    ''' as they are (they may hold unsaved changes).
    ''' </summary>
    Public Sub GetPupilTuitionByActivityPlan(ActivityPlan As Guid, tblPupilTuitionList As List(Of tblPupilTuition), FromDate As Date, ToDate As Date)
        For Each tblPupilTuition In Client.GetPupilTuitionByActivityPlan(ConnectionKey, FromDate, ToDate, ActivityPlan)
            Dim PupilTuitionID As Guid = tblPupilTuition.PupilTuitionID
            If Not tblPupilTuitionList.Any(Function(O) O.PupilTuitionID = PupilTuitionID) Then tblPupilTuitionList.Add(tblPupilTuition)
        Next
    End Sub

#Region "Tuition checks"

    ''' <summary>
    ''' What a tuition is billed at: the activity rate charged, any remission and subsidy, and the
    ''' payer (Nothing for the pupil's own payer).
    ''' </summary>
    Public Class TuitionBilling
        Public Property Charge As Guid
        Public Property Remission As Guid?
        Public Property Subsidy As Guid?
        Public Property Debtor As Guid?
        Public Property PayerName As String
    End Class

    ''' <summary>
    ''' How the pupil is taught in each provision of a plan.
    ''' </summary>
    Public Class TuitionInfo
        Public Property Assessment As Guid?
        Public Property LessonType As String
        Public Property TeachingGroup As String
        Public Property Subject As Guid
        Public Property Duration As Short
        Public Property Offset As Short
    End Class

    ''' <summary>
    ''' A batch of pupils (found by Tuition.FindTuitionBatchPupils) to enter into one activity plan.
    ''' </summary>
    Public Class TuitionBatchInfo
        Public Property UpdateContext As UpdateContext
        Public Property TuitionBatchList As List(Of dtoTuitionBatch)
        Public Property ActivityPlan As Guid
        Public Property StartDate As Date
        Public Property TuitionBilling As TuitionBilling
        Public Property TuitionInfo As TuitionInfo
    End Class

    ''' <summary>
    ''' Gives every tuition detail a pupil provision for each provision of its plan that overlaps the
    ''' detail's dates. With UpdateExisting, provisions the detail already has take the tuition info
    ''' too. The plan comes from tblActivityPlanList, or, when that is Nothing, from the service.
    ''' </summary>
    Public Sub CheckPupilProvisions(tblPupilTuition As tblPupilTuition, UpdateExisting As Boolean, TuitionInfo As TuitionInfo, tblActivityPlanList As List(Of tblActivityPlan))
        For Each tblPupilTuitionDetail In tblPupilTuition.tblPupilTuitionDetails.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).ToList
            Dim ActivityPlan As Guid = tblPupilTuitionDetail.ActivityPlan
            Dim tblActivityPlan As tblActivityPlan = Nothing
            If tblActivityPlanList IsNot Nothing Then tblActivityPlan = tblActivityPlanList.FirstOrDefault(Function(O) O.ActivityPlan = ActivityPlan)
            If tblActivityPlan Is Nothing Then
                Using oSchedule As New Schedule(ConnectionKey)
                    tblActivityPlan = oSchedule.GetActivityPlan(ActivityPlan)
                End Using
            End If
            If tblActivityPlan Is Nothing Then Continue For

            Dim DetailStart As Date = tblPupilTuitionDetail.StartDate
            Dim DetailEnd As Date = If(tblPupilTuitionDetail.EndDate, Date.MaxValue)
            For Each tblProvision In tblActivityPlan.tblProvisions.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted AndAlso O.StartDate <= DetailEnd AndAlso O.EndDate >= DetailStart).ToList
                Dim Provision As Guid = tblProvision.Provision
                Dim tblPupilProvision As tblPupilProvision = tblPupilTuitionDetail.tblPupilProvisions.FirstOrDefault(Function(O) O.Provision = Provision)
                If tblPupilProvision Is Nothing Then
                    tblPupilProvision = New tblPupilProvision With {.PupilTuitionDetail = tblPupilTuitionDetail.PupilTuitionDetail, .Provision = Provision}
                    tblPupilTuitionDetail.tblPupilProvisions.Add(tblPupilProvision)
                ElseIf Not UpdateExisting Then
                    Continue For
                End If
                With tblPupilProvision
                    .Assessment = TuitionInfo.Assessment
                    .LessonType = TuitionInfo.LessonType
                    .TeachingGroup = TuitionInfo.TeachingGroup
                    .Subject = TuitionInfo.Subject
                    .Duration = TuitionInfo.Duration
                    .Offset = TuitionInfo.Offset
                End With
            Next
        Next
    End Sub

    ''' <summary>
    ''' Gives the tuition a pupil billing period for each billing period of its billing type from
    ''' its start to its finish, at the rate, remission, subsidy and payer of TuitionBilling (the
    ''' tuition's own when Nothing). Periods not yet invoiced that fall outside the dates are
    ''' removed. With UpdateExisting, periods not yet invoiced take the new billing too.
    ''' </summary>
    Public Sub CheckPupilBillingPeriod(tblPupilTuition As tblPupilTuition, UpdateExisting As Boolean, TuitionBilling As TuitionBilling)
        If TuitionBilling IsNot Nothing Then
            tblPupilTuition.ActivityRate = TuitionBilling.Charge
            tblPupilTuition.Remission = TuitionBilling.Remission
            tblPupilTuition.Subsidy = TuitionBilling.Subsidy
            tblPupilTuition.Debtor = TuitionBilling.Debtor
        End If
        ' Without a rate there is nothing to bill.
        If tblPupilTuition.ActivityRate Is Nothing OrElse tblPupilTuition.ActivityRate.Value = Guid.Empty Then Exit Sub

        Dim tblBillingType As tblBillingType = tblPupilTuition.tblBillingType
        If tblBillingType Is Nothing OrElse tblBillingType.tblBillingPeriods.Count = 0 Then
            Using oBillingType As New BillingType(ConnectionKey)
                tblBillingType = oBillingType.GetBillingType(tblPupilTuition.BillingType)
            End Using
        End If
        If tblBillingType Is Nothing Then Exit Sub

        Dim TuitionStart As Date = tblPupilTuition.StartDate
        Dim TuitionEnd As Date = If(tblPupilTuition.FinishDate, Date.MaxValue)
        For Each tblPupilBillingPeriod In tblPupilTuition.tblPupilBillingPeriods.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted AndAlso O.InvoiceTransID Is Nothing).ToList
            Dim BillingPeriod As Guid = tblPupilBillingPeriod.BillingPeriod
            Dim tblBillingPeriod = tblBillingType.tblBillingPeriods.FirstOrDefault(Function(O) O.BillingPeriod = BillingPeriod)
            If tblBillingPeriod IsNot Nothing AndAlso (tblBillingPeriod.ToDate < TuitionStart OrElse tblBillingPeriod.FromDate > TuitionEnd) Then
                tblPupilBillingPeriod.MarkAsDeleted()
            End If
        Next

        For Each tblBillingPeriod In tblBillingType.tblBillingPeriods.Where(Function(O) O.ToDate >= TuitionStart AndAlso O.FromDate <= TuitionEnd).OrderBy(Function(O) O.FromDate).ToList
            Dim BillingPeriod As Guid = tblBillingPeriod.BillingPeriod
            Dim tblPupilBillingPeriod As tblPupilBillingPeriod = tblPupilTuition.tblPupilBillingPeriods.FirstOrDefault(Function(O) O.BillingPeriod = BillingPeriod AndAlso O.ChangeTracker.State <> ObjectState.Deleted)
            If tblPupilBillingPeriod Is Nothing Then
                tblPupilBillingPeriod = New tblPupilBillingPeriod With {.PupilTuitionID = tblPupilTuition.PupilTuitionID, .BillingPeriod = BillingPeriod}
                tblPupilTuition.tblPupilBillingPeriods.Add(tblPupilBillingPeriod)
            ElseIf Not UpdateExisting OrElse tblPupilBillingPeriod.InvoiceTransID IsNot Nothing Then
                Continue For
            End If
            With tblPupilBillingPeriod
                .ActivityRate = tblPupilTuition.ActivityRate.Value
                .Remission = tblPupilTuition.Remission
                .Subsidy = tblPupilTuition.Subsidy
                .Debtor = tblPupilTuition.Debtor
            End With
        Next
    End Sub

    ''' <summary>
    ''' Brings the attendance of one tuition detail in line with the diary of its plan: the plan's
    ''' diary venues are added to tblDiaryVenueList when it holds none of them, and each venue in
    ''' the detail's dates gets an attendance row (rows outside the dates are removed).
    ''' </summary>
    Public Sub CheckPupilAttendance(tblPupilTuitionDetail As tblPupilTuitionDetail, tblDiaryVenueList As List(Of tblDiaryVenue), tblActivityPlanList As List(Of tblActivityPlan))
        Dim ActivityPlan As Guid = tblPupilTuitionDetail.ActivityPlan
        Dim tblActivityPlan As tblActivityPlan = tblActivityPlanList.FirstOrDefault(Function(O) O.ActivityPlan = ActivityPlan)
        If tblActivityPlan Is Nothing Then Exit Sub
        Dim Schedules As List(Of Guid) = tblActivityPlan.tblProvisions.SelectMany(Function(O) O.tblSchedules).Select(Function(O) O.Schedule).ToList

        If Not tblDiaryVenueList.Any(Function(O) Schedules.Contains(O.Schedule)) Then
            Using oSchedule As New Schedule(ConnectionKey)
                For Each tblProvision In tblActivityPlan.tblProvisions
                    tblDiaryVenueList.AddRange(oSchedule.GetDiaryVenuesByProvision(tblProvision.Provision, True))
                Next
            End Using
        End If

        Dim ScheduleShared As New ScheduleShared
        Dim tblPupilTuitionList As New List(Of tblPupilTuition)({tblPupilTuitionDetail.tblPupilTuition})
        For Each tblDiaryVenue In tblDiaryVenueList.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted AndAlso Schedules.Contains(O.Schedule)).ToList
            ScheduleShared.CheckPupilAttendanceForDiaryVenue(tblDiaryVenue, New List(Of tblActivityPlan)({tblActivityPlan}), tblPupilTuitionList)
        Next
    End Sub

    ''' <summary>
    ''' Finishes a tuition (or only the given detail) on FinishDate: details end then, details and
    ''' billing periods after it go, and the pupil's attendance after it is removed from the diary
    ''' venues (which are loaded into tblDiaryVenueList when not there yet).
    ''' </summary>
    Public Sub SetFinishDate(FinishDate As Date, LeaveReason As Guid?, tblPupilTuition As tblPupilTuition, tblPupilTuitionDetail As tblPupilTuitionDetail, tblDiaryVenueList As List(Of tblDiaryVenue), tblPupilTuitionList As List(Of tblPupilTuition))
        Dim Details As List(Of tblPupilTuitionDetail)
        If tblPupilTuitionDetail Is Nothing Then
            tblPupilTuition.FinishDate = FinishDate
            tblPupilTuition.LeaveReason = LeaveReason
            Details = tblPupilTuition.tblPupilTuitionDetails.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted).ToList
        Else
            Details = New List(Of tblPupilTuitionDetail)({tblPupilTuitionDetail})
        End If

        Using oSchedule As New Schedule(ConnectionKey)
            For Each Detail In Details
                Dim DetailID As Guid = Detail.PupilTuitionDetail
                For Each tblDiaryVenue In oSchedule.GetDiaryVenuesByPupilTuitionDetail(DetailID)
                    Dim DiaryVenueId As Guid = tblDiaryVenue.DiaryVenueId
                    If Not tblDiaryVenueList.Any(Function(O) O.DiaryVenueId = DiaryVenueId) Then tblDiaryVenueList.Add(tblDiaryVenue)
                Next
                For Each tblDiaryVenue In tblDiaryVenueList.Where(Function(O) O.StartDateTime > FinishDate).ToList
                    For Each tblPupilAttendance In tblDiaryVenue.tblPupilAttendances.Where(Function(O) O.PupilTuitionDetail = DetailID AndAlso O.ChangeTracker.State <> ObjectState.Deleted).ToList
                        tblPupilAttendance.MarkAsDeleted()
                    Next
                Next
                If Detail.StartDate > FinishDate Then
                    Detail.MarkAsDeleted()
                ElseIf Detail.EndDate Is Nothing OrElse Detail.EndDate > FinishDate Then
                    Detail.EndDate = FinishDate
                End If
            Next
        End Using

        If tblPupilTuitionDetail Is Nothing Then
            For Each tblPupilBillingPeriod In tblPupilTuition.tblPupilBillingPeriods.Where(Function(O) O.InvoiceTransID Is Nothing AndAlso O.ChangeTracker.State <> ObjectState.Deleted AndAlso O.tblBillingPeriod IsNot Nothing AndAlso O.tblBillingPeriod.FromDate > FinishDate).ToList
                tblPupilBillingPeriod.MarkAsDeleted()
            Next
        End If
        If Not tblPupilTuitionList.Contains(tblPupilTuition) Then tblPupilTuitionList.Add(tblPupilTuition)
    End Sub

    ''' <summary>
    ''' Moves a pupil from one plan to another on TransferDate: the detail ends the day before and a
    ''' new detail in the target plan (TransferredFrom the old one) runs on to the old end date,
    ''' taught as in the old detail's latest provision. With CancelLastTransfer the detail made by
    ''' the last transfer goes instead and the detail it came from runs on again.
    ''' </summary>
    Public Sub TransferPupil(ConnectionKey As ConnectionContext, tblActivityPlanList As List(Of tblActivityPlan), tblDiaryVenueList As List(Of tblDiaryVenue), tblPupilTuitionDetail As tblPupilTuitionDetail, tblActivityPlanFrom As tblActivityPlan, ActivityPlanTo As Guid, TransferDate As Date, TuitionBilling As TuitionBilling, CancelLastTransfer As Boolean, Notes As String)
        Dim tblPupilTuition As tblPupilTuition = tblPupilTuitionDetail.tblPupilTuition
        Dim tblPupilTuitionList As New List(Of tblPupilTuition)({tblPupilTuition})

        If CancelLastTransfer Then
            Dim TransferredFrom As Guid? = tblPupilTuitionDetail.TransferredFrom
            Dim FromDetail As tblPupilTuitionDetail = tblPupilTuition.tblPupilTuitionDetails.FirstOrDefault(Function(O) TransferredFrom.HasValue AndAlso O.PupilTuitionDetail = TransferredFrom.Value)
            If FromDetail Is Nothing Then Exit Sub
            SetFinishDate(tblPupilTuitionDetail.StartDate.AddDays(-1), Nothing, tblPupilTuition, tblPupilTuitionDetail, tblDiaryVenueList, tblPupilTuitionList)
            FromDetail.EndDate = tblPupilTuitionDetail.EndDate
            CheckPupilAttendance(FromDetail, tblDiaryVenueList, tblActivityPlanList)
        Else
            Dim OldEndDate As Date? = tblPupilTuitionDetail.EndDate
            Dim LastProvision As tblPupilProvision = tblPupilTuitionDetail.tblPupilProvisions.OrderBy(Function(O) O.FromDate).LastOrDefault
            SetFinishDate(TransferDate.AddDays(-1), Nothing, tblPupilTuition, tblPupilTuitionDetail, tblDiaryVenueList, tblPupilTuitionList)

            Dim NewDetail As New tblPupilTuitionDetail With {.PupilTuitionID = tblPupilTuition.PupilTuitionID, .StartDate = TransferDate, .EndDate = OldEndDate, .ActivityPlan = ActivityPlanTo, .TransferredFrom = tblPupilTuitionDetail.PupilTuitionDetail}
            tblPupilTuition.tblPupilTuitionDetails.Add(NewDetail)

            Dim TuitionInfo As New TuitionInfo With {.LessonType = "I", .TeachingGroup = "A"}
            If LastProvision IsNot Nothing Then
                TuitionInfo = New TuitionInfo With {.Assessment = LastProvision.Assessment, .LessonType = LastProvision.LessonType, .TeachingGroup = LastProvision.TeachingGroup, .Subject = LastProvision.Subject, .Duration = LastProvision.Duration, .Offset = LastProvision.Offset}
            End If
            CheckPupilProvisions(tblPupilTuition, False, TuitionInfo, tblActivityPlanList)
            CheckPupilAttendance(NewDetail, tblDiaryVenueList, tblActivityPlanList)
        End If

        If TuitionBilling IsNot Nothing Then CheckPupilBillingPeriod(tblPupilTuition, True, TuitionBilling)
        If Not String.IsNullOrEmpty(Notes) Then tblPupilTuition.Notes = Notes
    End Sub

    ''' <summary>
    ''' Enters each pupil of the batch found (status "R") into the plan from StartDate, with its
    ''' provisions, billing and attendance, and saves them; their status becomes "P" (processed).
    ''' </summary>
    Public Sub CreateTuitionBatch(TuitionBatchInfo As TuitionBatchInfo)
        Dim tblActivityPlan As tblActivityPlan
        Using oSchedule As New Schedule(ConnectionKey)
            tblActivityPlan = oSchedule.GetActivityPlan(TuitionBatchInfo.ActivityPlan)
        End Using
        Dim tblActivityPlanList As New List(Of tblActivityPlan)({tblActivityPlan})
        Dim tblDiaryVenueList As New List(Of tblDiaryVenue)
        Dim tblPupilTuitionList As New List(Of tblPupilTuition)
        Dim Processed As New List(Of dtoTuitionBatch)

        For Each Item In TuitionBatchInfo.TuitionBatchList.Where(Function(O) O.Status = "R" AndAlso O.PupilID <> Guid.Empty).ToList
            Dim tblPupilTuition As New tblPupilTuition With {.PupilID = Item.PupilID, .StartDate = TuitionBatchInfo.StartDate, .BillingType = tblActivityPlan.BillingType}
            Dim tblPupilTuitionDetail As New tblPupilTuitionDetail With {.PupilTuitionID = tblPupilTuition.PupilTuitionID, .StartDate = TuitionBatchInfo.StartDate, .ActivityPlan = tblActivityPlan.ActivityPlan}
            tblPupilTuition.tblPupilTuitionDetails.Add(tblPupilTuitionDetail)
            CheckPupilProvisions(tblPupilTuition, True, TuitionBatchInfo.TuitionInfo, tblActivityPlanList)
            If TuitionBatchInfo.TuitionBilling IsNot Nothing Then CheckPupilBillingPeriod(tblPupilTuition, True, TuitionBatchInfo.TuitionBilling)
            CheckPupilAttendance(tblPupilTuitionDetail, tblDiaryVenueList, tblActivityPlanList)
            tblPupilTuitionList.Add(tblPupilTuition)
            Processed.Add(Item)
        Next

        If tblPupilTuitionList.Count > 0 Then UpdatePupilTuitionList(TuitionBatchInfo.UpdateContext, tblPupilTuitionList, tblDiaryVenueList)
        For Each Item In Processed
            Item.Status = "P"
        Next
    End Sub

#End Region

End Class
