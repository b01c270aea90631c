Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports Tortenix.Dashboard.Diary

Namespace Diary

    ''' <summary>Raised by frmDiaryActivity when an existing session is changed.</summary>
    Public Delegate Sub DiaryVenueModifiedEventHandler(tblDiaryVenue As tblDiaryVenue)

    ''' <summary>Raised by frmDiaryActivity when it creates an extra session.</summary>
    Public Delegate Sub ExtraSessionCreatedEventHandler(tblDiaryVenue As tblDiaryVenue)

    ''' <summary>Whose diary the session form was opened from: a teacher's, or a venue's.</summary>
    Public Enum DisplayModeEnum
        Teacher
        Venue
    End Enum

End Namespace

Partial Public Class frmDiaryActivity

    ''' <summary>
    ''' Shows one diary session for editing: its times, room, task result, notes, teachers and
    ''' pupils. UserTypeID is the teacher whose diary it was opened from, or a venue; the teachers
    ''' table (contact id to name) tells which. ApplyChanges writes the edits back to the session and
    ''' raises DiaryVenueModified.
    ''' </summary>
    Public Sub Display(UserTypeID As Guid,
                       tblDiaryVenue As tblDiaryVenue,
                       tblActivityPlanList As List(Of tblActivityPlan),
                       tblDiaryVenueList As List(Of tblDiaryVenue),
                       tblPupilTuitionList As List(Of tblPupilTuition),
                       tblParameterEducation As tblParameterEducation,
                       htTeachers As Hashtable)

        m_UserTypeID = UserTypeID
        m_tblDiaryVenue = tblDiaryVenue
        m_tblActivityPlanList = tblActivityPlanList
        m_tblDiaryVenueList = tblDiaryVenueList
        m_tblPupilTuitionList = tblPupilTuitionList
        m_tblParameterEducation = tblParameterEducation
        m_htTeachers = htTeachers
        displayMode = If(htTeachers IsNot Nothing AndAlso htTeachers.ContainsKey(UserTypeID), DisplayModeEnum.Teacher, DisplayModeEnum.Venue)

        m_tblSchedule = tblActivityPlanList.SelectMany(Function(O) O.tblProvisions).SelectMany(Function(O) O.tblSchedules).FirstOrDefault(Function(O) O.Schedule = tblDiaryVenue.Schedule)
        Dim tblActivityPlan = tblActivityPlanList.FirstOrDefault(Function(O) O.tblProvisions.SelectMany(Function(P) P.tblSchedules).Any(Function(S) S.Schedule = tblDiaryVenue.Schedule))
        m_SingleTeacherLesson = tblDiaryVenue.tblDiaryUsers.Count <= 1
        m_currentStartDate = tblDiaryVenue.StartDateTime

        lblSubject.Text = If(tblActivityPlan Is Nothing, "", tblActivityPlan.ActivityPlanDsc)
        lblDate.Text = tblDiaryVenue.StartDateTime.ToLongDateString()
        lblSessionInfo.Text = String.Format("Session {0}", tblDiaryVenue.SessionNo)
        dtpStartDate.Value = tblDiaryVenue.StartDateTime.Date
        dtpStartTime.Value = tblDiaryVenue.StartDateTime
        dtpEndTime.Value = tblDiaryVenue.StartDateTime.AddMinutes(tblDiaryVenue.Duration)
        txtNotes.Text = tblDiaryVenue.Notes

        ComboLookup.LookupTaskResult(cbxLessonTaskResult)
        cbxLessonTaskResult.Value = If(tblDiaryVenue.TaskResult.HasValue, CObj(tblDiaryVenue.TaskResult.Value), Nothing)

        If tblActivityPlan IsNot Nothing AndAlso tblActivityPlan.VenueContactID.HasValue Then
            ComboLookup.LookupVenueRoom(cbxCentreRoom, tblActivityPlan.VenueContactID.Value)
        End If
        chkCentreRoom.Checked = tblDiaryVenue.VenueRoom.HasValue
        cbxCentreRoom.Value = If(tblDiaryVenue.VenueRoom.HasValue, CObj(tblDiaryVenue.VenueRoom.Value), Nothing)

        ' The original times are those the session was diarised with, before any move.
        lblOriginalActivityDay.Text = tblDiaryVenue.OrgStartDateTime.ToLongDateString()
        lblOriginalActivityTime.Text = tblDiaryVenue.OrgStartDateTime.ToShortTimeString()
        lblOriginalActivityDuration.Text = String.Format("{0}:{1}", Format(tblDiaryVenue.OrgDuration \ 60, "0"), Format(tblDiaryVenue.OrgDuration Mod 60, "00"))

        bsTeachers.DataSource = tblDiaryVenue.tblDiaryUsers
        bsPupils.DataSource = tblDiaryVenue.tblPupilAttendances
        bsDiaryUserOriginal.DataSource = tblDiaryVenue.tblDiaryUsers

        m_modified = False
        AddHandler dtpStartDate.ValueChanged, AddressOf SessionValueChanged
        AddHandler dtpStartTime.ValueChanged, AddressOf SessionValueChanged
        AddHandler dtpEndTime.ValueChanged, AddressOf SessionValueChanged
        AddHandler txtNotes.TextChanged, AddressOf SessionValueChanged
        AddHandler cbxLessonTaskResult.ValueChanged, AddressOf SessionValueChanged
        AddHandler cbxCentreRoom.ValueChanged, AddressOf SessionValueChanged
        AddHandler chkCentreRoom.CheckedChanged, AddressOf SessionValueChanged
    End Sub

    Private Sub SessionValueChanged(sender As Object, e As EventArgs)
        m_modified = True
    End Sub

    ''' <summary>
    ''' Writes the form's values back to the session and to each teacher on it, rechecks pupil
    ''' attendance and raises DiaryVenueModified.
    ''' </summary>
    Private Sub ApplyChanges()
        If m_tblDiaryVenue Is Nothing Then Return

        Dim startDateTime = dtpStartDate.Value.Date.Add(dtpStartTime.Value.TimeOfDay)
        Dim endDateTime = dtpStartDate.Value.Date.Add(dtpEndTime.Value.TimeOfDay)
        If endDateTime <= startDateTime Then
            ShowMessage("The session must end after it starts.", "Session")
            Return
        End If
        Dim duration = CShort(DateDiff(DateInterval.Minute, startDateTime, endDateTime))

        m_tblDiaryVenue.StartDateTime = startDateTime
        m_tblDiaryVenue.Duration = duration
        m_tblDiaryVenue.Notes = txtNotes.Text
        m_tblDiaryVenue.TaskResult = If(cbxLessonTaskResult.Value Is Nothing OrElse IsDBNull(cbxLessonTaskResult.Value), CType(Nothing, Guid?), CType(cbxLessonTaskResult.Value, Guid))
        m_tblDiaryVenue.VenueRoom = If(Not chkCentreRoom.Checked OrElse cbxCentreRoom.Value Is Nothing OrElse IsDBNull(cbxCentreRoom.Value), CType(Nothing, Guid?), CType(cbxCentreRoom.Value, Guid))
        For Each tblDiaryUser In m_tblDiaryVenue.tblDiaryUsers
            tblDiaryUser.StartDateTime = startDateTime
            tblDiaryUser.Duration = duration
        Next

        Dim scheduleShared As New ScheduleShared()
        scheduleShared.CheckPupilAttendanceForDiaryVenue(m_tblDiaryVenue, m_tblActivityPlanList, m_tblPupilTuitionList)

        m_modified = False
        RaiseEvent DiaryVenueModified(m_tblDiaryVenue)
    End Sub

    Private Sub tbManager_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        Select Case e.Tool.Key
            Case "ApplyChanges"
                ApplyChanges()
            Case "Close"
                If m_modified AndAlso MsgBox(MSG_APPLY_CHANGES, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ApplyChanges()
                End If
                Close()
        End Select
    End Sub

End Class
