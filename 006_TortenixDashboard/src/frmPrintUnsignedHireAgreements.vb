''' <summary>
''' Builds the one report for unsigned hire agreements between two picked dates by overriding hooks
''' of frmPrintBase, and calls InitialiseFunction on load. The report pulls rows from a stored
''' procedure and adds a title and business name as runtime fields.
''' </summary>
Public Class frmPrintUnsignedHireAgreements
    Inherits Tortenix.Dashboard.frmPrintBase

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "UnsignedHireAgreements"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first stops repeated calls from stacking duplicate reports, so the list ends
        ' with just this one.
        Reports.Clear()

        Dim Report As New Report(System.Reflection.Assembly.GetExecutingAssembly, "UnsignedHireAgreement")
        'Set Report Parameters
        Report.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFrom.Value.Date)
        Report.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpTo.Value.Date)

        Report.ReportSQLCommand.CommandText = "rptx_UnsignedHireAgreement"
        Report.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        'Set the runtime fields e.g. dates/user/business
        Report.RunTimeLocalFields.Add("__ReportTitle", String.Format("Unsigned Hire Agreements"))
        Report.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)

        Reports.Add(Report)

    End Sub

    Private Sub frmPrintUnsignedHireAgreements_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitialiseFunction()
    End Sub
End Class
