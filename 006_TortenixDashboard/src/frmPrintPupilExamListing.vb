' Prints the pupil exam listing as one report whose layout follows the grouping option, with every
' layout fed by the same stored procedure using a date range and an unscheduled-only flag. The
' report-type option sets that flag and the title, and it also shows or hides the schedule panel.
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinEditors
Imports Tortenix.Manager.DataObject
Imports Tortenix.Core
Imports Tortenix.Manager.DataProxy
Imports Tortenix.Manager.DataObject.Interfaces
Imports Tortenix.DataObject
Imports Tortenix.Models.Interfaces
Imports Tortenix.Models
Imports Tortenix.Connector

Public Class frmPrintPupilExamListing
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()

        m_FunctionKey = "PupilExamListing"

    End Sub

    Protected Overrides Sub DefineReports()
        ' Cleared first so a repeat print replaces the earlier report rather than adding another
        ' one.
        Reports.Clear()

        Dim currentReport As Report = Nothing


        ' Layout by option: E by exam board, T by teacher, D by day and time, L by pupil; the
        ' query is shared by all four.
        Select Case optGroupBy.Value

            Case "E"
                currentReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "ExamListingByExamBoard")
            Case "T"

                currentReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "ExamListingByTeacher")

            Case "D"

                currentReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "ExamListingByDayTime")

            Case "L"
                currentReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "ExamListingByPupil")

        End Select

        ' Only the date part is sent, so the time of day in the pickers doesn't affect the range;
        ' both dates are sent in either report type.
        currentReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFromDate.Value.Date)
        currentReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpToDate.Value.Date)

        ' Type S requests scheduled exams and titles the report with both dates as dd-MMM-yyyy;
        ' any other value requests unscheduled exams only, with a fixed title.
        If optReportType.Value = "S" Then

            currentReport.ReportSQLCommand.Parameters.AddWithValue("@UnScheduledOnly", False)

            currentReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Exam List From {0} To {1}", Format(dtpFromDate.Value, "dd-MMM-yyyy"), Format(dtpToDate.Value, "dd-MMM-yyyy")))
        Else

            currentReport.ReportSQLCommand.Parameters.AddWithValue("@UnScheduledOnly", True)

            currentReport.RunTimeLocalFields.Add("__ReportTitle", "Unscheduled Exam Listing")
        End If


        currentReport.ReportSQLCommand.CommandText = "rptx_ExamListing"
        currentReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        ' Header fields are read from the current configuration.
        currentReport.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)
        currentReport.RunTimeLocalFields.Add("__ReportBusinessAddress", CoreV4.Common.curConfiguration.GetBusinessAddress)
        currentReport.RunTimeLocalFields.Add("__ReportTelNo", CoreV4.Common.curConfiguration.TelNo)
        currentReport.RunTimeLocalFields.Add("__ReportBusinessEmail", CoreV4.Common.curConfiguration.EmailAddress)

        Reports.Add(currentReport)

    End Sub

    Private Sub frmPrintReceiptSummary_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub

    Private Sub optReportType_ValueChanged(sender As System.Object, e As System.EventArgs) Handles optReportType.ValueChanged
        ' The panel shows only for type S, matching the scheduled branch of DefineReports.
        If optReportType.Value = "S" Then
            pnlSchedule.Visible = True
        Else
            pnlSchedule.Visible = False
        End If
    End Sub
End Class
