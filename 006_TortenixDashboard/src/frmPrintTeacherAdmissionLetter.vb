' Builds a teacher admission letter report for a date range, optionally narrowed to one teacher.
' The constructor fills the teacher combo, and the base form calls the overridden hooks.
' DefineReports builds the report from the current control values and passes the dates, teacher
' and user to a stored procedure, along with title and business fields for the layout.
Imports Tortenix
Imports Tortenix.CoreV4.Common

Public Class frmPrintTeacherAdmissionLetter

    '*******************************************
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "TeacherAdmissionLetter"
    End Sub
    '*******************************************
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        '--------------------------------
        ' Lookup Teacher

        ComboLookup.LookupTeacher(cbxTeacher)
    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first means repeated calls replace the single report rather than piling up
        ' copies.
        Reports.Clear()

        Dim report As Report = Nothing

        report = New Report(Reflection.Assembly.GetExecutingAssembly, "TeacherAdmissionLetter")
        ' Dropping the time part keeps only the calendar dates of the range.
        report.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFrom.Value.Date)
        report.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpTo.Value.Date)
        If chkTeacher.Checked Then
            report.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", cbxTeacher.Value)
        Else
            ' With the filter off, Guid.Empty is sent, so any value still selected in the hidden
            ' combo is ignored.
            report.ReportSQLCommand.Parameters.AddWithValue("@TeacherID", Guid.Empty)
        End If
        report.ReportSQLCommand.Parameters.AddWithValue("@userID", CurrenttblUser.UserID)


        report.RunTimeLocalFields.Add("__ReportTitle", String.Format("Admission letters for applications from {0} to {1}", Format(dtpFrom.Value, "dd-MM-yyyy"), Format(dtpTo.Value, "dd-MM-yyyy")))
        report.ReportSQLCommand.CommandText = "rptx_TeacherAdmissionLetter"
        report.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        report.RunTimeLocalFields.Add("__ReportBusinessName", curConfiguration.BusinessName)
        report.RunTimeLocalFields.Add("__ReportBusinessAddress", curConfiguration.GetBusinessAddress)
        report.RunTimeLocalFields.Add("__ReportTelNo", curConfiguration.TelNo)
        report.RunTimeLocalFields.Add("__ReportBusinessEmail", curConfiguration.EmailAddress)

        Reports.Add(report)
    End Sub

    Private Sub chkTeacher_CheckedChanged(sender As Object, e As EventArgs) Handles chkTeacher.CheckedChanged
        ' Only visibility changes here, and DefineReports checks the checkbox itself.
        cbxTeacher.Visible = chkTeacher.Checked
    End Sub
End Class
