' Collects the filters for pupil registers and pupil listings and turns them into one
' stored-procedure report for the print base form. The filters are venue (school or centre),
' teacher, activity, activity plan, area, faculty, date range, activity type and register
' population mode. The form is opened through Display, PrintFromRecordCard or RecordCardDisplay,
' and the first two record the chosen report in m_ReportName. The CheckedChanged handlers then
' keep the prompts mutually consistent by showing, hiding and clearing related tick boxes and
' combos. DefineReports later reads m_ReportName and the controls together to pick a layout, fill
' parameters and choose the procedure. ProcessReportObject and SetRelationships then adjust group
' page breaks and relate the returned tables.
Imports Tortenix.CoreV4
Imports Tortenix.Insight
Imports Tortenix.Models
Imports Tortenix.Manager.DataObject

''' <summary>
''' One form serves every member of ReportNameEnum, so most behaviour branches on m_ReportName
''' rather than on separate forms.
''' </summary>
Public Class frmPrintPupilRegister
    Inherits frmPrintBase

    ''' <summary>
    ''' The key is fixed at "Register" whichever report from the enum is being printed.
    ''' </summary>
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "Register"
    End Sub

#Region " Public & Private Enums "

    ''' <summary>
    ''' The numeric values matter because PrintFromRecordCard assigns params(1), an untyped Object,
    ''' straight into m_ReportName, so a caller passing 2 gets PupilListByCentre. Display and
    ''' PrintFromRecordCard each branch on only some members, and any other member leaves the
    ''' designer layout in place.
    ''' </summary>
    Public Enum ReportNameEnum As Integer
        PupilRegisterByTeacher = 0
        PupilListBySchool = 1
        PupilListByCentre = 2
        PupilListByTeacher = 3
        PupilListByPupilSchool = 4
        PupilContactList = 5
        PupilRegisterBySchool = 6
        PupilListByCourse = 7
    End Enum

    ''' <summary>
    ''' Read by the radio and activity-plan handlers and by DefineReports. It is left at its default
    ''' of 0 (PupilRegisterByTeacher) when the form is opened only through RecordCardDisplay, which
    ''' never assigns it.
    ''' </summary>
    Private m_ReportName As ReportNameEnum

#End Region

    Public Sub New()
        MyBase.New
        InitializeComponent()

        ' Every combo is filled once here, before any entry point sets a value, so a later Value
        ' assignment has a populated list to match against.
        Call ComboLookup.LookupSchool(cbxSchool)
        Call ComboLookup.LookupCentre(cbxCentre)
        Call ComboLookup.LookupTeacher(cbxTeacher)
        Call ComboLookup.LookupArea(cbxArea)
        Call ComboLookup.LookupFaculty(cbxFaculty)

        ' The activity list is filtered by the code string "TWCM" as given.
        Call ComboLookup.LookupActivity(cbxActivity, "TWCM")

        ' Each flag from the education parameter table hides one optional prompt.
        ' chkTeacher_CheckedChanged later re-shows chkArea and chkFaculty based on the plugin
        ' check alone, not on these flags.
        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseArea = False Then
            chkArea.Visible = False
        End If
        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseFaculty = False Then
            chkFaculty.Visible = False
        End If
        If ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseActivityGroups = False Then
            gbxActivityType.Visible = False
        End If

    End Sub

#Region "WCF Streaming related procedures/functions"

    ''' <summary>
    ''' The delegate receives FunctionKey and an empty list that it must fill: index 0 with the
    ''' venue or teacher id and index 1 with the report number. Its Boolean result decides whether
    ''' anything happens, and on False the form is never shown.
    ''' </summary>
    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As [Delegate])

        Dim params As New List(Of Object)
        If dGetReportParameters.DynamicInvoke(FunctionKey, params) Then
            ' Show runs before the pre-fill, so the Load handler, and with it InitialiseFunction,
            ' has already run when the locked values below are applied.
            Show()

            ' A number outside the enum matches no Case, leaving the controls untouched while the
            ' ribbon still receives the current title.
            m_ReportName = params(1)
            Select Case m_ReportName
                Case ReportNameEnum.PupilListByCentre
                    Me.Text = "Print Centre Pupil List"

                    ' Checking rdoCentre raises rdoCentre_CheckedChanged, which clears chkCentre.
                    ' chkCentre must therefore be ticked after the radio, and ticking it makes
                    ' cbxCentre visible through chkCentre_CheckedChanged.
                    rdoCentre.Checked = True
                    rdoCentre.Enabled = False
                    rdoSchool.Enabled = False
                    chkCentre.Checked = True
                    chkCentre.Enabled = False
                    ' Setting the value raises cbxCentre_ValueChanged, but RefreshActivityPlans
                    ' does nothing here because the radio handler has just unticked
                    ' chkActivityPlan.
                    cbxCentre.Value = params(0)
                    cbxCentre.ReadOnly = True
                    TortenixDateRange1.Focus()

                Case ReportNameEnum.PupilListBySchool
                    Me.Text = "Print School Pupil List"

                    ' Same ordering as the centre case: rdoSchool_CheckedChanged unticks
                    ' chkSchool, so the tick and value have to follow the radio.
                    rdoSchool.Checked = True
                    rdoCentre.Enabled = False
                    rdoSchool.Enabled = False
                    chkSchool.Checked = True
                    chkSchool.Enabled = False
                    cbxSchool.Value = params(0)
                    cbxSchool.ReadOnly = True

                Case ReportNameEnum.PupilListByTeacher
                    Me.Text = "Print Teacher Pupil List"

                    ' Ticking chkTeacher shows cbxTeacher and hides the area and faculty prompts.
                    ' Hiding pnlTeacherOptions stops the locked teacher from being changed,
                    ' although unticking chkActivityPlan later re-shows that panel for every
                    ' report except PupilListBySchool.
                    cbxTeacher.Value = params(0)
                    chkTeacher.Checked = True
                    cbxTeacher.ReadOnly = True
                    chkTeacher.Enabled = False
                    pnlTeacherOptions.Visible = False

                Case ReportNameEnum.PupilRegisterByTeacher
                    Me.Text = "Print Pupil Register"

                    cbxTeacher.Value = params(0)
                    chkTeacher.Checked = True
                    cbxTeacher.ReadOnly = True
                    chkTeacher.Enabled = False
                    pnlTeacherOptions.Visible = False
                    ' Only the two register variants expose gbxRegisterType.
                    gbxRegisterType.Visible = True

                Case ReportNameEnum.PupilRegisterBySchool
                    Me.Text = "Print Pupil Register"

                    rdoSchool.Checked = True
                    rdoCentre.Enabled = False
                    rdoSchool.Enabled = False
                    chkSchool.Checked = True
                    chkSchool.Enabled = False
                    cbxSchool.Value = params(0)
                    cbxSchool.ReadOnly = True
                    gbxRegisterType.Visible = True

            End Select

            ' The ribbon caption always mirrors the title chosen above.
            MyBase.RibbonText = Me.Text

        End If

    End Sub

    ''' <summary>
    ''' This is the menu entry point: it records the report, rearranges prompts for it and opens the
    ''' form modelessly. Load therefore runs at the final Show, after the layout has been set.
    ''' </summary>
    Public Overloads Sub Display(ByVal reportName As ReportNameEnum)

        m_ReportName = reportName

        Select Case m_ReportName

            Case ReportNameEnum.PupilListByCentre
                ' Centre-only lists hide both venue radios. DefineReports compensates for the
                ' unchecked rdoCentre by testing m_ReportName in its centre validation.
                rdoCentre.Visible = False
                rdoSchool.Visible = False
                cbxSchool.Visible = False
                ' The centre tick box and combo both move to Top = 223 so they sit on one row
                ' after the radios and school controls disappear.
                cbxCentre.Top = 223
                chkCentre.Top = 223
                chkCentre.Visible = True
                chkSchool.Visible = False


                Me.Text = "Print Centre Pupil List"
                ' This default is read by ProcessReportObject: "V" turns on a new page at each
                ' Group_VenueID band.
                optPageBreaks.Value = "V"
                pnlTeacherPrompts.Visible = False
                gbxRegisterType.Visible = False
                rdoActivityTypeWiderOpps.Visible = False

            ' Laid out like the centre list, but the page-break and report-order groups are also
            ' hidden, so the "V" break is fixed for this report.
            Case ReportNameEnum.PupilListByPupilSchool
                rdoCentre.Visible = False
                rdoSchool.Visible = False
                cbxSchool.Visible = False
                cbxCentre.Top = 223
                chkCentre.Top = 223
                chkCentre.Visible = True
                chkSchool.Visible = False

                Me.Text = "Print Centre Pupil List by School"
                optPageBreaks.Value = "V"
                pnlTeacherPrompts.Visible = False
                gbxRegisterType.Visible = False
                rdoActivityTypeWiderOpps.Visible = False

                gbxPageBreaks.Visible = False
                gbxCentreReportOrder.Visible = False

            ' Unlike the two centre lists, the Wider Opportunities activity-type radio stays
            ' available here.
            Case ReportNameEnum.PupilListBySchool
                rdoCentre.Visible = False
                rdoSchool.Visible = False
                cbxCentre.Visible = False
                cbxSchool.Top = 223
                chkSchool.Top = 223
                chkCentre.Visible = False
                chkSchool.Visible = True
                Me.Text = "Print School Pupil List"
                optPageBreaks.Value = "V"
                pnlTeacherPrompts.Visible = False
                gbxRegisterType.Visible = False

            Case ReportNameEnum.PupilListByTeacher
                Me.Text = "Print Teacher Pupil List"
                ' "T" makes every Group_TeacherID band start a new page.
                optPageBreaks.Value = "T"
                pnlTeacherPrompts.Visible = True
                gbxRegisterType.Visible = False

            Case ReportNameEnum.PupilRegisterByTeacher
                Me.Text = "Print Pupil Register"
                ' "A" makes every Group_ActivityPlan band start a new page.
                optPageBreaks.Value = "A"
                pnlTeacherPrompts.Visible = True
                gbxRegisterType.Visible = True

            ' No page-break default is assigned, and gbxPageBreaks is hidden, so optPageBreaks
            ' keeps whatever value it already has.
            Case ReportNameEnum.PupilContactList
                Me.Text = "Print Teacher Pupil Contact List"
                pnlTeacherPrompts.Visible = True
                gbxRegisterType.Visible = False
                gbxPageBreaks.Visible = False

        End Select

        MyBase.RibbonText = Me.Text

        Show()

    End Sub

    ''' <summary>
    ''' This opens the form modally with a teacher taken from the row's "TeacherID" column;
    ''' DataRow.Item throws ArgumentException if that column is absent. FunctionListID is not read,
    ''' and m_ReportName keeps its previous or default value.
    ''' </summary>
    Public Sub RecordCardDisplay(FunctionListID As Integer, dr As DataRow)
        cbxTeacher.Value = dr.Item("TeacherID")
        chkTeacher.Checked = True
        MyBase.ShowDialog()
    End Sub

#End Region

#Region "Form-specific procedures/functions"

    ''' <summary>
    ''' Choosing schools shows the school tick box unticked with its combo hidden until ticked, and
    ''' clears every centre control. The Else branch runs when the centre radio takes over, and
    ''' restores the centre report order only for PupilListByTeacher.
    ''' </summary>
    Private Sub rdoSchool_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoSchool.CheckedChanged
        If rdoSchool.Checked Then
            chkSchool.Visible = True
            chkSchool.Checked = False
            cbxSchool.Visible = False
            chkCentre.Visible = False
            chkCentre.Checked = False
            cbxCentre.Visible = False
            gbxCentreReportOrder.Visible = False
        Else
            If m_ReportName = ReportNameEnum.PupilListByTeacher Then
                gbxCentreReportOrder.Visible = True
            End If
            chkSchool.Visible = False
        End If

        '15jul2010
        chkActivityPlan.Checked = False
        chkActivityPlan.Visible = False
    End Sub

    ''' <summary>
    ''' Choosing centres forces the Tuition activity type and hides Wider Opportunities. The
    ''' report-order group appears for the two teacher reports because DefineReports consults
    ''' optReportOrder for them whenever rdoSchool is not checked.
    ''' </summary>
    Private Sub rdoCentre_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCentre.CheckedChanged
        If rdoCentre.Checked Then
            chkCentre.Visible = True
            chkCentre.Checked = False
            chkSchool.Visible = False
            cbxSchool.Visible = False
            If m_ReportName = ReportNameEnum.PupilListByTeacher Or m_ReportName = ReportNameEnum.PupilRegisterByTeacher Then
                gbxCentreReportOrder.Visible = True
            End If
            rdoActivityTypeTuition.Checked = True
            rdoActivityTypeWiderOpps.Visible = False
        Else
            chkCentre.Visible = False
            gbxCentreReportOrder.Visible = False
            rdoActivityTypeWiderOpps.Visible = True
        End If

        '15/07/10
        chkActivityPlan.Checked = False
        chkActivityPlan.Visible = False
    End Sub

    ''' <summary>
    ''' Teacher and area/faculty filters are kept exclusive on screen. Whenever the teacher box is
    ''' unticked, the area and faculty tick boxes reappear unticked when plugin "Area" is enabled,
    ''' so DefineReports sends Guid.Empty for them until the user ticks one.
    ''' </summary>
    Private Sub chkTeacher_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTeacher.CheckedChanged
        If chkTeacher.Checked Then
            cbxTeacher.Visible = True

            chkArea.Visible = False
            chkFaculty.Visible = False
            cbxFaculty.Visible = False
            cbxArea.Visible = False
        Else
            cbxTeacher.Visible = False

            If CoreV4.Common.PluginDefinition.IsEnabled("Area") Then
                chkArea.Visible = True
                chkArea.Checked = False
                cbxArea.Visible = False
            End If

            If CoreV4.Common.PluginDefinition.IsEnabled("Area") Then
                chkFaculty.Visible = True
                chkFaculty.Checked = False
                cbxFaculty.Visible = False
            End If

        End If
    End Sub

    Private Sub chkActivity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActivity.CheckedChanged
        ' The combo is only shown while the tick box is set; DefineReports likewise reads
        ' cbxActivity only when chkActivity is ticked.
        If chkActivity.Checked Then
            cbxActivity.Visible = True
        Else
            cbxActivity.Visible = False
        End If


    End Sub


    ''' <summary>
    ''' The activity-plan tick box is offered only once a school is ticked, because
    ''' RefreshActivityPlans needs a venue id to look plans up. Unticking the school clears and
    ''' hides both plan controls.
    ''' </summary>
    Private Sub chkSchool_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchool.CheckedChanged
        If chkSchool.Checked Then
            cbxSchool.Visible = True

            chkActivityPlan.Visible = True
            chkActivityPlan.Checked = False
        Else
            cbxSchool.Visible = False
            chkActivityPlan.Checked = False
            chkActivityPlan.Visible = False
            cbxActivityPlan.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Mirrors chkSchool_CheckedChanged for centres. On untick, cbxActivityPlan is hidden
    ''' indirectly: clearing chkActivityPlan raises its handler only when it was ticked, and that
    ''' handler hides the combo.
    ''' </summary>
    Private Sub chkCentre_CheckedChanged(sender As Object, e As EventArgs) Handles chkCentre.CheckedChanged
        If chkCentre.Checked Then
            cbxCentre.Visible = True

            '03/08/10
            chkActivityPlan.Visible = True
            chkActivityPlan.Checked = False

        Else
            cbxCentre.Visible = False
            chkActivityPlan.Checked = False
            chkActivityPlan.Visible = False

        End If
    End Sub

    Private Sub chkArea_CheckedChanged(sender As Object, e As EventArgs) Handles chkArea.CheckedChanged
        If chkArea.Checked Then
            cbxArea.Visible = True
        Else
            cbxArea.Visible = False
        End If
    End Sub

    Private Sub chkFaculty_CheckedChanged(sender As Object, e As EventArgs) Handles chkFaculty.CheckedChanged
        If chkFaculty.Checked Then
            cbxFaculty.Visible = True
        Else
            cbxFaculty.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Load fires on the first Show or ShowDialog. That is after the layout in Display, but before
    ''' the pre-fill in PrintFromRecordCard.
    ''' </summary>
    Private Sub frmPrintPupilRegister_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call InitialiseFunction()
    End Sub

    '15jul2010
    Private Sub chkActivityPlan_CheckedChanged(sender As Object, e As EventArgs) Handles chkActivityPlan.CheckedChanged

        ' An activity plan replaces the teacher, activity, area and faculty filters, so each is
        ' unticked and DefineReports sends Guid.Empty for them. Unticking chkTeacher first lets
        ' its handler re-show chkArea and chkFaculty, which the next lines then clear.
        If chkActivityPlan.Checked Then
            chkTeacher.Checked = False
            pnlTeacherPrompts.Visible = False

            cbxActivityPlan.Visible = True
            chkActivity.Checked = False
            chkActivity.Visible = False
            chkArea.Checked = False
            chkFaculty.Checked = False

            ' The list is loaded only after the tick, because RefreshActivityPlans returns
            ' immediately while chkActivityPlan is clear.
            RefreshActivityPlans()

        Else

            ' The school list never restores the teacher panels. Every other report regains them,
            ' including a teacher-locked record-card print that had hidden pnlTeacherOptions.
            If m_ReportName <> ReportNameEnum.PupilListBySchool Then
                pnlTeacherOptions.Visible = True
                pnlTeacherPrompts.Visible = True
            End If
            chkActivity.Visible = True

            cbxActivityPlan.Visible = False

        End If

    End Sub

    '15jul2010
    Private Sub RefreshActivityPlans()

        ' Plans are fetched for the ticked venue, using the date range and provision type as they
        ' stand at the time of the call. If both venue boxes were ticked, the centre lookup would
        ' run second and overwrite the school one, though the radio handlers keep only one tick
        ' box visible.
        If chkActivityPlan.Checked Then
            If chkSchool.Checked Then
                ComboLookup.LookupActivityPlan(cbxActivityPlan, CType(cbxSchool.Value, Guid), Guid.Empty, TortenixDateRange1.FromDate, TortenixDateRange1.ToDate, TortenixDateRange1.ProvisionType)
            End If
            If chkCentre.Checked Then
                ComboLookup.LookupActivityPlan(cbxActivityPlan, CType(cbxCentre.Value, Guid), Guid.Empty, TortenixDateRange1.FromDate, TortenixDateRange1.ToDate, TortenixDateRange1.ProvisionType)
            End If
        End If

    End Sub

    '15jul2010
    Private Sub cbxCentre_ValueChanged(sender As Object, e As EventArgs) Handles cbxCentre.ValueChanged
        ' The refresh happens only when the typed value matches a list entry, so the Guid cast in
        ' RefreshActivityPlans is given a listed value.
        If cbxCentre.IsItemInList Then
            RefreshActivityPlans()
        End If
    End Sub

    '15jul2010
    Private Sub cbxSchool_ValueChanged(sender As Object, e As EventArgs) Handles cbxSchool.ValueChanged
        If cbxSchool.IsItemInList Then
            RefreshActivityPlans()
        End If
    End Sub

#End Region

#Region "Reporting"

    ''' <summary>
    ''' Nothing is added when any check fails. Reports is cleared only after validation passes, so a
    ''' rejected attempt leaves the previous report list as it was. Each successful call adds
    ''' exactly one report.
    ''' </summary>
    Protected Overrides Sub DefineReports()

        ' The checks run in this order and show only the first failure. A venue is required only
        ' when its radio and its tick box are both set (or, for the centre lists whose radios
        ' Display hides, the tick box alone).
        If (rdoCentre.Checked OrElse m_ReportName = ReportNameEnum.PupilListByCentre OrElse m_ReportName = ReportNameEnum.PupilListByPupilSchool) AndAlso chkCentre.Checked AndAlso cbxCentre.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select a centre", Me.Text)
        ElseIf rdoSchool.Checked AndAlso chkSchool.Checked AndAlso cbxSchool.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select a school", Me.Text)
        ElseIf chkActivity.Checked AndAlso cbxActivity.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select an activity", Me.Text)
        ElseIf chkTeacher.Checked AndAlso cbxTeacher.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select a teacher", Me.Text)
        Else
            ' An invalid date range ends the call here, with the report list still untouched.
            If Not TortenixDateRange1.ValidateDateRange Then Return

            ' This string is appended to every report title built below.
            Dim strDateRange As String = TortenixDateRange1.getDateRangeString

            Reports.Clear()
            Dim rpt As Report = Nothing

            Select Case m_ReportName

                ' Courses selects the course layout; tuition and any other activity type use the
                ' plain centre layout.
                Case ReportNameEnum.PupilListByCentre

                    If rdoActivityTypeCourses.Checked Then

                        rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilListingByCentreCourse")
                        rpt.RunTimeLocalFields.Add("__ReportTitle", String.Format("Course Listing {0}", strDateRange))

                    Else

                        rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilListingByCentre")
                        rpt.RunTimeLocalFields.Add("__ReportTitle", "Centre Pupil Listing " & strDateRange)

                    End If

                    ' "C" marks the venue as a centre. When chkCentre is clear, Guid.Empty is sent
                    ' in place of a venue id.
                    rpt.ReportSQLCommand.Parameters.AddWithValue("@CustomerType", "C")

                    If chkCentre.Checked Then
                        rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", cbxCentre.Value)
                    Else
                        rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", System.Guid.Empty)
                    End If

                    '28Jul2010
                    If OptPopulateRegister.Value = "P" OrElse OptPopulateRegister.Value = "A" Then
                        rpt.ReportSQLCommand.Parameters.AddWithValue("@PupilSchoolId", Guid.Empty)
                    End If


                ' There is one layout for this report; only the title varies with the activity
                ' type, and @PupilSchoolId is always sent whatever the populate mode.
                Case ReportNameEnum.PupilListByPupilSchool

                    rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilListingByPupilSchool")
                    If rdoActivityTypeCourses.Checked Then
                        rpt.RunTimeLocalFields.Add("__ReportTitle", "List of Pupils attending courses and events during " & strDateRange)
                    Else
                        rpt.RunTimeLocalFields.Add("__ReportTitle", "List of Pupils receiving tuition at our centres during " & strDateRange)
                    End If

                    rpt.ReportSQLCommand.Parameters.AddWithValue("@CustomerType", "C")

                    If chkCentre.Checked Then
                        rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", cbxCentre.Value)
                    Else
                        rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", System.Guid.Empty)
                    End If

                    rpt.ReportSQLCommand.Parameters.AddWithValue("@PupilSchoolId", Guid.Empty)


                ' Both branches send the same school parameters and differ only in layout and
                ' title.
                Case ReportNameEnum.PupilListBySchool

                    If rdoActivityTypeCourses.Checked Then

                        rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilListingBySchoolCourse")
                        rpt.RunTimeLocalFields.Add("__ReportTitle", String.Format("Course Listing {0}", strDateRange))
                        rpt.ReportSQLCommand.Parameters.AddWithValue("@CustomerType", "S")

                        '28Jul2010
                        If OptPopulateRegister.Value = "P" OrElse OptPopulateRegister.Value = "A" Then
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@PupilSchoolId", Guid.Empty)
                        End If

                        If chkSchool.Checked Then
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", cbxSchool.Value)
                        Else
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", System.Guid.Empty)
                        End If

                    Else

                        rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilListingBySchool")
                        rpt.RunTimeLocalFields.Add("__ReportTitle", "School Pupil Listing " & strDateRange)
                        rpt.ReportSQLCommand.Parameters.AddWithValue("@CustomerType", "S")

                        '28Jul2010
                        If OptPopulateRegister.Value = "P" OrElse OptPopulateRegister.Value = "A" Then
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@PupilSchoolId", Guid.Empty)
                        End If

                        If chkSchool.Checked Then
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", cbxSchool.Value)
                        Else
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", System.Guid.Empty)
                        End If

                    End If


                ' The layout is chosen by activity type first, then by venue radio, then by
                ' optReportOrder. For example, Tuition with the centre radio and order "G" gives
                ' PupilListingByTeacherCentre, and any other order gives the BySubject layout.
                Case ReportNameEnum.PupilListByTeacher

                    If rdoActivityTypeCourses.Checked Then

                        rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilListingByTeacherCourse")
                        rpt.RunTimeLocalFields.Add("__ReportTitle", String.Format("Course Listing {0}", strDateRange))

                    Else

                        If rdoSchool.Checked Then

                            rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilListingByTeacher")
                            rpt.RunTimeLocalFields.Add("__ReportTitle", "Teacher Pupil Listing " & strDateRange)

                        Else

                            If optReportOrder.Value = "G" Then
                                rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilListingByTeacherCentre")
                                rpt.RunTimeLocalFields.Add("__ReportTitle", "Teacher Pupil Listing " & strDateRange)
                            Else
                                rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilListingByTeacherCentreBySubject")
                                rpt.RunTimeLocalFields.Add("__ReportTitle", "Teacher Pupil Listing " & strDateRange)
                            End If

                        End If

                    End If

                    ' When neither radio is checked, neither @CustomerType nor @VenueContactID is
                    ' added.
                    If rdoSchool.Checked = True Then

                        rpt.ReportSQLCommand.Parameters.AddWithValue("@CustomerType", "S")
                        If chkSchool.Checked Then
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", cbxSchool.Value)
                        Else
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", System.Guid.Empty)
                        End If

                    ElseIf rdoCentre.Checked Then

                        rpt.ReportSQLCommand.Parameters.AddWithValue("@CustomerType", "C")

                        If chkCentre.Checked Then
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", cbxCentre.Value)
                        Else
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", System.Guid.Empty)
                        End If

                    End If

                    '28Jul2010
                    If OptPopulateRegister.Value = "P" OrElse OptPopulateRegister.Value = "A" Then
                        rpt.ReportSQLCommand.Parameters.AddWithValue("@PupilSchoolId", Guid.Empty)
                    End If

                ' Populated modes ("P" or "A") choose between the course, school, centre and
                ' centre-by-subject registers. Any other value uses a blank register picked only
                ' by the venue radio, so the Courses radio is ignored for blank registers.
                Case ReportNameEnum.PupilRegisterByTeacher

                    If OptPopulateRegister.Value = "P" OrElse OptPopulateRegister.Value = "A" Then

                        If rdoActivityTypeCourses.Checked Then
                            rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilRegisterCourse")
                        Else
                            If rdoSchool.Checked Then
                                rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilRegister")
                            Else
                                If optReportOrder.Value = "G" Then
                                    rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilRegisterCentre")
                                Else
                                    rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilRegisterCentreBySubject")
                                End If
                            End If
                        End If

                        '28Jul2010
                        rpt.ReportSQLCommand.Parameters.AddWithValue("@PupilSchoolId", Guid.Empty)

                    Else

                        If rdoSchool.Checked Then
                            rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilRegisterBlank")
                        Else
                            rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilRegisterBlankCentre")
                        End If

                    End If

                    ' All register layouts share this title whichever branch created rpt.
                    rpt.RunTimeLocalFields.Add("__ReportTitle", "Pupil Register " & strDateRange)

                    If rdoSchool.Checked = True Then

                        rpt.ReportSQLCommand.Parameters.AddWithValue("@CustomerType", "S")
                        If chkSchool.Checked Then
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", cbxSchool.Value)
                        Else
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", System.Guid.Empty)
                        End If

                    ElseIf rdoCentre.Checked Then

                        rpt.ReportSQLCommand.Parameters.AddWithValue("@CustomerType", "C")
                        If chkCentre.Checked Then
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", cbxCentre.Value)
                        Else
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", System.Guid.Empty)
                        End If

                    End If


                ' There is one layout; the venue parameters follow the radios exactly as in the
                ' teacher list.
                Case ReportNameEnum.PupilContactList

                    rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "TeacherPupilContactInformation")
                    rpt.RunTimeLocalFields.Add("__ReportTitle", String.Format("Pupil Contact List {0}", strDateRange))

                    If rdoSchool.Checked = True Then
                        rpt.ReportSQLCommand.Parameters.AddWithValue("@CustomerType", "S")
                        If chkSchool.Checked Then
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", cbxSchool.Value)
                        Else
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", System.Guid.Empty)
                        End If
                    ElseIf rdoCentre.Checked Then
                        rpt.ReportSQLCommand.Parameters.AddWithValue("@CustomerType", "C")
                        If chkCentre.Checked Then
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", cbxCentre.Value)
                        Else
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", System.Guid.Empty)
                        End If
                    End If

                    '28Jul2010
                    If OptPopulateRegister.Value = "P" OrElse OptPopulateRegister.Value = "A" Then
                        rpt.ReportSQLCommand.Parameters.AddWithValue("@PupilSchoolId", Guid.Empty)
                    End If


                ' Layout selection is identical to PupilRegisterByTeacher; these two reports
                ' differ in how the prompts were locked, not in what is built here.
                Case ReportNameEnum.PupilRegisterBySchool

                    If OptPopulateRegister.Value = "P" OrElse OptPopulateRegister.Value = "A" Then

                        If rdoActivityTypeCourses.Checked Then
                            rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilRegisterCourse")
                        Else

                            If rdoSchool.Checked Then
                                rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilRegister")
                            Else
                                If optReportOrder.Value = "G" Then
                                    rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilRegisterCentre")
                                Else
                                    rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilRegisterCentreBySubject")
                                End If
                            End If

                        End If

                        '28Jul2010
                        rpt.ReportSQLCommand.Parameters.AddWithValue("@PupilSchoolId", Guid.Empty)

                    Else

                        If rdoSchool.Checked Then
                            rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilRegisterBlank")
                        Else
                            rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilRegisterBlankCentre")
                        End If

                    End If

                    rpt.RunTimeLocalFields.Add("__ReportTitle", "Pupil Register " & strDateRange)

                    If rdoSchool.Checked = True Then

                        rpt.ReportSQLCommand.Parameters.AddWithValue("@CustomerType", "S")
                        If chkSchool.Checked Then
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", cbxSchool.Value)
                        Else
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", System.Guid.Empty)
                        End If

                    ElseIf rdoCentre.Checked Then

                        rpt.ReportSQLCommand.Parameters.AddWithValue("@CustomerType", "C")
                        If chkCentre.Checked Then
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", cbxCentre.Value)
                        Else
                            rpt.ReportSQLCommand.Parameters.AddWithValue("@VenueContactID", System.Guid.Empty)
                        End If

                    End If

            End Select

            ' Any state without Courses or Tuition checked sends "W", including Wider
            ' Opportunities and no radio checked at all.
            If rdoActivityTypeCourses.Checked Then
                rpt.ReportSQLCommand.Parameters.AddWithValue("@ActivityGroupType", "C")
            ElseIf rdoActivityTypeTuition.Checked Then
                rpt.ReportSQLCommand.Parameters.AddWithValue("@ActivityGroupType", "T")
            Else
                rpt.ReportSQLCommand.Parameters.AddWithValue("@ActivityGroupType", "W")
            End If

            ' Every optional filter below follows one rule: the combo value is sent when its tick
            ' box is set, and Guid.Empty otherwise.
            If chkActivity.Checked Then
                rpt.ReportSQLCommand.Parameters.AddWithValue("@Activity", cbxActivity.Value)
            Else
                rpt.ReportSQLCommand.Parameters.AddWithValue("@Activity", System.Guid.Empty)
            End If

            If chkTeacher.Checked Then
                rpt.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", cbxTeacher.Value)
            Else
                rpt.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", System.Guid.Empty)
            End If

            If chkActivityPlan.Checked Then
                rpt.ReportSQLCommand.Parameters.AddWithValue("@ActivityPlan", cbxActivityPlan.Value)
            Else
                rpt.ReportSQLCommand.Parameters.AddWithValue("@ActivityPlan", System.Guid.Empty)
            End If

            ' The upper bound comes from ToDatePlusOne, while RefreshActivityPlans passes ToDate
            ' for the same range.
            rpt.ReportSQLCommand.Parameters.AddWithValue("@FromDate", TortenixDateRange1.FromDate())
            rpt.ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixDateRange1.ToDatePlusOne())

            rpt.ReportSQLCommand.Parameters.AddWithValue("@ProvisionType", TortenixDateRange1.ProvisionType())

            If chkArea.Checked Then
                rpt.ReportSQLCommand.Parameters.AddWithValue("@Area", cbxArea.Value)
            Else
                rpt.ReportSQLCommand.Parameters.AddWithValue("@Area", System.Guid.Empty)
            End If

            If chkFaculty.Checked Then
                rpt.ReportSQLCommand.Parameters.AddWithValue("@Faculty", cbxFaculty.Value)
            Else
                rpt.ReportSQLCommand.Parameters.AddWithValue("@Faculty", System.Guid.Empty)
            End If

            ' The three include options go to the procedure as plain Booleans taken from the tick
            ' boxes.
            rpt.ReportSQLCommand.Parameters.AddWithValue("@IncludeNotes", chkIncludePupilNotes.Checked)

            rpt.ReportSQLCommand.Parameters.AddWithValue("@IncludeFinance", chkFinance.Checked)
            rpt.ReportSQLCommand.Parameters.AddWithValue("@IncludeResourceDetails", chkResource.Checked)

            ' With "P", the Case Else covers PupilRegisterByTeacher and PupilRegisterBySchool, so
            ' PupilRegisterBySchool runs rptx_PupilRegisterWithDiary while PupilListByTeacher runs
            ' rptx_PupilRegister. "A" uses the attendance procedure for every report, and any
            ' other value uses the blank one.
            If OptPopulateRegister.Value = "P" Then
                Select Case m_ReportName
                    Case ReportNameEnum.PupilListBySchool, ReportNameEnum.PupilListByCentre, ReportNameEnum.PupilListByTeacher,
                        ReportNameEnum.PupilListByPupilSchool, ReportNameEnum.PupilContactList, ReportNameEnum.PupilListByCourse
                        rpt.ReportSQLCommand.CommandText = "rptx_PupilRegister"
                    Case Else
                        rpt.ReportSQLCommand.CommandText = "rptx_PupilRegisterWithDiary"
                End Select
            ElseIf OptPopulateRegister.Value = "A" Then
                rpt.ReportSQLCommand.CommandText = "rptx_PupilRegisterWithAttendance"
            Else
                rpt.ReportSQLCommand.CommandText = "rptx_PupilRegisterBlank"
            End If
            ' ADO.NET command timeouts are in seconds, so the procedure is allowed 720 s, or 12
            ' minutes.
            rpt.ReportSQLCommand.CommandTimeout = 720

            ' The business name comes from the current configuration, not from any prompt on this
            ' form.
            rpt.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)

            rpt.ReportSQLCommand.CommandType = CommandType.StoredProcedure

            Reports.Add(rpt)
        End If
    End Sub

    ''' <summary>
    ''' Each named group band has NewPage set explicitly to True or False, so a layout's design-time
    ''' break is always overridden by optPageBreaks. "T" matches the teacher group, "V" the venue
    ''' group and "A" the activity-plan group. DirectCast throws InvalidCastException if a segment
    ''' with one of these names is not a Band.
    ''' </summary>
    Protected Overrides Sub ProcessReportObject(ByVal ReportElement As Tortenix.Insight.ReportElement, ByVal e As Tortenix.Insight.ProcessReportObject_EventArgs)

        If TypeOf (ReportElement) Is SegmentBase Then
            Dim rOBJ As SegmentBase = ReportElement
            Select Case rOBJ.Name
                Case "Group_TeacherID" 'Force a page break for every teacher if page break option is Teacher.
                    If optPageBreaks.Value = "T" Then
                        DirectCast(rOBJ, Band).NewPage = True
                    Else
                        DirectCast(rOBJ, Band).NewPage = False
                    End If
                Case "Group_VenueID" 'Force a page break for each venue if the page break option is Venue.
                    If optPageBreaks.Value = "V" Then
                        DirectCast(rOBJ, Band).NewPage = True
                    Else
                        DirectCast(rOBJ, Band).NewPage = False
                    End If
                Case "Group_ActivityPlan" 'Force a page break for every Lesson Plan if the page break option is LessonPlan.
                    If optPageBreaks.Value = "A" Then
                        DirectCast(rOBJ, Band).NewPage = True
                    Else
                        DirectCast(rOBJ, Band).NewPage = False
                    End If
            End Select
        End If

    End Sub

    ''' <summary>
    ''' When the data set holds at least two tables, tables 0 and 1 are related on their "Provision"
    ''' columns under the name "&lt;table0&gt;_&lt;table1&gt;". Passing False creates no
    ''' constraints, so child rows without a matching parent are allowed.
    ''' </summary>
    Protected Overrides Sub SetRelationships(rep As Report)

        Dim DataColumn1(0) As Data.DataColumn
        Dim DataColumn2(0) As Data.DataColumn

        With CType(rep.ReportDataSource, Data.DataSet)
            If .Tables.Count > 1 Then 'Guard code
                DataColumn1(0) = .Tables(0).Columns("Provision")
                DataColumn2(0) = .Tables(1).Columns("Provision")
                ' Clearing first means a repeated call on the same data set does not add a second
                ' relation with the same name, which DataRelationCollection would reject.
                .Relations.Clear()
                Dim relation As Data.DataRelation = New Data.DataRelation(.Tables(0).TableName & "_" & .Tables(1).TableName, DataColumn1, DataColumn2, False)
                .Relations.Add(relation)
            End If
        End With

    End Sub

#End Region

End Class
