' Sets up a receipt summary form whose only report runs the rptx_ReceiptSummary stored procedure
' over the dates picked in dtpFromDate and dtpToDate, titled with the configured business name.
Imports Tortenix.CoreV4

Public Class frmPrintReceiptSummary

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ReceiptSummary"
    End Sub

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub frmPrintReceiptSummary_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call InitialiseFunction()
    End Sub

    Protected Overrides Sub DefineReports()

        ' Clearing first means repeated calls leave just this one report rather than stacking
        ' copies.
        Reports.Clear()

        Dim lReport = New Report(System.Reflection.Assembly.GetExecutingAssembly, "ReceiptSummary")

        ' .Date drops the time of day, so a date picked with a time of 15:40 is sent as midnight
        ' of that day.
        lReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFromDate.Value.Date)
        lReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpToDate.Value.Date)
        lReport.ReportSQLCommand.CommandText = "rptx_ReceiptSummary"
        lReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        lReport.RunTimeLocalFields.Add("__ReportTitle", "Receipt Summary")
        lReport.RunTimeLocalFields.Add("__ReportBusinessName", Common.curConfiguration.BusinessName)
        Reports.Add(lReport)
    End Sub

End Class
