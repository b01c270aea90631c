' Builds one resource disposal report for the date range chosen on the form, using the
' rptx_ResourceDisposal stored procedure. It overrides SetFunctionKey and DefineReports to give
' frmPrintBase its key and report list, and calls InitialiseFunction when the form loads.
Imports Tortenix.Core
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Infragistics.Win
Imports Tortenix.Insight.DataAccess
Imports Tortenix.Manager.DataAccess

Public Class frmPrintResourceDisposal
    Inherits frmPrintBase

    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ResourceDisposal"
    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first means that repeated calls replace the report instead of adding another
        ' copy.
        Reports.Clear()

        Dim Report_ResourceDisposal As New Report(System.Reflection.Assembly.GetExecutingAssembly, "ResourceDisposal")
        ' Date drops the time of day, so the procedure gets both bounds at midnight.
        Report_ResourceDisposal.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFromDate.Value.Date)
        Report_ResourceDisposal.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpToDate.Value.Date)
        Report_ResourceDisposal.ReportSQLCommand.CommandText = "rptx_ResourceDisposal"
        Report_ResourceDisposal.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        ' The title shows each bound as day, three-letter month and four-digit year.
        Report_ResourceDisposal.RunTimeLocalFields.Add("__ReportTitle", String.Format("Resource Disposal From {0} To {1}", Format(dtpFromDate.Value, "dd-MMM-yyyy"), Format(dtpToDate.Value, "dd-MMM-yyyy")))
        Report_ResourceDisposal.RunTimeLocalFields.Add("__ReportBusinessName", curConfiguration.BusinessName)
        Reports.Add(Report_ResourceDisposal)
    End Sub

    Private Sub frmPrintResourceDisposal_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub
End Class
