Imports Tortenix.CoreV4
''' <summary>
''' Remission Analysis between two dates, for every remission or the one chosen.
''' </summary>
Public Class frmPrintRemissionAnalysis

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "RemissionAnalysis"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ComboLookup.LookupRemission(cbxRemission)
        dtpFromDate.Value = Now.Date
        dtpToDate.Value = Now.Date
    End Sub

    Protected Overrides Sub DefineReports()
        If chkRemission.Checked AndAlso cbxRemission.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a remission", "Remission Analysis")
            Exit Sub
        End If

        Reports.Clear()

        Dim lReport As New Report(System.Reflection.Assembly.GetExecutingAssembly, "RemissionAnalysis")
        ' Guid.Empty stands for every remission when the filter is not ticked.
        lReport.ReportSQLCommand.Parameters.AddWithValue("@Remission", If(chkRemission.Checked, cbxRemission.Value, Guid.Empty))
        lReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", CDate(dtpFromDate.Value).Date)
        lReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", CDate(dtpToDate.Value).Date)
        lReport.ReportSQLCommand.CommandText = "rptx_RemissionAnalysis"
        lReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        lReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Remission Analysis From {0} To {1}", Format(dtpFromDate.Value, "dd-MMM-yyyy"), Format(dtpToDate.Value, "dd-MMM-yyyy")))
        lReport.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)

        Reports.Add(lReport)
    End Sub

    Private Sub chkRemission_CheckedChanged(sender As Object, e As EventArgs) Handles chkRemission.CheckedChanged
        cbxRemission.Visible = chkRemission.Checked
    End Sub

    Private Sub frmPrintRemissionAnalysis_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

End Class
