Imports Tortenix.CoreV4
''' <summary>
''' Receipt Analysis between two dates, for every bank or the one chosen.
''' </summary>
Public Class frmPrintReceiptAnalysis

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ReceiptAnalysis"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ComboLookup.LookupBank(cbxBank)
        dtpFromDate.Value = Now.Date
        dtpToDate.Value = Now.Date
    End Sub

    Protected Overrides Sub DefineReports()
        If chkBank.Checked AndAlso cbxBank.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a bank", "Receipt Analysis")
            Exit Sub
        End If

        Reports.Clear()

        Dim lReport As New Report(System.Reflection.Assembly.GetExecutingAssembly, "ReceiptAnalysis")
        ' Guid.Empty stands for every bank when the filter is not ticked.
        lReport.ReportSQLCommand.Parameters.AddWithValue("@Bank", If(chkBank.Checked, cbxBank.Value, Guid.Empty))
        lReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", CDate(dtpFromDate.Value).Date)
        lReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", CDate(dtpToDate.Value).Date)
        lReport.ReportSQLCommand.CommandText = "rptx_ReceiptAnalysis"
        lReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        lReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Receipt Analysis From {0} To {1}", Format(dtpFromDate.Value, "dd-MMM-yyyy"), Format(dtpToDate.Value, "dd-MMM-yyyy")))
        lReport.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)

        Reports.Add(lReport)
    End Sub

    Private Sub chkBank_CheckedChanged(sender As Object, e As EventArgs) Handles chkBank.CheckedChanged
        cbxBank.Visible = chkBank.Checked
    End Sub

    Private Sub frmPrintReceiptAnalysis_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

End Class
