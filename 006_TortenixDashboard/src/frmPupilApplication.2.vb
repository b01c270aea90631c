' Sets up a form for entering a pupil tuition application for either a school ("S") or a centre
' ("C") customer, in course mode or lesson mode. The constructor fills the lookup combos, loads
' the education and finance parameters, works out the current academic-year window and configures
' the course or lesson tab. CanShow reports False, after showing an error, when no school or
' centre record exists for the customer type. NewApplication prepares a blank record by chaining
' customer, activity plan and provision lookups, while Display loads an existing record. Both then
' render through DisplayApplication.
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Tortenix.Manager.DataProxy

Partial Public Class frmPupilApplication
    Inherits frmInputBase

#Region " Class Variables "
    Private m_ReCalculatePending As Boolean = False
    ''' <summary>
    ''' SetFunctionKey treats every value except "S" as a centre, while NewApplication treats every
    ''' value except "C" as a school.
    ''' </summary>
    Private m_CustomerType As String = ""
    ''' <summary>
    ''' Set to True by NewApplication and to False by Display.
    ''' </summary>
    Private isNewApplication As Boolean = False
    Private handlersAdded As Boolean = False
    Private m_CurrentCustomerID As Guid = Guid.Empty
    Private m_ActivityPlanChange As Boolean = False
    Private m_ProvisionChange As Boolean = False

    Private m_PaymentTypeChanged As Boolean = False
    Private m_CreditBased As Boolean = False

#End Region

    Protected Overrides Sub SetFunctionKey()
        If m_CustomerType = "S" Then
            m_FunctionKey = "EnterSchoolTuitionApplication"
        Else
            m_FunctionKey = "EnterCentreTuitionApplication"
        End If
    End Sub

    Public Sub New(ByVal CustomerType As String, ByVal CourseApplication As Boolean)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Assigned before the lookups because the course-or-lesson branch further down reads it.
        isCourseApplication = CourseApplication
        m_CustomerType = CustomerType

        Tortenix.Dashboard.ComboLookup.LookupAssessment(cbxAssessment)
        Tortenix.Dashboard.ComboLookup.LookupTeachingGroup(cbxGroup) : cbxGroup.Value = "A"
        Tortenix.Dashboard.ComboLookup.LookupRemission(cbxTuitionRemission)
        Tortenix.Dashboard.ComboLookup.LookupRemission(cbxHireRemission)
        Tortenix.Dashboard.ComboLookup.LookupSubsidy(cbxSubsidy)
        Tortenix.Dashboard.ComboLookup.LookupSubsidy(cbxHireSubsidy)
        ' The tuition and hire rate combos come from the same lookup with different type codes.
        Tortenix.Dashboard.ComboLookup.LookupActivityRate(cbxActivityRate, "P", False)
        Tortenix.Dashboard.ComboLookup.LookupActivityRate(cbxHireRate, "H", False)
        Tortenix.Dashboard.ComboLookup.LookupSubject(cbxSubject)
        Tortenix.Dashboard.ComboLookup.LookupProvisionType(cbxProvisionType)

        Tortenix.Dashboard.ComboLookup.LookupInvoiceSet(cbxInvoiceSet)

        mParameterEducation = ParameterEducation.tblParameterEducation(ConnectionKey)
        mParameterFinance = ParameterFinance.tblParameterFinance(ConnectionKey)

        ' Example: with a start month of 9 and today in month 3 of year Y, the start year is Y-1,
        ' so the window runs from the 1st of month 9 of Y-1 to the last day of month 8 of Y.
        Dim startYear As Int16 = IIf(Date.Now.Month >= mParameterEducation.StartAcademicYearMonth, Date.Now.Year, Date.Now.Year - 1)
        m_AcademicYearFromDate = New Date(startYear, mParameterEducation.StartAcademicYearMonth, 1)
        ' Subtracting one day makes the end inclusive: it is the day before the next academic year
        ' starts.
        m_AcademicYearToDate = m_AcademicYearFromDate.AddYears(1).AddDays(-1)

        If isCourseApplication Then
            tcCourses.Tabs("Courses").Selected = True
            Tortenix.Dashboard.ComboLookup.LookupCourse(cbxCourse)
            Tortenix.Dashboard.ComboLookup.LookupCourseModule(cbxModule, cbxCourse.Value)
            ' When the selected course has modules, the selected module's lookup object supplies
            ' the default activity rate.
            If cbxModule.Rows.Count <> 0 Then
                Dim CourseModuleLookup As Tortenix.DataObject.dtoCourseModuleLookup = cbxModule.SelectedRow.ListObject
                cbxActivityRate.Value = CourseModuleLookup.DefaultActivityRate
            Else
                ' With no course row selected, the user is asked to create courses; otherwise the
                ' selected course is reported as having no modules.
                If cbxCourse.SelectedRow Is Nothing Then
                    Tortenix.CoreV4.CoreFunctions.ShowInformation("Please define some courses before entering applications.", "Course")
                Else
                    CoreFunctions.ShowInformation(String.Format("Course {0} has no modules defined. Please add a module to this course before creating applications.", cbxCourse.SelectedRow.Cells("CourseDsc").Value), "Course")
                End If

            End If
        Else
            tcCourses.Tabs("Lessons").Selected = True
            ' The invoice set picker is shown only when both finance flags are on.
            If (mParameterFinance.UseInvoiceSets AndAlso mParameterFinance.CreateInvoiceWithApplication) Then
                cbxInvoiceSet.Visible = True
                lblInvoiceSet.Visible = True
            Else
                cbxInvoiceSet.Visible = False
                lblInvoiceSet.Visible = False
            End If
            Tortenix.Dashboard.ComboLookup.LookupResourceGroup(cbxResource)
            m_htTeachers = New Hashtable()
            Dim lstTeacher As List(Of Tortenix.DataObject.dtoTeacherLookup)
            Using oTeacher As New Teacher(ConnectionKey)
                lstTeacher = oTeacher.TeacherLookup(False)
            End Using

            For Each oRow As Tortenix.DataObject.dtoTeacherLookup In lstTeacher
                ' Maps each teacher ID to a "first last" display name; Hashtable.Add throws if the
                ' same ID appears twice.
                m_htTeachers.Add(oRow.ID, String.Format("{0} {1}", oRow.FirstName, oRow.LastName))
            Next

            optPaymentType.Value = 5
            txtChequeNo.Visible = False
            lblTotalPaid.Visible = False
            txtTotalPaid.Visible = False
            txtTotalPaid.Text = Format(0, "currency")

            ' Only "S" and "C" relabel the second hire option; any other type keeps its designer
            ' text.
            If CustomerType = "S" Then
                optHire.Items(1).DisplayText = "Schools"
            ElseIf CustomerType = "C" Then
                optHire.Items(1).DisplayText = "Centres"
            End If
        End If
    End Sub

#Region " Methods & Functions "

    Public Function CanShow() As Boolean

        ' Both managers are created whatever the customer type. A type other than "S" or "C" skips
        ' both checks and returns True.
        Using oCentre As New Centre(ConnectionKey)
            Using oSchool As New School(ConnectionKey)

                If m_CustomerType = "S" Then
                    If oSchool.SchoolLookup(False).Count = 0 Then
                        CoreFunctions.ShowErrorMessage("Please create a school record before using this function", "Application")
                        Return False
                    End If
                ElseIf m_CustomerType = "C" Then
                    If oCentre.CentreLookup(False).Count = 0 Then
                        CoreFunctions.ShowErrorMessage("Please create a centre record before using this function", "Application")
                        Return False
                    End If
                End If

            End Using
        End Using

        Return True

    End Function

    Public Sub NewApplication()

        isNewApplication = True

        optActivityPlan.Value = "E"

        TortenixCoachRoute1.Display()
        tcActivityPlan.Tabs("ExistingActivityPlan").Selected = True

        StandAloneMode = True

        If m_CustomerType = "C" Then
            Me.InitialiseFunction()
            lblCustomer.Text = "Centre:"
            ' The customer combo is filled only when provision types exist. Otherwise it is
            ' emptied, which in turn empties the activity plan and provision combos below.
            If cbxProvisionType.Rows.Count <> 0 Then
                ComboLookup.LookupCentre(cbxCustomer)
            Else
                Tortenix.CoreV4.ComboLookupBase.SetEmpty(cbxCustomer)
            End If
            chkSubsidy.Visible = False
            Me.Text = "Application for Centre Tuition"
        Else
            Me.InitialiseFunction()
            lblCustomer.Text = "School:"
            If cbxProvisionType.Rows.Count <> 0 Then
                ComboLookup.LookupSchool(cbxCustomer)
            Else
                Tortenix.CoreV4.ComboLookupBase.SetEmpty(cbxCustomer)
            End If

            Me.Text = "Application for School Tuition"
        End If

        ' Course mode filters plans by the selected module, while lesson mode filters them by
        ' provision type. Both limit plans to the academic-year window.
        If cbxCustomer.Rows.Count <> 0 Then
            If Me.isCourseApplication Then
                ComboLookup.LookupActivityPlan(cbxActivityPlan, cbxCustomer.Value, Guid.Empty, cbxModule.Value, m_AcademicYearFromDate, m_AcademicYearToDate, Guid.Empty)
            Else
                ComboLookup.LookupActivityPlanWithoutSchoolBilled(cbxActivityPlan, cbxCustomer.Value, Guid.Empty, m_AcademicYearFromDate, m_AcademicYearToDate, cbxProvisionType.Value)
            End If
        Else
            Tortenix.CoreV4.ComboLookupBase.SetEmpty(cbxActivityPlan)
        End If

        If cbxActivityPlan.Rows.Count <> 0 Then
            ComboLookup.LookupProvision(cbxProvision, cbxActivityPlan.Value)
            Dim oProvisionRow As Infragistics.Win.UltraWinGrid.UltraGridRow = Nothing
            For Each oRow As Infragistics.Win.UltraWinGrid.UltraGridRow In cbxProvision.Rows
                ' The first row is always taken, then replaced by any later row that starts after
                ' the current pick and before today. Example: rows starting 30 days ago, 60 days
                ' ago, 10 days ago and 5 days ahead end on the row from 10 days ago.
                If oProvisionRow Is Nothing OrElse (oProvisionRow.Cells("StartDate").Value < oRow.Cells("StartDate").Value AndAlso oRow.Cells("StartDate").Value < Date.Today) Then
                    oProvisionRow = oRow
                End If
            Next

            cbxProvision.SelectedRow = oProvisionRow
            ' The application start date defaults to the chosen provision's start.
            If cbxProvision.SelectedRow IsNot Nothing Then dtStartDate.Value = cbxProvision.SelectedRow.Cells("StartDate").Value
        Else
            Tortenix.CoreV4.ComboLookupBase.SetEmpty(cbxProvision)
        End If

        ' The tuition credits group is shown only when a real rate is selected and that rate is
        ' credit based.
        If cbxActivityRate.Value IsNot Nothing AndAlso cbxActivityRate.Value <> Guid.Empty Then
            Dim oActivityRate As tblActivityRate
            Using oActivityRateMngr As New ActivityRate(ConnectionKey)
                oActivityRate = oActivityRateMngr.GetActivityRate(cbxActivityRate.Value)
            End Using

            If oActivityRate.CreditBased Then
                gbxTuitionCredits.Visible = True
            Else
                gbxTuitionCredits.Visible = False
            End If
        Else
            gbxTuitionCredits.Visible = False
        End If

        ' Gives DisplayApplication a fresh record that already carries the customer type.
        m_tblPupilApplication = New tblPupilApplication
        m_tblPupilApplication.CustomerType = m_CustomerType

        DisplayApplication()

        ' A pupil and pupil-payer search opens straight away, and its result arrives through
        ' SearchCompleted.
        frmSearch = New Tortenix.Dashboard.frmSearch
        AddHandler frmSearch.SearchCompleted, AddressOf SearchCompleted
        frmSearch.Display(Tortenix.Dashboard.frmSearch.SearchType.PupilAndPupilPayer, False, False)

        ' Handlers are attached only after every control above has been populated.
        AddHandlers()
    End Sub

    Public Sub Display(ByVal tblPupilApplication As tblPupilApplication, ByVal dModified As [Delegate])

        ' Replaces any record prepared earlier and clears the new-application flag, so
        ' DisplayApplication renders the supplied record.
        m_tblPupilApplication = tblPupilApplication
        isNewApplication = False

        DisplayApplication()

    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Declared as a plain field and set only in the constructor. SetFunctionKey does not use it;
    ''' that method chooses its key from the customer type alone.
    ''' </summary>
    Dim isCourseApplication As Boolean = False

#End Region

#Region " Events "

    Public Event ApplicationModified As ApplicationModifiedEventHandler

#End Region

End Class
