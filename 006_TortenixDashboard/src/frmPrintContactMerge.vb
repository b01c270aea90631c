Public Class frmPrintContactMerge
    Inherits Dashboard.frmPrintBase
    Dim Initialized As Boolean = False
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintContactMerge"
    End Sub
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Initialized = True

        dtpFromDate.Value = New Date(Now.Year, Now.Month, 1)
        ' The first of next month minus one day is always this month's last day, so months of 30
        ' or 31 days and February all come out right.
        dtpToDate.Value = New Date(Now.Year, Now.Month, 1).AddMonths(1).AddDays(-1)


        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Protected Overrides Sub DefineReports()

        ' Clearing first means each call leaves exactly one report in the list instead of adding
        ' to earlier ones.
        Reports.Clear()
        Dim Rep As New Report(Reflection.Assembly.GetExecutingAssembly, "ListContactMerge")
        Rep.RunTimeLocalFields.Add("__ReportBusinessName", CoreV4.Common.curConfiguration.BusinessName)
        Rep.RunTimeLocalFields.Add("__ReportTitle", "List Contact Merge")
        Rep.RunTimeLocalFields.Add("__ReportPrintDate", Now.Date)
        Rep.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFromDate.Value)
        Rep.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpToDate.Value)
        Rep.ReportSQLCommand.CommandText = "rptx_ContactMerge"
        Rep.ReportSQLCommand.CommandType = Data.CommandType.StoredProcedure
        Reports.Add(Rep)

    End Sub

End Class
