''' <summary>
''' Builds one of five debtor reports, chosen by the option set's index, and adds it to Reports as a
''' stored-procedure report. The constructor fills the billing type lookup and sets defaults. The
''' change handler shows the billing type panel only for index 0 and the from-date picker only for
''' index 4. DefineReports reads the same index to pick the layout, procedure, parameters and title,
''' so the index meanings must stay in step across these methods.
''' </summary>
Public Class frmPrintDebtorsBalances
    Inherits frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "DebtorBalances"
    End Sub


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ComboLookup.LookupBillingType(Me.cbxBillingType, "", True)
        cbxBillingType.Value = Guid.Empty
        ' With only one entry in the lookup there is nothing to choose, so the label and combo are
        ' hidden.
        If cbxBillingType.DataSource.count = 1 Then
                lblBillingType.Visible = False
                cbxBillingType.Visible = False
            End If
        Me.optReportType.CheckedIndex = 0
        Me.pnlBillingType.Visible = True
        ' Defaults the from-date to seven days before today, with the time part dropped.
        dtpDateFrom.Value = Now().Date.AddDays(-7)

    End Sub

    Private Sub frmPrintAgedDebtorAnalysis_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call InitialiseFunction()
    End Sub

    Private Sub optReportType_ValueChanged(sender As Object, e As EventArgs) Handles optReportType.ValueChanged
        ' Index 0 is the only report that sends @BillingType, so the billing type panel is shown
        ' only then.
        If Me.optReportType.CheckedIndex = 0 Then
            pnlBillingType.Visible = True
        Else
            pnlBillingType.Visible = False
        End If
        ' Index 4 is the only report that sends @FromDate, so the picker is shown only for it.
        If Me.optReportType.CheckedIndex = 4 Then
            dtpDateFrom.Visible = True
        Else
            dtpDateFrom.Visible = False
        End If
    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first keeps repeated calls from stacking up earlier reports.
        Reports.Clear()

        Dim newReport As Report = Nothing

        If optReportType.CheckedIndex = 0 Then

            newReport = New Report(
                Reflection.Assembly.GetExecutingAssembly(),
                "DebtorsBalances")
            newReport.ReportSQLCommand.Parameters.AddWithValue("@BillingType", cbxBillingType.Value)
            newReport.ReportSQLCommand.CommandText = "rptx_DebtorsBalances"
            newReport.RunTimeLocalFields.Add("__ReportTitle", "Debtors Balances")
        ElseIf optReportType.CheckedIndex = 1 Then

            newReport = New Report(
                Reflection.Assembly.GetExecutingAssembly(),
                "DebtorsHeldAndZeroBalance")
            newReport.ReportSQLCommand.CommandText = "rptx_DebtorsHeldAndZeroBalance"
            newReport.RunTimeLocalFields.Add("__ReportTitle", "Debtors on Hold with Zero balance")
        ElseIf optReportType.CheckedIndex = 2 Then

            ' Indexes 2 and 3 share this layout and procedure and differ only in @DebtorStatus
            ' ("H" or "C") and the title.
            newReport = New Report(
                Reflection.Assembly.GetExecutingAssembly(),
                "DebtorsClosedorHeld")
            newReport.ReportSQLCommand.CommandText = "rptx_DebtorsClosedorHeld"
            newReport.ReportSQLCommand.Parameters.AddWithValue("@DebtorStatus", "H")
            newReport.RunTimeLocalFields.Add("__ReportTitle", "Held Debtors")
        ElseIf optReportType.CheckedIndex = 3 Then

            newReport = New Report(
                Reflection.Assembly.GetExecutingAssembly(),
                "DebtorsClosedorHeld")
            newReport.ReportSQLCommand.CommandText = "rptx_DebtorsClosedorHeld"
            newReport.ReportSQLCommand.Parameters.AddWithValue("@DebtorStatus", "C")
            newReport.RunTimeLocalFields.Add("__ReportTitle", "Closed Debtors")
        ElseIf optReportType.CheckedIndex = 4 Then

            newReport = New Report(
                Reflection.Assembly.GetExecutingAssembly(),
                "DebtorsHeldWithTransactions")
            newReport.ReportSQLCommand.CommandText = "rptx_DebtorsHeldWithTransactions"
            ' The date goes in as a date value, and the title shows that same date, so the
            ' printed date matches the filter.
            newReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", CDate(dtpDateFrom.Value).Date)
            newReport.RunTimeLocalFields.Add("__ReportTitle", "Debtors Stopped or on Hold with Transactions Since " & Format(dtpDateFrom.Value, "Medium Date"))
        End If
        ' Set after the branches so it applies to whichever report was built; this needs
        ' CheckedIndex to be 0 to 4, since newReport stays Nothing otherwise.
        newReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        ' Every variant gets the business name, whichever branch ran.
        newReport.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
        Reports.Add(newReport)

    End Sub
End Class
