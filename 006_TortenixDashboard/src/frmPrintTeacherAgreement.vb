''' <summary>
''' Builds and validates the filters for a teacher agreement print run, then queues one report,
''' detailed or summary, fed by the rptx_TeacherAgreement stored procedure. The constructor fills
''' the lookup combos and hides the area, department and faculty filter checkboxes that the
''' education parameters switch off. Each checkbox handler shows or hides its matching combo, and
''' DefineReports reads those checkboxes to choose between the combo value and Guid.Empty for each
''' parameter. PrintFromRecordCard opens the form with a teacher filter locked to a value supplied
''' by the caller.
''' </summary>
Public Class frmPrintTeacherAgreement

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintTeacherAgreement"
    End Sub

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Each lookup helper fills one combo; the department lookup goes into cbxSector, which
        ' DefineReports later sends as @Department.
        ComboLookup.LookupTeacher(cbxTeacher)
        ComboLookup.LookupDepartment(cbxSector)
        ComboLookup.LookupArea(cbxArea)
        ComboLookup.LookupFaculty(cbxFaculty)
        ComboLookup.LookupYears(cbxAcademicYear)
        ' A hidden checkbox cannot be ticked by the user, so that filter stays off and
        ' DefineReports sends Guid.Empty for it.
        If ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseArea = False Then chkArea.Visible = False
        If ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseDepartment = False Then chkDepartment.Visible = False
        If ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseFaculty = False Then chkFaculty.Visible = False

    End Sub

    Public Overrides Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As System.Delegate)

        Dim curFilters As List(Of Object) = New List(Of Object)

        ' The delegate is called with the function key and the empty list, and is expected to fill
        ' the list and return a Boolean-convertible result. The form is shown only on True. A True
        ' result with an empty list would make Item(0) throw.
        If CBool(dGetReportParameters.DynamicInvoke(FunctionKey, curFilters)) = True Then
            Show()
            cbxTeacher.Value = curFilters.Item(0)
            ' Ticking the box fires chkTeacher_CheckedChanged, which shows the teacher combo and
            ' fixes the contract basis at 9. The following lines then stop the user from changing
            ' the teacher or clearing the filter.
            chkTeacher.Checked = True
            cbxTeacher.ReadOnly = True
            chkTeacher.Enabled = False
            pnlTeacherOptions.Visible = False
        End If


    End Sub

    Private Sub chkTeacher_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTeacher.CheckedChanged
        If chkTeacher.Checked = True Then
            cbxTeacher.Visible = True
            ' A teacher-specific run always sends ContractBasis 9. Unticking shows the option
            ' again but leaves 9 selected until the user changes it.
            optContractStaff.Value = 9
            optContractStaff.Visible = False
        Else
            cbxTeacher.Visible = False
            optContractStaff.Visible = True
        End If
    End Sub

    Private Sub chkSector_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDepartment.CheckedChanged

        If chkDepartment.Checked = True Then
            cbxSector.Visible = True
        Else
            cbxSector.Visible = False
        End If

    End Sub


    Private Sub chkFaculty_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkFaculty.CheckedChanged

        If chkFaculty.Checked = True Then
            cbxFaculty.Visible = True
        Else
            cbxFaculty.Visible = False
        End If

    End Sub

    Private Sub chkArea_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkArea.CheckedChanged

        If chkArea.Checked = True Then
            cbxArea.Visible = True
        Else
            cbxArea.Visible = False
        End If

    End Sub

    Protected Overrides Sub DefineReports()

        ' The checks run in this order: year, area, faculty, department, teacher. The first one
        ' that fails shows its message and leaves before Reports is cleared, so the earlier report
        ' list stays as it was.
        If cbxAcademicYear.Value Is Nothing Then
            Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Please select an academic year", "Print Teacher Agreement")
            Exit Sub
        End If

        If chkArea.Checked = True And cbxArea.Value Is Nothing Then
            Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Please select an area", "Print Teacher Agreement")
            Exit Sub
        End If

        If chkFaculty.Checked = True And cbxFaculty.Value Is Nothing Then
            Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Please select a faculty", "Print Teacher Agreement")
            Exit Sub
        End If

        If chkDepartment.Checked = True And cbxSector.Value Is Nothing Then
            Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Please select a sector", "Print Teacher Agreement")
            Exit Sub
        End If

        If chkTeacher.Checked = True And cbxTeacher.Value Is Nothing Then
            Tortenix.CoreV4.CoreFunctions.ShowErrorMessage("Please select a teacher", "Print Teacher Agreement")
            Exit Sub
        End If

        ' Clearing first keeps each run to exactly one queued report.
        Reports.Clear()

        Dim Report As Report

        ' A value of 1 picks the detailed layout and any other value picks the summary. Both
        ' layouts share the same procedure and parameters.
        If optReportType.Value = 1 Then
            Report = New Report(System.Reflection.Assembly.GetExecutingAssembly, "TeacherAgreement")
        Else
            Report = New Report(System.Reflection.Assembly.GetExecutingAssembly, "TeacherAgreementSummary")
        End If

        Report.ReportSQLCommand.Parameters.AddWithValue("@AcademicYear", cbxAcademicYear.Value)

        If chkArea.Checked = True Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@Area", cbxArea.Value)
        Else
            ' An unticked filter still sends its parameter, as Guid.Empty, so the procedure gets
            ' all six parameters on every run.
            Report.ReportSQLCommand.Parameters.AddWithValue("@Area", System.Guid.Empty)
        End If

        If chkDepartment.Checked = True Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@Department", cbxSector.Value)
        Else
            Report.ReportSQLCommand.Parameters.AddWithValue("@Department", System.Guid.Empty)
        End If

        If chkFaculty.Checked = True Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@Faculty", cbxFaculty.Value)
        Else
            Report.ReportSQLCommand.Parameters.AddWithValue("@Faculty", System.Guid.Empty)
        End If

        If chkTeacher.Checked = True Then
            Report.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", cbxTeacher.Value)
        Else
            Report.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", System.Guid.Empty)
        End If

        Report.ReportSQLCommand.Parameters.AddWithValue("@ContractBasis", optContractStaff.Value)
        Report.ReportSQLCommand.CommandText = "rptx_TeacherAgreement"
        Report.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        Report.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)

        If optReportType.Value = 1 Then
            ' The year value is added to 1 numerically, so a year Y gives the title suffix
            ' "Y/Y+1". This relies on the combo value being numeric.
            Report.RunTimeLocalFields.Add("__ReportTitle", String.Format("Teacher Agreement For Academic Year {0}/{1}", cbxAcademicYear.Value, cbxAcademicYear.Value + 1))
        Else
            Report.RunTimeLocalFields.Add("__ReportTitle", String.Format("Teacher Agreement Summary For Academic Year {0}/{1}", cbxAcademicYear.Value, cbxAcademicYear.Value + 1))
        End If

        ' These flags repeat the parameter switches used in the constructor, so the layout can
        ' match the filters the form offered. The department switch is passed under the name
        ' UseSector.
        Report.RunTimeLocalFields.Add("UseSector", ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseDepartment)
        Report.RunTimeLocalFields.Add("UseArea", ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseArea)
        Report.RunTimeLocalFields.Add("UseFaculty", ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseFaculty)
        Report.RunTimeLocalFields.Add("UseBreaks", ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseBreaks)
        Report.RunTimeLocalFields.Add("UseTravel", ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseTravel)
        Report.RunTimeLocalFields.Add("UseTravelMileage", ParameterEducation.tblParameterEducation(Tortenix.CoreV4.Common.ConnectionKey).UseTravelMileage)

        Reports.Add(Report)

    End Sub

    Private Sub frmPrintTeacherAgreement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This runs on Load rather than in the constructor, after the designer setup and combo
        ' lookups have finished.
        Call InitialiseFunction()
    End Sub

End Class
