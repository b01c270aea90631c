' A print form for centre schedules: the user picks optional centre, area, sector and teacher
' filters, a date range and a report type, and the form turns these into one report fed by the
' stored procedure rptx_Schedule. The constructor fills the four combos and hides the area or
' sector checkbox when the education parameters turn that feature off. Each checkbox shows or
' hides its combo. DefineReports checks the choices and then rebuilds Reports. PrintFromRecordCard
' and RecordCardDisplay both open the form with a centre already chosen.
Imports Infragistics.Win.UltraWinEditors
Imports Tortenix
Imports Tortenix.CoreV4
Imports System.Reflection
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.DataProxy
Imports Tortenix.DataObject

Public Class frmPrintCentreSchedules
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        ' The key is stored in the base class field m_FunctionKey, not in this form.
        m_FunctionKey = "CentreSchedule"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Each lookup fills one combo, so all four are filled whether or not their checkbox ends
        ' up hidden.
        ComboLookup.LookupCentre(cbxCentre)
        ComboLookup.LookupDepartment(cbxDepartment)
        ComboLookup.LookupArea(cbxArea)
        ComboLookup.LookupTeacher(cbxTeacher)

        ' A hidden checkbox cannot be ticked by the user, so its filter is only applied if code
        ' checks it.
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseArea = False Then   '22799
            chkArea.Visible = False
        End If
        If ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseDepartment = False Then   '22799
            chkSector.Visible = False
        End If
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' The delegate is called with the function key and an empty list, and its result must convert
    ''' to Boolean. On True, index 0 of the list holds the centre id. On False the form is never
    ''' shown.
    ''' </summary>
    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As System.Delegate) '26248

        Dim ReportParameters As New List(Of Object)

        If CBool(dGetReportParameters.DynamicInvoke(FunctionKey, ReportParameters)) Then

            ' Setting chkCentre.Checked raises chkCentre_CheckedChanged, which shows cbxCentre.
            ' The centre is then locked so the user can only change the dates and report type.
            Me.Show()
            cbxCentre.Value = ReportParameters(0) 'centre id
            chkCentre.Checked = True
            cbxCentre.ReadOnly = True
            chkCentre.Enabled = False
            pnlCentreOptions.Visible = False
            TortenixDateRange1.Focus()

        End If

    End Sub

    Private Sub chkTeacher_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTeacher.CheckedChanged

        ' Unticking only hides the combo and keeps its value; DefineReports ignores that value
        ' while the box is unticked.
        If chkTeacher.Checked Then
            cbxTeacher.Visible = True
        Else
            cbxTeacher.Visible = False
        End If

    End Sub

    Private Sub chkCentre_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCentre.CheckedChanged

        If chkCentre.Checked Then
            cbxCentre.Visible = True
        Else
            cbxCentre.Visible = False
        End If

    End Sub

    Private Sub chkSector_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkSector.CheckedChanged

        If chkSector.Checked Then
            cbxDepartment.Visible = True
        Else
            cbxDepartment.Visible = False
        End If

    End Sub

    Private Sub chkArea_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkArea.CheckedChanged

        If chkArea.Checked Then
            cbxArea.Visible = True
        Else
            cbxArea.Visible = False
        End If

    End Sub

    Protected Overrides Sub DefineReports()
        ' The checks run in order: area, centre, sector, teacher, then the date range. The first
        ' failure returns before Reports.Clear, so Reports keeps whatever it held before.
        If chkArea.Checked AndAlso cbxArea.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select an area", "Print Centre Schedules")
            Exit Sub
        End If
        If chkCentre.Checked AndAlso cbxCentre.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a centre", "Print Centre Schedules")
            Exit Sub
        End If
        If chkSector.Checked AndAlso cbxDepartment.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a sector", "Print Centre Schedules")
            Exit Sub
        End If
        If chkTeacher.Checked AndAlso cbxTeacher.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a teacher", "Print Centre Schedules")
            Exit Sub
        End If
        If Not Me.TortenixDateRange1.ValidateDateRange() Then Exit Sub   '29597

        ' Clearing first means Reports holds exactly one report after a valid run.
        Me.Reports.Clear()
        Dim sDateRangeString As String = TortenixDateRange1.getDateRangeString()
        Dim oReport As Report

        ' Only "S" picks the summary layout; any other value, Nothing included, picks "Schedule".
        ' Both layouts use the same procedure and parameters.
        If optReportType.Value = "S" Then
            oReport = New Report(Assembly.GetExecutingAssembly(), "ScheduleSummary")
        Else
            oReport = New Report(Assembly.GetExecutingAssembly(), "Schedule")
        End If
        oReport.ReportSQLCommand.Parameters.AddWithValue("@ProvisionType", Me.TortenixDateRange1.ProvisionType)   '27816
        ' The schedule type and user type are fixed, so this form always asks for visiting
        ' schedules of centres.
        oReport.ReportSQLCommand.Parameters.AddWithValue("@ScheduleType", "V") ' visiting 
        oReport.ReportSQLCommand.Parameters.AddWithValue("@UserType", "C") ' centre

        ' An unticked filter sends Guid.Empty. For example, with only chkArea ticked, @UserTypeId,
        ' @Department and @TeacherID are all Guid.Empty.
        If chkCentre.Checked Then
            oReport.ReportSQLCommand.Parameters.AddWithValue("@UserTypeId", cbxCentre.Value)
        Else
            oReport.ReportSQLCommand.Parameters.AddWithValue("@UserTypeId", Guid.Empty)
        End If

        If chkArea.Checked Then
            oReport.ReportSQLCommand.Parameters.AddWithValue("@Area", cbxArea.Value)
        Else
            oReport.ReportSQLCommand.Parameters.AddWithValue("@Area", Guid.Empty)
        End If

        If chkSector.Checked Then
            oReport.ReportSQLCommand.Parameters.AddWithValue("@Department", cbxDepartment.Value)
        Else
            oReport.ReportSQLCommand.Parameters.AddWithValue("@Department", Guid.Empty)
        End If

        If chkTeacher.Checked Then
            oReport.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", cbxTeacher.Value)
        Else
            oReport.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Guid.Empty)
        End If


        oReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", TortenixDateRange1.FromDate) '27816
        oReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixDateRange1.ToDate) '27816
        ' The title is "Centre Schedules " followed by the text from getDateRangeString.
        oReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Centre Schedules {0}", sDateRangeString))
        oReport.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        oReport.ReportSQLCommand.CommandText = "rptx_Schedule"
        oReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        Me.Reports.Add(oReport)

    End Sub

    Private Sub frmPrintCentreSchedules_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

    ''' <summary>
    ''' dr must have a CentreID column. Unlike PrintFromRecordCard, this opens the form modally and
    ''' leaves the centre editable.
    ''' </summary>
    Public Sub RecordCardDisplay(ByVal FunctionListID As Integer, ByVal dr As DataRow)

        Me.cbxCentre.Value = dr("CentreID")
        chkCentre.Checked = True
        Me.ShowDialog()

    End Sub

End Class
