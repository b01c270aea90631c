' Defines one tuition-credit report whose layout and stored procedure are picked by the by-debtor,
' by-teacher or history option. It passes the as-of date, the negative-balance filter and an
' academic year worked out from the as-of date. The business name, address, phone and email from
' the current configuration are added as local report fields. The load handler calls
' InitialiseFunction, and choosing the history option shows the archive checkbox, whose value only
' the history procedure receives.
Imports Tortenix.DataObject
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolBars
Imports Tortenix.Utilities
Imports Tortenix.Models
Imports Tortenix.CoreV4

Public Class frmPrintTuitionCreditAnalysis

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "TuitionCreditAnalysis"
    End Sub

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' Defaults the as-of date to today with the time part dropped.
        dtpAsOfDate.Value = Now.Date

    End Sub

    Protected Overrides Sub DefineReports()
        Dim curReport As Report
        ' Clearing first means each call leaves exactly one report in the list.
        Reports.Clear()
        Dim intYear As Integer = 0
        Dim intMonth As Integer = DatePart(DateInterval.Month, dtpAsOfDate.Value)
        ' Dates before the academic year's start month belong to the year that began in the
        ' previous calendar year: with a start month of 9, 15 March 2024 gives 2023 and 1 October
        ' 2024 gives 2024.
        If intMonth < ParameterEducation.tblParameterEducation(CoreV4.Common.ConnectionKey).StartAcademicYearMonth Then
            intYear = DatePart(DateInterval.Year, dtpAsOfDate.Value) - 1
        Else
            intYear = DatePart(DateInterval.Year, dtpAsOfDate.Value)
        End If


        If rdoByDebtor.Checked Then
            curReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilTuitionCreditByDebtor")
            curReport.ReportSQLCommand.CommandText = "rptx_PupilTuitionCreditByDebtor"
        Else
            If rdoByTeacher.Checked Then
                curReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilTuitionCreditByTeacher")
                curReport.ReportSQLCommand.CommandText = "rptx_PupilTuitionCreditByTeacher"
            Else
                curReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "PupilTuitionCreditHistory")
                curReport.ReportSQLCommand.CommandText = "rptx_PupilTuitionCreditHistory"
            End If
        End If
        curReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        curReport.ReportSQLCommand.Parameters.AddWithValue("@AsOfDate", dtpAsOfDate.Value)
        curReport.ReportSQLCommand.Parameters.AddWithValue("@NegBalanceOnly", chkNegBalance.Checked)
        curReport.ReportSQLCommand.Parameters.AddWithValue("@PeriodYear", intYear)

        ' Only the history procedure gets @IncArchive; the other two get just the three parameters
        ' above.
        If rdoHistory.Checked Then
            curReport.ReportSQLCommand.Parameters.AddWithValue("@IncArchive", chkArchive.Checked)
        End If


        curReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        curReport.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)
        curReport.RunTimeLocalFields.Add("__ReportBusinessAddress", CoreV4.Common.curConfiguration.GetBusinessAddress)
        curReport.RunTimeLocalFields.Add("__ReportTelNo", CoreV4.Common.curConfiguration.TelNo)
        curReport.RunTimeLocalFields.Add("__ReportBusinessEmail", CoreV4.Common.curConfiguration.EmailAddress)

        curReport.ReportSQLCommand.CommandTimeout = 300
        Reports.Add(curReport)
    End Sub


    Private Sub frmPrintPupilRegister_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        InitialiseFunction()

    End Sub

    Private Sub rdoHistory_CheckedChanged(sender As Object, e As EventArgs) Handles rdoHistory.CheckedChanged
        chkArchive.Visible = rdoHistory.Checked
    End Sub
End Class
