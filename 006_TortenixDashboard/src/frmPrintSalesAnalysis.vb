Imports Tortenix.CoreV4
''' <summary>
''' Sales Analysis between two dates, for every product group or the one chosen.
''' </summary>
Public Class frmPrintSalesAnalysis

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "SalesAnalysis"
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ComboLookup.LookupProductGroup(cbxProductGroup)
        dtpFromDate.Value = Now.Date
        dtpToDate.Value = Now.Date
    End Sub

    Protected Overrides Sub DefineReports()
        If chkProductGroup.Checked AndAlso cbxProductGroup.Value Is Nothing Then
            CoreFunctions.ShowErrorMessage("Please select a product group", "Sales Analysis")
            Exit Sub
        End If

        Reports.Clear()

        Dim lReport As New Report(System.Reflection.Assembly.GetExecutingAssembly, "SalesAnalysis")
        ' Guid.Empty stands for every product group when the filter is not ticked.
        lReport.ReportSQLCommand.Parameters.AddWithValue("@ProductGroup", If(chkProductGroup.Checked, cbxProductGroup.Value, Guid.Empty))
        lReport.ReportSQLCommand.Parameters.AddWithValue("@FromDate", CDate(dtpFromDate.Value).Date)
        lReport.ReportSQLCommand.Parameters.AddWithValue("@ToDate", CDate(dtpToDate.Value).Date)
        lReport.ReportSQLCommand.CommandText = "rptx_SalesAnalysis"
        lReport.ReportSQLCommand.CommandType = CommandType.StoredProcedure

        lReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Sales Analysis From {0} To {1}", Format(dtpFromDate.Value, "dd-MMM-yyyy"), Format(dtpToDate.Value, "dd-MMM-yyyy")))
        lReport.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)

        Reports.Add(lReport)
    End Sub

    Private Sub chkProductGroup_CheckedChanged(sender As Object, e As EventArgs) Handles chkProductGroup.CheckedChanged
        cbxProductGroup.Visible = chkProductGroup.Checked
    End Sub

    Private Sub frmPrintSalesAnalysis_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

End Class
