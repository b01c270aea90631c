' Recalculates and shows the charges of a pupil application as the form's inputs change, and keeps
' the chosen activity plan in step with the form. Control values are copied into the shared
' m_tblPupilApplication record. A charge calculation then runs for the selected provision, and its
' results go back into the record and appear as currency text. ActivityPlan_Refresh loads the plan
' into m_tblActivityPlan and switches the form between course and instrument layouts;
' ValuesChanged reads that field and reloads it by m_ActivityPlanID when it is Nothing. A new plan
' can be made in a modal frmActivityPlan, whose ActivityPlanAdded event stores the plan and
' refreshes the form.
Option Explicit On

Imports Tortenix.DataObject
Imports Tortenix.CoreV4

Partial Public Class frmPupilApplication
    Inherits frmInputBase

#Region "Members"
#End Region

#Region "Constructors"

#End Region 'Constructors

#Region "Delegates"
    Public Delegate Sub ApplicationModifiedEventHandler()
#End Region 'Delegates

#Region "Enumerations"
    ''' <summary>
    ''' Cash and Cheque take 0 and 1 by default, while OnAccount is set to 5, so values 2 to 4
    ''' belong to no member of this enum.
    ''' </summary>
    Private Enum PaymentType
        Cash
        Cheque
        OnAccount = 5
    End Enum
    Enum PupilSchoolCheck
        NotAtThisSchool = 0
        NotAtAnySchool = 1
        AtThisSchool = 2
    End Enum
    Enum SearchType
        Pupil
        PupilPayer
        PupilAndPupilPayer
    End Enum
#End Region 'Enumerations

#Region "Methods"

    Private Sub ValuesChanged()

        ' Guards against re-entry and against updates while recalculation is off;
        ' TortenixCoachRoute1_FormDataChanged turns DoRecalculation on before calling here.
        If m_ReCalculatePending = True OrElse DoRecalculation = False Then Exit Sub


        ' Nothing is calculated until a pupil is set and the plan source is ready: an existing
        ' plan ("E") needs provision rows loaded, and a new plan ("N") needs m_tblActivityPlan
        ' already set.
        If m_tblPupilApplication.PupilID = Guid.Empty OrElse
                Not ((optActivityPlan.Value = "E" AndAlso cbxProvision.Rows.Count <> 0) OrElse
                (optActivityPlan.Value = "N" AndAlso m_tblActivityPlan IsNot Nothing)) Then Exit Sub

        ' Control values are copied into the record first, because the calculation below reads the
        ' start date, customer, rate and remission choices from it. An unticked remission or
        ' subsidy box clears its Guid, so no reduction is looked up.
        With m_tblPupilApplication
            If chkTuitionRemission.Checked Then
                .TuitionRemission = CType(cbxTuitionRemission.Value, Guid?)
            Else
                .TuitionRemission = Nothing
            End If
            If chkSubsidy.Checked Then
                .TuitionSubsidy = CType(cbxSubsidy.Value, Guid?)
            Else
                .TuitionSubsidy = Nothing
            End If

            .StartDate = CDate(dtStartDate.Value)
            .CustomerContactID = CType(cbxCustomer.Value, Guid)
            .TuitionActivityRate = CType(cbxActivityRate.Value, Guid)
            .CoachRoute = TortenixCoachRoute1.CoachRoute
            .CoachRouteStop = TortenixCoachRoute1.CoachRouteStop
        End With

        Dim ActivityPlan As Guid = Guid.Empty
        ' When the cached plan is Nothing it is loaded by m_ActivityPlanID before its billing type
        ' is read.
        If m_tblActivityPlan Is Nothing Then
            Using scheduleProxy As New Schedule(Common.ConnectionKey)
                m_tblActivityPlan = scheduleProxy.GetActivityPlan(Me.m_ActivityPlanID)
            End Using
        End If

        Dim AcademicYear As Short = 0
        ' Either option takes the plan's BillingType, which the billing period and charge calls
        ' then receive as their plan argument.
        If optActivityPlan.Value = "N" Then
            ActivityPlan = m_tblActivityPlan.BillingType
        Else
            ActivityPlan = m_tblActivityPlan.BillingType
        End If

        ' The academic year is the start date's year, or the year before when the month falls
        ' before the configured start month. With a start month of 9, 15 March 2025 gives 2024 and
        ' 15 October 2025 gives 2025.
        If m_tblPupilApplication.StartDate.Month < mParameterEducation.StartAcademicYearMonth Then
            AcademicYear = CType(m_tblPupilApplication.StartDate.Year - 1, Short)
        Else
            AcademicYear = CType(m_tblPupilApplication.StartDate.Year, Short)
        End If
        Dim BillingPeriod As Guid = Guid.Empty
        ' The billing period is resolved from the billing type and the start date on the control,
        ' which the record has just been given.
        Using bt As New BillingType(Common.ConnectionKey)
            BillingPeriod = bt.GetBillingPeriodFromDate(ActivityPlan, CDate(dtStartDate.Value)).BillingPeriod
        End Using
        Dim sWarning As String = ""
        Dim dto As New DataObject.dtoPupilApplicationCalculate
        ' With no provision chosen, the amounts are zeroed on the record; the copy from dto below
        ' still runs, using the dto as newly created.
        If cbxProvision.Value Is Nothing Then
            With m_tblPupilApplication
                .CoachFee = Decimal.Zero
                .EnrolmentFee = Decimal.Zero
                .MultiActivityAmt = Decimal.Zero
                .PaidWithApplication = Decimal.Zero
                .PayerTuitionRemissionAmt = Decimal.Zero
                .SiblingDiscountAmt = Decimal.Zero
                .TuitionRemissionAmt = Decimal.Zero
                .TuitionSubsidyAmt = Decimal.Zero
            End With

        Else
            ' The dto is seeded with the record's identifiers and remission choices, and every
            ' amount is set to zero, so the calculation fills in the amounts itself.
            dto.StartDate = m_tblPupilApplication.StartDate
            dto.CalculationWarning = ""
            dto.CoachFee = Decimal.Zero
            dto.CustomerContactID = m_tblPupilApplication.CustomerContactID
            dto.CustomerType = m_tblPupilApplication.CustomerType
            dto.Debtor = m_tblPupilApplication.Debtor
            dto.EnrolmentFee = Decimal.Zero
            dto.MultiActivityAmt = Decimal.Zero
            dto.PayerTuitionRemission = m_tblPupilApplication.PayerTuitionRemission
            dto.PayerTuitionRemissionAmt = Decimal.Zero
            dto.PayerTuitionRemissionDsc = m_tblPupilApplication.PayerTuitionRemissionDsc
            dto.PupilID = m_tblPupilApplication.PupilID
            dto.SiblingDiscountAmt = Decimal.Zero
            dto.TuitionActivityRate = m_tblPupilApplication.TuitionActivityRate
            dto.TuitionBillingNarrative = ""
            dto.TuitionCalculationDsc = ""
            dto.TuitionCost = Decimal.Zero
            dto.TuitionRemission = m_tblPupilApplication.TuitionRemission
            dto.TuitionRemissionAmt = Decimal.Zero
            dto.TuitionSubsidy = m_tblPupilApplication.TuitionSubsidy
            dto.TuitionSubsidyAmt = Decimal.Zero

            ' Both plan options make the same call. Its result replaces dto, and the duration on
            ' the form is passed as an integer.
            Using cc As New CalculateCharges(Common.ConnectionKey)
                If optActivityPlan.Value = "N" Then
                    dto = cc.CalculatePupilApplicationLessonChargesDisplay(
                        UpdateContext,
                        ActivityPlan,
                        AcademicYear,
                        BillingPeriod,
                        m_tblPupilApplication.StartDate,
                        CType(cbxProvision.Value, Guid),
                         dto,
                        CInt(txtDuration.Value))
                Else
                    dto = cc.CalculatePupilApplicationLessonChargesDisplay(
                        UpdateContext,
                        ActivityPlan,
                        AcademicYear,
                        BillingPeriod,
                        m_tblPupilApplication.StartDate,
                        CType(cbxProvision.Value, Guid),
                         dto,
                        CInt(txtDuration.Value))
                End If
            End Using

        End If
        ' Results are copied from dto back to the record in either branch, then shown from the
        ' record so that screen and record agree.
        m_tblPupilApplication.TuitionCost = dto.TuitionCost
        m_tblPupilApplication.TuitionSubsidyAmt = dto.TuitionSubsidyAmt
        m_tblPupilApplication.MultiActivityAmt = dto.MultiActivityAmt
        m_tblPupilApplication.SiblingDiscountAmt = dto.SiblingDiscountAmt
        m_tblPupilApplication.PayerTuitionRemissionAmt = dto.PayerTuitionRemissionAmt
        m_tblPupilApplication.PayerTuitionRemission = dto.PayerTuitionRemission
        m_tblPupilApplication.TuitionRemissionAmt = dto.TuitionRemissionAmt
        m_tblPupilApplication.EnrolmentFee = dto.EnrolmentFee


        m_tblPupilApplication.TuitionBillingNarrative = dto.TuitionBillingNarrative
        m_tblPupilApplication.TuitionCalculationDsc = dto.TuitionCalculationDsc
        m_tblPupilApplication.PayerTuitionRemissionDsc = dto.PayerTuitionRemissionDsc
        m_tblPupilApplication.CoachFee = dto.CoachFee
        m_tblPupilApplication.VATValue = dto.VATValue


        If sWarning <> "" Then
            MessageBox.Show(sWarning, "Error calculating values")
        End If


        Dim FundingContactID As Guid = Guid.Empty
        ' Funding is read from the centre when the customer type is "C" and from the school
        ' otherwise, using the selected customer's Guid.
        If m_CustomerType = "C" Then
            Using tblCentre As New Centre(Common.ConnectionKey)
                FundingContactID = tblCentre.GetCentre(CType(cbxCustomer.Value, Guid)).Funding
            End Using
        Else
            Using tblSchool As New School(Common.ConnectionKey)
                FundingContactID = tblSchool.GetSchool(CType(cbxCustomer.Value, Guid)).Funding
            End Using
        End If

        txtTuitionCost.Text = Format(m_tblPupilApplication.TuitionCost, "Currency")
        txtTuitionSubsidy.Text = Format(m_tblPupilApplication.TuitionSubsidyAmt, "Currency")
        txtTuitionMulti.Text = Format(m_tblPupilApplication.MultiActivityAmt, "Currency")
        txtTuitionSibling.Text = Format(m_tblPupilApplication.SiblingDiscountAmt, "Currency")
        txtPayerRemissionDsc.Text = m_tblPupilApplication.PayerTuitionRemissionDsc
        txtTuitionPayerRemission.Text = Format(m_tblPupilApplication.PayerTuitionRemissionAmt, "Currency")
        txtTuitionRemission.Text = Format(m_tblPupilApplication.TuitionRemissionAmt, "Currency")
        txtEnrolment.Text = Format(m_tblPupilApplication.EnrolmentFee, "Currency")
        txtCoachFee.Text = Format(m_tblPupilApplication.CoachFee, "Currency")

        Dim ApplicationCostTotal As Double = 0.0
        With m_tblPupilApplication
            ' Credit-based rates ignore the calculated amounts. The cost is the Band1 charge of
            ' the rate charge with the latest effective date on or before the start date, scaled
            ' by duration in minutes over 60. For example, a Band1 charge of 24 and 45 minutes
            ' gives 18.
            If m_CreditBased = True Then
                Dim CreditRateTotal As Double = 0.0
                Dim EffectiveDate As Date = CDate("01-01-1970")
                Using ar As New ActivityRate(Common.ConnectionKey)
                    For Each arc As DataObject.Models.tblActivityRateCharge In ar.GetActivityRate(CType(cbxActivityRate.Value, Guid)).tblActivityRateCharges
                        ' The comparison is strictly later than the best date so far. Among
                        ' charges sharing an effective date, the first one listed wins, and a
                        ' charge dated 1 January 1970 or earlier is never picked.
                        If (arc.EffectiveDate > EffectiveDate) And (arc.EffectiveDate <= m_tblPupilApplication.StartDate) Then
                            EffectiveDate = arc.EffectiveDate
                            CreditRateTotal = CDbl(arc.Band1Charge * (txtDuration.Value / 60))
                        End If
                    Next
                End Using

                ApplicationCostTotal = CreditRateTotal
            Else
                ' Otherwise the total is the tuition cost less the subsidy, multi-activity,
                ' sibling, payer remission and remission amounts; for example, 300 - 50 - 20 - 10
                ' - 0 - 0 = 220.
                ApplicationCostTotal = CDbl((.TuitionCost - .TuitionSubsidyAmt) - .MultiActivityAmt - .SiblingDiscountAmt - .PayerTuitionRemissionAmt - .TuitionRemissionAmt)
            End If
        End With
        ' Reductions larger than the cost cannot show a negative tuition total, because it is
        ' floored at zero before the enrolment fee, coach fee and VAT are added.
        If ApplicationCostTotal < 0 Then ApplicationCostTotal = 0.0
        txtTotalTuitionCost.Text = Format(ApplicationCostTotal, "Currency")
        txtTotalCost.Text = Format(ApplicationCostTotal + CDbl(m_tblPupilApplication.EnrolmentFee) + CDbl(m_tblPupilApplication.CoachFee) + CDbl(m_tblPupilApplication.VATValue), "Currency")

        ' Marks the form as changed after each completed recalculation.
        Modified = True

    End Sub

#End Region 'Methods

    ''' <summary>
    ''' Loads the selected or newly made plan and writes a text summary of it for a new plan. It
    ''' also switches the layout by the activity group type.
    ''' </summary>
    Private Sub ActivityPlan_Refresh()
        Dim tblActivity As DataObject.Models.tblActivity

        ' Only for an existing plan does the combo's value become m_ActivityPlanID; for a new
        ' plan, the ID set by ActivityPlanCreated stays.
        If optActivityPlan.CheckedItem.DataValue = "E" Then
            m_ActivityPlanID = CType(cbxActivityPlan.Value, Guid)

        End If
        Dim ActivityID As Guid


        'Where is the Activity ID held?
        Using Schedule As New Schedule(Common.ConnectionKey)
            ' A plan fetched by ID replaces the cached m_tblActivityPlan; when the fetch returns
            ' Nothing, the cached plan is used instead.
            If Schedule.GetActivityPlan(m_ActivityPlanID) IsNot Nothing Or m_tblActivityPlan IsNot Nothing Then
                Dim tblActivityPlan As DataObject.Models.tblActivityPlan = Schedule.GetActivityPlan(m_ActivityPlanID)
                If tblActivityPlan Is Nothing Then
                    tblActivityPlan = m_tblActivityPlan
                Else
                    m_tblActivityPlan = tblActivityPlan
                End If

                ' The venue on the plan object is set to the selected customer.
                tblActivityPlan.VenueContactID = CType(cbxCustomer.Value, Guid?)
                ActivityID = tblActivityPlan.Activity
                If optActivityPlan.CheckedItem.DataValue = "N" Then
                    Dim tblProvisionDsc As Text.StringBuilder = New Text.StringBuilder()
                    ' The summary lists each provision's description, then each schedule's
                    ' sessions x minutes, then the lesson weekday, time and teacher name for each
                    ' teacher contract line detail.
                    tblProvisionDsc.Append(String.Format("{0}{1} {0}", vbNewLine, cbxCustomer.Text))
                    For Each tblProvision As DataObject.Models.tblProvision In tblActivityPlan.tblProvisions
                        tblProvisionDsc.Append(String.Format("{0} : ", tblProvision.ProvisionDsc))
                        For Each tbls As DataObject.Models.tblSchedule In tblProvision.tblSchedules
                            tblProvisionDsc.Append(String.Format("{0} x {1} mins ", tbls.NoOfSessions, tbls.Duration))
                        Next
                        For Each tbls As DataObject.Models.tblSchedule In tblProvision.tblSchedules
                            For Each tblcld As DataObject.Models.tblTeacherContractLineDetail In tbls.tblTeacherContractLineDetails
                                If tbls.FirstLessonDay <> 7 Then
                                    ' FirstLessonDay is mapped onto DayNames, which starts at
                                    ' Sunday: 6 maps to index 0 and other values add one, so 0
                                    ' gives Monday and 5 gives Saturday, while 7 adds no day. The
                                    ' first three letters of the current culture's day name are
                                    ' shown.
                                    tblProvisionDsc.Append(String.Format("{0} ", Globalization.CultureInfo.CurrentCulture.DateTimeFormat.DayNames(CInt(IIf(tbls.FirstLessonDay = 6, 0, tbls.FirstLessonDay + 1))).Substring(0, 3)))
                                End If
                                If tbls.FirstLessonTime.HasValue Then
                                    tblProvisionDsc.Append(String.Format("{0} ", Format(tbls.FirstLessonTime, "HH:mm")))
                                End If
                                ' The teacher name is looked up in m_htTeachers by TeacherId.
                                tblProvisionDsc.Append(String.Format("{0} ", m_htTeachers(tblcld.TeacherId)))
                            Next
                        Next
                        tblProvisionDsc.Append(vbNewLine)

                    Next

                    txtActivityPlan.Text = tblProvisionDsc.ToString()
                End If

            Else
                ' With no plan found, the activity comes from the "Activity" cell of the selected
                ' combo row, if there is one.
                If cbxActivityPlan.SelectedRow IsNot Nothing AndAlso cbxActivityPlan.SelectedRow.Cells.Count > 0 Then
                    ActivityID = CType(cbxActivityPlan.SelectedRow.Cells("Activity").Value, Guid)
                End If
            End If
        End Using

        If ActivityID <> Guid.Empty Then
            Using Activity As New Activity(Common.ConnectionKey)
                tblActivity = Activity.GetActivity(ActivityID)
            End Using

            If tblActivity.DefaultSubject.HasValue Then
                cbxSubject.Value = tblActivity.DefaultSubject
            End If

            Dim tblActivityGroup As DataObject.Models.tblActivityGroup
            Using ActivityGroup As New ActivityGroup(Common.ConnectionKey)
                tblActivityGroup = ActivityGroup.GetActivityGroup(tblActivity.ActivityGroup)
            End Using
            ' Activity type "C" selects the Course tab, hides lesson type and assessment, and
            ' shows the coach route and coach fee; any other type does the opposite with the
            ' Instrument tab.
            If tblActivityGroup.ActivityType = "C" Then
                tcInstrument_Course.Tabs("Course").Selected = True
                lblLessonType.Visible = False
                lblAssessment.Visible = False
                cbxAssessment.Visible = False
                optLessonType.Visible = False
                gbxCoachRoute.Visible = True
                lblCoachRoute.Visible = True
                txtCoachFee.Visible = True
            Else
                tcInstrument_Course.Tabs("Instrument").Selected = True
                lblLessonType.Visible = True
                lblAssessment.Visible = True
                cbxAssessment.Visible = True
                optLessonType.Visible = True
                gbxCoachRoute.Visible = False
                lblCoachRoute.Visible = False
                txtCoachFee.Visible = False
            End If


        End If

    End Sub

    ''' <summary>
    ''' Stores the plan from the dialog and makes its ID current. The start date moves to the first
    ''' provision's start when it lies outside that provision's dates; for example, a start of 1
    ''' August with a provision running 1 September to 20 July becomes 1 September.
    ''' </summary>
    Private Sub ActivityPlanCreated(ActivityPlan As DataObject.Models.tblActivityPlan) Handles frmActivityPlan.ActivityPlanAdded
        Me.m_tblActivityPlan = ActivityPlan
        Me.m_ActivityPlanID = Me.m_tblActivityPlan.ActivityPlan

        If m_tblActivityPlan IsNot Nothing Then
            ' The plan must have at least one provision, because item 0 is read.
            Dim tblProvision As DataObject.Models.tblProvision = Me.m_tblActivityPlan.tblProvisions(0)
            If CDate(dtStartDate.Value.Date) < tblProvision.StartDate OrElse
                CDate(dtStartDate.Value.Date) > tblProvision.EndDate Then
                dtStartDate.Value = tblProvision.StartDate
            End If
        End If

        ActivityPlan_Refresh()
    End Sub

    Private Sub btnNewActivityPlan_Click(sender As System.Object, e As System.EventArgs) Handles btnNewActivityPlan.Click
        Dim AcademicYearStart As DateTime
        Dim AcademicYearEnd As DateTime

        ' The academic year here runs from September to August. Months after August keep the year
        ' and other months take the year before, so 10 October 2024 gives 2024 (1 September 2024
        ' to 31 August 2025), and 10 March 2025 also gives 2024.
        If CDate(dtStartDate.Value).Month > 8 Then
            AcademicYear = CType(CDate(dtStartDate.Value).Year, Short)
        Else
            AcademicYear = CType(CDate(dtStartDate.Value).Year - 1, Short)
        End If
        AcademicYearStart = New DateTime(AcademicYear, 9, 1)
        AcademicYearEnd = New DateTime(AcademicYear + 1, 8, 31)

        Dim CentreFunding As Guid = Guid.Empty
        ' Funding comes from the school for customer type "S" and from the centre otherwise.
        If Me.m_tblPupilApplication.CustomerType = "S" Then
            Using tblSchool As New School(Common.ConnectionKey)
                CentreFunding = tblSchool.GetSchool(CType(cbxCustomer.Value, Guid)).Funding
            End Using
        Else
            Using tblCentre As New Centre(Common.ConnectionKey)
                CentreFunding = tblCentre.GetCentre(CType(cbxCustomer.Value, Guid)).Funding
            End Using

        End If

        ' A new dialog is built for each click, with an empty list of plans and the activity type
        ' chosen by customer type.
        frmActivityPlan = New Tortenix.Dashboard.frmActivityPlan
        frmActivityPlan.Display(
            CType(cbxProvisionType.Value, Guid),
            CType(IIf(m_tblPupilApplication.CustomerType = "S",
                Schedule.ActivityType.SchoolActivity,
                Schedule.ActivityType.CentreActivity), Schedule.ActivityType),
            New List(Of DataObject.Models.tblActivityPlan),
            CType(m_tblPupilApplication.CustomerType, String),
            CType(cbxCustomer.Value, Guid),
            CType(cbxCustomer.SelectedRow.Cells("Name").Value, String),
            AcademicYear, CentreFunding,
            True)

        frmActivityPlan.ShowDialog()

        ' After the dialog closes, only the first added plan is taken, and its ID is stored on the
        ' application.
        If frmActivityPlan.AddedActivityPlanList.Count <> 0 Then
            m_tblActivityPlan = frmActivityPlan.AddedActivityPlanList(0)
            m_tblPupilApplication.ActivityPlan = m_tblActivityPlan.ActivityPlan

        End If
    End Sub

    Private Sub optLessonType_ValueChanged(sender As System.Object, e As System.EventArgs) Handles optLessonType.ValueChanged
        ' Lesson types "I" and "O" hide the group selector; any other value shows it.
        If optLessonType.Value = "I" OrElse optLessonType.Value = "O" Then
            'hide group
            cbxGroup.Visible = False
            lblGroup.Visible = False

        Else
            'show group
            cbxGroup.Visible = True
            lblGroup.Visible = True

        End If

    End Sub

    Private Sub TortenixCoachRoute1_FormDataChanged(sender As System.Object, e As System.EventArgs) Handles TortenixCoachRoute1.FormDataChanged
        ' Turning recalculation on first lets ValuesChanged pass its guard after a coach route
        ' change.
        DoRecalculation = True
        ValuesChanged()
    End Sub

    Private Sub cbxActivityPlan_ValueChanged(sender As Object, e As EventArgs) Handles cbxActivityPlan.ValueChanged
        ' The plan is refreshed only when the combo's value matches a list item, so partly typed
        ' text does not trigger a plan lookup.
        If cbxActivityPlan.IsItemInList() = True Then ActivityPlan_Refresh()
    End Sub

#Region "Properties"

#End Region 'Properties

End Class
