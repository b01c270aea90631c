' Prints online tuition applications received within a date range picked on two date controls,
' which the constructor sets to today. Each DefineReports call replaces the report list with one
' report. That report calls rptx_OnlineTuitionApplication with the From and To dates and carries a
' title and business name.
Imports System.Reflection
Imports Tortenix.Manager.DataProxy
Imports Tortenix.CoreV4
Public Class frmPrintOnlineTuitionApplication

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "OnlineTuitionApplication"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        dtFromDate.Value = Now.Date
        ' With both pickers on today, the default range is today's applications.
        dtToDate.Value = Now.Date
    End Sub

#Region "Form Load"

    Private Sub frmPrintPupilRegister_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

#End Region

    Protected Overrides Sub DefineReports()
        Reports.Clear()

        Dim lReport As New Report(Assembly.GetExecutingAssembly, "OnlineTuitionApplication")
        lReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtFromDate.Value)
        ' The To date is moved to the following midnight, so choosing the same day for both bounds
        ' spans that whole day rather than a single instant.
        lReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", CDate(dtToDate.Value).AddDays(1))
        lReport.RunTimeLocalFields.Add("__ReportTitle", "Online Tuition Applications")
        lReport.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
        lReport.ReportSQLCommand.CommandText = "rptx_OnlineTuitionApplication"
        lReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        Reports.Add(lReport)
    End Sub
End Class
