''' <summary>
''' Print form for summons. DefineReports replaces the report list with one Summons report, whose
''' stored procedure receives the from and to dates picked on the form.
''' </summary>
Public Class frmPrintSummons


    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintSummons"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first means repeated calls leave only one report.
        Reports.Clear()
        Dim _Report As Report = Nothing
        _Report = New Report(Reflection.Assembly.GetExecutingAssembly(), "Summons")
        ' The picker values are copied when this runs, so changing the dates later has no effect
        ' until DefineReports is called again.
        _Report.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFromDate.Value)
        _Report.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpToDate.Value)
        _Report.ReportSQLCommand.CommandText = "[rptx_Summons]"
        _Report.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        Reports.Add(_Report)

    End Sub

End Class
