' Saves the activity plan form into the in-memory plan record, along with the event handlers that
' keep the form's layout and charges in step. SaveDetail first commits pending grid edits and
' checks the form fields and the provisions grid, stopping at the first failure after showing a
' message. It then gives each provision its provision period and copies the form's selections onto
' m_tblActivityPlan. For each grid row it builds a schedule and, where a teacher is known, a
' teacher contract line, and finally adds the plan to both plan lists. m_ActivityType and
' m_ownerType decide which checks run and which venue, customer and group fields are filled.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Partial Public Class frmActivityPlan
    Inherits CoreV4.frmBase

    ''' <summary>
    ''' Returns True only when every check passes and the plan has been added to both lists. Each
    ''' failing check shows a message and returns early, either with Return False or with Exit
    ''' Function, which also yields False as the Boolean default.
    ''' </summary>
    Private Function SaveDetail() As Boolean
        ' Commits any cell still being edited so the cell values and bound tblProvision objects
        ' read below hold the user's latest input.
        dgProvision.UpdateData()
        ' Reads CustomerContactID as it stands on entry, before it is reset further down, so the
        ' charge is required only when the plan already carries a customer contact.
        If m_tblActivityPlan.CustomerContactID IsNot Nothing Then
            If rdoByTime.Checked Then
                If cbxActivityRate.Value Is Nothing Then
                    CoreFunctions.ShowErrorMessage("Please select a charge", "Activity Plan")
                    Return False
                End If
            End If
        End If


        ' Exactly 50 characters passes; 51 fails.
        If txtDescription.Text.Length > 50 Then
            CoreFunctions.ShowErrorMessage("The maximum length for the description is 50 characters in length.", "Activity Plan")
            Return False
        End If


        If chkEndDate.Checked Then
            For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In dgProvision.Rows
                Dim Provis As DataObject.Models.tblProvision = row.ListObject
                ' A provision starting on the end date itself is allowed; only a later start is
                ' rejected.
                If Provis.StartDate > dtpEndDate.Value Then
                    CoreFunctions.ShowErrorMessage("Please delete provisions starting after the end date of the activity.", "Activity Plan")
                    Return False
                End If
            Next
        End If

        ' Validate grid
        ' --------------------------------------------------------------
        For Each row As Infragistics.Win.UltraWinGrid.UltraGridRow In dgProvision.Rows
            ' Daily rows skip the start/end comparison because their end date is worked out later
            ' from the number of sessions.
            If rdoDaily.Checked = False Then
                If row.Cells("StartDate").Value > row.Cells("EndDate").Value Then
                    CoreFunctions.ShowErrorMessage("Provision start date must be before end date", "Schedule")
                    Return False
                End If
            End If
            If row.GetSibling(Infragistics.Win.UltraWinGrid.SiblingRow.Previous) IsNot Nothing Then
                ' Equal dates count as an overlap, so a previous provision ending on the day this
                ' one starts is rejected.
                If row.GetSibling(Infragistics.Win.UltraWinGrid.SiblingRow.Previous).Cells("EndDate").Value >= row.Cells("StartDate").Value Then
                    CoreFunctions.ShowErrorMessage("Provision start date must be after previous provision's end date", "Schedule")
                    Return False
                End If
            End If
            If row.GetSibling(Infragistics.Win.UltraWinGrid.SiblingRow.Next) IsNot Nothing Then
                If row.GetSibling(Infragistics.Win.UltraWinGrid.SiblingRow.Next).Cells("StartDate").Value <= row.Cells("EndDate").Value Then
                    CoreFunctions.ShowErrorMessage("Provision end date must be before following provision's start date", "Schedule")
                    Return False
                End If
            End If
            ' The cell is checked for a blank value before the numeric comparison below is made.
            If row.Cells("SessionDuration").Value.ToString = "" Then
                CoreFunctions.ShowErrorMessage("Duration must have a value", "Schedule")
                Return False
            Else
                ' 600 minutes is accepted and 601 is rejected.
                If row.Cells("SessionDuration").Value > 600 Then
                    CoreFunctions.ShowErrorMessage("Duration must be less than 600 minutes", "Schedule")
                    Return False
                End If
            End If
        Next

        If rdoByTime.Checked Then
            If cbxActivityRate.IsItemInList = False Then
                CoreFunctions.ShowErrorMessage("Please select a valid Charge Rate", "Schedule")
                Return False
            End If
        End If

        ' The value must actually be a Guid, so text typed into the combo that matches no item is
        ' rejected.
        If cbxActivity.Value Is Nothing OrElse Not cbxActivity.Value.GetType Is GetType(Guid) Then
            CoreFunctions.ShowErrorMessage("Please select a valid activity", "Activity Plan")
            Exit Function
        End If


        ' Validate details
        ' ---------------------------------------
        If cbxBillingType.Value Is Nothing OrElse Not cbxBillingType.Value.GetType Is GetType(Guid) Then
            CoreFunctions.ShowErrorMessage("Please select a Billing Type", "Activity Plan")
            Exit Function
        End If
        If txtDescription.Text = "" Then
            CoreFunctions.ShowErrorMessage("Please enter a description for this activity plan", "Activity Plan")
            Exit Function
        End If
        If dgProvision.Rows.Count = 0 Then
            CoreFunctions.ShowErrorMessage("Please enter one or more Provisions", "Activity Plan")
            Exit Function
        End If

        ' The venue control does its own checks for these four types and shows its own message, so
        ' this code just returns False.
        Select Case m_ActivityType
            Case Schedule.ActivityType.SchoolActivity, Schedule.ActivityType.Allowance, Schedule.ActivityType.ExternalActivity, Schedule.ActivityType.ModuleActivity
                If Not TortenixVenue1.ValidateVenue Then
                    Return False
                End If
        End Select

        Select Case m_ActivityType
            Case Schedule.ActivityType.SchoolActivity

            Case Schedule.ActivityType.ModuleActivity
                ' Or evaluates both sides, so IsItemInList is read even when Value is Nothing.
                If cbxCourse.Value Is Nothing Or cbxCourse.IsItemInList = False Then
                    CoreFunctions.ShowErrorMessage("Please select a valid course", "Activity Plan")
                    Exit Function
                End If

                If cbxModule.Value Is Nothing Or cbxModule.IsItemInList = False Then
                    CoreFunctions.ShowErrorMessage("Please select a valid module", "Activity Plan")
                    Exit Function
                End If


            Case Else
                ' Only teacher owners choose the venue, school or group from cbxVenue, so only
                ' they need it checked here.
                If m_ownerType = "T" Then
                    Select Case m_ActivityType
                        Case Schedule.ActivityType.CentreActivity
                            If cbxVenue.Value Is Nothing Or cbxVenue.IsItemInList = False Then
                                CoreFunctions.ShowErrorMessage("Please select a valid centre", "Activity Plan")
                                Exit Function
                            End If
                        Case Schedule.ActivityType.SchoolActivity
                            If cbxVenue.Value Is Nothing Or cbxVenue.IsItemInList = False Then
                                CoreFunctions.ShowErrorMessage("Please select a valid school", "Activity Plan")
                                Exit Function
                            End If

                        Case Schedule.ActivityType.GroupActivity
                            If cbxVenue.Value Is Nothing Or cbxVenue.IsItemInList = False Then
                                CoreFunctions.ShowErrorMessage("Please select a valid group", "Activity Plan")
                                Exit Function
                            End If
                    End Select
                End If
        End Select

        ' Get Provision period
        '----------------------------------------------------
        For Each Prov As tblProvision In m_tblActivityPlan.tblProvisions
            ' A period matches only if its PeriodYear equals the calendar year of the provision
            ' start and its range contains that start, both ends inclusive. A start of 15 February
            ' 2024 needs a period with PeriodYear 2024 covering that day. SingleOrDefault throws
            ' if more than one period matches.
            Dim ProvisionPeriod = m_tblProvisionType.tblProvisionPeriods.SingleOrDefault(Function(itm) itm.PeriodYear = Prov.StartDate.Year And itm.FromDate <= Prov.StartDate And Prov.StartDate <= itm.ToDate)
            ' A start date that falls outside every period of the provision type, or inside a
            ' period for a different year, stops the save.
            If ProvisionPeriod Is Nothing Then
                CoreFunctions.ShowErrorMessage($"The Provision:{Prov.ProvisionDsc} does not occur in a defined provision period. Please alter the provision start date.", "Activity Plan")
                Return False
            End If
            ' Stores the matching period's key on the provision before any plan fields are
            ' changed, so a failure in this loop leaves the plan fields unchanged.
            Prov.ProvisionPeriod = ProvisionPeriod.ProvisionPeriod
        Next

        ' Set Common property
        ' ----------------------------------------------------
        Using Schedule As New Schedule(Common.ConnectionKey)
            ' Sets the Allowance flag only for allowance activities; this code never clears it.
            If m_ActivityType = Schedule.ActivityType.Allowance Then
                m_tblActivityPlan.Allowance = True
            End If
        End Using
        If chkEndDate.Checked Then
            m_tblActivityPlan.EndDate = dtpEndDate.Value
        End If
        ' Sorts by start date so that index 0 is the earliest provision. Indexing throws if
        ' tblProvisions is empty.
        Dim SortedProvisions = (From tblProvision In Me.m_tblActivityPlan.tblProvisions Order By tblProvision.StartDate).ToList

        m_tblActivityPlan.StartDate = SortedProvisions(0).StartDate
        m_tblActivityPlan.AutoDiarise = chkAutoDiarise.Checked
        m_tblActivityPlan.Activity = cbxActivity.Value
        m_tblActivityPlan.ActivityPlanDsc = txtDescription.Text
        ' Defaults to "P"; it becomes "T" further down only when a customer contact has been set
        ' and the by-time option is chosen.
        m_tblActivityPlan.ChargeBasis = "P"
        m_tblActivityPlan.BillingType = cbxBillingType.Value


        Using Schedule As New Schedule(Common.ConnectionKey)
            If m_ActivityType = Schedule.ActivityType.ModuleActivity Then
                m_tblActivityPlan.CourseModuleID = cbxModule.Value
                m_tblActivityPlan.CourseID = m_tblCourseModule.CourseId
            Else
                m_tblActivityPlan.CourseID = Nothing
                m_tblActivityPlan.CourseModuleID = Nothing
            End If
        End Using

        m_tblActivityPlan.ProvisionType = m_tblProvisionType.ProvisionType
        ' Cleared here and set again only in the school branch below, so the charge-by-time step
        ' later applies only to school activities not paid by pupil payers.
        m_tblActivityPlan.CustomerContactID = Nothing

        ' Set category specific s
        '----------------------------------------------------
        Using Contact As New Contact(Common.ConnectionKey), Schedule As New Schedule(Common.ConnectionKey)

            ' For a teacher owner, the school picked in cbxVenue becomes the customer and the
            ' venue control supplies the venue. Otherwise the owner is the customer and the venue
            ' category is taken from the owner.
            If m_ActivityType = Schedule.ActivityType.SchoolActivity AndAlso Not rdoByPupilPayer.Checked Then
                If m_ownerType = "T" Then
                    m_tblActivityPlan.CustomerContactID = cbxVenue.Value
                    m_tblActivityPlan.VenueContactID = TortenixVenue1.SelectedVenueTypeId
                    m_tblActivityPlan.VenueContactCategory = Contact.GetContactCategory(TortenixVenue1.SelectedVenueTypeId)
                Else
                    m_tblActivityPlan.CustomerContactID = m_ownerId
                    m_tblActivityPlan.VenueContactCategory = Contact.GetContactCategory(m_ownerId)
                End If
            ElseIf m_ActivityType = Schedule.ActivityType.GroupActivity Then
                ' A venue type of "G" means the group itself is the venue: the combo's group for a
                ' teacher owner, or the owner otherwise.
                If TortenixVenue1.SelectedVenueType = "G" Then
                    If m_ownerType = "T" Then
                        m_tblActivityPlan.VenueContactID = cbxVenue.Value
                        m_tblActivityPlan.VenueContactCategory = Contact.GetContactCategory(cbxVenue.Value)

                    Else
                        m_tblActivityPlan.VenueContactID = m_ownerId
                        m_tblActivityPlan.VenueContactCategory = Contact.GetContactCategory(m_ownerId)
                    End If
                Else
                    m_tblActivityPlan.VenueContactID = TortenixVenue1.SelectedVenueTypeId
                    m_tblActivityPlan.VenueContactCategory = Contact.GetContactCategory(TortenixVenue1.SelectedVenueTypeId)
                End If
                If m_ownerType = "T" Then
                    m_tblActivityPlan.GroupID = cbxVenue.Value
                Else
                    m_tblActivityPlan.GroupID = m_ownerId
                End If

            Else
                ' For teacher owners, allowances set no venue and group activities take one only
                ' when the venue control includes one. For other owners, every type except group
                ' uses cbxVenue.
                If m_ownerType = "T" Then
                    Select Case m_ActivityType
                        Case Schedule.ActivityType.Allowance
                            ' Do Nothing
                        Case Schedule.ActivityType.GroupActivity
                            If TortenixVenue1.IncludeVenue Then
                                m_tblActivityPlan.VenueContactID = TortenixVenue1.SelectedVenueTypeId
                                m_tblActivityPlan.VenueContactCategory = Contact.GetContactCategory(TortenixVenue1.SelectedVenueTypeId)
                            End If
                        Case Else
                            m_tblActivityPlan.VenueContactID = TortenixVenue1.SelectedVenueTypeId
                            m_tblActivityPlan.VenueContactCategory = Contact.GetContactCategory(TortenixVenue1.SelectedVenueTypeId)
                    End Select
                Else
                    Select Case m_ActivityType
                        Case Is <> Schedule.ActivityType.GroupActivity
                            m_tblActivityPlan.VenueContactID = cbxVenue.Value
                            m_tblActivityPlan.VenueContactCategory = Contact.GetContactCategory(cbxVenue.Value)
                    End Select
                End If
            End If
            ' For teacher owners this sets VenueDsc, but the IncludeVenue block after it runs
            ' later and overwrites it for non-group types.
            If m_ownerType = "T" Then
                Select Case m_ActivityType
                    Case Schedule.ActivityType.Allowance, Schedule.ActivityType.SchoolActivity
                        m_tblActivityPlan.VenueDsc = cbxVenue.Text
                    Case Else
                        m_tblActivityPlan.VenueDsc = ""
                End Select
            End If

            ' Runs after the branches above, so a venue included through the venue control
            ' replaces any venue ID, category and description set earlier.
            If Not (m_ActivityType = Schedule.ActivityType.GroupActivity) Then
                If TortenixVenue1.IncludeVenue Then
                    m_tblActivityPlan.VenueDsc = TortenixVenue1.SelectedVenueDsc
                    m_tblActivityPlan.VenueContactID = TortenixVenue1.SelectedVenueTypeId
                    m_tblActivityPlan.VenueContactCategory = Contact.GetContactCategory(TortenixVenue1.SelectedVenueTypeId)
                End If
            End If

        End Using


        ' True here only when the school branch set a customer, since the field was cleared before
        ' that branch.
        If m_tblActivityPlan.CustomerContactID IsNot Nothing Then
            If rdoByTime.Checked Then
                m_tblActivityPlan.ChargeBasis = "T"
                m_tblActivityPlan.ActivityRate1 = cbxActivityRate.Value
            End If
        End If


        ' Save Activity plan
        ' --------------------------------------------------------------------------
        Dim tblActivityGroup As New tblActivityGroup
        Using ActivityGroup As New ActivityGroup(Common.ConnectionKey), Activity As New Activity(Common.ConnectionKey)
            ' Loads the activity chosen in cbxActivity and then its group through that activity's
            ' ActivityGroup key.
            tblActivityGroup = ActivityGroup.GetActivityGroup(Activity.GetActivity(m_tblActivityPlan.Activity).ActivityGroup)
        End Using

        ' Each row's ListObject is its tblProvision. The fields written through .tblActivityPlan
        ' are shared by all rows, so the last row's duration and frequency are the ones kept.
        For Each Row As Infragistics.Win.UltraWinGrid.UltraGridRow In Me.dgProvision.Rows
            Dim Provision As tblProvision = Row.ListObject
            Provision.tblActivityPlan.CurrentDuration = Row.Cells("SessionDuration").Value
            Provision.VenueRoom = TortenixVenue1.SelectedVenueRoom
            With Provision
                If rdoDaily.Checked Then
                    .tblActivityPlan.Frequency = "D"
                    ' The sessions run on consecutive days: a start of 1 March with 5 sessions
                    ' gives an end of 5 March.
                    .EndDate = .StartDate.AddDays(Row.Cells("NoOfSessions").Value - 1)
                ElseIf rdoWeekly.Checked Then
                    .tblActivityPlan.Frequency = "W"
                ElseIf rdoBiWeekly.Checked Then
                    .tblActivityPlan.Frequency = "B"
                ElseIf rdoMonthly.Checked Then
                    .tblActivityPlan.Frequency = "M"
                End If

                ' Leaves the status unchanged when none of these buttons is checked; no button
                ' here sets 5.
                If rdoProvisional.Checked Then
                    .Status = 1
                ElseIf rdoDraft.Checked Then
                    .Status = 2
                ElseIf rdoPending.Checked Then
                    .Status = 3
                ElseIf rdoContractSent.Checked Then
                    .Status = 4
                ElseIf rdoConfirmed.Checked Then
                    .Status = 6
                End If

                Dim tblSchedule As New DataObject.Models.tblSchedule
                tblSchedule.Provision = Provision.Provision
                tblSchedule.NoOfSessions = Row.Cells("NoOfSessions").Value
                tblSchedule.Duration = Row.Cells("SessionDuration").Value
                tblSchedule.CreateDateTime = Provision.StartDate

                ' Any value that is not a Byte, such as DBNull, is stored as day 0.
                With Row.Cells("StartDay")
                    If TypeOf .Value Is Byte Then
                        tblSchedule.FirstLessonDay = CByte(Row.Cells("StartDay").Value)
                    Else
                        tblSchedule.FirstLessonDay = 0
                    End If
                End With

                If Row.Cells("StartTime").Value IsNot Nothing AndAlso Row.Cells("StartTime").Value IsNot DBNull.Value Then
                    ' Keeps only the hour and minute, placed on today's date: a start time of
                    ' 09:30:45 becomes today at 09:30.
                    tblSchedule.FirstLessonTime = Now.Date.AddHours(Row.Cells("StartTime").Value.Hour).AddMinutes(Row.Cells("StartTime").Value.Minute)
                End If
                Provision.tblSchedules.Add(tblSchedule)

                ' For a teacher owner the owner is the teacher on every row. Otherwise the row's
                ' Teacher cell is used, and a DBNull cell leaves Guid.Empty.
                Dim TeacherID As Guid = Guid.Empty
                If m_ownerType = "T" Then
                    TeacherID = m_ownerId
                Else
                    If IsDBNull(Row.Cells("Teacher").Value) = False Then TeacherID = Row.Cells("Teacher").Value
                End If

                ' Guid.Empty means no teacher, so no contract line is added to the schedule.
                If TeacherID <> Guid.Empty Then
                    Dim Contract As New tblTeacherContractLineDetail
                    Contract.Schedule = tblSchedule.Schedule
                    Contract.TeacherDuration = tblSchedule.Duration
                    Contract.TeacherId = TeacherID
                    tblSchedule.tblTeacherContractLineDetails.Add(Contract)
                End If
            End With
        Next

        ' Push the plan into the plan collection
        ' ------------------------------------------------------------------------------
        Me.m_tblActivityPlanList.Add(m_tblActivityPlan)
        ' Adds the same plan object to both lists, so a later change made through one list is seen
        ' in the other.
        Me.AddedActivityPlanList.Add(Me.m_tblActivityPlan)

        Return True
    End Function

    ''' <summary>
    ''' Recalculates the charge on each provision row only for school activities, and only once a
    ''' listed rate is selected; text that matches no item is ignored.
    ''' </summary>
    Private Sub cbxActivityRate_ValueChanged(sender As Object, e As EventArgs) Handles cbxActivityRate.ValueChanged
        If cbxActivityRate.IsItemInList Then
            If m_ActivityType = Schedule.ActivityType.SchoolActivity Then ' Update provisions
                For Each dgRow As Infragistics.Win.UltraWinGrid.UltraGridRow In dgProvision.Rows
                    UpdateCharge(dgRow)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Together with the two handlers below, allows only one of the three group boxes to be open at
    ''' a time, then restacks them.
    ''' </summary>
    Private Sub gbxFrequency_ExpandedStateChanged(sender As Object, e As EventArgs) Handles gbxFrequency.ExpandedStateChanged
        If gbxFrequency.Expanded Then
            Me.gbxVenue.Expanded = False
            Me.gbxProvisionNotes.Expanded = False
        End If
        doGBXLayout()
    End Sub

    Private Sub gbxProvisionNotes_ExpandedStateChanged(sender As Object, e As EventArgs) Handles gbxProvisionNotes.ExpandedStateChanged
        If Me.gbxProvisionNotes.Expanded Then
            Me.gbxVenue.Expanded = False
            Me.gbxFrequency.Expanded = False
        End If
        doGBXLayout()
    End Sub

    Private Sub gbxVenue_ExpandedStateChanged(sender As Object, e As EventArgs) Handles gbxVenue.ExpandedStateChanged
        If Me.gbxVenue.Expanded Then
            Me.gbxFrequency.Expanded = False
            Me.gbxProvisionNotes.Expanded = False
        End If
        doGBXLayout()
    End Sub

    ''' <summary>
    ''' The order matters: gbxProvisionNotes is placed using gbxVenue's new Top, so gbxVenue must be
    ''' moved first.
    ''' </summary>
    Private Sub doGBXLayout()
        Me.gbxVenue.Top = Me.gbxFrequency.Top + Me.gbxFrequency.Height
        Me.gbxProvisionNotes.Top = Me.gbxVenue.Top + Me.gbxVenue.Height
    End Sub

    ''' <summary>
    ''' CheckedChanged fires when the button is cleared as well as when it is set, so this caption
    ''' update and the session default recalculation also run when another frequency is chosen.
    ''' </summary>
    Private Sub rdoDaily_CheckedChanged(sender As Object, e As EventArgs) Handles rdoDaily.CheckedChanged
        gbxFrequency.Text = "Frequency : Daily"
        UpdateDefaultNoOfSessions()
    End Sub

    Private Sub rdoBiWeekly_CheckedChanged(sender As Object, e As EventArgs) Handles rdoBiWeekly.CheckedChanged
        gbxFrequency.Text = "Frequency : Bi-Weekly"
        UpdateDefaultNoOfSessions()
    End Sub

    Private Sub rdoMonthly_CheckedChanged(sender As Object, e As EventArgs) Handles rdoMonthly.CheckedChanged
        gbxFrequency.Text = "Frequency : Monthly"
        UpdateDefaultNoOfSessions()
    End Sub

    Private Sub rdoWeekly_CheckedChanged(sender As Object, e As EventArgs) Handles rdoWeekly.CheckedChanged
        gbxFrequency.Text = "Frequency : Weekly"
        UpdateDefaultNoOfSessions()
    End Sub


End Class
