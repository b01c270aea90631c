' Builds one journal analysis report from the form's controls, choosing a credit-reason or
' ledger-code layout, each backed by its own stored procedure. DefineReports refills the inherited
' Reports collection and passes the selected date range and account type as procedure parameters.
' It also adds title, subtitle and business name as runtime fields. Loading the form calls the
' inherited InitialiseFunction.
Imports Tortenix.CoreV4
Public Class frmPrintJournalAnalysis
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "JournalAnalysis"

    End Sub
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first means a repeat call replaces the previous report rather than adding a
        ' second one.
        Reports.Clear()

        Dim rptJournalAnalysis As Report = Nothing
        If rdoByCreditReason.Checked Then
            rptJournalAnalysis = New Report(System.Reflection.Assembly.GetExecutingAssembly, "JournalAnalysisByCreditReason")
            rptJournalAnalysis.ReportSQLCommand.CommandText = "rptx_JournalAnalysisByCreditReason"
            rptJournalAnalysis.RunTimeLocalFields.Add("__ReportTitle", "Journal Analysis by Credit Reason")
        Else 'Ledger Code
            rptJournalAnalysis = New Report(System.Reflection.Assembly.GetExecutingAssembly, "JournalAnalysisByLedgerCode")
            rptJournalAnalysis.ReportSQLCommand.CommandText = "rptx_JournalAnalysisByLedgerCode"
            rptJournalAnalysis.RunTimeLocalFields.Add("__ReportTitle", "Journal Analysis by Ledger Code")
        End If
        ' Taking .Date drops the time part, so a picker showing 14:30 sends midnight of that day.
        rptJournalAnalysis.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFromDate.Value.Date)
        rptJournalAnalysis.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpToDate.Value.Date)
        'Individual
        rptJournalAnalysis.ReportSQLCommand.Parameters.AddWithValue("@Individual", optAccountType.Value)
        rptJournalAnalysis.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        ' The subtitle shows each picker value as day, abbreviated month and four-digit year.
        rptJournalAnalysis.RunTimeLocalFields.Add("__ReportSubTitle", String.Format("From {0} To {1}", Format(dtpFromDate.Value, "dd-MMM-yyyy"), Format(dtpToDate.Value, "dd-MMM-yyyy")))

        rptJournalAnalysis.RunTimeLocalFields.Add("__BusinessName", Common.curConfiguration.BusinessName)
        Reports.Add(rptJournalAnalysis)

    End Sub

    Private Sub frmPrintJournalAnalysis_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.InitialiseFunction()
    End Sub


End Class
