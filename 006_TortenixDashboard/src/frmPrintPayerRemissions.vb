' Builds one payer remissions report that runs a stored procedure filtered by two user-chosen
' dates and passes the titles and business name as local fields.
Imports Tortenix.DataObject
Public Class frmPrintPayerRemissions

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintPayerRemissions"
    End Sub

    Public Sub New()
        InitializeComponent()

        ' Both pickers start at today's date, with the time dropped.
        Me.dtpAsAtDate.Value = Now.Date
        Me.dtpRemissionDate.Value = Now.Date

    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first stops repeated calls from stacking duplicate reports.
        Me.Reports.Clear()

        Dim r As New Report(System.Reflection.Assembly.GetExecutingAssembly(), "PayerRemissions")

        ' Taking .Date strips any time of day, so the procedure receives midnight values.
        r.ReportSQLCommand.Parameters.AddWithValue("@AsAtDate", Me.dtpAsAtDate.Value.Date)
        r.ReportSQLCommand.Parameters.AddWithValue("@RemissionDate", Me.dtpRemissionDate.Value.Date)
        r.RunTimeLocalFields.Add("__ReportTitle", "Payer Remissions")
        ' Subtitles show each date as day, abbreviated month name and four-digit year.
        r.RunTimeLocalFields.Add("__ReportSubTitle1", String.Format("Last Verified before {0}", Format(Me.dtpRemissionDate.Value, "dd-MMM-yyyy")))
        r.RunTimeLocalFields.Add("__ReportSubTitle2", String.Format("Active As At {0}", Format(Me.dtpAsAtDate.Value, "dd-MMM-yyyy")))
        r.ReportSQLCommand.CommandText = "rptx_PayerRemission"
        r.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        r.RunTimeLocalFields.Add("__BusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)

        Me.Reports.Add(r)


    End Sub

    Private Sub frmPrintPayerRemissions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call InitialiseFunction()
    End Sub
End Class
