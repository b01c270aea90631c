' Builds a pupil activity plan from this form's inputs and keeps the form's controls and pupil and
' payer fields in step with the user's choices. SaveDetail is the main path. It commits grid
' edits, checks that provision date ranges do not overlap and that mandatory fields are filled,
' then fills m_tblActivityPlan and each grid provision with a schedule and optional teacher
' contract line. It may then update the pupil's school, builds one tuition record with one detail,
' runs the PupilTuition checks and appends the results to form-level lists.
' Searchfrm_SearchComplete receives search results through the SearchCompleted event and sets
' m_PupilId, m_Debtor and m_PayerName, which SaveDetail reads later.
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports System.Linq
Imports Tortenix.Core
Imports Tortenix.CoreV4

Partial Public Class frmPupilActivityPlan
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' Only acts when the provision type's PeriodType is "U". The end date is the start plus
    ''' NoOfSessions whole periods of the checked frequency, e.g. start 1 Mar with 4 weekly sessions
    ''' gives 29 Mar. Monthly uses AddMonths, which clamps to the month's last day, so 31 Jan plus 3
    ''' months gives 30 Apr. If no frequency radio is checked, EndDate is left unchanged.
    ''' </summary>
    Private Sub refreshProvisionEndDates(row As Infragistics.Win.UltraWinGrid.UltraGridRow)
        If m_tblProvisionType.PeriodType = "U" Then
            Dim dStart As Date = row.Cells("StartDate").Value
            Dim iNoOfSessions As Integer = row.Cells("NoOfSessions").Value
            If Me.rdoDaily.Checked Then
                row.Cells("EndDate").Value = dStart.AddDays(iNoOfSessions)
            ElseIf Me.rdoWeekly.Checked Then
                row.Cells("EndDate").Value = dStart.AddDays(iNoOfSessions * 7)
            ElseIf Me.rdoBiWeekly.Checked Then
                row.Cells("EndDate").Value = dStart.AddDays(iNoOfSessions * 14)
            ElseIf Me.rdoMonthly.Checked Then
                row.Cells("EndDate").Value = dStart.AddMonths(iNoOfSessions)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Populate an activity plan object from the fields on the screen 
    ''' </summary>
    Private Function SaveDetail() As Boolean
        Dim userChoice As DialogResult

        ' Commits any cell still being edited to the bound objects, so the checks below and the
        ' later ListObject reads see the latest values.
        Me.dgProvision.UpdateData()
        'Validate provision dates do not conflict
        For Each row As UltraGridRow In Me.dgProvision.Rows
            ' Equal start and end dates pass; only a start strictly after the end is rejected.
            If row.Cells("StartDate").Value > row.Cells("EndDate").Value Then
                CoreV4.CoreFunctions.ShowErrorMessage("Provision start date must be before end date", "Schedule")
                Return False
            End If
            ' Only grid neighbours are compared, in grid order, so the rule relies on rows being
            ' in date order. Touching ranges are rejected: a previous end of 10 Mar with a start
            ' of 10 Mar fails.
            If row.GetSibling(SiblingRow.Previous) IsNot Nothing AndAlso row.GetSibling(SiblingRow.Previous).Cells("EndDate").Value >= row.Cells("StartDate").Value Then
                CoreV4.CoreFunctions.ShowErrorMessage("Provision start date must be after previous provision's end date", "Schedule")
                Return False
            End If
            ' Mirrors the previous check from the other side, so an overlapping pair is reported
            ' at the first of its two rows.
            If row.GetSibling(SiblingRow.Next) IsNot Nothing AndAlso row.GetSibling(SiblingRow.Next).Cells("StartDate").Value <= row.Cells("EndDate").Value Then
                CoreV4.CoreFunctions.ShowErrorMessage("Provision end date must be before following provision's start date", "Schedule")
                Return False
            End If
        Next row

        'Check all entries mandatory fields entered 
        If Me.cbxActivity.Value Is Nothing Then
            ' The mandatory checks run in this order and stop at the first failure, so each save
            ' attempt shows at most one message.
            CoreV4.CoreFunctions.ShowErrorMessage("Please select an activity", "Activity Plan")
            Return False
        ElseIf Me.cbxProvisionType.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select a provision type", "Activity Plan")
            Return False
        ElseIf Me.dgProvision.Rows.Count = 0 Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please enter one or more Provisions", "Activity Plan")
            Return False
        ElseIf Me.cbxSubject.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select the subject", "Activity Plan")
            Return False
        ElseIf m_PupilId = Nothing Then
            ' Comparing with Nothing tests for the type's default value, so a pupil never chosen
            ' through the search fails here.
            CoreV4.CoreFunctions.ShowErrorMessage("Please select the pupil", "Activity Plan")
            Return False
        ElseIf Me.cbxAssessment.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select an assessment", "Activity Plan")
            Return False
        ElseIf Me.chkSubsidy.Checked AndAlso Me.cbxSubsidy.Value Is Nothing Then
            ' The subsidy, remission and direct debit combos are required only when their checkbox
            ' is ticked.
            CoreV4.CoreFunctions.ShowErrorMessage("Please select a subsidy", "Activity Plan")
            Return False
        ElseIf Me.chkTuitionRemission.Checked AndAlso Me.cbxTuitionRemission.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select a tuition remission", "Activity Plan")
            Return False
        ElseIf Me.chkDirectDebit.Checked AndAlso Me.cbxDirectDebit.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select a Direct Debit", "Activity Plan")
            Return False
        ElseIf m_ownerType = "T" AndAlso Me.ChkCentreRoom.Checked AndAlso Me.cbxCentreRoom.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select the Room", "Activity Plan")
            Return False
        ElseIf m_ownerType <> "T" AndAlso Not Me.TortenixVenue1.ValidateVenue Then
            ' For owners other than "T", the venue control's own ValidateVenue decides; this
            ' method shows no message of its own for that case.
            Return False
        End If
        'Set General Details fields from screen inputs
        Dim PupilTuitionLst As List(Of Tortenix.DataObject.Models.tblPupilTuition)
        Dim PupilActivityPlanLst As List(Of Tortenix.DataObject.Models.tblProvision)
        Dim diaryRows As DataRow
        Dim instrumentId As Integer = 0

        'Sort provisions into ascending order by start date
        PupilActivityPlanLst = m_tblActivityPlan.tblProvisions.OrderBy(Function(tblProvision) tblProvision.StartDate).ToList
        ' After the ascending sort, index 0 holds the earliest provision, so the plan starts on
        ' the earliest provision start date.
        m_tblActivityPlan.StartDate = PupilActivityPlanLst(0).StartDate
        m_tblActivityPlan.PupilActivity = True

        'Set the screens basic fields from the Activity Type m_tblActivityPlan is globally set at the initialisation or creation of the plan
        m_tblActivityPlan.BillingType = Me.cbxBillingType.Value
        m_tblActivityPlan.ActivityPlanDsc = m_PupilFirstName & " " & m_PupilLastName
        ' Charge basis "P" later makes pupilDetail.ChargedPerPupil True.
        m_tblActivityPlan.ChargeBasis = "P"
        m_tblActivityPlan.Activity = Me.cbxActivity.Value

        'Set the provisions
        For Each row As UltraGridRow In dgProvision.Rows
            ' ListObject is the object bound to the row, so the changes below land on the grid's
            ' data source objects.
            Dim thisProvision As DataObject.Models.tblProvision = row.ListObject
            Dim tblSchedule As DataObject.Models.tblSchedule
            'Set provision dependant values
            thisProvision.tblActivityPlan.CurrentDuration = row.Cells("SessionDuration").Value
            'Free form venue
            With thisProvision
                Select Case m_ActivityType
                    ' Only these three activity types take their venue from the venue control;
                    ' every other type clears the venue fields.
                    Case Schedule.ActivityType.CentreActivity, Schedule.ActivityType.HomeEducation, Schedule.ActivityType.SchoolActivity
                        .tblActivityPlan.VenueContactID = TortenixVenue1.SelectedVenueTypeId
                        .tblActivityPlan.VenueDsc = TortenixVenue1.SelectedVenueDsc
                        .VenueRoom = TortenixVenue1.SelectedVenueRoom
                    Case Else
                        .tblActivityPlan.VenueContactID = Nothing
                        .tblActivityPlan.VenueDsc = ""
                        .VenueRoom = Nothing
                End Select
            End With
            ' Maps the same radios used by refreshProvisionEndDates to the codes D, W, B and M;
            ' with none checked, Frequency is left as it was.
            If Me.rdoDaily.Checked Then
                thisProvision.tblActivityPlan.Frequency = "D"
            ElseIf Me.rdoWeekly.Checked Then
                thisProvision.tblActivityPlan.Frequency = "W"
            ElseIf Me.rdoBiWeekly.Checked Then
                thisProvision.tblActivityPlan.Frequency = "B"
            ElseIf Me.rdoMonthly.Checked Then
                thisProvision.tblActivityPlan.Frequency = "M"
            End If
            thisProvision.Status = 6
            If m_ActivityType = Schedule.ActivityType.CentreActivity Then
                thisProvision.tblActivityPlan.VenueContactCategory = 16
            ElseIf m_ActivityType = Schedule.ActivityType.SchoolActivity Then
                thisProvision.tblActivityPlan.VenueContactCategory = 8
            End If

            ' The same checkbox value is written on each pass, so the result does not depend on
            ' the row count.
            m_tblActivityPlan.AutoDiarise = Me.chkAutoDiarise.Checked

            ' Each grid row gets exactly one new schedule, whose CreateDateTime is the provision's
            ' start date.
            tblSchedule = New DataObject.Models.tblSchedule
            tblSchedule.Provision = thisProvision.Provision
            tblSchedule.NoOfSessions = row.Cells("NoOfSessions").Value
            tblSchedule.Duration = row.Cells("SessionDuration").Value
            tblSchedule.CreateDateTime = thisProvision.StartDate
            With tblSchedule
                'Get start day and time from database start date and number of arrangements per week
                .FirstLessonDay = row.Cells("StartDay").Value
                If row.Cells("StartTime").Value IsNot Nothing AndAlso
                    Not row.Cells("StartTime").Value Is DBNull.Value Then
                    ' Only the hour and minute of StartTime are kept, placed on today's date: a
                    ' start time of 14:30 becomes today at 14:30, and seconds are dropped. An
                    ' empty or DBNull cell leaves FirstLessonTime unset.
                    .FirstLessonTime = Now.Date.AddHours(row.Cells("StartTime").Value.Hour).AddMinutes(row.Cells("StartTime").Value.Minute)
                End If
            End With

            thisProvision.tblSchedules.Add(tblSchedule)


            'Add teacher
            Dim teacherId As Guid = Nothing
            If Me.m_ownerType = "T" Then
                teacherId = m_ownerId
            ElseIf Not IsDBNull(row.Cells("Teacher").Value) Then
                teacherId = row.Cells("Teacher").Value
            End If
            If teacherId <> Nothing Then
                Dim teacherContractLineDetail As New tblTeacherContractLineDetail
                ' Copies the schedule's key as it stands now and also attaches the line to the
                ' schedule's own collection.
                teacherContractLineDetail.Schedule = tblSchedule.Schedule
                teacherContractLineDetail.TeacherDuration = tblSchedule.Duration

                teacherContractLineDetail.TeacherId = teacherId
                tblSchedule.tblTeacherContractLineDetails.Add(teacherContractLineDetail)
            End If


        Next row

        diaryRows = Nothing

        'Check school type and call Update Pupil School if required
        If diaryRows IsNot Nothing Then

            instrumentId = diaryRows("InstrumentId")

        End If
        ' userChoice starts as DialogResult.None, so only an explicit Yes updates the school. A
        ' pupil already at this school is treated as No. MsgBoxResult.Yes and DialogResult.Yes
        ' share the value 6, so the comparison below works for the MsgBox answers.
        If m_ActivityType = Schedule.ActivityType.SchoolActivity Then
            Using p As New Pupil(Common.ConnectionKey)
                ' The check uses the form's start date picker and the plan's VenueContactID, not
                ' the individual provision dates.
                Select Case p.CheckPupilSchool(m_PupilId, m_tblActivityPlan.VenueContactID, CDate(Me.dtpStartDate.Value))
                    Case Pupil.PupilSchoolCheck.AtThisSchool : userChoice = DialogResult.No
                    Case Pupil.PupilSchoolCheck.NotAtAnySchool : userChoice = MsgBox(String.Format("This pupil is not currently recorded as attending a school. Do you want to record the pupil as attending {0}", TortenixVenue1.SelectedVenueDsc), MsgBoxStyle.YesNo)
                    Case Pupil.PupilSchoolCheck.NotAtThisSchool : userChoice = MsgBox(String.Format("This pupil is currently recorded as attending a different school. Do you want to change this to {0}", TortenixVenue1.SelectedVenueDsc), MsgBoxStyle.YesNo)
                End Select

                If userChoice = DialogResult.Yes Then
                    Dim schoolUpdateContext As New UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)
                    p.UpdatePupilSchool(schoolUpdateContext, m_PupilId, m_tblActivityPlan.VenueContactID, CDate(Me.dtpStartDate.Value))
                End If
            End Using
        End If


        'Set the Provision Level Values
        Dim newPupilTuition As DataObject.Models.tblPupilTuition
        Dim pupilDetail As DataObject.Models.tblPupilTuitionDetail
        Dim BillingPeriod As PupilTuition.TuitionBilling
        Dim RowOffset As Integer
        Dim selectedActivityRate As DataObject.Models.tblActivityRate
        Dim tuitionInfo As PupilTuition.TuitionInfo

        ' Debtor is taken from m_Debtor here, before it may be replaced by the plan's customer
        ' contact below. The tuition record therefore keeps the searched payer, while the billing
        ' period can get the customer contact.
        newPupilTuition = New DataObject.Models.tblPupilTuition
        With newPupilTuition
            .PupilID = m_PupilId
            .ActivityRate = Me.cbxActivityRate.Value
            .BillingType = Me.cbxBillingType.Value
            .Debtor = m_Debtor
            .StartDate = Me.dtpStartDate.Value
            .LastName = m_PupilLastName
            .FirstName = m_PupilFirstName
            .Notes = txtNotes.Text
            .CoachRoute = Me.TortenixCoachRoute1.CoachRoute
            .CoachRouteStop = Me.TortenixCoachRoute1.CoachRouteStop
        End With

        pupilDetail = New DataObject.Models.tblPupilTuitionDetail
        With pupilDetail
            .StartDate = Me.dtpStartDate.Value
            .ActivityPlan = m_tblActivityPlan.ActivityPlan
            ' Reads the ID of the tuition object just created, linking the detail to it before
            ' either is stored.
            .PupilTuitionID = newPupilTuition.PupilTuitionID
            .ProvisionType = m_tblActivityPlan.ProvisionType
            ' ParentalBilled is True exactly when the plan has a CustomerContactID.
            .ParentalBilled = IIf(m_tblActivityPlan.CustomerContactID.HasValue, True, False)
            .ChargedPerPupil = IIf(m_tblActivityPlan.ChargeBasis = "P", True, False)
        End With

        newPupilTuition.tblPupilTuitionDetails.Add(pupilDetail)

        BillingPeriod = Nothing

        If m_tblActivityPlan.CustomerContactID IsNot Nothing Then
            ' This overwrites the form-level payer fields, not only locals. After a save for a
            ' plan with a customer contact, m_Debtor and m_PayerName hold that contact and the
            ' venue description.
            m_Debtor = m_tblActivityPlan.CustomerContactID
            m_PayerName = m_tblActivityPlan.VenueDsc
        End If
        BillingPeriod = New PupilTuition.TuitionBilling
        With BillingPeriod
            .Charge = Me.cbxActivityRate.Value
            ' When the checkbox is unticked, Remission is Nothing; the Subsidy line below follows
            ' the same rule.
            .Remission = IIf(Me.chkTuitionRemission.Checked, Me.cbxTuitionRemission.Value, Nothing)
            .Subsidy = IIf(Me.chkSubsidy.Checked, Me.cbxSubsidy.Value, Nothing)
            .Debtor = m_Debtor
            .PayerName = m_PayerName
        End With


        RowOffset = 0
        Using am As New ActivityRate(Common.ConnectionKey)
            ' The rate record is fetched only for its PupilDuration, which becomes the tuition
            ' duration.
            selectedActivityRate = am.GetActivityRate(Me.cbxActivityRate.Value)
        End Using
        tuitionInfo = New PupilTuition.TuitionInfo
        With tuitionInfo
            .Assessment = Me.cbxAssessment.Value
            .LessonType = "I"
            .TeachingGroup = "A"
            .Subject = Me.cbxSubject.Value
            .Duration = selectedActivityRate.PupilDuration
            .Offset = RowOffset

        End With


        ' The plan is added to the list before the checks, because the checks receive this list
        ' and must see the new plan.
        m_tblActivityPlanList.Add(m_tblActivityPlan)
        Using b As New PupilTuition(Common.ConnectionKey)
            ' The checks run in a fixed order: provisions against the tuition info, attendance for
            ' the single detail against the diary venues, then the billing period.
            b.CheckPupilProvisions(newPupilTuition, True, tuitionInfo, m_tblActivityPlanList)
            b.CheckPupilAttendance(pupilDetail, m_tblDiaryVenueList, m_tblActivityPlanList)
            b.CheckPupilBillingPeriod(newPupilTuition, True, BillingPeriod)
        End Using

        'm_tblPupilTuitionList is global variable
        m_tblPupilTuitionList.Add(newPupilTuition)
        ' The plan is recorded as added only after every check above has run.
        AddedActivityPlanList.Add(m_tblActivityPlan)

        ' True is returned only when every validation passed and the plan and tuition record have
        ' been appended to the lists.
        Return True

    End Function


    ''' <summary>
    ''' The four frequency handlers ignore the Checked state. They also run when their radio is
    ''' being unchecked, so switching frequency runs two handlers and calls
    ''' UpdateDefaultNoOfSessions twice.
    ''' </summary>
    Private Sub rdoDaily_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoDaily.CheckedChanged
        Me.gbxFrequency.Text = "Frequency : Daily"
        UpdateDefaultNoOfSessions()
    End Sub

    Private Sub rdoBiWeekly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoBiWeekly.CheckedChanged
        Me.gbxFrequency.Text = "Frequency : Bi-Weekly"
        UpdateDefaultNoOfSessions()
    End Sub

    Private Sub rdoMonthly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoMonthly.CheckedChanged
        Me.gbxFrequency.Text = "Frequency : Monthly"
        UpdateDefaultNoOfSessions()
    End Sub

    Private Sub rdoWeekly_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoWeekly.CheckedChanged
        Me.gbxFrequency.Text = "Frequency : Weekly"
        UpdateDefaultNoOfSessions()
    End Sub

    ''' <summary>
    ''' A new search form is created and wired to Searchfrm_SearchComplete on each click. For a
    ''' school activity with a plan loaded, SchoolType 3 is passed as the second argument; otherwise
    ''' False is passed.
    ''' </summary>
    Private Sub btnFindPayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindPayer.Click
        Dim SchoolType As Byte
        Searchfrm = New frmSearch
        AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
        If m_tblActivityPlan IsNot Nothing AndAlso m_ActivityType = Schedule.ActivityType.SchoolActivity Then
            SchoolType = 3
            Searchfrm.Display(frmSearch.SearchType.PupilPayer, SchoolType, False)
        Else
            Searchfrm.Display(frmSearch.SearchType.PupilPayer, False, False)
        End If
    End Sub

    ''' <summary>
    ''' The pupil search shares its completion handler with the payer search; the handler tells the
    ''' two apart by which argument is set.
    ''' </summary>
    Private Sub btnFindPupil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindPupil.Click
        Searchfrm = New frmSearch
        AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
        Searchfrm.Display(frmSearch.SearchType.Pupil, False, False)
    End Sub

    ''' <summary>
    ''' The remission combo is shown only while its checkbox is ticked, matching SaveDetail, which
    ''' requires a value only in that case.
    ''' </summary>
    Private Sub chkTuitionRemission_CheckedChanged(sender As Object, e As EventArgs)
        If Me.chkTuitionRemission.Checked Then
            Me.cbxTuitionRemission.Visible = True


        Else
            Me.cbxTuitionRemission.Visible = False
        End If

        Modified = True
    End Sub

    ''' <summary>
    ''' Either argument may be Nothing, and each set part is handled on its own. Address text keeps
    ''' only non-empty parts, each followed by a line break, so the text ends with a trailing
    ''' newline.
    ''' </summary>
    Private Sub Searchfrm_SearchComplete(ByVal PupilLKItem As DataObject.dtoPupilLookup, ByVal PupilPayerLKItem As DataObject.dtoDebtorLookup)
        If PupilLKItem IsNot Nothing Then
            m_PupilId = PupilLKItem.ID.Value
            m_PupilFirstName = PupilLKItem.FirstName
            m_PupilLastName = PupilLKItem.LastName
            Me.txtPupilName.Text = PupilLKItem.FirstName & " " & PupilLKItem.LastName
            Dim stBlr As New System.Text.StringBuilder
            If PupilLKItem.AddressLine1 <> "" Then stBlr.Append(PupilLKItem.AddressLine1 & vbCrLf)
            If PupilLKItem.AddressLine2 <> "" Then stBlr.Append(PupilLKItem.AddressLine2 & vbCrLf)
            If PupilLKItem.Town <> "" Then stBlr.Append(PupilLKItem.Town & vbCrLf)
            If PupilLKItem.County <> "" Then stBlr.Append(PupilLKItem.County & vbCrLf)
            If PupilLKItem.PostCode <> "" Then stBlr.Append(PupilLKItem.PostCode & vbCrLf)

            Me.txtPupilAddress.Text = stBlr.ToString
        End If

        If PupilPayerLKItem IsNot Nothing Then
            ' A payer result with no ID means the school is billed: m_Debtor is cleared, and
            ' m_PayerName keeps its earlier value.
            If PupilPayerLKItem.ID Is Nothing Then
                m_Debtor = Nothing
                m_isSchoolCharged = True
                Me.txtPayerName.Text = "School Billed"
                Me.txtPayerAddress.Text = ""
            Else
                m_isSchoolCharged = False
                m_Debtor = PupilPayerLKItem.ID.Value
                If PupilPayerLKItem.Individual Then
                    ' Individual payers are named as title, first name and last name joined by
                    ' spaces; other payers use ContactName.
                    m_PayerName = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName
                Else
                    m_PayerName = PupilPayerLKItem.ContactName
                End If
                Me.txtPayerName.Text = m_PayerName

                Dim stBlr As New System.Text.StringBuilder
                If PupilPayerLKItem.AddressLine1 <> "" Then stBlr.Append(PupilPayerLKItem.AddressLine1 & vbCrLf)
                If PupilPayerLKItem.AddressLine2 <> "" Then stBlr.Append(PupilPayerLKItem.AddressLine2 & vbCrLf)
                If PupilPayerLKItem.Town <> "" Then stBlr.Append(PupilPayerLKItem.Town & vbCrLf)
                If PupilPayerLKItem.County <> "" Then stBlr.Append(PupilPayerLKItem.County & vbCrLf)
                If PupilPayerLKItem.PostCode <> "" Then stBlr.Append(PupilPayerLKItem.PostCode & vbCrLf)

                Me.txtPayerAddress.Text = stBlr.ToString
            End If
        End If
        ' The form is marked modified even when both results are Nothing.
        Modified = True

    End Sub


    Private Sub setFormLayout()

        billing_SetVisibility(True)
        Me.pnlPayer.Visible = True

        billing_SetVisibility(True)

        ' Owner type chooses the venue tab: "T" shows the teacher venue, "C" shows the centre room
        ' and loads that owner's rooms into the combo, and any other type hides the venue tabs.
        If m_ownerType = "T" Then
            Me.tcVenue.SelectedTab = Me.tcVenue.Tabs("TeacherVenue")
        ElseIf m_ownerType = "C" Then
            Me.tcVenue.SelectedTab = Me.tcVenue.Tabs("CentreRoom")
            ComboLookup.LookupVenueRoom(Me.cbxCentreRoom, m_ownerId)
        Else
            Me.tcVenue.Visible = False
        End If

        ' Modified is cleared last, so the form starts in an unedited state once layout is done.
        Modified = False
    End Sub

End Class
