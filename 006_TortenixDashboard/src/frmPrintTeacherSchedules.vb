' Collects filter choices for teacher schedule reports and turns them into one report definition
' for the frmPrintBase printing flow. The constructor fills the four lookup combos and hides the
' area, department and faculty checkboxes when the education parameters switch those features off.
' Each checkbox then shows or hides its combo. DefineReports validates the choices, picks a
' summary or detailed layout, and fills the stored procedure parameters and runtime fields.
' ProcessReportObject later hides break, travel and mileage columns in the detailed layout when
' those features are off, and stops for good after its first exception through ErrorReported.
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.DataObject
Imports Tortenix.Dashboard.DataAccess
Imports Tortenix.Dashboard.DataProxy
Imports System.Windows.Forms
Imports Tortenix.Insight
Imports Tortenix.Core
Imports Tortenix.CoreV4
Public Class frmPrintTeacherSchedules
    Inherits frmPrintBase
    ''' <summary>
    ''' Set when any exception is caught in ProcessReportObject and never reset, so every later call
    ''' on this form instance returns at once.
    ''' </summary>
    Private ErrorReported As Boolean = False

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintTeacherSchedule"
    End Sub

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Assigned here as well as in SetFunctionKey, so the key holds the same value from the
        ' constructor onward whether or not SetFunctionKey has run yet.
        m_FunctionKey = "PrintTeacherSchedule"
        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupTeacher(cbxTeacher)
        ComboLookup.LookupDepartment(cbxDepartment)
        ComboLookup.LookupArea(cbxArea)
        ComboLookup.LookupFaculty(cbxFaculty)

        ' Only the checkbox is hidden; its Checked state and its combo are left as they are.
        If Not ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseArea Then chkArea.Visible = False
        If Not ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseDepartment Then chkDepartment.Visible = False
        If Not ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseFaculty Then chkFaculty.Visible = False
    End Sub

    ''' <summary>
    ''' The delegate is called with FunctionKey and an empty list. When it returns True it must have
    ''' put the teacher value in element 0, or the index read fails. The form is then shown
    ''' modelessly with that teacher fixed: the checkbox is ticked and disabled, the combo is
    ''' read-only and the teacher options panel is hidden.
    ''' </summary>
    Public Overrides Sub PrintFromRecordCard(FunctionKey As String, dGetReportParameters As [Delegate])
        Dim ReportParameters As New List(Of Object)
        If CBool(dGetReportParameters.DynamicInvoke(FunctionKey, ReportParameters)) Then
            MyBase.Show()
            cbxTeacher.Value = ReportParameters(0)
            chkTeacher.Checked = True
            pnlTeacherOptions.Visible = False
            cbxTeacher.ReadOnly = True
            chkTeacher.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Each of the four filter handlers keeps its combo's visibility equal to its checkbox state,
    ''' so unchecking a filter hides the combo but keeps its selected value.
    ''' </summary>
    Private Sub chkTeacher_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTeacher.CheckedChanged
        If chkTeacher.Checked = True Then
            cbxTeacher.Visible = True
        Else
            cbxTeacher.Visible = False
        End If
    End Sub

    Private Sub chkDepartment_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDepartment.CheckedChanged
        If chkDepartment.Checked = True Then
            cbxDepartment.Visible = True
        Else
            cbxDepartment.Visible = False
        End If
    End Sub


    Private Sub chkFaculty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkFaculty.CheckedChanged
        If chkFaculty.Checked = True Then
            cbxFaculty.Visible = True
        Else
            cbxFaculty.Visible = False
        End If
    End Sub

    Private Sub chkArea_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkArea.CheckedChanged
        If chkArea.Checked = True Then
            cbxArea.Visible = True
        Else
            cbxArea.Visible = False
        End If
    End Sub


    ''' <summary>
    ''' Builds the single report that the print flow runs. A checked filter with no value, or an
    ''' invalid date range, shows a message and returns before Reports is cleared, so no new report
    ''' is added.
    ''' </summary>
    Protected Overrides Sub DefineReports()

        Dim tbl As DataObject.Models.tblParameterEducation = ParameterEducation.tblParameterEducation(Common.ConnectionKey)


        ' Checks run in this order: area, faculty, department, teacher, then date range. Only the
        ' first failing check is reported.
        If chkArea.Checked AndAlso cbxArea.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select an area", "Print Teacher Schedules")
            Exit Sub
        End If

        If chkFaculty.Checked AndAlso cbxFaculty.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select a faculty", "Print Teacher Schedules")
            Exit Sub
        End If

        If chkDepartment.Checked AndAlso cbxDepartment.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select a department", "Print Teacher Schedules")
            Exit Sub
        End If

        If chkTeacher.Checked AndAlso cbxTeacher.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowErrorMessage("Please select a teacher", "Print Teacher Schedules")
            Exit Sub
        End If

        If Not TortenixDateRange1.ValidateDateRange Then Exit Sub

        Reports.Clear()
        Dim rep As Tortenix.Dashboard.Report
        Dim sDateRange As String = TortenixDateRange1.getDateRangeString
        ' Any value other than S gives the detailed TeacherSchedule layout.
        If optReportType.Value = "S" Then
            rep = New Tortenix.Dashboard.Report(Reflection.Assembly.GetExecutingAssembly, "TeacherScheduleSummary")
        Else
            rep = New Tortenix.Dashboard.Report(Reflection.Assembly.GetExecutingAssembly, "TeacherSchedule")
        End If


        rep.ReportSQLCommand.Parameters.AddWithValue("@FromDate", TortenixDateRange1.FromDate)
        rep.ReportSQLCommand.Parameters.AddWithValue("@ToDate", TortenixDateRange1.ToDate)
        rep.ReportSQLCommand.Parameters.AddWithValue("@ProvisionType", TortenixDateRange1.ProvisionType)


        ' All four filter parameters are always added, so the procedure receives each one whether
        ' or not its filter is used. For example, with only area checked, @Area carries the chosen
        ' area while @Department, @Faculty and @TeacherID each get Guid.Empty.
        If chkArea.Checked Then
            rep.ReportSQLCommand.Parameters.AddWithValue("@Area", cbxArea.Value)
        Else
            rep.ReportSQLCommand.Parameters.AddWithValue("@Area", System.Guid.Empty)
        End If

        If chkDepartment.Checked Then
            rep.ReportSQLCommand.Parameters.AddWithValue("@Department", cbxDepartment.Value)
        Else
            rep.ReportSQLCommand.Parameters.AddWithValue("@Department", System.Guid.Empty)
        End If


        If chkFaculty.Checked Then
            rep.ReportSQLCommand.Parameters.AddWithValue("@Faculty", cbxFaculty.Value)
        Else
            rep.ReportSQLCommand.Parameters.AddWithValue("@Faculty", System.Guid.Empty)

        End If

        If chkTeacher.Checked Then
            rep.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", cbxTeacher.Value)
        Else
            rep.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", System.Guid.Empty)
        End If

        ' Runtime fields give the layout its title from the date range text and pass the three
        ' feature flags from the parameters read at the top of the method.
        rep.RunTimeLocalFields.Add("__ReportTitle", String.Format("Teacher Schedules {0}", sDateRange))
        rep.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)
        rep.RunTimeLocalFields.Add("__UseTeacherBreaks", tbl.UseBreaks)
        rep.RunTimeLocalFields.Add("__UseTeacherTravel", tbl.UseTravel)
        rep.RunTimeLocalFields.Add("__UseTeacherMileage", tbl.UseTravelMileage)

        ' Set once for both layouts, so the summary and the detailed report run the same stored
        ' procedure with the same parameters, and only the layout differs.
        rep.ReportSQLCommand.CommandText = "rptx_TeacherSchedule"
        rep.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        Reports.Add(rep)
    End Sub

    ''' <summary>
    ''' InitialiseFunction is left to Load, after the constructor has filled the lookups and set the
    ''' function key.
    ''' </summary>
    Private Sub frmPrintTimeSheets_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.InitialiseFunction()
    End Sub

    ''' <summary>
    ''' Presets the teacher from the row's TeacherID column and opens the form modally. Unlike
    ''' PrintFromRecordCard, the teacher filter stays editable. FunctionListID is not used.
    ''' </summary>
    Public Sub RecordCardDisplay(FunctionListID As Integer, dr As DataRow)
        Me.cbxTeacher.Value = dr.Item("TeacherID")
        chkTeacher.Checked = True
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Acts only at the data stage and only for the detailed layout D; the summary layout is left
    ''' untouched. Each feature flag that is off hides three objects by setting Visible.DefaultValue
    ''' to False: a header object in GroupArea_6, a detail field in GroupArea_8 and a footer sum in
    ''' GroupArea_6.
    ''' </summary>
    Protected Overrides Sub ProcessReportObject(ReportElement As ReportElement, e As ProcessReportObject_EventArgs)
        If ErrorReported = True Then Exit Sub
        Try

            If e.ProcessReportObjectStage = ProcessReportObject_EventArgs.ProcessReportObjectStageEnum.DataStage Then
                If optReportType.Value = "D" Then
                    ' Breaks off hides Field_15, BreakTime and SumOf_BreakTime. Parameters are
                    ' fetched again for each flag rather than through one shared reference.
                    If Not ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseBreaks Then
                        For Each obj As Insight.DisplayObject In e.Report.Report_FindBand("GroupArea_6").Header.SubAreas(0).DisplayObjects
                            If obj.Name = "Field_15" Then
                                obj.Visible.DefaultValue = False
                            End If
                        Next

                        For Each obj As Insight.DisplayObject In e.Report.Report_FindBand("GroupArea_8").Details(0).SubAreas(0).DisplayObjects
                            If obj.Name = "BreakTime" Then
                                obj.Visible.DefaultValue = False
                            End If
                        Next

                        For Each obj As Insight.DisplayObject In e.Report.Report_FindBand("GroupArea_6").Footer.SubAreas(0).DisplayObjects
                            If obj.Name = "SumOf_BreakTime" Then
                                obj.Visible.DefaultValue = False
                            End If
                        Next

                    End If

                    ' Travel off hides Field_29, TravelTime and SumOf_TravelTime. Objects are
                    ' matched by name, so if no object carries a given name, nothing changes for
                    ' it.
                    If Not ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseTravel Then
                        For Each obj As Insight.DisplayObject In e.Report.Report_FindBand("GroupArea_6").Header.SubAreas(0).DisplayObjects
                            If obj.Name = "Field_29" Then
                                obj.Visible.DefaultValue = False
                            End If
                        Next

                        For Each obj As Insight.DisplayObject In e.Report.Report_FindBand("GroupArea_8").Details(0).SubAreas(0).DisplayObjects
                            If obj.Name = "TravelTime" Then
                                obj.Visible.DefaultValue = False
                            End If
                        Next

                        For Each obj As Insight.DisplayObject In e.Report.Report_FindBand("GroupArea_6").Footer.SubAreas(0).DisplayObjects
                            If obj.Name = "SumOf_TravelTime" Then
                                obj.Visible.DefaultValue = False
                            End If
                        Next

                    End If

                    ' Mileage off hides Field_25, TravelMileage and SumOf_TravelMileage in the
                    ' same three bands.
                    If Not ParameterEducation.tblParameterEducation(Common.ConnectionKey).UseTravelMileage Then
                        For Each obj As Insight.DisplayObject In e.Report.Report_FindBand("GroupArea_6").Header.SubAreas(0).DisplayObjects
                            If obj.Name = "Field_25" Then
                                obj.Visible.DefaultValue = False
                            End If
                        Next

                        For Each obj As Insight.DisplayObject In e.Report.Report_FindBand("GroupArea_8").Details(0).SubAreas(0).DisplayObjects
                            If obj.Name = "TravelMileage" Then
                                obj.Visible.DefaultValue = False
                            End If
                        Next

                        For Each obj As Insight.DisplayObject In e.Report.Report_FindBand("GroupArea_6").Footer.SubAreas(0).DisplayObjects
                            If obj.Name = "SumOf_TravelMileage" Then
                                obj.Visible.DefaultValue = False
                            End If
                        Next
                    End If
                End If

            End If
        Catch ex As Exception
            ' The exception is neither shown nor rethrown. The flag makes all further calls skip
            ' processing, so any columns not yet hidden stay visible.
            ErrorReported = True
        End Try
    End Sub

End Class
