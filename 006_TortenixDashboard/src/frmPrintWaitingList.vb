''' <summary>
''' Collects filters for a pupil waiting-list report and turns them into one Report that runs the
''' rptx_PupilWaitingList stored procedure. The constructor fills the lookup combos and then sets
''' Initialized, so the shared radio handler only reacts to changes made after construction. Check
''' boxes show or hide their combos. DefineReports validates each checked filter, picks a layout
''' from the grouping radios and adds one parameter per filter. PrintFromRecordCard opens the form
''' preset and locked to one school, centre, teacher or activity taken from the caller's parameters.
''' </summary>
Public Class frmPrintWaitingList
    ' Functional Area:          Instrument Lessons
    ' Function Description:     TO print a list of pupils on the waiting list for any school, teacher,activity charge or combination of these.

    Private Initialized As Boolean = False

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "PrintWaitingList"
    End Sub

    Public Sub New()
        MyBase.New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupSchool(cbxCustomer)
        ComboLookup.LookupTeacher(cbxTeacher)
        ComboLookup.LookupActivity(cbxActivity)
        ComboLookup.LookupActivityRate(cbxActivityRate, "", False)
        ComboLookup.LookupActivityGroup(cbxActivityGroup)
        ' Set only after the lookups, so any CheckedChanged events raised during construction are
        ' ignored by rdoCustomer_CheckedChanged instead of reloading cbxCustomer.
        Initialized = True
    End Sub

    ''' <summary>
    ''' The delegate fills ReportParams and returns whether it succeeded. Item(0) is read as the
    ''' value to preset and Item(1) as a screen code. A False result, or a code other than S, C, T
    ''' or A, leaves the form unshown.
    ''' </summary>
    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As [Delegate])
        Dim ReportParams As New List(Of Object)

        If CBool(dGetReportParameters.DynamicInvoke(FunctionKey, ReportParams)) Then
            Dim strFromScreen As Object = ReportParams.Item(1)

            Select Case strFromScreen
                Case "S"
                    ' Show comes first so that the Load handler, which calls InitialiseFunction
                    ' and sets the default date, runs before the presets below are applied.
                    MyBase.Show()
                    ' Moves the customer filter beside the schools radio and locks the radio,
                    ' check box and combo, so the report stays fixed to the school passed in.
                    chkCustomer.Top = rdoSchools.Top
                    cbxCustomer.Top = rdoSchools.Top
                    rdoSchools.Checked = True
                    rdoSchools.Enabled = False
                    chkCustomer.Enabled = False
                    chkCustomer.Checked = True
                    cbxCustomer.ReadOnly = True
                    cbxCustomer.Value = ReportParams.Item(0)
                    rdoCentres.Visible = False
                    rdoGroups.Visible = False

                Case "C"
                    MyBase.Show()
                    ' Checking rdoCentres raises rdoCustomer_CheckedChanged, which reloads
                    ' cbxCustomer with centres. That reload must happen before cbxCustomer.Value
                    ' is set at the end of this case.
                    rdoCentres.Checked = True
                    rdoCentres.Enabled = False
                    rdoSchools.Visible = False
                    rdoGroups.Visible = False
                    chkCustomer.Top = rdoCentres.Top
                    cbxCustomer.Top = rdoCentres.Top
                    chkCustomer.Enabled = False
                    chkCustomer.Checked = True
                    cbxCustomer.ReadOnly = True
                    cbxCustomer.Value = ReportParams.Item(0)
                    Label1.Focus()

                Case "T"
                    MyBase.Show()
                    ' Checking chkTeacher makes cbxTeacher visible through its CheckedChanged
                    ' handler. Disabling the box and making the combo read-only keep the teacher
                    ' filter fixed.
                    chkTeacher.Checked = True
                    chkTeacher.Enabled = False
                    cbxTeacher.Value = ReportParams.Item(0)
                    cbxTeacher.ReadOnly = True

                Case "A"
                    MyBase.Show()
                    ' Checking chkActivity also hides chkActivityGroup through its handler, so no
                    ' group filter can be added alongside the preset activity.
                    chkActivity.Checked = True
                    chkActivity.Enabled = False
                    cbxActivity.Value = ReportParams.Item(0)
                    cbxActivity.ReadOnly = True
            End Select

        End If
    End Sub

    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first failure after showing one message.
    ''' These early exits happen before Reports.Clear, so they leave Reports as it was.
    ''' </summary>
    Protected Overrides Sub DefineReports()
        Dim segSegement As Report
        ' Check any entries for null values
        If chkCustomer.Checked AndAlso cbxCustomer.Value Is Nothing Then
            ' The message wording follows the radio: schools when rdoSchools is checked, otherwise
            ' centre.
            If rdoSchools.Checked Then
                CoreV4.CoreFunctions.ShowErrorMessage("Please select a school", "Print Waiting List")
            Else
                CoreV4.CoreFunctions.ShowErrorMessage("Please select a centre", "Print Waiting List")
            End If

            Exit Sub
        End If

        If chkActivity.Checked AndAlso cbxActivity.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select an activity", "Print Waiting List")
            Exit Sub
        End If
        If chkActivityGroup.Checked AndAlso cbxActivityGroup.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select an activity group", "Print Waiting List")
            Exit Sub
        End If
        If chkActivityRate.Checked AndAlso cbxActivityRate.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select a charge", "Print Waiting List")
            Exit Sub
        End If

        If chkTeacher.Checked AndAlso cbxTeacher.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select a teacher", "Print Waiting List")
            Exit Sub
        End If

        Reports.Clear()
        ' The layout is chosen by the grouping radios: teacher first, then subject, and the
        ' customer layout when neither is checked.
        If rdoTeacher.Checked Then
            segSegement = New Report(Reflection.Assembly.GetExecutingAssembly, "WaitingListByTeacher")
        Else
            If rdoSubject.Checked Then
                segSegement = New Report(Reflection.Assembly.GetExecutingAssembly, "WaitingListBySubject")
            Else
                segSegement = New Report(Reflection.Assembly.GetExecutingAssembly, "WaitingListByCustomer")
            End If
        End If

        ' Passes 8, 16 or 0 for schools, centres or groups, and -1 when none of the three is
        ' checked.
        If rdoSchools.Checked Then
            segSegement.ReportSQLCommand.Parameters.AddWithValue("@ContactCategory", 8)
        ElseIf rdoCentres.Checked Then
            segSegement.ReportSQLCommand.Parameters.AddWithValue("@ContactCategory", 16)
        ElseIf rdoGroups.Checked Then
            segSegement.ReportSQLCommand.Parameters.AddWithValue("@ContactCategory", 0)
        Else
            segSegement.ReportSQLCommand.Parameters.AddWithValue("@ContactCategory", -1)
        End If

        ' Every filter parameter is added on each run, so the procedure always receives the same
        ' parameter set. An unchecked filter sends Guid.Empty in place of a selection.
        If chkCustomer.Checked Then
            segSegement.ReportSQLCommand.Parameters.AddWithValue("@ContactID", cbxCustomer.Value)
        Else
            segSegement.ReportSQLCommand.Parameters.AddWithValue("@ContactID", Guid.Empty)
        End If

        If chkTeacher.Checked Then
            segSegement.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", cbxTeacher.Value)
        Else
            segSegement.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Guid.Empty)
        End If

        If chkActivity.Checked Then
            segSegement.ReportSQLCommand.Parameters.AddWithValue("@Activity", cbxActivity.Value)
        Else
            segSegement.ReportSQLCommand.Parameters.AddWithValue("@Activity", Guid.Empty)
        End If

        If chkActivityGroup.Checked Then
            segSegement.ReportSQLCommand.Parameters.AddWithValue("@ActivityGroup", cbxActivityGroup.Value)
        Else
            segSegement.ReportSQLCommand.Parameters.AddWithValue("@ActivityGroup", Guid.Empty)
        End If

        If chkActivityRate.Checked Then
            segSegement.ReportSQLCommand.Parameters.AddWithValue("@ActivityRate", cbxActivityRate.Value)
        Else
            segSegement.ReportSQLCommand.Parameters.AddWithValue("@ActivityRate", Guid.Empty)
        End If

        ' With a date, only its date part is sent and @ByDate is True. Without one, the current
        ' time is sent and @ByDate is False. A missing date exits after Reports.Clear, so Reports
        ' is left empty.
        If chkStartDate.Checked Then
            If dtpStartDate.Value Is Nothing Then
                CoreV4.CoreFunctions.ShowErrorMessage("Please enter a valid date", "Print Waiting List")
                Exit Sub
            Else
                segSegement.ReportSQLCommand.Parameters.AddWithValue("@StartDate", dtpStartDate.Value.Date)
                segSegement.ReportSQLCommand.Parameters.AddWithValue("@ByDate", True)
            End If
        Else
            segSegement.ReportSQLCommand.Parameters.AddWithValue("@StartDate", DateTime.Now)
            segSegement.ReportSQLCommand.Parameters.AddWithValue("@ByDate", False)
        End If

        segSegement.ReportSQLCommand.Parameters.AddWithValue("@IncludeNotes", chkIncludePupilNotes.Checked)

        ' Parameters are added by name before the command text is set. With
        ' CommandType.StoredProcedure, the text is the procedure name in brackets.
        segSegement.ReportSQLCommand.CommandText = "[rptx_PupilWaitingList]"
        segSegement.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        ' The title follows the same radio order as @ContactCategory and is blank when none of the
        ' three is checked.
        If rdoSchools.Checked Then
            segSegement.RunTimeLocalFields.Add("__ReportTitle", "School Waiting List")
        ElseIf rdoCentres.Checked Then
            segSegement.RunTimeLocalFields.Add("__ReportTitle", "Centre Waiting List")
        ElseIf rdoGroups.Checked Then
            segSegement.RunTimeLocalFields.Add("__ReportTitle", "Group Waiting List")
        Else
            segSegement.RunTimeLocalFields.Add("__ReportTitle", "")
        End If

        segSegement.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)
        ' Uses dtpStartDate even when chkStartDate is unchecked. Load sets it to today, so the
        ' text then shows the current date, formatted with VB's named Medium Date format.
        segSegement.RunTimeLocalFields.Add("__RequestedDateText", Format(dtpStartDate.Value, "Medium Date"))

        ' now add segment
        Reports.Add(segSegement)
    End Sub

    Private Sub frmPrintWaitingList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()
        ' Gives the picker a default date so it has a value when first shown and when read for
        ' __RequestedDateText.
        dtpStartDate.Value = Now.Date
    End Sub

    ''' <summary>
    ''' These check-box handlers only show or hide their inputs. DefineReports reads the Checked
    ''' state, not visibility, to decide which filters apply.
    ''' </summary>
    Private Sub chkStartDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStartDate.CheckedChanged
        If chkStartDate.Checked Then
            dtpStartDate.Visible = True
        Else
            dtpStartDate.Visible = False
        End If
    End Sub

    Private Sub chkCustomer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCustomer.CheckedChanged
        If chkCustomer.Checked Then
            cbxCustomer.Visible = True
        Else
            cbxCustomer.Visible = False
        End If
    End Sub

    Private Sub chkTeacher_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTeacher.CheckedChanged
        If chkTeacher.Checked Then
            cbxTeacher.Visible = True
        Else
            cbxTeacher.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Activity and activity group exclude each other: checking one hides the other's check box,
    ''' and unchecking brings it back.
    ''' </summary>
    Private Sub chkActivity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActivity.CheckedChanged
        If chkActivity.Checked Then
            cbxActivity.Visible = True
            Me.chkActivityGroup.Visible = False
        Else
            cbxActivity.Visible = False
            Me.chkActivityGroup.Visible = True
        End If
    End Sub

    Private Sub chkActivityGroup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkActivityGroup.CheckedChanged
        If chkActivityGroup.Checked Then
            cbxActivityGroup.Visible = True
            chkActivity.Visible = False
        Else
            cbxActivityGroup.Visible = False
            chkActivity.Visible = True
        End If
    End Sub

    Private Sub chkActivityRate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkActivityRate.CheckedChanged
        If chkActivityRate.Checked Then
            cbxActivityRate.Visible = True
        Else
            cbxActivityRate.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Handles all three customer radios, so it also runs for the radio being cleared. Each branch
    ''' follows whichever radio is now checked and reloads cbxCustomer with that list.
    ''' </summary>
    Private Sub rdoCustomer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoSchools.CheckedChanged, rdoCentres.CheckedChanged, rdoGroups.CheckedChanged
        ' Ignored until the constructor has finished its lookups.
        If Not Initialized Then Exit Sub
        If rdoSchools.Checked Then
            ' load schools
            ComboLookup.LookupSchool(cbxCustomer)
            chkCustomer.Top = rdoSchools.Top
            cbxCustomer.Top = rdoSchools.Top
            ' Clearing a radio that was checked re-enters this handler. The schools branch is
            ' taken again, so the lookup can run a second time.
            rdoCentres.Checked = False
            rdoGroups.Checked = False
            ' Both activity check boxes are shown again in case an earlier groups selection hid
            ' them.
            chkActivity.Visible = True
            chkActivityGroup.Visible = True
        ElseIf rdoCentres.Checked Then
            ' load centres
            ComboLookup.LookupCentre(cbxCustomer)
            chkCustomer.Top = rdoCentres.Top
            cbxCustomer.Top = rdoCentres.Top
            rdoSchools.Checked = False
            rdoGroups.Checked = False
            chkActivity.Visible = True
            chkActivityGroup.Visible = True
        ElseIf rdoGroups.Checked Then
            ' load groups
            ComboLookup.LookupGroup(cbxCustomer)
            chkCustomer.Top = rdoGroups.Top
            cbxCustomer.Top = rdoGroups.Top
            rdoSchools.Checked = False
            rdoCentres.Checked = False
            ' Unchecking chkActivity raises its handler, which makes chkActivityGroup visible
            ' again. The next line must follow so that box ends up hidden.
            chkActivity.Checked = False : chkActivity.Visible = False : cbxActivity.Visible = False
            chkActivityGroup.Checked = False : chkActivityGroup.Visible = False : cbxActivityGroup.Visible = False
        End If
    End Sub
End Class
