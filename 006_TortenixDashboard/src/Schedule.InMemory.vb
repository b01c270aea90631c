Imports Tortenix.DataObject.Models

''' <summary>
''' The schedule work the dashboard does on the plans it holds in memory (saved later with
''' UpdateSchedule): rediarising a schedule, adding a make-up lesson, loading a plan's provisions
''' into it, and the lookup of plans by venue or teacher.
''' </summary>
Partial Public Class Schedule

    ''' <summary>
    ''' A teacher standing in for another at a make-up lesson.
    ''' </summary>
    Public Class CoverTeachers
        Public Property OriginalTeacherId As Guid
        Public Property CoverTeacherId As Guid
    End Class

    ''' <summary>
    ''' The activity plans of a venue (or a teacher's, when VenueContactID is empty) with the
    ''' provision type, between the two dates.
    ''' </summary>
    Public Function ActivityPlanLookup(ByVal VenueContactID As Guid, ByVal TeacherID As Guid, ByVal ProvisionType As Guid, ByVal FromDate As Date, ByVal ToDate As Date) As List(Of Tortenix.DataObject.dtoActivityPlanLookup)
        Return ActivityPlanLK(Now, VenueContactID, TeacherID, ProvisionType, Guid.Empty, False, True, False, FromDate, ToDate, Guid.Empty, Guid.Empty)
    End Function

    ''' <summary>
    ''' Reads the plan's provisions (with their schedules and sessions) between the two dates into
    ''' the plan, in place of those it held.
    ''' </summary>
    Public Sub GetScheduleProvisionsByActivityPlan(ByVal tblActivityPlan As tblActivityPlan, ByVal FromDate As Date, ByVal ToDate As Date, ByVal DisplayVersion As Boolean)
        Dim tblProvisionList As List(Of tblProvision) = GetScheduleProvisionsByActivityPlan(tblActivityPlan.ActivityPlan, FromDate, ToDate, DisplayVersion)
        tblActivityPlan.tblProvisions.Clear()
        For Each tblProvision As tblProvision In tblProvisionList
            tblActivityPlan.tblProvisions.Add(tblProvision)
        Next
    End Sub

    ''' <summary>
    ''' Diarises the schedule and the later schedules of its provision again (after the calendar's
    ''' non-working days changed), with the provision type of its plan.
    ''' </summary>
    Public Sub RediariseSchedule(ByVal tblSchedule As tblSchedule, ByVal tblDiaryVenueList As List(Of tblDiaryVenue), ByVal tblPupilTuitionList As List(Of tblPupilTuition),
                                 ByVal tblCalendarExcludeDateList As List(Of tblCalendarExcludeDate), ByVal tblProvisionTypeList As List(Of tblProvisionType), ByVal UseProvisionMaxSessions As Boolean)
        Dim ProvisionType As Guid = tblSchedule.tblProvision.tblActivityPlan.ProvisionType
        Dim tblProvisionType As tblProvisionType = tblProvisionTypeList.FirstOrDefault(Function(O) O.ProvisionType = ProvisionType)
        Dim oScheduleShared As New ScheduleShared
        oScheduleShared.DiariseSchedule(tblSchedule, tblCalendarExcludeDateList, tblProvisionType, tblDiaryVenueList, tblPupilTuitionList, UseProvisionMaxSessions)
    End Sub

    ''' <summary>
    ''' Adds a make-up lesson for a session: a session of the same schedule and session number
    ''' with the next make-up number, at the new start and duration. Its teachers are the session's,
    ''' each replaced by the cover teacher given for them, at the same offset from the start; its
    ''' pupils are those the plan's tuitions give for the new date. The lesson is added to the
    ''' list and returned.
    ''' </summary>
    Public Function CreateMakeUpLesson(ByVal tblDiaryVenueList As List(Of tblDiaryVenue), ByVal tblDiaryVenueOrg As tblDiaryVenue, ByVal StartDateTime As Date, ByVal Duration As Integer,
                                       ByVal CoverTeacherList As List(Of CoverTeachers), ByVal tblActivityPlanList As List(Of tblActivityPlan), ByVal tblPupilTuitionList As List(Of tblPupilTuition)) As tblDiaryVenue

        Dim SessionMakeUpNo As Short = tblDiaryVenueList.Where(Function(O) O.Schedule = tblDiaryVenueOrg.Schedule AndAlso O.SessionNo = tblDiaryVenueOrg.SessionNo AndAlso O.ChangeTracker.State <> ObjectState.Deleted).Max(Function(O) O.SessionMakeUpNo)

        Dim tblDiaryVenue As New tblDiaryVenue
        tblDiaryVenue.StartTrackingAll()
        With tblDiaryVenue
            .Schedule = tblDiaryVenueOrg.Schedule
            .SessionNo = tblDiaryVenueOrg.SessionNo
            .SessionMakeUpNo = SessionMakeUpNo + 1S
            .StartDateTime = StartDateTime
            .OrgStartDateTime = StartDateTime
            .Duration = CShort(Duration)
            .OrgDuration = CShort(Duration)
            .BillingStatus = tblDiaryVenueOrg.BillingStatus
            .ExtraSession = tblDiaryVenueOrg.ExtraSession
            .VenueRoom = tblDiaryVenueOrg.VenueRoom
            .OrgVenueRoom = tblDiaryVenueOrg.VenueRoom
        End With

        For Each tblDiaryUserOrg As tblDiaryUser In tblDiaryVenueOrg.tblDiaryUsers.Where(Function(O) O.ChangeTracker.State <> ObjectState.Deleted)
            Dim OriginalTeacherId As Guid = tblDiaryUserOrg.ContactId
            Dim Cover As CoverTeachers = CoverTeacherList.FirstOrDefault(Function(O) O.OriginalTeacherId = OriginalTeacherId)
            Dim tblDiaryUser As New tblDiaryUser
            With tblDiaryUser
                .DiaryVenueId = tblDiaryVenue.DiaryVenueId
                .TeacherContractLineDetail = tblDiaryUserOrg.TeacherContractLineDetail
                .ContactId = If(Cover Is Nothing, OriginalTeacherId, Cover.CoverTeacherId)
                .StartDateTime = StartDateTime.Add(tblDiaryUserOrg.StartDateTime - tblDiaryVenueOrg.StartDateTime)
                .OrgStartDateTime = .StartDateTime
                .Duration = tblDiaryUserOrg.Duration
                .OrgDuration = tblDiaryUserOrg.Duration
                .BreakTime = tblDiaryUserOrg.BreakTime
                .TravelTime = tblDiaryUserOrg.TravelTime
                .TravelMileage = tblDiaryUserOrg.TravelMileage
            End With
            tblDiaryVenue.tblDiaryUsers.Add(tblDiaryUser)
        Next

        tblDiaryVenueList.Add(tblDiaryVenue)

        Dim oScheduleShared As New ScheduleShared
        oScheduleShared.CheckPupilAttendanceForDiaryVenue(tblDiaryVenue, tblActivityPlanList, tblPupilTuitionList)

        Return tblDiaryVenue
    End Function

End Class
