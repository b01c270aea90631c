' Builds a single projected-teacher-salary report for a date range from the form's controls. The
' constructor fills the teacher combo and defaults the grouping option to "A", and Load calls
' InitialiseFunction. DefineReports checks the teacher selection, then clears Reports and adds one
' report that runs a stored procedure. Checking chkTeacher swaps the teacher combo for the
' staff-type group, matching the branch DefineReports takes.
Imports Tortenix.CoreV4
Imports Tortenix.Models
Imports Infragistics.Win.UltraWinGrid
Public Class frmPrintProjectedTeacherSalary

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        Call ComboLookup.LookupTeacher(cbxTeacher)
        optReportBy.Value = "A"
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintProjectedTeacherSalary"
    End Sub

    Protected Overrides Sub DefineReports()
        ' Returning here skips Reports.Clear, so any reports defined by an earlier call stay in
        ' the list.
        If chkTeacher.Checked AndAlso cbxTeacher.Value Is Nothing Then
            ShowErrorMessage("Please select a teacher", "Print Time Sheets")
            Exit Sub
        End If

        Reports.Clear()

        Dim R As New Report(System.Reflection.Assembly.GetExecutingAssembly(), "ProjectedTeacherSalary")
        ' @ContractStaff is 4 for a single teacher; otherwise it is 0 or 1 from the radio buttons,
        ' or -1 when neither is checked.
        If chkTeacher.Checked Then
            R.ReportSQLCommand.Parameters.AddWithValue("@ContractStaff", 4)
            R.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", cbxTeacher.Value)
        Else

            If rdoClaimStaffOnly.Checked Then
                R.ReportSQLCommand.Parameters.AddWithValue("@ContractStaff", 0)
            ElseIf rdoNonClaimStaff.Checked Then
                R.ReportSQLCommand.Parameters.AddWithValue("@ContractStaff", 1)
            Else
                R.ReportSQLCommand.Parameters.AddWithValue("@ContractStaff", -1)
            End If

            ' Guid.Empty fills @TeacherID when no single teacher is chosen.
            R.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Guid.Empty)
        End If
        R.ReportSQLCommand.Parameters.AddWithValue("@IncludePayableItemsOnly", True)
        ' Date drops the time of day, so 14:30 on a day becomes 00:00 that day on both ends of the
        ' range.
        R.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFromDate.Value.Date)
        R.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpToDate.Value.Date)
        R.RunTimeLocalFields.Add("__BusinessName", curConfiguration.BusinessName)
        R.RunTimeLocalFields.Add("__ReportTitle", String.Format("Projected Teacher Salaries from {0} to {1}", Format(dtpFromDate.Value, "dd-MMM-yy"), Format(dtpToDate.Value, "dd-MMM-yy")))
        R.RunTimeLocalFields.Add("__GroupByType", optReportBy.Value)
        ' The checkbox is passed as the integer 1 or 0, not as a Boolean.
        R.RunTimeLocalFields.Add("__IncludeDetail", If(chkIncludeDetail.Checked = True, 1, 0))
        R.ReportSQLCommand.CommandText = "rptx_TeacherTimeSheet"
        R.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        ' The timeout is in seconds, so 300 allows five minutes.
        R.ReportSQLCommand.CommandTimeout = 300
        Me.Reports.Add(R)
    End Sub

    Private Sub chkTeacher_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkTeacher.CheckedChanged
        If chkTeacher.Checked Then
            cbxTeacher.Visible = True
            gbxTeacherType.Visible = False
        ElseIf chkTeacher.Checked = False Then
            cbxTeacher.Visible = False
            gbxTeacherType.Visible = True
        End If
    End Sub

    Private Sub frmPrintTimeSheets_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Call InitialiseFunction()
    End Sub
End Class
