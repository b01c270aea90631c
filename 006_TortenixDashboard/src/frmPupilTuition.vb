' Runs a modal dialog that enrols one pupil onto an activity plan. Display takes the provision,
' the plan, the caller's tuition and venue lists and a payer-search flag. It fills the lookups,
' sets the layout from the plan's customer contact and charge basis, opens a pupil search, and
' only then calls ShowDialog. Searchfrm_SearchComplete stores the chosen pupil and payer in fields
' that UpdateOK later checks. UpdateOK builds a new tuition row with one detail row, has the
' PupilTuition transaction derive provisions, attendance and billing, adds the row to the caller's
' list and raises RowModified. ClearForm resets those fields, starts a fresh row and opens a new
' search.
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.Debug
Imports Tortenix.DataObject.Models
Imports System.Windows.Input

Public Class frmPupilTuition

#Region "Declarations"

    ''' <summary>
    ''' SetFormLayout picks SchoolBilled when the plan has a customer contact or the product key is
    ''' "ensemblemanager", and ParentalBilled otherwise. Unknown is the field's value until
    ''' SetFormLayout first runs.
    ''' </summary>
    Public Enum enumTuitionApplicationMode
        Unknown
        ParentalBilled
        SchoolBilled
    End Enum

    ''' <summary>
    ''' UpdateOK insists on an activity plan being picked in cbxActivityPlan only when the dialog
    ''' was opened with MainToolBar.
    ''' </summary>
    Public Enum sourceType
        MainToolBar
        Schedule
    End Enum

    ''' <summary>
    ''' UpdateOK compares the result of Pupil.CheckPupilSchool against these values. AtThisSchool
    ''' skips the prompt; the other two ask whether to record the plan's venue as the pupil's
    ''' school.
    ''' </summary>
    Public Enum PupilSchoolCheck
        NotAtThisSchool
        NotAtAnySchool
        AtThisSchool
    End Enum

    Public Enum SearchType
        Pupil
        PupilPayer
        PupilAndPupilPayer
    End Enum

    Private Delegate Sub dInstrumentSelected(ByVal InstrumentID As Guid)
    Private Delegate Sub dSearchComplete(ByVal PupilLKItem As DataObject.dtoPupilLookup, ByVal PupilPayerLKItem As DataObject.dtoDebtorLookup)

    ''' <summary>
    ''' Written only by SetFormLayout.
    ''' </summary>
    Private ApplicationMode As enumTuitionApplicationMode

    ''' <summary>
    ''' The tuition row being built. Display and ClearForm each replace it with a new row that has
    ''' change tracking started and exactly one detail row. UpdateOK fills it in and appends it to
    ''' m_tblPupilTuitionList.
    ''' </summary>
    Private m_tblPupilTuition As tblPupilTuition
    Private m_tblProvision As tblProvision
    ''' <summary>
    ''' The single detail row attached to m_tblPupilTuition. UpdateOK sets its plan, start date and
    ''' billing flags, and passes it to CheckPupilAttendance.
    ''' </summary>
    Private m_tblPupilTuitionDetail As tblPupilTuitionDetail
    Private m_tblPupilProvision As tblPupilProvision
    ''' <summary>
    ''' Read only by SetBilling, which does nothing while this is Nothing.
    ''' </summary>
    Private m_tblPupilBillingPeriod As tblPupilBillingPeriod
    ''' <summary>
    ''' Either passed into Display or fetched by plan ID in cbxActivityPlan_ValueChanged and
    ''' UpdateOK. Most layout and validation branches on its CustomerContactID and ChargeBasis.
    ''' </summary>
    Private m_tblActivityPlan As tblActivityPlan
    ''' <summary>
    ''' This is the caller's own list object. The duplicate-enrolment check in UpdateOK reads it,
    ''' and a successful UpdateOK appends the new row to it.
    ''' </summary>
    Private m_tblPupilTuitionList As List(Of tblPupilTuition)
    ''' <summary>
    ''' Passed unchanged to CheckPupilAttendance so attendance can be derived for the new detail
    ''' row.
    ''' </summary>
    Private m_tblDiaryVenueList As List(Of tblDiaryVenue)
    ''' <summary>
    ''' Loaded in Display from the plan's activity. An ActivityType of "C" shows the course box and,
    ''' in UpdateOK, can fix a finish date.
    ''' </summary>
    Private m_tblActivityGroup As tblActivityGroup
    Private Property Tuition As Object
    Private m_SourceType As sourceType
    ''' <summary>
    ''' Set to True when the search returns a payer whose ID is Guid.Empty. This lets UpdateOK
    ''' accept an empty m_Debtor.
    ''' </summary>
    Private m_isSchoolCharged As Boolean = False
    ''' <summary>
    ''' Holds the last start date seen by validateStartDate, so the form is flagged as modified only
    ''' when the date actually differs.
    ''' </summary>
    Private m_currentStartDate As Date

    ''' <summary>
    ''' Stored by Display and passed as the second argument of frmSearch.Display for the
    ''' pupil-and-payer search in Display and the payer search in btnFindPayer_Click.
    ''' </summary>
    Private mAllowSearchSelectionSchoolAsPayer As Boolean = True

    ''' <summary>
    ''' Bit flags: bit value 8 gives the school customer lookup and 16 the centre lookup.
    ''' </summary>
    Private m_CustomerType As Integer
    Private m_AcademicYear As Short
    Private m_AcademicTerm As Byte
    Private m_AcademicTermDsc As String

    ''' <summary>
    ''' Guid.Empty means no pupil has been chosen yet; UpdateOK rejects that case.
    ''' </summary>
    Private m_PupilId As Guid
    Private m_PupilFirstName As String
    Private m_PupilLastName As String
    ''' <summary>
    ''' Nothing or Guid.Empty means no payer. Guid.Empty together with m_isSchoolCharged means the
    ''' school is billed.
    ''' </summary>
    Private m_Debtor As Guid?
    Private m_PayerName As String

#End Region

#Region "Controls"    'region to hold our control code

    ''' <summary>
    ''' Only the two find buttons assign this field. Display and ClearForm declare a local variable
    ''' with the same name, so their searches leave this field untouched.
    ''' </summary>
    Private WithEvents Searchfrm As frmSearch

#End Region

#Region "Form Code"  ' region to hold our form code

#Region "Events"

    ''' <summary>
    ''' Raised by UpdateOK after the new row has been added to the caller's list, with that row as
    ''' the argument.
    ''' </summary>
    Protected Friend Event RowModified(ByVal drTuition As tblPupilTuition)

#End Region

#End Region

#Region "Form Routines"

    ''' <summary>
    ''' Called from the constructor before the subject controls may be hidden, so cbxSubject is
    ''' filled even when subjects are switched off.
    ''' </summary>
    Private Sub DefineForm()
        ComboLookup.LookupTeachingGroup(Me.cbxGroup)
        ComboLookup.LookupAssessment(Me.cbxAssessment)
        ComboLookup.LookupSubject(Me.cbxSubject)
    End Sub

    ''' <summary>
    ''' Sets the form key name for the forms settings to be derived.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        MyBase.m_FunctionKey = "PupilTuition"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        DefineForm()

        ' When the education parameters turn subjects off, only the subject combo and its label
        ' are hidden.
        If ParameterEducation.tblParameterEducation(ConnectionKey).UseSubjects = False Then
            Me.cbxSubject.Visible = False
            Me.lblSubject.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Called at the end of Display, after every control has been given its starting value.
    ''' Attaching the handlers then means the programmatic filling does not set Modified again after
    ''' Display reset it. The checkbox and plan and rate combos get their own handlers; the rest
    ''' just flag a change.
    ''' </summary>
    Private Sub addhandlers()
        AddHandler Me.cbxSubsidy.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.cbxTuitionRemission.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.cbxSubject.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.cbxActivityRate.ValueChanged, AddressOf cbxActivityRate_ValueChanged
        AddHandler Me.dtpStartDate.ValueChanged, AddressOf dtpStartDate_valueChanged
        AddHandler Me.cbxActivityPlan.ValueChanged, AddressOf cbxActivityPlan_ValueChanged
        AddHandler Me.txtNotes.TextChanged, AddressOf FormDataChanged
        AddHandler Me.optLessonType.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.cbxGroup.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.cbxAssessment.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.chkSubsidy.CheckedChanged, AddressOf chkSubsidy_CheckedChanged
        AddHandler Me.chkTuitionRemission.CheckedChanged, AddressOf chkTuitionRemission_CheckedChanged
        AddHandler Me.chkAuditionRequired.CheckedChanged, AddressOf FormDataChanged
        AddHandler Me.chkUnaccompaniedLeaver.CheckedChanged, AddressOf FormDataChanged
        AddHandler Me.txtPrevYearsInTuition.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.txtStartGrade.TextChanged, AddressOf FormDataChanged
        AddHandler Me.dtpStartTime.ValueChanged, AddressOf FormDataChanged
        AddHandler Me.TortenixCoachRoute1.FormDataChanged, AddressOf FormDataChanged
    End Sub

    ''' <summary>
    ''' Shared handler that marks the form dirty for any control wired in addhandlers.
    ''' </summary>
    Private Sub FormDataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MyBase.Modified = True
    End Sub

    ''' <summary>
    ''' Checks that the picked start time plus txtDuration fits inside the latest schedule's window.
    ''' Example: first lesson 10:00 with a 40-minute schedule, picker at 10:15 with duration 30;
    ''' 10:45 is later than 10:40, so the user is warned and the duration is reset to 0.
    ''' </summary>
    Private Sub ValidateDuration()
        Dim drSchedule As tblSchedule
        Dim StartTime As Date

        ' FirstLessonTime.Value is read without a check, so this needs a schedule row that has a
        ' first lesson time.
        drSchedule = m_tblProvision.getLatestScheduleRow
        StartTime = drSchedule.FirstLessonTime.Value

        If Me.dtpStartTime.DateTime.AddMinutes(CDbl(Me.txtDuration.Value)) > StartTime.AddMinutes(drSchedule.Duration) Then
            CoreFunctions.ShowMessage("The duration that you have entered is too long there is insufficient time to complete the tuition.", "Pupil Tuition")
            Me.txtDuration.Value = 0
        Else
            Modified = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps the academic-year label in step with the start date once addhandlers has run.
    ''' </summary>
    Private Sub dtpStartDate_valueChanged(ByVal o As Object, ByVal e As System.EventArgs)
        SelectAcademicYear()
    End Sub

    ''' <summary>
    ''' Stores the caller's data and prepares the form in a fixed order: customer lookup, new
    ''' tuition row, plan-dependent setup, time window, duration, layout, handlers, search. It then
    ''' blocks in ShowDialog.
    ''' </summary>
    Public Sub Display(ByVal SourceType As sourceType, ByVal tblProvision As tblProvision, ByVal StartDate As Date, ByVal CustomerType As Integer, ByVal tblActivityPlan As tblActivityPlan, ByVal tblPupilTuitionList As List(Of tblPupilTuition), ByVal tblDIaryVenueList As List(Of tblDiaryVenue), ByVal allowSearchSelectionSchoolAsPayer As Boolean)
        mAllowSearchSelectionSchoolAsPayer = allowSearchSelectionSchoolAsPayer

        Me.m_CustomerType = CustomerType
        Me.m_tblActivityPlan = tblActivityPlan
        Me.m_tblPupilTuitionList = tblPupilTuitionList
        Me.m_tblDiaryVenueList = tblDIaryVenueList
        Me.m_SourceType = SourceType
        Me.m_tblProvision = tblProvision

        Select Case Me.m_SourceType
            Case frmPupilTuition.sourceType.Schedule
            Case frmPupilTuition.sourceType.MainToolBar
        End Select

        ' The bits are tested in turn, so a value carrying both 8 and 16 (for example 24) gets the
        ' school lookup. A value with neither bit leaves the label and combo as designed.
        If (CustomerType And 8) = 8 Then
            Me.lblCustomer.Text = "School"
            ComboLookup.LookupSchool(Me.cbxCustomer)
        ElseIf (CustomerType And 16) = 16 Then
            Me.lblCustomer.Text = "Centre"
            ComboLookup.LookupCentre(Me.cbxCustomer)
        End If

        ' A fresh row with one detail row. UpdateOK fills both in place, and the PupilTuition
        ' transaction reads them.
        m_tblPupilTuition = New tblPupilTuition
        m_tblPupilTuition.StartTrackingAll()

        m_tblPupilTuitionDetail = New tblPupilTuitionDetail
        m_tblPupilTuition.tblPupilTuitionDetails.Add(m_tblPupilTuitionDetail)

        ' Default teaching group. TuitionInfo also falls back to "A" when the lesson type is
        ' neither group nor small-group.
        Me.cbxGroup.Value = "A"

        ' All plan-driven setup in this block is skipped when the caller passes no plan.
        If Not m_tblActivityPlan Is Nothing Then
            Dim drActivity As tblActivity

            Using Transaction As New Activity(ConnectionKey)
                drActivity = Transaction.GetActivity(Me.m_tblActivityPlan.Activity)
            End Using

            If drActivity.DefaultSubject.HasValue Then
                Me.cbxSubject.Value = drActivity.DefaultSubject
            End If

            Using ActivityGroup As New ActivityGroup(ConnectionKey)
                m_tblActivityGroup = ActivityGroup.GetActivityGroup(drActivity.ActivityGroup)
            End Using

            TortenixCoachRoute1.Display()

            ' The course box and the assessment controls are shown as alternatives, chosen by
            ' ActivityType "C".
            If m_tblActivityGroup.ActivityType = "C" Then
                Me.gbxCourse.Visible = True
                Me.lblAssessment.Visible = False
                Me.cbxAssessment.Visible = False
            Else
                Me.gbxCourse.Visible = False
                Me.lblAssessment.Visible = True
                Me.cbxAssessment.Visible = True
            End If

            If ParameterEducation.tblParameterEducation(ConnectionKey).UseCoachRoutes Then
                TortenixCoachRoute1.Visible = True
            Else
                TortenixCoachRoute1.Visible = False
            End If

            ' The remission, subsidy and billing-type lookups are filled only for plans with no
            ' customer contact. For other plans those combos stay empty.
            If m_tblActivityPlan.CustomerContactID Is Nothing Then
                ComboLookup.LookupRemission(Me.cbxTuitionRemission)
                ComboLookup.LookupSubsidy(Me.cbxSubsidy)
                ComboLookup.LookupBillingType(Me.cbxBillingType)
            End If

            ' Rates are loaded only for charge basis "P". For other bases cbxActivityRate is not
            ' filled here.
            If m_tblActivityPlan.ChargeBasis = "P" Then
                ComboLookup.LookupActivityRate(Me.cbxActivityRate, "P", False)
            End If

            ' The customer and billing type come from the plan and are locked. The plan combo is
            ' disabled and shows only the plan's description.
            Me.cbxCustomer.Value = m_tblActivityPlan.VenueContactID
            Me.cbxCustomer.ReadOnly = True

            Me.cbxActivityPlan.Enabled = False
            Me.cbxActivityPlan.Text = m_tblActivityPlan.ActivityPlanDsc

            Me.cbxBillingType.Value = m_tblActivityPlan.BillingType

            Me.cbxBillingType.ReadOnly = True

            ' The start-date handler is not attached yet, so SelectAcademicYear is called
            ' explicitly further down.
            Me.dtpStartDate.Value = StartDate

            ' A course module's default rate is preselected. Because the rate handler is not
            ' attached yet, the duration comes from the refreshPupilDuration call below.
            If m_tblActivityPlan.CourseModuleID.HasValue Then
                Dim drModule As tblCourseModule

                Using Transaction As New Course(ConnectionKey)
                    drModule = Transaction.GetModule(m_tblActivityPlan.CourseModuleID.Value)
                End Using

                Me.cbxActivityRate.Value = drModule.DefaultActivityRate
            End If

        End If

        Dim drSchedule As tblSchedule

        ' Uses the tblProvision argument, which is the same object stored in m_tblProvision.
        drSchedule = tblProvision.getLatestScheduleRow

        ' With no first lesson time on the schedule, the time checkbox and picker are hidden and
        ' no offset can be entered.
        If drSchedule.FirstLessonTime Is Nothing Then
            Me.chkTime.Visible = False
            Me.dtpStartTime.Visible = False
        Else
            Me.chkTime.Checked = True
            ' The picker's range runs from the first lesson time to that time plus the schedule
            ' duration minus the pupil duration. Example: 10:00, 60 minutes, pupil 20, gives
            ' 10:00–10:40. A pupil duration of 60 or more collapses the range to one minute.
            Me.dtpStartTime.Value = drSchedule.FirstLessonTime
            Me.dtpStartTime.MinDate = drSchedule.FirstLessonTime.Value
            If drSchedule.Duration - Me.txtDuration.Value <= 0 Then
                Me.dtpStartTime.MaxDate = Me.dtpStartTime.MinDate.AddMinutes(1)
            Else
                Me.dtpStartTime.MaxDate = Me.dtpStartTime.MinDate.AddMinutes(drSchedule.Duration - Me.txtDuration.Value)
            End If

        End If


        ' Sets txtDuration from the selected rate, if there is one.
        refreshPupilDuration()

        SelectAcademicYear()
        ' SetFormLayout and the subsidy check below read m_tblActivityPlan without a Nothing
        ' check, so both rely on a plan being set here.
        SetFormLayout()
        ' Reset after all programmatic filling so the dialog opens unmodified.
        MyBase.Modified = False

        addhandlers()

        ' The search is opened before the dialog is shown. Its result arrives through
        ' Searchfrm_SearchComplete.
        Dim Searchfrm As New frmSearch
        AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete

        ' Plans with a customer contact, and the "ensemblemanager" product key, get a pupil-only
        ' search with no school-as-payer option. All other cases search for pupil and payer
        ' together.
        If (Me.m_tblActivityPlan IsNot Nothing AndAlso Me.m_tblActivityPlan.CustomerContactID IsNot Nothing) _
            OrElse Tortenix.CoreV4.Common.Product.Key.ToString.ToLower = "ensemblemanager" Then
            Searchfrm.Display(frmSearch.SearchType.Pupil, False, False)
        Else
            Searchfrm.Display(frmSearch.SearchType.PupilAndPupilPayer, mAllowSearchSelectionSchoolAsPayer, False)
        End If

        ' The subsidy checkbox is shown only when subsidies are enabled and the plan has no
        ' customer contact. In every other case the checkbox and its combo are hidden.
        If ParameterEducation.tblParameterEducation(ConnectionKey).UseSubsidies Then
            If tblActivityPlan.CustomerContactID Is Nothing Then
                Me.chkSubsidy.Visible = True
            Else
                Me.chkSubsidy.Visible = False
                Me.cbxSubsidy.Visible = False
            End If
        Else
            Me.chkSubsidy.Visible = False
            Me.cbxSubsidy.Visible = False
        End If

        If ParameterEducation.tblParameterEducation(ConnectionKey).UseRemissions Then
            Me.chkTuitionRemission.Visible = True
        Else
            Me.chkTuitionRemission.Visible = False
            Me.cbxTuitionRemission.Visible = False
        End If

        ' Blocks until the dialog closes. Save and clear presumably go through the overrides
        ' below.
        MyBase.ShowDialog()
    End Sub

    ''' <summary>
    ''' Resets the pupil, payer and flags, starts a new tuition row and opens a new search. Returns
    ''' False if any step throws.
    ''' </summary>
    Public Overrides Function ClearForm() As Boolean
        Try
            Me.m_isSchoolCharged = False

            Me.txtNotes.Text = ""

            ' Each combo is reset to its first row only when it has rows, because indexing Rows(0)
            ' on an empty combo would throw.
            If Me.cbxAssessment.Rows.Count <> 0 Then
                Me.cbxAssessment.SelectedRow = Me.cbxAssessment.Rows(0)
            End If
            If Me.cbxSubsidy.Rows.Count <> 0 Then
                Me.cbxSubsidy.SelectedRow = Me.cbxSubsidy.Rows(0)
            End If
            If Me.cbxTuitionRemission.Rows.Count <> 0 Then
                Me.cbxTuitionRemission.SelectedRow = Me.cbxTuitionRemission.Rows(0)
            End If

            Me.m_PupilId = Nothing
            Me.m_PupilFirstName = ""
            Me.m_PupilLastName = ""
            Me.txtPupilName.Text = ""
            Me.txtPupilAddress.Text = ""

            Me.m_Debtor = Nothing
            Me.m_PayerName = ""
            Me.txtPayerName.Text = ""
            Me.txtPayerAddress.Text = ""

            Me.chkAuditionRequired.Checked = False
            Me.chkUnaccompaniedLeaver.Checked = False
            Me.txtPrevYearsInTuition.Value = 0
            Me.txtStartGrade.Text = ""

            ' The previous row object stays in the caller's list if UpdateOK already added it.
            ' Replacing the field means later edits go to a new row.
            Me.m_tblPupilTuition = New tblPupilTuition
            m_tblPupilTuition.StartTrackingAll()

            Me.m_tblPupilTuitionDetail = New tblPupilTuitionDetail
            Me.m_tblPupilTuition.tblPupilTuitionDetails.Add(m_tblPupilTuitionDetail)

            Me.cbxGroup.Value = "A"

            Me.Modified = False

            Dim Searchfrm As New frmSearch
            AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete

            ' Same search rule as Display, but the pupil-and-payer search always passes True as
            ' its second argument.
            If (Me.m_tblActivityPlan IsNot Nothing AndAlso Me.m_tblActivityPlan.CustomerContactID IsNot Nothing) _
                OrElse Tortenix.CoreV4.Common.Product.Key.ToString.ToLower = "ensemblemanager" Then
                Searchfrm.Display(frmSearch.SearchType.Pupil, False, False)
            Else
                Searchfrm.Display(frmSearch.SearchType.PupilAndPupilPayer, True, False)
            End If

            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies a billing period into the payer, rate, remission and subsidy controls. It does
    ''' nothing when no billing period is held.
    ''' </summary>
    Private Sub SetBilling()
        If Not m_tblPupilBillingPeriod Is Nothing Then
            If Not m_tblActivityPlan.CustomerContactID Is Nothing Then
                ' Plans with a customer contact show "School Billed" with a tag of 0. For other
                ' plans the tag holds the debtor, and the address is cleared when there is none.
                Me.txtPayerName.Tag = 0
                Me.txtPayerName.Text = "School Billed"
            Else
                Me.txtPayerName.Tag = m_tblPupilBillingPeriod.Debtor
                If m_tblPupilBillingPeriod.Debtor Is Nothing OrElse m_tblPupilBillingPeriod.Debtor = Guid.Empty Then
                    Me.txtPayerAddress.Text = ""
                End If
            End If

            ' An empty rate falls back to the first ID in the rate combo.
            If m_tblPupilBillingPeriod.ActivityRate = Guid.Empty Then
                Me.cbxActivityRate.Value = ComboLookupBase.GetFirstID(Me.cbxActivityRate)
            Else
                Me.cbxActivityRate.Value = m_tblPupilBillingPeriod.ActivityRate
            End If
            ' Remission and subsidy count as present only when non-Nothing and not Guid.Empty.
            ' Otherwise the checkbox is cleared and the combo reset or hidden.
            If Not (m_tblPupilBillingPeriod.Remission Is Nothing) AndAlso m_tblPupilBillingPeriod.Remission <> Guid.Empty Then
                Me.chkTuitionRemission.Checked = True
                Me.cbxTuitionRemission.Value = m_tblPupilBillingPeriod.Remission
            Else
                Me.chkTuitionRemission.Checked = False
                Me.cbxTuitionRemission.Value = ComboLookupBase.GetFirstID(Me.cbxTuitionRemission)
            End If
            If Not m_tblPupilBillingPeriod.Subsidy Is Nothing AndAlso m_tblPupilBillingPeriod.Subsidy <> Guid.Empty Then
                Me.cbxSubsidy.Visible = True
                Me.cbxSubsidy.Value = m_tblPupilBillingPeriod.Subsidy
                Me.chkSubsidy.Checked = True
            Else
                Me.chkSubsidy.Checked = False
                Me.cbxSubsidy.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Academic years start in September. Months one to eight belong to the year that began the
    ''' previous September. Example: March of year Y gives "Y-1 - Y", and September of Y gives "Y -
    ''' Y+1".
    ''' </summary>
    Private Sub SelectAcademicYear()
        Dim StartDate As Date

        StartDate = CDate(Me.dtpStartDate.Value)
        If StartDate.Month < 9 Then
            Me.lblAcademicYearValue.Text = String.Format("{0} - {1}", StartDate.Year - 1, StartDate.Year)
        Else
            Me.lblAcademicYearValue.Text = String.Format("{0} - {1}", StartDate.Year, StartDate.Year + 1)
        End If
    End Sub

    ''' <summary>
    ''' Validates in order and stops at the first failure, showing an error and returning False.
    ''' Some fields of m_tblPupilTuition, such as debtor, billing type and rate, are written before
    ''' later checks can fail. On success the row is built, its provisions, attendance and billing
    ''' are derived, and it is added to the list.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean
        If Me.m_SourceType = sourceType.MainToolBar AndAlso Me.cbxActivityPlan.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select the activity plan", "Pupil Tuition")
            UpdateOK = False
            Exit Function
        End If

        ' When no plan came with Display, the plan is loaded from the combo's selected ID.
        If Me.m_tblActivityPlan Is Nothing Then
            Using Schedule As New Schedule(ConnectionKey)
                Me.m_tblActivityPlan = Schedule.GetActivityPlan(Me.cbxActivityPlan.Value)
            End Using

            If m_tblActivityPlan Is Nothing Then
                CoreFunctions.ShowErrorMessage("The selected Activity Plan could not be found", "Pupil Tuition")
                UpdateOK = False
                Exit Function
            End If
        End If

        If Me.cbxSubject.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select the subject", "Pupil Tuition")
            UpdateOK = False
            Exit Function
        End If

        If Me.m_PupilId = Guid.Empty Then
            CoreFunctions.ShowErrorMessage("Please select the pupil", "Pupil Tuition")
            UpdateOK = False
            Exit Function
        End If

        If Me.cbxAssessment.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select an assessment", "Pupil Tuition")
            UpdateOK = False
            Exit Function
        End If

        If Me.cbxGroup.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a teaching group", "Pupil Tuition")
            UpdateOK = False
            Exit Function
        End If

        Dim tblProvision As tblProvision

        ' Subsidy and remission choices are required only for charge basis "P", and only when
        ' their checkbox is ticked.
        If m_tblActivityPlan.ChargeBasis = "P" Then
            If Me.chkSubsidy.Checked AndAlso Me.cbxSubsidy.Value Is Nothing Then
                CoreFunctions.ShowErrorMessage("Please select a subsidy", "Pupil Tuition")
                UpdateOK = False
                Exit Function
            End If
            If Me.chkTuitionRemission.Checked AndAlso Me.cbxTuitionRemission.Value Is Nothing Then
                CoreFunctions.ShowErrorMessage("Please select a tuition remission", "Pupil Tuition")
                UpdateOK = False
                Exit Function
            End If

            If m_tblActivityPlan.CustomerContactID Is Nothing Then
                m_tblPupilTuition.Debtor = m_Debtor
            End If
        End If

        m_tblPupilTuition.BillingType = Me.cbxBillingType.Value
        ' The rate is copied for every charge basis except "T".
        If Not m_tblActivityPlan.ChargeBasis = "T" Then
            m_tblPupilTuition.ActivityRate = Me.cbxActivityRate.Value
        End If

        ' This fails only when the coach route box is ticked and both the route and the stop are
        ' empty. One filled value is enough to pass.
        If Me.TortenixCoachRoute1.chkCoachRoute.Checked AndAlso Me.TortenixCoachRoute1.cbxCoachRoute.Value Is Nothing AndAlso Me.TortenixCoachRoute1.cbxCoachRouteStop.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a Coach Route and Coach Route Stop", "Pupil Tuition")
            UpdateOK = False
            Exit Function
        End If

        tblProvision = Nothing

        ' Picks, among provisions that end on or after the start date, the one with the earliest
        ' StartDate. Example: one provision ended before the start and another runs past it, so
        ' the second is chosen. If none qualify, the save is refused.
        For Each drProvision As tblProvision In Me.m_tblActivityPlan.tblProvisions
            If drProvision.EndDate >= Me.dtpStartDate.Value Then
                If tblProvision Is Nothing OrElse tblProvision.StartDate > drProvision.StartDate Then
                    tblProvision = drProvision
                End If
            End If
        Next

        If tblProvision Is Nothing Then
            CoreFunctions.ShowErrorMessage("There are no provisions defined for this start date", "Pupil Tuition")
            UpdateOK = False
            Exit Function
        End If


        ' Unless duplicates are allowed, a pupil is refused if any of their existing details on
        ' the same plan is open-ended or ends on or after the new start date. A detail that ended
        ' the day before the start does not block.
        If ParameterEducation.tblParameterEducation(ConnectionKey).AllowDuplicatePupilTuition = False Then
            For Each drTuitionn As tblPupilTuition In (From o In Me.m_tblPupilTuitionList Where o.PupilID = m_PupilId).ToList
                For Each drTuitionDetail As tblPupilTuitionDetail In drTuitionn.tblPupilTuitionDetails.Where(Function(tblPupilTuitionDetails) tblPupilTuitionDetails.ActivityPlan = Me.m_tblActivityPlan.ActivityPlan)
                    If drTuitionDetail.tblPupilTuition.PupilID = m_PupilId AndAlso (drTuitionDetail.EndDate Is Nothing OrElse drTuitionDetail.EndDate >= Me.dtpStartDate.Value.Date) Then
                        CoreFunctions.ShowErrorMessage("This pupil is already in this lesson", "Pupil Tuition")
                        UpdateOK = False
                        Exit Function
                    End If
                Next

            Next
        End If


        ' Payer and charge checks are skipped for plans with a customer contact and for the
        ' "ensemblemanager" product key.
        If Me.m_tblActivityPlan.CustomerContactID Is Nothing AndAlso Tortenix.CoreV4.Common.Product.Key.ToString.ToLower <> "ensemblemanager" Then
            If m_tblActivityPlan.ChargeBasis = "P" AndAlso Me.cbxActivityRate.Value Is Nothing Then
                CoreFunctions.ShowErrorMessage("Please select the charge", "Pupil Tuition")
                UpdateOK = False
                Exit Function
            End If

            ' A missing or empty debtor is accepted only when the search chose school billing.
            If Me.m_Debtor Is Nothing OrElse Me.m_Debtor = Guid.Empty Then
                If Me.m_isSchoolCharged = False Then
                    CoreFunctions.ShowErrorMessage("Please select the payer", "Pupil Tuition")
                    UpdateOK = False
                    Exit Function
                End If
            End If
        End If

        Dim PupilToursID As Guid?

        PupilToursID = Nothing

        ' A fresh row has no FinishDate, so this runs on every new enrolment. If the pupil holds
        ' an instrument on the start date, the user may pick a hire, whose ID is stored as HireID.
        If Me.m_tblPupilTuition.FinishDate Is Nothing Then
            Using ResourceHireLoan As New ResourceHireLoan(ConnectionKey)
                If ResourceHireLoan.PupilHasInstrument(Me.m_PupilId, CDate(Me.dtpStartDate.Value)) Then
                    If CoreFunctions.Question("This pupil has one or more instruments, would you like to associate an instrument with this lesson?", "Allocate Hire to Tuition") Then
                        Dim frm As New frmAllocatePupilResourceHire

                        PupilToursID = frm.display(Me.m_PupilId, CDate(Me.dtpStartDate.Value), String.Format("{0} {1}", Me.m_PupilFirstName, Me.m_PupilLastName), m_tblActivityPlan.ActivityPlanDsc)
                    End If
                End If
            End Using
        End If

        ' Only venues whose category has bit 8 set get the school check. mResult starts at its
        ' default and is set only by the listed cases, so only an explicit Yes updates the pupil's
        ' school.
        Select Case (m_tblActivityPlan.VenueContactCategory And 8)
            Case 8
                Dim mResult As MsgBoxResult

                Using Pupil As New Pupil(ConnectionKey)
                    Select Case Pupil.CheckPupilSchool(m_PupilId, m_tblActivityPlan.VenueContactID.Value, CDate(Me.dtpStartDate.Value))
                        Case PupilSchoolCheck.AtThisSchool
                            mResult = MsgBoxResult.No

                        Case PupilSchoolCheck.NotAtAnySchool
                            mResult = MsgBox(String.Format("This pupil is not currently recorded as attending a school. Do you want to record the pupil as attending {0}", Me.cbxCustomer.Text), MsgBoxStyle.YesNo)

                        Case PupilSchoolCheck.NotAtThisSchool
                            mResult = MsgBox(String.Format("This pupil is currently recorded as attending a different school. Do you want to change this to {0}", Me.cbxCustomer.Text), MsgBoxStyle.YesNo)

                    End Select

                    If mResult = vbYes Then
                        ' The pupil's school is updated in UpdateContext before the tuition row is
                        ' built.
                        Pupil.UpdatePupilSchool(UpdateContext, m_PupilId, m_tblActivityPlan.VenueContactID.Value, CDate(Me.dtpStartDate.Value))
                    End If
                End Using
        End Select

        With m_tblPupilTuition
            .PupilID = m_PupilId
            .StartDate = CDate(Me.dtpStartDate.Value)
            .LastName = m_PupilLastName
            .FirstName = m_PupilFirstName
            .Notes = Me.txtNotes.Text

            .HireID = PupilToursID

            ' Coach route values are copied only when the course box is shown. Otherwise the row
            ' keeps whatever it already holds.
            If Me.gbxCourse.Visible = True Then
                If Me.TortenixCoachRoute1.chkCoachRoute.Checked Then
                    .CoachRoute = Me.TortenixCoachRoute1.cbxCoachRoute.Value
                    .CoachRouteStop = Me.TortenixCoachRoute1.cbxCoachRouteStop.Value
                Else
                    .CoachRoute = Nothing
                    .CoachRouteStop = Nothing
                End If
            End If
            .PrevYearsInTutiion = Me.txtPrevYearsInTuition.Value
            ' A blank grade is stored as an empty string instead of Nothing.
            If Me.txtStartGrade.Value Is Nothing Then
                .CourseStartGrade = ""
            Else
                .CourseStartGrade = Me.txtStartGrade.Value
            End If
            .RequiresAudition = Me.chkAuditionRequired.Checked


            .UnaccompaniedLeaver = Me.chkUnaccompaniedLeaver.Checked
        End With

        Dim ProvisionType As tblProvisionType

        Using lookup As New ProvisionType(ConnectionKey)
            ProvisionType = lookup.GetProvisionType(Me.m_tblActivityPlan.ProvisionType)
        End Using

        With m_tblPupilTuitionDetail
            .StartDate = CDate(Me.dtpStartDate.Value)
            .ActivityPlan = Me.m_tblActivityPlan.ActivityPlan
            .ProvisionType = Me.m_tblActivityPlan.ProvisionType
            ' ParentalBilled is True when the plan has no customer contact. ChargedPerPupil is
            ' True for charge basis "P".
            .ParentalBilled = IIf(Me.m_tblActivityPlan.CustomerContactID Is Nothing, True, False)
            .ChargedPerPupil = IIf(m_tblActivityPlan.ChargeBasis = "P", True, False)
        End With

        ' For course activities whose provision type has period type "U", the tuition and the
        ' detail both end on the plan's latest provision end date.
        If ProvisionType.PeriodType = "U" AndAlso Me.m_tblActivityGroup.ActivityType = "C" Then
            m_tblPupilTuition.FinishDate = Me.m_tblActivityPlan.getLatesttblProvision.EndDate
            m_tblPupilTuitionDetail.EndDate = m_tblPupilTuition.FinishDate
        End If

        Dim LessonType As String

        ' Courses always use lesson type "O". Otherwise the option's value is used.
        If Me.gbxCourse.Visible = True Then
            LessonType = "O"
        Else
            LessonType = CStr(Me.optLessonType.Value)
        End If


        Dim TuitionBilling As PupilTuition.TuitionBilling = Nothing

        ' A billing object is built only for charge basis "P". For other bases
        ' CheckPupilBillingPeriod receives Nothing. For customer-contact plans the debtor is
        ' cleared and the payer name becomes the venue description.
        If m_tblActivityPlan.ChargeBasis = "P" Then
            If Not m_tblActivityPlan.CustomerContactID Is Nothing Then
                m_Debtor = Nothing
                m_PayerName = m_tblActivityPlan.VenueDsc
            End If
            TuitionBilling = New PupilTuition.TuitionBilling
            With TuitionBilling
                .Charge = IIf(m_tblActivityPlan.ChargeBasis = "P", Me.cbxActivityRate.Value, m_tblActivityPlan.ActivityRate1)
                .Remission = IIf(Me.chkTuitionRemission.Checked, Me.cbxTuitionRemission.Value, Nothing)
                .Subsidy = IIf(Me.chkSubsidy.Checked, Me.cbxSubsidy.Value, Nothing)

                .Debtor = m_Debtor
                .PayerName = m_PayerName
            End With
        End If

        ' Minutes from the schedule's first lesson to the picked start time. Example: picker
        ' 10:25, first lesson 10:00, gives 625 − 600 = 25. The offset stays 0 when the time box is
        ' unticked.
        Dim Offset As Integer = 0

        If Me.chkTime.Checked Then
            'minutes after start of the day.
            Offset = CDate(Me.dtpStartTime.Value).Hour * 60 + CDate(Me.dtpStartTime.Value).Minute - (m_tblProvision.getLatestScheduleRow.FirstLessonTime.Value.Hour * 60 + m_tblProvision.getLatestScheduleRow.FirstLessonTime.Value.Minute)
        End If

        ' The transaction methods take a list, so the single plan is wrapped in one.
        Dim tblActivityPlanList As New List(Of tblActivityPlan)
        tblActivityPlanList.Add(m_tblActivityPlan)


        Dim TuitionInfo As New PupilTuition.TuitionInfo()
        With TuitionInfo
            .Assessment = Me.cbxAssessment.Value
            .LessonType = LessonType
            ' The teaching group is used only for lesson types "G" and "S". All others get "A".
            .TeachingGroup = IIf(Me.optLessonType.Value = "G" OrElse Me.optLessonType.Value = "S", Me.cbxGroup.Value, "A")
            .Subject = Me.cbxSubject.Value
            .Duration = Me.txtDuration.Value
            .Offset = Offset
        End With

        ' Provisions are derived first, then attendance for the detail row, then billing periods,
        ' except for charge basis "T".
        Using TuitionTransaction As New PupilTuition(ConnectionKey)
            TuitionTransaction.CheckPupilProvisions(m_tblPupilTuition, True, TuitionInfo, tblActivityPlanList)
            TuitionTransaction.CheckPupilAttendance(m_tblPupilTuitionDetail, Me.m_tblDiaryVenueList, tblActivityPlanList)
            If m_tblActivityPlan.ChargeBasis <> "T" Then
                TuitionTransaction.CheckPupilBillingPeriod(m_tblPupilTuition, True, TuitionBilling)
            End If
        End Using

        ' Every pupil provision created under the row gets the lesson-type option's current value.
        For Each drTuitionDetail As tblPupilTuitionDetail In m_tblPupilTuition.tblPupilTuitionDetails
            For Each drPupilProvision As tblPupilProvision In drTuitionDetail.tblPupilProvisions
                drPupilProvision.LessonType = optLessonType.Value
            Next
        Next

        ' Adding the row to the shared list also makes later duplicate checks in this dialog see
        ' it. Listeners are told, and the form is marked clean.
        Me.m_tblPupilTuitionList.Add(m_tblPupilTuition)
        RaiseEvent RowModified(m_tblPupilTuition)

        MyClass.Modified = False
        UpdateOK = True
    End Function

    ''' <summary>
    ''' Opens a payer-only search. For plans whose venue category equals exactly 8, school-as-payer
    ''' selection is turned off. Otherwise the stored flag decides.
    ''' </summary>
    Private Sub btnFindPayer_Click(sender As System.Object, e As System.EventArgs) Handles btnFindPayer.Click
        Me.Searchfrm = New frmSearch
        If (Not Me.m_tblActivityPlan Is Nothing) AndAlso (Me.m_tblActivityPlan.VenueContactCategory = 8) Then
            AddHandler Me.Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
            Me.Searchfrm.Display(frmSearch.SearchType.PupilPayer, False, False)
        Else
            AddHandler Me.Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
            Me.Searchfrm.Display(frmSearch.SearchType.PupilPayer, mAllowSearchSelectionSchoolAsPayer, False)

        End If
    End Sub

    ''' <summary>
    ''' A pupil-only search. Its result goes through the same completion handler as the payer
    ''' search.
    ''' </summary>
    Private Sub btnFindPupil_Click(sender As System.Object, e As System.EventArgs) Handles btnFindPupil.Click
        Me.Searchfrm = New frmSearch
        AddHandler Me.Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
        Me.Searchfrm.Display(frmSearch.SearchType.Pupil, False, False)
    End Sub

    ''' <summary>
    ''' Shows the remission combo only while the box is ticked.
    ''' </summary>
    Private Sub chkTuitionRemission_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.chkTuitionRemission.Checked Then
            Me.cbxTuitionRemission.Visible = True
        Else
            Me.cbxTuitionRemission.Visible = False
        End If
        MyClass.Modified = True
    End Sub

    ''' <summary>
    ''' Either argument may be Nothing, and only the non-Nothing part updates the form. Address
    ''' parts are joined with blank parts skipped, each followed by a line break.
    ''' </summary>
    Private Sub Searchfrm_SearchComplete(ByVal PupilLKItem As DataObject.dtoPupilLookup, ByVal PupilPayerLKItem As DataObject.dtoDebtorLookup)
        Dim sb As System.Text.StringBuilder

        If Not PupilLKItem Is Nothing Then
            Me.m_PupilId = PupilLKItem.ID.Value
            Me.m_PupilFirstName = PupilLKItem.FirstName
            Me.m_PupilLastName = PupilLKItem.LastName
            Me.txtPupilName.Text = PupilLKItem.FirstName & " " & PupilLKItem.LastName

            sb = New System.Text.StringBuilder
            If PupilLKItem.AddressLine1 <> "" Then
                sb.Append(PupilLKItem.AddressLine1 & vbCrLf)
            End If

            If PupilLKItem.AddressLine2 <> "" Then
                sb.Append(PupilLKItem.AddressLine2 & vbCrLf)
            End If

            If PupilLKItem.Town <> "" Then
                sb.Append(PupilLKItem.Town & vbCrLf)
            End If

            If PupilLKItem.County <> "" Then
                sb.Append(PupilLKItem.County & vbCrLf)
            End If
            If PupilLKItem.PostCode <> "" Then
                sb.Append(PupilLKItem.PostCode & vbCrLf)
            End If

            Me.txtPupilAddress.Text = sb.ToString

        End If

        If Not PupilPayerLKItem Is Nothing Then
            ' An empty payer ID is how the search signals school billing. The debtor becomes
            ' Guid.Empty and the school-charged flag is set.
            If PupilPayerLKItem.ID = Guid.Empty Then
                Me.m_Debtor = Guid.Empty
                Me.m_isSchoolCharged = True
                Me.txtPayerName.Text = "School Billed"
                Me.txtPayerAddress.Text = ""
            Else
                Me.m_isSchoolCharged = False

                Me.m_Debtor = PupilPayerLKItem.ID
                ' Organisations show their contact name. Individuals show title, first name and
                ' last name separated by spaces.
                If PupilPayerLKItem.Individual = False Then
                    Me.m_PayerName = PupilPayerLKItem.ContactName
                Else
                    Me.m_PayerName = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName
                End If
                Me.txtPayerName.Text = Me.m_PayerName
                sb = New System.Text.StringBuilder
                If PupilPayerLKItem.AddressLine1 <> "" Then
                    sb.Append(PupilPayerLKItem.AddressLine1 & vbCrLf)
                End If

                If PupilPayerLKItem.AddressLine2 <> "" Then
                    sb.Append(PupilPayerLKItem.AddressLine2 & vbCrLf)
                End If

                If PupilPayerLKItem.Town <> "" Then
                    sb.Append(PupilPayerLKItem.Town & vbCrLf)
                End If

                If PupilPayerLKItem.County <> "" Then
                    sb.Append(PupilPayerLKItem.County & vbCrLf)
                End If
                If PupilPayerLKItem.PostCode <> "" Then
                    sb.Append(PupilPayerLKItem.PostCode & vbCrLf)
                End If

                Me.txtPayerAddress.Text = sb.ToString
            End If
        End If
        Modified = True
    End Sub

    ''' <summary>
    ''' Plans with a customer contact, or the "ensemblemanager" key, hide the payer panel and
    ''' billing controls. In that branch rates are shown for "P", hidden for "S" and hidden
    ''' otherwise. Parental plans hide only the rate for "S" and show billing and payer for every
    ''' other basis.
    ''' </summary>
    Private Sub SetFormLayout()
        If Not m_tblActivityPlan.CustomerContactID Is Nothing OrElse Tortenix.CoreV4.Common.Product.Key.ToString.ToLower = "ensemblemanager" Then
            Me.pnlPayer.Visible = False
            Me.billing_SetVisibility(False)
            If m_tblActivityPlan.ChargeBasis = "P" Then
                charge_SetVisibility(True)
            ElseIf m_tblActivityPlan.ChargeBasis = "S" Then
                Me.cbxActivityRate.Visible = False
                Me.lblActivityRate.Visible = False
            Else
                charge_SetVisibility(False)
            End If
            Me.ApplicationMode = enumTuitionApplicationMode.SchoolBilled
        Else
            If m_tblActivityPlan.ChargeBasis = "S" Then
                Me.cbxActivityRate.Visible = False
                Me.lblActivityRate.Visible = False
            Else
                Me.billing_SetVisibility(True)
                Me.pnlPayer.Visible = True
                Me.billing_SetVisibility(True)
            End If
            Me.ApplicationMode = enumTuitionApplicationMode.ParentalBilled
        End If

        ' Resets Modified, because layout changes are not user edits.
        Me.Modified = False

    End Sub

    Private Sub chkDirectDebit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' The cast requires the subsidy combo's data source to be a BindingList of dtoSubsidyLookup.
    ''' With no subsidies the box is unticked again, which re-enters this handler and hides the
    ''' combo.
    ''' </summary>
    Private Sub chkSubsidy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.chkSubsidy.Checked Then
            If DirectCast(Me.cbxSubsidy.DataSource, System.ComponentModel.BindingList(Of DataObject.dtoSubsidyLookup)).Count = 0 Then
                CoreFunctions.ShowMessage("No Subsidy records exists", "Pupil Tuition")
                Me.chkSubsidy.Checked = False
                Exit Sub
            Else
                Me.cbxSubsidy.Visible = True
            End If
        Else
            Me.cbxSubsidy.Visible = False
        End If
        Modified = True
    End Sub

    ''' <summary>
    ''' The plan and layout are reloaded only when the combo's value matches a list item, so partial
    ''' typing does nothing.
    ''' </summary>
    Private Sub cbxActivityPlan_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.cbxActivityPlan.IsItemInList = True Then
            Using Schedule As New Schedule(ConnectionKey)
                Me.m_tblActivityPlan = Schedule.GetActivityPlan(Me.cbxActivityPlan.Value)
            End Using
            SetFormLayout()

            MyBase.Modified = True
        End If
    End Sub

    ''' <summary>
    ''' Runs when the start-date picker validates. It flags a change only when the date differs from
    ''' the last one recorded.
    ''' </summary>
    Private Sub validateStartDate()
        Dim dStartDate As Date = CDate(Me.dtpStartDate.Value)

        If dStartDate <> Me.m_currentStartDate Then
            Me.m_currentStartDate = dStartDate
            MyBase.Modified = True
        End If
    End Sub

    Private Sub dtpStartDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dtpStartDate.Validating
        validateStartDate()
    End Sub

    ''' <summary>
    ''' Shows or hides the teaching group combo and its label together.
    ''' </summary>
    Private Sub group_SetVisibility(Optional ByVal visible As Boolean = True)
        Me.cbxGroup.Visible = visible
        Me.lblGroup.Visible = visible
    End Sub

    Private Sub charge_SetVisibility(Optional ByVal visible As Boolean = True)
        Me.cbxActivityRate.Visible = visible
        Me.lblActivityRate.Visible = visible
    End Sub

    ''' <summary>
    ''' Hiding billing also hides subsidy and remission through finance_SetVisibility. Showing
    ''' billing leaves them unchanged.
    ''' </summary>
    Private Sub billing_SetVisibility(Optional ByVal visible As Boolean = True)
        Me.cbxBillingType.Visible = visible
        Me.lblProvisionType.Visible = visible
        If Not visible Then
            finance_SetVisibility(False)
        End If
    End Sub

    Private Sub provision_SetVisibility(Optional ByVal visible As Boolean = True)
        Me.lblAcademicYear.Visible = visible
        Me.lblAcademicYearValue.Visible = visible
        Me.lblProvisionValue.Visible = visible
    End Sub

    ''' <summary>
    ''' Showing reveals each combo only if its box is ticked. Hiding hides the combos as well.
    ''' </summary>
    Private Sub finance_SetVisibility(Optional ByVal visible As Boolean = True)
        Me.chkSubsidy.Visible = visible
        Me.chkTuitionRemission.Visible = visible
        If Not visible Then
            Me.cbxSubsidy.Visible = False
            Me.cbxTuitionRemission.Visible = False
        End If
        If Me.chkSubsidy.Checked AndAlso visible Then
            Me.cbxSubsidy.Visible = True
        End If
        If Me.chkTuitionRemission.Checked AndAlso visible Then
            Me.cbxTuitionRemission.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' The group combo is shown for lesson types "S" and "G", the same two values for which
    ''' UpdateOK sends the chosen group.
    ''' </summary>
    Private Sub optLessonType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optLessonType.ValueChanged
        If optLessonType.Value = "S" OrElse optLessonType.Value = "G" Then
            group_SetVisibility(True)
        Else
            group_SetVisibility(False)
        End If
    End Sub

    ''' <summary>
    ''' The time picker follows the checkbox. UpdateOK computes an offset only while the box is
    ''' ticked.
    ''' </summary>
    Private Sub chkTime_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkTime.CheckedChanged
        If Me.chkTime.Checked Then
            Me.dtpStartTime.Visible = True
        Else
            Me.dtpStartTime.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Choosing a listed rate refreshes the duration and copies the rate's lesson type into the
    ''' option. That in turn updates group visibility through optLessonType_ValueChanged.
    ''' </summary>
    Private Sub cbxActivityRate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Me.cbxActivityRate.IsItemInList Then
            refreshPupilDuration()

            Using ActivityRate As New ActivityRate(Tortenix.CoreV4.Common.ConnectionKey)
                Me.optLessonType.Value = ActivityRate.GetActivityRate(Me.cbxActivityRate.Value).LessonType
            End Using
            Modified = True
        End If
    End Sub

    ''' <summary>
    ''' Derives the pupil duration from the selected rate and the stored provision. When no rate is
    ''' selected, txtDuration is left unchanged.
    ''' </summary>
    Private Sub refreshPupilDuration()
        If Not cbxActivityRate.Value Is Nothing Then
            Me.txtDuration.Value = Tortenix.Dashboard.Education.Education.GetPupilDuration(Tortenix.CoreV4.Common.ConnectionKey, cbxActivityRate.Value, m_tblProvision)
        End If
    End Sub

#End Region


End Class
