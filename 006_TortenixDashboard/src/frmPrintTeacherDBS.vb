Imports Tortenix.CoreV4
''' <summary>
''' Lists teachers' DBS check details, for every teacher or the one chosen, and optionally only
''' those whose last check is dated before a given date.
''' </summary>
Public Class frmPrintTeacherDBS

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintTeacherDBS"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ComboLookup.LookupTeacher(cbxTeacher)
        dtpCheckedBefore.Value = Now.Date
    End Sub

    Protected Overrides Sub DefineReports()
        If chkTeacher.Checked AndAlso cbxTeacher.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a teacher", "Teacher DBS")
            Exit Sub
        End If

        Reports.Clear()

        Dim lReport As New Report(System.Reflection.Assembly.GetExecutingAssembly, "TeacherDBS")
        lReport.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", If(chkTeacher.Checked, cbxTeacher.Value, Guid.Empty))
        lReport.ReportSQLCommand.Parameters.AddWithValue("@CheckedBeforeOnly", chkCheckedBeforeOnly.Checked)
        lReport.ReportSQLCommand.Parameters.AddWithValue("@CheckedBefore", CDate(dtpCheckedBefore.Value).Date)
        lReport.ReportSQLCommand.CommandText = "rptx_TeacherDBS"
        lReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        If chkCheckedBeforeOnly.Checked Then
            lReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Teacher DBS Checks Dated Before {0}", Format(dtpCheckedBefore.Value, "dd-MMM-yyyy")))
        Else
            lReport.RunTimeLocalFields.Add("__ReportTitle", "Teacher DBS Checks")
        End If
        lReport.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)

        Reports.Add(lReport)
    End Sub

    Private Sub chkTeacher_CheckedChanged(sender As Object, e As EventArgs) Handles chkTeacher.CheckedChanged
        cbxTeacher.Visible = chkTeacher.Checked
    End Sub

    Private Sub frmPrintTeacherDBS_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

End Class
