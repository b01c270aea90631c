' Drives a form that enrols one pupil on an activity plan and builds the tuition record for that
' enrolment. Display resets the in-memory tuition and detail records, sets defaults, wires the
' change handlers and opens a pupil/payer search. The search callback fills the pupil and payer
' fields, and changes to centre, course, module or start date reload the list of matching activity
' plans. Activating a plan row picks the provision that covers the start date and copies its
' lesson time and duration onto the form. UpdateOK validates the choices, fills the records, runs
' them through the PupilTuition service and raises RowModified, so a plan row must be active
' before anything can be saved.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Dashboard.Education
Imports Infragistics.Win.UltraWinGrid

Public Class frmPupilCourse
    Inherits frmInputBase

    Private Property Tuition
    ''' <summary>
    ''' Tuition record being built for the pupil. Display and ClearForm replace it with a fresh
    ''' instance and attach one new detail row each time, and UpdateOK fills it in.
    ''' </summary>
    Private m_tblPupilTuition As DataObject.Models.tblPupilTuition
    ''' <summary>
    ''' Provision of the active plan whose start–end range contains the form's start date, set on
    ''' row activation. UpdateOK reads its latest schedule row for the time offset, and
    ''' refreshPupilDuration passes it to the duration lookup.
    ''' </summary>
    Private m_tblProvision As DataObject.Models.tblProvision
    Private m_tblPupilTuitionDetail As DataObject.Models.tblPupilTuitionDetail
    Private m_tblPupilProvision As DataObject.Models.tblPupilProvision
    Private m_tblPupilBillingPeriod As DataObject.Models.tblPupilBillingPeriod
    ''' <summary>
    ''' Plan taken from the active grid row. It is Nothing until a row is activated, and the
    ''' academic-year handler, refreshPupilDuration, ClearForm and the payer search all branch on
    ''' that.
    ''' </summary>
    Private m_tblActivityPlan As DataObject.Models.tblActivityPlan

    ''' <summary>
    ''' Every tuition record saved by UpdateOK while this form lives is appended here.
    ''' </summary>
    Private m_tblPupilTuitionList As List(Of DataObject.Models.tblPupilTuition)
    ''' <summary>
    ''' Venue diary list supplied by Display and handed unchanged to CheckPupilAttendance.
    ''' </summary>
    Private m_tblDiaryVenueList As List(Of DataObject.Models.tblDiaryVenue)
    Private m_tblActivityGroup As DataObject.Models.tblActivityGroup

    ''' <summary>
    ''' Raised once per completed UpdateOK, with the finished tuition record and the plan it was
    ''' built against.
    ''' </summary>
    Protected Friend Event RowModified(ByVal drTuition As DataObject.Models.tblPupilTuition, ByVal tblActivityPlan As DataObject.Models.tblActivityPlan)

    ''' <summary>
    ''' Caller kind given to Display. PupilCourse makes UpdateOK hide the form after saving and
    ''' return False; any other source keeps the form open and returns True.
    ''' </summary>
    Private m_SourceType As sourceType
    Enum sourceType
        MainToolBar
        PupilCourse
    End Enum

    Public Enum SearchType
        Pupil
        PupilPayer
        PupilAndPupilPayer
    End Enum

    Private Delegate Sub dInstrumentSelected(ByVal InstrumentID As Guid)
    Private Delegate Sub dSearchComplete(ByVal PupilLKItem As dtoPupilLookup, ByVal PupilPayerLKItem As dtoDebtorLookup)

    ''' <summary>
    ''' Set when the payer search returns an empty payer ID (school billed), so UpdateOK accepts a
    ''' missing debtor.
    ''' </summary>
    Private m_isSchoolCharged As Boolean = False
    ''' <summary>
    ''' Last start date seen by validateStartDate, so Modified is raised only when the date really
    ''' changes.
    ''' </summary>
    Private m_currentStartDate As Date

    Private m_AcademicYear As Int16
    Private m_AcademicTerm As Byte
    Private m_AcademicTermDsc As String

    Private m_PupilId As Guid
    Private m_PupilFirstName As String
    Private m_PupilLastName As String
    Private m_tblPupil As DataObject.Models.tblPupil
    ''' <summary>
    ''' Debtor picked in the payer search; Nothing when none was picked or the school is billed.
    ''' UpdateOK replaces it with the plan's customer contact for per-pupil plans that have one.
    ''' </summary>
    Private m_Debtor As Guid
    Private m_PayerName As String

    ''' <summary>
    ''' Copied from the education parameters in Display. When False the subject controls are hidden
    ''' and row activation skips the default subject.
    ''' </summary>
    Private m_UseSubject As Boolean

    ''' <summary>
    ''' Used by the two find buttons; Display and ClearForm use a local search form of the same name
    ''' instead.
    ''' </summary>
    Private WithEvents Searchfrm As frmSearch

    ''' <summary>
    ''' Fills each lookup combo once, from the constructor. The module combo is filled for whichever
    ''' course the course lookup leaves selected, and an error naming that course's CourseDsc cell
    ''' is shown when it has no modules.
    ''' </summary>
    Private Sub DefineForm()
        ComboLookup.LookupCentre(cbxCentre)
        ComboLookup.LookupCourse(cbxCourse)
        ComboLookup.LookupCourseModule(cbxCourseModule, cbxCourse.Value)
        If cbxCourseModule.Rows.Count = 0 Then CoreFunctions.ShowErrorMessage(String.Format("Course {0} has no modules defined.", cbxCourse.SelectedRow.Cells("CourseDsc").Value), "Course")

        ComboLookup.LookupTeachingGroup(cbxGroup)
        ComboLookup.LookupAssessment(cbxAssessment)
        ComboLookup.LookupYears(cbxAcedemicYear)
        ComboLookup.LookupRemission(cbxTuitionRemission)
        ComboLookup.LookupActivityRate(cbxActivityRate, "P", False)
        ComboLookup.LookupSubject(cbxSubject)
    End Sub

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "PupilCourse"
    End Sub
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        DefineForm()
    End Sub


    ''' <summary>
    ''' Called near the end of Display, after the defaults are set, so that those defaults neither
    ''' mark the form modified nor reload plans early. Course, module, centre and start-date changes
    ''' both flag the form as modified and reload the plan list.
    ''' </summary>
    Private Sub addhandlers()
        AddHandler cbxCourse.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxCourseModule.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxCentre.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxTuitionRemission.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxActivityRate.ValueChanged, AddressOf cbxActivityRate_ValueChanged
        AddHandler dtpStartDate.ValueChanged, AddressOf dtpStartDate_valueChanged
        AddHandler optLessonType.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxGroup.ValueChanged, AddressOf FormDataChanged
        AddHandler cbxAssessment.ValueChanged, AddressOf FormDataChanged
        AddHandler chkTuitionRemission.CheckedChanged, AddressOf chkTuitionRemission_CheckedChanged
        AddHandler chkAuditionRequired.CheckedChanged, AddressOf FormDataChanged
        AddHandler chkUnaccompaniedLeaver.CheckedChanged, AddressOf FormDataChanged
        AddHandler txtPrevYearsInTuition.ValueChanged, AddressOf FormDataChanged
        AddHandler txtStartGrade.TextChanged, AddressOf FormDataChanged
        AddHandler dtpStartTime.ValueChanged, AddressOf FormDataChanged
        AddHandler txtDuration.ValueChanged, AddressOf FormDataChanged

        AddHandler cbxCourse.ValueChanged, Sub() RefreshActivityPlans()
        AddHandler cbxAcedemicYear.ValueChanged, AddressOf cbxAcademicYear_valueChanged
        AddHandler cbxCourseModule.ValueChanged, Sub() RefreshActivityPlans()
        AddHandler cbxCentre.ValueChanged, Sub() RefreshActivityPlans()
        AddHandler dtpStartDate.ValueChanged, Sub() RefreshActivityPlans()
    End Sub

    Private Sub FormDataChanged(ByVal sender As Object, ByVal e As EventArgs)
        Modified = True
    End Sub

    ''' <summary>
    ''' A new start date re-derives the academic year. The year handler may then move the start date
    ''' again, and the separate lambda reloads the plans.
    ''' </summary>
    Private Sub dtpStartDate_valueChanged(ByVal o As Object, ByVal e As System.EventArgs)
        SelectAcademicYear()
    End Sub

    ''' <summary>
    ''' Moves the start date to the beginning of the chosen academic year, but only when the value
    ''' matches a list item. Without a plan it uses the first of the parameter start month: year
    ''' 2024 with month 9 gives 1 Sep 2024. With a plan, the billing type leads to a provision type,
    ''' and that type's periods for the chosen year supply the date.
    ''' </summary>
    Private Sub cbxAcademicYear_valueChanged(ByVal o As Object, ByVal e As System.EventArgs)
        If cbxAcedemicYear.IsItemInList Then
            Dim CurrentMonth As Byte
            Dim CurrentYear As Int16
            Dim AcademicDate As Date
            Dim tblProvisionType As DataObject.Models.tblProvisionType
            Dim tblProvisionPeriod As DataObject.Models.tblProvisionPeriod
            Dim tblProvisionPeriods As List(Of DataObject.Models.tblProvisionPeriod)
            Dim provisionType As Guid
            Dim tblBilling As DataObject.Models.tblBillingType

            If m_tblActivityPlan Is Nothing Then
                CurrentMonth = ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).StartAcademicYearMonth
                AcademicDate = New Date(cbxAcedemicYear.Value, CurrentMonth, 1)
                dtpStartDate.Value = AcademicDate
            Else
                Using tblBillingTypeService As New Tortenix.Dashboard.BillingType(CoreV4.Common.ConnectionKey)
                    tblBilling = tblBillingTypeService.GetBillingType(m_tblActivityPlan.BillingType)
                    provisionType = tblBilling.ProvisionType.Value
                End Using
                ' A Guid compared with Nothing is compared with Guid.Empty.
                If provisionType <> Nothing Then
                    Using tblProvisionTypeService As New Tortenix.Dashboard.ProvisionType(CoreV4.Common.ConnectionKey)
                        tblProvisionType = tblProvisionTypeService.GetProvisionType(provisionType)
                    End Using
                    tblProvisionPeriods = (From m In tblProvisionType.tblProvisionPeriods Where m.PeriodYear = cbxAcedemicYear.Value).ToList
                    ' Periods are ordered by FromDate, so the earliest period in the chosen year
                    ' sets the start date.
                    tblProvisionPeriod = tblProvisionPeriods.OrderBy(Function(n) n.FromDate).FirstOrDefault
                    dtpStartDate.Value = tblProvisionPeriod.FromDate
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prepares a blank enrolment and shows the form. The tuition/detail pair and defaults are set
    ''' and Modified is cleared before the handlers are wired. A supplied pupil is pushed through
    ''' Searchfrm_SearchComplete as if it had been picked in a search, and the same lookup object is
    ''' passed to a payer search.
    ''' </summary>
    Public Sub Display(ByVal SourceType As sourceType, ByVal tblDiaryVenueList As List(Of DataObject.Models.tblDiaryVenue), Optional ByVal tblPupil As DataObject.Models.tblPupil = Nothing)

        m_tblDiaryVenueList = tblDiaryVenueList

        m_SourceType = SourceType
        m_tblPupilTuitionList = New List(Of DataObject.Models.tblPupilTuition)
        m_tblPupilTuition = New DataObject.Models.tblPupilTuition
        m_tblPupilTuitionDetail = New DataObject.Models.tblPupilTuitionDetail
        m_tblPupilTuition.tblPupilTuitionDetails.Add(m_tblPupilTuitionDetail)
        ' With the time box ticked, UpdateOK computes an offset from the start time picker.
        chkTime.Checked = True
        cbxGroup.Value = "A"
        ' Returns at once here, since no plan has been activated yet.
        refreshPupilDuration()
        SelectAcademicYear()
        SetFormLayout()
        ' Cleared after the defaults, so opening the form does not count as an edit. A supplied
        ' pupil sets it again through the search callback.
        Me.Modified = False
        addhandlers()
        Dim dtoPupilLookup = New dtoPupilLookup
        If Not tblPupil Is Nothing Then
            dtoPupilLookup.ID = tblPupil.PupilID
            dtoPupilLookup.FirstName = tblPupil.tblContact.FirstName
            dtoPupilLookup.LastName = tblPupil.tblContact.LastName
            Searchfrm_SearchComplete(dtoPupilLookup, Nothing)
        End If
        Dim Searchfrm As New frmSearch
        AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
        Searchfrm.Display(frmSearch.SearchType.PupilPayer, dtoPupilLookup, False)
        Dim tblParameterEducation = ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey)
        m_UseSubject = tblParameterEducation.UseSubjects
        If tblParameterEducation.UseSubjects = False Then
            lblSubject.Visible = False
            cbxSubject.Visible = False
        End If
        ' Loads plans for the default centre, year and start date, since the handlers were not
        ' wired when those values were set.
        RefreshActivityPlans()
        Me.Show()
    End Sub
    ''' <summary>
    ''' Resets the pupil, payer and tuition records for another enrolment while keeping the plan,
    ''' centre, course and dates, then opens a new search. A pupil-only search is offered when the
    ''' plan has a customer contact or the product key matches the literal tested, because UpdateOK
    ''' then asks for no payer from the search. Otherwise pupil and payer are searched together. Any
    ''' exception returns False.
    ''' </summary>
    Public Overrides Function ClearForm() As Boolean
        Try
            m_isSchoolCharged = False
            ' The first row of each combo is the reset default, applied only when the list has
            ' rows.
            If cbxAssessment.Rows.Count <> 0 Then cbxAssessment.SelectedRow = cbxAssessment.Rows(0)
            If cbxTuitionRemission.Rows.Count <> 0 Then cbxTuitionRemission.SelectedRow = cbxTuitionRemission.Rows(0)

            m_PupilId = Nothing
            m_PupilFirstName = ""
            m_PupilLastName = ""
            txtPupilName.Text = ""
            txtPupilAddress.Text = ""

            m_Debtor = Nothing
            m_PayerName = ""
            txtPayerName.Text = ""
            txtPayerAddress.Text = ""

            chkAuditionRequired.Checked = False
            chkUnaccompaniedLeaver.Checked = False
            txtPrevYearsInTuition.Value = 0
            txtStartGrade.Text = ""

            m_tblPupilTuition = New DataObject.Models.tblPupilTuition
            m_tblPupilTuitionDetail = New DataObject.Models.tblPupilTuitionDetail
            m_tblPupilTuition.tblPupilTuitionDetails.Add(m_tblPupilTuitionDetail)

            cbxGroup.Value = "A"

            Me.Modified = False

            Dim Searchfrm As New frmSearch
            AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
            If Not (m_tblActivityPlan Is Nothing OrElse m_tblActivityPlan.CustomerContactID.HasValue = False) OrElse Common.Product.Key.ToString.ToLower = "ensemblemanager" Then
                Searchfrm.Display(frmSearch.SearchType.Pupil, False, False)
            Else
                Searchfrm.Display(frmSearch.SearchType.PupilAndPupilPayer, False, False)
            End If

            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The academic year is taken to start in September, so months 1–8 belong to the previous year.
    ''' 15 Mar 2024 gives 2023; 20 Oct 2024 gives 2024.
    ''' </summary>
    Private Sub SelectAcademicYear()
        Dim tmpDate As Date = CType(Me.dtpStartDate.Value, Date)

        If tmpDate.Month < 9 Then
            cbxAcedemicYear.Value = tmpDate.Year - 1
        Else
            cbxAcedemicYear.Value = tmpDate.Year
        End If

    End Sub

    ''' <summary>
    ''' Validates the form, fills the tuition and detail records, lets PupilTuition attach
    ''' provisions, attendance and billing periods, records the result and raises RowModified. Each
    ''' failed check shows a message and returns False.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean
        If dgActivityPlan.ActiveRow Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select the activity plan", "Pupil Tuition")
            Return False
        End If

        If m_tblActivityPlan Is Nothing Then
            Using mySchedule As New Tortenix.Dashboard.Schedule(CoreV4.Common.ConnectionKey)
            End Using
            If m_tblActivityPlan Is Nothing Then
                CoreFunctions.ShowErrorMessage("The selected Activity Plan could not be found", "Pupil Tuition")
                Return False
            End If
        End If

        Dim Groupbool As Boolean = False
        If m_PupilId = Nothing Then
            CoreFunctions.ShowErrorMessage("Please select the pupil", "Pupil Tuition")
            Return False
        End If
        If cbxAssessment.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select an assessment", "Pupil Tuition")
            Return False
        End If
        If cbxGroup.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a teaching group", "Pupil Tuition")
            Return False
        End If
        ' Per-pupil charging ('P') needs a remission choice whenever remission is ticked. When the
        ' plan has no customer contact, the picked debtor goes on the tuition record.
        If m_tblActivityPlan.ChargeBasis = "P" Then
            If chkTuitionRemission.Checked = True AndAlso (cbxTuitionRemission.Value Is Nothing) Then
                CoreFunctions.ShowErrorMessage("Please select a tuition remission", "Pupil Tuition")
                Return False
            End If
            If Not m_tblActivityPlan.CustomerContactID.HasValue Then
                m_tblPupilTuition.Debtor = m_Debtor
            End If
        End If

        m_tblPupilTuition.BillingType = m_tblActivityPlan.BillingType
        ' Plans charged on basis 'T' get no activity rate here and, further down, no
        ' billing-period check.
        If m_tblActivityPlan.ChargeBasis <> "T" Then
            m_tblPupilTuition.ActivityRate = cbxActivityRate.Value
        End If

        'check pupil isn't already in lesson
        If Not ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).AllowDuplicatePupilTuition Then
            For Each pt As DataObject.Models.tblPupilTuitionDetail In
                (From tblPupilTuitionDetails In m_tblPupilTuition.tblPupilTuitionDetails
                 Where tblPupilTuitionDetails.ActivityPlan = m_tblActivityPlan.ActivityPlan)

                If (pt.tblPupilTuition.PupilID = m_PupilId) AndAlso (pt.EndDate Is Nothing OrElse pt.EndDate >= dtpStartDate.Value.date) Then
                    CoreFunctions.ShowErrorMessage("This pupil is already in this lesson", "Pupil Tuition")
                    Return False
                End If
            Next
        End If

        ' Plans with no customer contact need a charge under per-pupil charging, and either a
        ' payer or the school-billed flag. The product-key literal switches both checks off.
        If m_tblActivityPlan.CustomerContactID.HasValue = False AndAlso
                Common.Product.Key.ToString.ToLower <> "ensemblemanager" Then
            If m_tblActivityPlan.ChargeBasis = "P" Then
                If cbxActivityRate.Value Is Nothing Then
                    CoreFunctions.ShowErrorMessage("Please select the charge", "Pupil Tuition")
                    Return False
                End If
            End If

            If m_Debtor = Nothing AndAlso m_isSchoolCharged = False Then
                CoreFunctions.ShowErrorMessage("Please select the payer", "Pupil Tuition")
                Return False
            End If
        End If

        Dim Instrument As DataRow = Nothing

        Dim InstrumentID As Guid = Guid.Empty
        If Not Instrument Is Nothing Then
            InstrumentID = CType(Instrument("InstrumentId"), Guid)
        End If

        With m_tblPupilTuition
            .PupilID = m_PupilId
            .StartDate = dtpStartDate.Value
            .LastName = m_PupilLastName
            .FirstName = m_PupilFirstName
            If gbxCourse.Visible Then
            End If
        End With
        Dim provisionType As DataObject.Models.tblProvisionType
        Using tblProvisionType As New Tortenix.Dashboard.ProvisionType(CoreV4.Common.ConnectionKey)
            provisionType = tblProvisionType.GetProvisionType(m_tblActivityPlan.ProvisionType)
        End Using

        ' ParentalBilled is True exactly when the plan has no customer contact, and
        ' ChargedPerPupil exactly when ChargeBasis is 'P'.
        With m_tblPupilTuitionDetail
            .StartDate = dtpStartDate.Value
            .ActivityPlan = m_tblActivityPlan.ActivityPlan
            .ProvisionType = m_tblActivityPlan.ProvisionType
            .ParentalBilled = IIf(m_tblActivityPlan.CustomerContactID.HasValue = False, True, False)
            .ChargedPerPupil = IIf(m_tblActivityPlan.ChargeBasis = "P", True, False)
        End With

        ' For provision period type 'U' with an activity group of type 'C', the enrolment ends
        ' with the plan's latest provision, and the detail row ends on the same date.
        If provisionType.PeriodType = "U" AndAlso m_tblActivityGroup.ActivityType = "C" Then
            m_tblPupilTuition.FinishDate = m_tblActivityPlan.getLatesttblProvision.EndDate
            m_tblPupilTuitionDetail.EndDate = m_tblPupilTuition.FinishDate
        End If

        Dim LessonType As String

        ' Course mode (group box shown) forces lesson type 'O'; otherwise the option set's value
        ' is used.
        If gbxCourse.Visible Then
            LessonType = "O"
        Else
            LessonType = optLessonType.Value
        End If

        Dim TuitionBilling As PupilTuition.TuitionBilling = Nothing

        ' Billing details exist only for per-pupil charging; otherwise TuitionBilling stays
        ' Nothing. A plan with a customer contact bills that contact under the venue description,
        ' replacing any payer from the search. IIf evaluates both branches, so the remission combo
        ' is read even when unticked, but only the chosen value is stored.
        If m_tblActivityPlan.ChargeBasis = "P" Then
            If m_tblActivityPlan.CustomerContactID.HasValue = True Then
                m_Debtor = m_tblActivityPlan.CustomerContactID
                m_PayerName = m_tblActivityPlan.VenueDsc
            End If
            TuitionBilling = New PupilTuition.TuitionBilling() With {.Charge = IIf(m_tblActivityPlan.ChargeBasis = "P", cbxActivityRate.Value, m_tblActivityPlan.ActivityRate1),
                                                                     .Remission = IIf(chkTuitionRemission.Checked = True, cbxTuitionRemission.Value, Nothing),
                                                                     .Debtor = m_Debtor, .PayerName = m_PayerName
                                                                    }
        End If


        ' Offset is the pupil's start time minus the schedule's first lesson time, in minutes:
        ' 10:30 against 10:00 gives 630 − 600 = 30. It stays 0 when the time box is unticked or
        ' the schedule has no first lesson time.
        Dim pupilOffset As Integer = 0

        If chkTime.Checked Then
            If m_tblProvision.getLatestScheduleRow.FirstLessonTime.HasValue = True Then pupilOffset = (CDate(dtpStartTime.Value).Hour * 60 + CDate(dtpStartTime.Value).Minute) - (m_tblProvision.getLatestScheduleRow.FirstLessonTime.Value.Hour * 60 + m_tblProvision.getLatestScheduleRow.FirstLessonTime.Value.Minute)
        End If
        ' The teaching group comes from the combo only for lesson types 'G' and 'S', the types
        ' that show the combo; any other type stores 'A'.
        Dim tuitionInfo As New PupilTuition.TuitionInfo() With {.Assessment = cbxAssessment.Value,
                                                    .LessonType = LessonType,
                                                    .TeachingGroup = IIf(optLessonType.Value = "G" OrElse optLessonType.Value = "S", cbxGroup.Value, "A"),
                                                    .Duration = txtDuration.Value, .Offset = pupilOffset}
        tuitionInfo.Subject = cbxSubject.Value

        ' The service calls take a list of plans, so the chosen plan is wrapped in a one-item
        ' list.
        Dim tblActivityPlan As New List(Of DataObject.Models.tblActivityPlan)
        tblActivityPlan.Add(m_tblActivityPlan)
        Using pt As New PupilTuition(CoreV4.Common.ConnectionKey)
            pt.CheckPupilProvisions(m_tblPupilTuition, True, tuitionInfo, tblActivityPlan)
            pt.CheckPupilAttendance(m_tblPupilTuitionDetail, m_tblDiaryVenueList, tblActivityPlan)
            ' Billing periods are checked only for non-'T' plans, using the TuitionBilling built
            ' above.
            If m_tblActivityPlan.ChargeBasis <> "T" Then
                pt.CheckPupilBillingPeriod(m_tblPupilTuition, True, TuitionBilling)
            End If
        End Using

        m_tblPupilTuition.tblPupilTuitionDetails.Add(m_tblPupilTuitionDetail)

        ' Display fields are copied from the plan. The venue name is looked up from the plan's
        ' venue contact, whose ID must be present for Value to succeed.
        m_tblPupilTuition.CourseID = m_tblActivityPlan.CourseID
        m_tblPupilTuition.CourseModuleID = m_tblActivityPlan.CourseModuleID
        m_tblPupilTuition.LatestActivity = m_tblActivityPlan.ActivityPlanDsc
        m_tblPupilTuition.LatestTeachers = m_tblActivityPlan.Teachers
        Using contactService As New Tortenix.Dashboard.Contact(CoreV4.Common.ConnectionKey)
            m_tblPupilTuition.LatestVenue = contactService.GetContact(m_tblActivityPlan.VenueContactID.Value).ContactName
        End Using

        m_tblPupilTuitionList.Add(m_tblPupilTuition)

        RaiseEvent RowModified(m_tblPupilTuition, m_tblActivityPlan)

        ' For the pupil-course caller the form is hidden rather than closed, so its list of saved
        ' records survives.
        If m_SourceType = sourceType.PupilCourse Then
            Me.Hide()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Opens a payer-only search. The second Display argument is True only when the active plan's
    ''' venue contact category is 8. Assigning the WithEvents field attaches no handler by itself,
    ''' so SearchCompleted is wired in both branches.
    ''' </summary>
    Private Sub btnFindPayer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindPayer.Click
        Searchfrm = New frmSearch
        If Not m_tblActivityPlan Is Nothing AndAlso m_tblActivityPlan.VenueContactCategory = 8 Then
            AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
            Searchfrm.Display(frmSearch.SearchType.PupilPayer, True, False)
        Else
            AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
            Searchfrm.Display(frmSearch.SearchType.PupilPayer, False, False)
        End If
    End Sub
    Private Sub btnFindPupil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindPupil.Click
        Searchfrm = New frmSearch
        AddHandler Searchfrm.SearchCompleted, AddressOf Searchfrm_SearchComplete
        Searchfrm.Display(frmSearch.SearchType.Pupil, False, False)
    End Sub

    ''' <summary>
    ''' Shows the remission combo only while the box is ticked, which is also the only state in
    ''' which UpdateOK requires and stores a remission.
    ''' </summary>
    Private Sub chkTuitionRemission_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If chkTuitionRemission.Checked Then
            cbxTuitionRemission.Visible = True
        Else
            cbxTuitionRemission.Visible = False
        End If
        Modified = True
    End Sub

    ''' <summary>
    ''' Callback for every search and for Display's preset pupil. A Nothing argument leaves that
    ''' side unchanged. A payer with an empty ID means school billed: the debtor is cleared and
    ''' m_isSchoolCharged is set. Non-individual payers show ContactName, and individuals show
    ''' title, first and last name joined by spaces. Addresses keep only non-empty lines, each
    ''' ending in a line break. Modified is set even when both arguments are Nothing.
    ''' </summary>
    Private Sub Searchfrm_SearchComplete(ByVal PupilLKItem As dtoPupilLookup, ByVal PupilPayerLKItem As dtoDebtorLookup)
        If Not PupilLKItem Is Nothing Then
            m_PupilId = PupilLKItem.ID
            m_PupilFirstName = PupilLKItem.FirstName
            m_PupilLastName = PupilLKItem.LastName
            txtPupilName.Text = PupilLKItem.FirstName & " " & PupilLKItem.LastName
            Dim sbPupilAddress = New System.Text.StringBuilder
            If PupilLKItem.AddressLine1 <> "" Then sbPupilAddress.Append(PupilLKItem.AddressLine1 & vbCrLf)
            If PupilLKItem.AddressLine2 <> "" Then sbPupilAddress.Append(PupilLKItem.AddressLine2 & vbCrLf)
            If PupilLKItem.Town <> "" Then sbPupilAddress.Append(PupilLKItem.Town & vbCrLf)
            If PupilLKItem.County <> "" Then sbPupilAddress.Append(PupilLKItem.County & vbCrLf)
            If PupilLKItem.PostCode <> "" Then sbPupilAddress.Append(PupilLKItem.PostCode & vbCrLf)
            txtPupilAddress.Text = sbPupilAddress.ToString
        End If

        If Not PupilPayerLKItem Is Nothing Then
            If PupilPayerLKItem.ID = Guid.Empty Then
                m_Debtor = Nothing
                m_isSchoolCharged = True
                txtPayerName.Text = "School Billed"
                txtPayerAddress.Text = ""
            Else
                m_isSchoolCharged = False
                m_Debtor = PupilPayerLKItem.ID
                If PupilPayerLKItem.Individual = False Then
                    m_PayerName = PupilPayerLKItem.ContactName
                Else
                    m_PayerName = PupilPayerLKItem.ContactTitle & " " & PupilPayerLKItem.ContactFirstName & " " & PupilPayerLKItem.ContactLastName
                End If
                txtPayerName.Text = m_PayerName
                Dim sbPayerAddress = New System.Text.StringBuilder
                If PupilPayerLKItem.AddressLine1 <> "" Then sbPayerAddress.Append(PupilPayerLKItem.AddressLine1 & vbCrLf)
                If PupilPayerLKItem.AddressLine2 <> "" Then sbPayerAddress.Append(PupilPayerLKItem.AddressLine2 & vbCrLf)
                If PupilPayerLKItem.Town <> "" Then sbPayerAddress.Append(PupilPayerLKItem.Town & vbCrLf)
                If PupilPayerLKItem.County <> "" Then sbPayerAddress.Append(PupilPayerLKItem.County & vbCrLf)
                If PupilPayerLKItem.PostCode <> "" Then sbPayerAddress.Append(PupilPayerLKItem.PostCode & vbCrLf)
                txtPayerAddress.Text = sbPayerAddress.ToString
            End If
        End If

        Me.Modified = True

    End Sub

    Private Sub SetFormLayout()
    End Sub


    ''' <summary>
    ''' Runs on the picker's Validating event. It marks the form modified only when the date differs
    ''' from the one last recorded, then records the new date.
    ''' </summary>
    Private Sub validateStartDate()
        Dim currentDate As Date = Me.dtpStartDate.Value

        If currentDate <> m_currentStartDate Then
            Dim message As String = ""

            m_currentStartDate = currentDate
            Me.Modified = True
        End If
    End Sub

    Private Sub dtpStartDate_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dtpStartDate.Validating
        validateStartDate()
    End Sub

#Region "4.0 Namespace"

    ''' <summary>
    ''' Reloads the plan grid from the courses at the selected centre for the academic year and
    ''' start date, keeping only plans for the selected module. Each kept plan takes its current
    ''' duration, lesson day and lesson time from the first schedule of its first provision, so each
    ''' match needs at least one of each. The new list replaces the grid's data source.
    ''' </summary>
    Public Sub RefreshActivityPlans()
        Dim tblCourses As List(Of DataObject.Models.tblActivityPlan)
        Using crs As New Course(CoreV4.Common.ConnectionKey)
            tblCourses = crs.GetCoursesByVenue(cbxCentre.Value, cbxAcedemicYear.Value, dtpStartDate.Value)
        End Using
        Dim tblPlans = New List(Of DataObject.Models.tblActivityPlan)
        For Each p In tblCourses
            ' Comparing nullable Guids with = yields Nothing when either side is Nothing, and If
            ' treats that as False, so no plan is kept when no module is selected.
            If p.CourseModuleID = CType(cbxCourseModule.Value, Guid?) Then
                p.CurrentDuration = CInt(p.tblProvisions(0).tblSchedules(0).Duration)
                p.CurrentLessonDay = CInt(p.tblProvisions(0).tblSchedules(0).FirstLessonDay)
                p.CurrentLessonTime = p.tblProvisions(0).tblSchedules(0).FirstLessonTime
                tblPlans.Add(p)
            End If
        Next
        bsActivityPlan.DataSource = tblPlans
        If tblPlans.Count = 0 Then
            lblNoActivityPlans.Visible = True
        Else
            lblNoActivityPlans.Visible = False
        End If
    End Sub

#Region "Section Visibility"

    Private Sub group_SetVisibility(ByVal visible As Boolean)
        cbxGroup.Visible = visible
        lblGroup.Visible = visible
    End Sub

    Private Sub charge_SetVisibility(ByVal visible As Boolean)
        cbxActivityRate.Visible = visible
        lblActivityRate.Visible = visible
    End Sub

    ''' <summary>
    ''' Acts only when hiding, and then hides the finance controls; showing leaves them as they are.
    ''' </summary>
    Private Sub billing_SetVisibility(ByVal visible As Boolean)
        If Not visible Then finance_SetVisibility(visible)
    End Sub

    Private Sub provision_SetVisibility(ByVal visible As Boolean)
        lblAcademicYear.Visible = visible
        lblProvisionValue.Visible = visible
    End Sub

    ''' <summary>
    ''' The remission checkbox follows the flag. The combo is shown only when showing with the box
    ''' ticked, and is otherwise left untouched.
    ''' </summary>
    Private Sub finance_SetVisibility(ByVal visible As Boolean)
        chkTuitionRemission.Visible = visible
        If chkTuitionRemission.Checked = False Or visible = False Then
        Else
            cbxTuitionRemission.Visible = True
        End If
    End Sub


#End Region

    ''' <summary>
    ''' The teaching group is offered only for lesson types 'S' and 'G', the same types UpdateOK
    ''' reads it for.
    ''' </summary>
    Private Sub optLessonType_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLessonType.ValueChanged
        If optLessonType.Value = "S" OrElse optLessonType.Value = "G" Then
            group_SetVisibility(True)
        Else
            group_SetVisibility(False)
        End If
    End Sub


    ''' <summary>
    ''' Unticking hides the start time, and UpdateOK then leaves the offset at 0.
    ''' </summary>
    Private Sub chkTime_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTime.CheckedChanged
        If chkTime.Checked Then
            dtpStartTime.Visible = True
        Else
            dtpStartTime.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Only a rate that matches a list item recalculates the duration and marks the form modified.
    ''' </summary>
    Private Sub cbxActivityRate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If cbxActivityRate.IsItemInList Then
            refreshPupilDuration()
            Me.Modified = True
        End If
    End Sub

    ''' <summary>
    ''' Needs both a rate and an active plan; otherwise the duration is left as it is. The value
    ''' comes from GetPupilDuration for the rate and the current provision.
    ''' </summary>
    Private Sub refreshPupilDuration()
        If cbxActivityRate.Value Is Nothing OrElse m_tblActivityPlan Is Nothing Then Exit Sub
        txtDuration.Value = Education.Education.GetPupilDuration(CoreV4.Common.ConnectionKey, cbxActivityRate.Value, m_tblProvision)
    End Sub

    ''' <summary>
    ''' Makes the grid's active plan the current one and derives form defaults from it. The
    ''' activity's default subject is applied only when subjects are in use. The provision is the
    ''' one whose date range includes the start date, inclusive at both ends. If several match, the
    ''' last one wins; if none match, m_tblProvision keeps its earlier value. Its latest schedule
    ''' row supplies start time and duration, and a missing first lesson time unticks chkTime.
    ''' </summary>
    Private Sub dgActivityPlan_AfterRowActivate(sender As Object, e As EventArgs) Handles dgActivityPlan.AfterRowActivate
        Dim tblActivity As DataObject.Models.tblActivity
        Dim activityDate As Date

        m_tblActivityPlan = DirectCast(dgActivityPlan.ActiveRow.ListObject, DataObject.Models.tblActivityPlan)
        Using Activity As New Tortenix.Dashboard.Activity(CoreV4.Common.ConnectionKey)
            tblActivity = Activity.GetActivity(m_tblActivityPlan.Activity)
        End Using

        If m_UseSubject And tblActivity.DefaultSubject.HasValue Then
            cbxSubject.Value = tblActivity.DefaultSubject
        End If

        activityDate = Me.dtpStartDate.Value
        For Each p As DataObject.Models.tblProvision In m_tblActivityPlan.tblProvisions
            If activityDate >= p.StartDate AndAlso activityDate <= p.EndDate Then
                m_tblProvision = p
            End If
        Next

        If Not m_tblProvision.getLatestScheduleRow Is Nothing Then
            dtpStartTime.Value = m_tblProvision.getLatestScheduleRow.FirstLessonTime
            txtDuration.Value = m_tblProvision.getLatestScheduleRow.Duration
        End If
        If Not m_tblProvision.getLatestScheduleRow.FirstLessonTime.HasValue Then chkTime.Checked = False
    End Sub

    ''' <summary>
    ''' Reloads the module list for the chosen course. This handler is attached through Handles when
    ''' the control is created, so it runs before the plan-reload lambda added in addhandlers.
    ''' </summary>
    Private Sub cbxCourse_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbxCourse.ValueChanged
        If cbxCourse.IsItemInList Then
            ComboLookup.LookupCourseModule(cbxCourseModule, cbxCourse.Value)
        End If
    End Sub

#End Region



End Class
