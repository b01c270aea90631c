''' <summary>
''' A filter form for group schedule reports, letting the user narrow by group, area, sector
''' (department) and teacher over a date range. The constructor fills each combo and hides the area
''' and sector checkboxes when the education parameters turn them off. Each checkbox only toggles
''' its combo's visibility. DefineReports checks that every ticked filter has a value, then builds
''' one Report that calls the rptx_Schedule stored procedure. PrintFromRecordCard and
''' RecordCardDisplay open the form with a group already chosen.
''' </summary>
Public Class frmPrintGroupSchedule

#Region " Overrides "

    Protected Overrides Sub SetFunctionKey()

        ' Same string as the report name passed to the Report constructor in DefineReports.
        m_FunctionKey = "GroupSchedule"

    End Sub

#End Region

#Region " Constructors "

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' cbxSector is filled with departments, and its value is sent as @Department.
        ComboLookup.LookupDepartment(cbxSector)
        ComboLookup.LookupArea(cbxArea)
        ComboLookup.LookupTeacher(cbxTeacher)
        ComboLookup.LookupGroup(cbxGroup)

        chkGroup.Text = "Group"

        ' Settings are read per connection key, so a hidden checkbox can't be ticked and its
        ' filter is sent as Guid.Empty.
        If Not (ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseArea) Then
            Me.chkArea.Visible = False
        End If

        If Not (ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).UseDepartment) Then
            Me.chkSector.Visible = False
        End If

    End Sub

#End Region

    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As [Delegate])

        Dim lstParameters As New List(Of Object)

        ' The delegate receives the function key and an empty list and must return True after
        ' filling the list; its first item is taken as the group ID. On False the form is never
        ' shown.
        If dGetReportParameters.DynamicInvoke(FunctionKey, lstParameters) Then

            ' The form is shown non-modally before the group is set and locked.
            Me.Show()

            Me.cbxGroup.Value = lstParameters(0)
            ' Ticking the box raises chkGroup_CheckedChanged, which makes cbxGroup visible.
            Me.chkGroup.Checked = True

            Me.cbxGroup.ReadOnly = True
            ' The group can't be changed or unticked, and the other options are hidden, so the
            ' report stays tied to this group.
            Me.chkGroup.Enabled = False

            Me.pnlGroupOptions.Visible = False

        End If

    End Sub

    Public Sub RecordCardDisplay(ByVal FunctionListID As Integer, ByVal dr As DataRow)

        ' The row must contain a GroupID column. ShowDialog then blocks until the form closes.
        cbxGroup.Value = dr.Item("GroupID")

        chkGroup.Checked = True

        ShowDialog()

    End Sub

    Private Sub chkTeacher_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTeacher.CheckedChanged

        ' Unticking only hides the combo and keeps its value. DefineReports reads the checkbox,
        ' not visibility, so a hidden value is ignored.
        If chkTeacher.Checked Then
            cbxTeacher.Visible = True
        Else
            cbxTeacher.Visible = False
        End If

    End Sub

    Private Sub chkGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGroup.CheckedChanged

        If chkGroup.Checked Then
            cbxGroup.Visible = True
        Else
            cbxGroup.Visible = False

        End If

    End Sub

    Private Sub chkSector_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSector.CheckedChanged

        If chkSector.Checked Then
            cbxSector.Visible = True
        Else
            cbxSector.Visible = False
        End If

    End Sub

    Private Sub chkArea_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkArea.CheckedChanged

        If chkArea.Checked Then
            cbxArea.Visible = True
        Else
            cbxArea.Visible = False
        End If

    End Sub

    Protected Overrides Sub DefineReports()


        ' Each ticked filter without a value stops with a message before Reports.Clear, so the
        ' existing report list is left as it was.
        If chkArea.Checked Then
            If cbxArea.Value Is Nothing Then
                Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Please select an area", "Print Group Schedules")
                Exit Sub
            End If
        End If


        If chkGroup.Checked Then
            If cbxGroup.Value Is Nothing Then
                Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Please select a group", "Print Group Schedules")
                Exit Sub
            End If
        End If

        If chkSector.Checked Then
            If cbxSector.Value Is Nothing Then
                Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Please select a sector", "Print Group Schedules")
                Exit Sub
            End If
        End If

        If chkTeacher.Checked Then
            If cbxTeacher.Value Is Nothing Then
                Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Please select a teacher", "Print Group Schedules")
                Exit Sub
            End If
        End If

        ' A bad date range also exits before the list is cleared.
        If TortenixDateRange1.ValidateDateRange = False Then Exit Sub
        Reports.Clear()

        Dim strDateRange As String = TortenixDateRange1.getDateRangeString()

        Dim sample_report = New Report(System.Reflection.Assembly.GetExecutingAssembly, "GroupSchedule")

        ' These two parameters are fixed for this form. Only the filters below vary.
        sample_report.ReportSQLCommand.Parameters.AddWithValue("@ScheduleType", "V")
        sample_report.ReportSQLCommand.Parameters.AddWithValue("@UserType", "G")

        ' Unticked filters send Guid.Empty. For example, with only Teacher ticked, @UserTypeId,
        ' @Area and @Department are Guid.Empty and @TeacherID is the teacher combo's value.
        If chkGroup.Checked Then
            sample_report.ReportSQLCommand.Parameters.AddWithValue("@UserTypeId", cbxGroup.Value)
        Else
            sample_report.ReportSQLCommand.Parameters.AddWithValue("@UserTypeId", Guid.Empty)
        End If

        If chkArea.Checked Then
            sample_report.ReportSQLCommand.Parameters.AddWithValue("@Area", cbxArea.Value)
        Else
            sample_report.ReportSQLCommand.Parameters.AddWithValue("@Area", Guid.Empty)
        End If

        If chkSector.Checked Then
            sample_report.ReportSQLCommand.Parameters.AddWithValue("@Department", cbxSector.Value)
        Else
            sample_report.ReportSQLCommand.Parameters.AddWithValue("@Department", Guid.Empty)
        End If

        If chkTeacher.Checked Then
            sample_report.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", cbxTeacher.Value)
        Else
            sample_report.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Guid.Empty)
        End If

        sample_report.ReportSQLCommand.Parameters.AddWithValue("@FromDate", TortenixDateRange1.FromDate)
        sample_report.ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixDateRange1.ToDate)
        sample_report.ReportSQLCommand.Parameters.AddWithValue("@ProvisionType", TortenixDateRange1.ProvisionType)

        ' The title joins a fixed prefix with the range text from the date control, for example
        ' "Group Schedules " followed by that string.
        sample_report.RunTimeLocalFields.Add("__ReportTitle", String.Format("Group Schedules {0}", strDateRange))

        sample_report.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)

        sample_report.ReportSQLCommand.CommandText = "rptx_Schedule"
        sample_report.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        ' Exactly one report is queued per run.
        Reports.Add(sample_report)


    End Sub
    Private Sub frmPrintGroupSchedules_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The base form's set-up runs once the form has loaded.
        Me.InitialiseFunction()
    End Sub
End Class
