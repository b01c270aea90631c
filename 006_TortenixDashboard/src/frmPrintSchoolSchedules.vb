' A print form built on frmPrintBase collects filters for a school schedule report and turns them
' into one stored-procedure report. The constructor fills the school, department, area and teacher
' combos, and hides the area and department checkboxes when the education parameters do not use
' them. Each filter checkbox shows or hides its combo. DefineReports checks that every ticked
' filter has a selection, then adds a single Report to Reports. PrintFromRecordCard and
' RecordCardDisplay preselect a school taken from a record card before the form is shown.
Imports Tortenix.CoreV4

Public Class frmPrintSchoolSchedules
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        ' The key is stored in the base class field m_FunctionKey and is not read anywhere else in
        ' this form.
        m_FunctionKey = "SchoolSchedule"
    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupSchool(cbxSchool)
        ComboLookup.LookupDepartment(cbxDepartment)
        ComboLookup.LookupArea(cbxArea)
        ComboLookup.LookupTeacher(cbxTeacher)
        'hide Area and Department filters if not required
        If Not ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseArea Then chkArea.Visible = False
        If Not ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseDepartment Then chkDepartment.Visible = False

    End Sub
    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, _
                                ByVal dGetReportParameters As [Delegate])
        ' The id of the record displayed in the Record Card that has triggered the report
        ' is supplied via the call to dGetReportParameters.

        Dim Params As New List(Of Object)
        ' The delegate gets the function key and the empty list, and must return something CBool
        ' accepts; when it returns True it must also have put the school id at index 0.
        Dim Ok As Boolean = CBool(dGetReportParameters.DynamicInvoke(FunctionKey, Params))
        If Ok Then
            Me.Show()
            Me.cbxSchool.Value = Params(0)
            ' Ticking the box, if it was unticked, raises chkSchool_CheckedChanged, which makes
            ' cbxSchool visible.
            Me.chkSchool.Checked = True
            ' Locking the combo and the checkbox and hiding pnlSchoolOptions keeps the report tied
            ' to the record card's school, so the user cannot change or clear that filter.
            cbxSchool.ReadOnly = True
            chkSchool.Enabled = False
            pnlSchoolOptions.Visible = False
        Else
            Exit Sub
        End If
    End Sub

    Private Sub chkSchool_CheckedChanged(sender As Object, e As EventArgs) Handles chkSchool.CheckedChanged
        If chkSchool.Checked Then
            cbxSchool.Visible = True
        Else
            cbxSchool.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Despite its name, this handler is wired to chkDepartment; the matching error message in
    ''' DefineReports also calls the department a sector.
    ''' </summary>
    Private Sub chkSector_CheckedChanged(sender As Object, e As EventArgs) Handles chkDepartment.CheckedChanged
        If chkDepartment.Checked Then
            cbxDepartment.Visible = True
        Else
            cbxDepartment.Visible = False
        End If
    End Sub
    Private Sub chkTeacher_CheckedChanged(sender As Object, e As EventArgs) Handles chkTeacher.CheckedChanged
        If chkTeacher.Checked Then
            cbxTeacher.Visible = True
        Else
            cbxTeacher.Visible = False
        End If
    End Sub
    Private Sub chkArea_CheckedChanged(sender As Object, e As EventArgs) Handles chkArea.CheckedChanged
        If chkArea.Checked Then
            cbxArea.Visible = True
        Else
            cbxArea.Visible = False
        End If
    End Sub
    Private m_WeekStartChanged As Boolean

    Protected Overrides Sub DefineReports()
        ' The checks run in the order area, school, department, teacher. The first ticked filter
        ' with no selection shows its message and leaves Reports unchanged.
        If chkArea.Checked AndAlso cbxArea.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select an area", "Print School Schedules")
            Exit Sub
        End If

        If chkSchool.Checked AndAlso cbxSchool.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a school", "Print School Schedules")
            Exit Sub
        End If

        If chkDepartment.Checked AndAlso cbxDepartment.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a sector", "Print School Schedules")
            Exit Sub
        End If

        If chkTeacher.Checked AndAlso cbxTeacher.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a teacher", "Print School Schedules")
            Exit Sub
        End If

        ' Dates are validated before Reports.Clear, so a failed validation keeps the previous
        ' report list.
        If Not TortenixDateRange1.ValidateDateRange Then Exit Sub
        Reports.Clear()
        Dim DateRangeString As String = TortenixDateRange1.getDateRangeString()

        Dim rptSchedules As Report
        rptSchedules = New Report(Reflection.Assembly.GetExecutingAssembly, "Schedule")
        rptSchedules.ReportSQLCommand.Parameters.AddWithValue("@ScheduleType", "V") 'Vocational
        rptSchedules.ReportSQLCommand.Parameters.AddWithValue("@UserType", "S") 'Student
        rptSchedules.ReportSQLCommand.Parameters.AddWithValue("@ProvisionType", TortenixDateRange1.ProvisionType)
        ' An unticked filter sends Guid.Empty rather than NULL. For example, ticking only Teacher
        ' sends Guid.Empty for @UserTypeId, @Area and @Department, and the chosen teacher's id for
        ' @TeacherID.
        If chkSchool.Checked Then
            rptSchedules.ReportSQLCommand.Parameters.AddWithValue("@UserTypeId", cbxSchool.Value)
        Else
            rptSchedules.ReportSQLCommand.Parameters.AddWithValue("@UserTypeId", Guid.Empty)
        End If
        If chkArea.Checked Then
            rptSchedules.ReportSQLCommand.Parameters.AddWithValue("@Area", cbxArea.Value)
        Else
            rptSchedules.ReportSQLCommand.Parameters.AddWithValue("@Area", Guid.Empty)
        End If
        If chkDepartment.Checked Then
            rptSchedules.ReportSQLCommand.Parameters.AddWithValue("@Department", cbxDepartment.Value)
        Else
            rptSchedules.ReportSQLCommand.Parameters.AddWithValue("@Department", Guid.Empty)
        End If
        If chkTeacher.Checked Then
            rptSchedules.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", cbxTeacher.Value)
        Else
            rptSchedules.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Guid.Empty)
        End If

        rptSchedules.ReportSQLCommand.Parameters.AddWithValue("@FromDate", TortenixDateRange1.FromDate)
        rptSchedules.ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixDateRange1.ToDate)
        ' The title is the fixed text followed by whatever getDateRangeString returned.
        rptSchedules.RunTimeLocalFields.Add("__ReportTitle", String.Format("School Schedules {0}", DateRangeString))
        rptSchedules.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)

        ' The parameter names added above must match those of the stored procedure rptx_Schedule.
        rptSchedules.ReportSQLCommand.CommandText = "rptx_Schedule"
        rptSchedules.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        Reports.Add(rptSchedules)
    End Sub

    Private Sub frmPrintSchoolSchedules_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    'get data to display in the Top Toolbar
    Public Sub RecordCardDisplay(ByVal FunctionListID As Integer, _
                                        ByVal dr As DataRow)
        'select the school involved
        Me.cbxSchool.Value = dr("SchoolID")
        ' Unlike PrintFromRecordCard, this leaves the school combo editable and opens the form
        ' modally. It reads the id from the row's SchoolID column.
        Me.chkSchool.Checked = True
        Me.ShowDialog()
    End Sub


End Class
