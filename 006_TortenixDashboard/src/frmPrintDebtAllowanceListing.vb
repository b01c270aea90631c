' Builds the debt allowance listing report for agreements made before the date the user picks. The
' form's base class calls SetFunctionKey and DefineReports; the date both filters the stored
' procedure and appears in the subtitle.
Imports Tortenix.CoreV4

Public Class frmPrintDebtAllowanceListing

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "DebtAllowanceListing"
    End Sub

    Public Sub New()
        InitializeComponent()
    End Sub


    Private Sub frmPrintDebtAllowanceListing_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first means each call leaves exactly one report in the list.
        Me.Reports.Clear()
        Dim rpt As New Report(Reflection.Assembly.GetExecutingAssembly, "DebtAllowanceListing")

        ' The picker's full value is passed, time part included, while the subtitle shows only the
        ' day, month and year.
        rpt.ReportSQLCommand.Parameters.AddWithValue("@Date", Me.dtpDate.Value)
        rpt.ReportSQLCommand.CommandText = "rptx_DebtAllowanceListing"
        rpt.ReportSQLCommand.CommandType = CommandType.StoredProcedure
        ' The "dd-MMM-yyyy" pattern gives a two-digit day, a three-letter month and a four-digit
        ' year.
        rpt.RunTimeLocalFields.Add("__ReportSubTitle", String.Format("Agreements made before {0}", Format(Me.dtpDate.Value, "dd-MMM-yyyy")))
        rpt.RunTimeLocalFields.Add("__BusinessName", Common.curConfiguration.BusinessName)
        Reports.Add(rpt)
    End Sub
End Class
