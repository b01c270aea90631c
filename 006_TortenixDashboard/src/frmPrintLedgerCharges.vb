' Prints the ledger charges report for one invoice set, chosen in a combo box that the constructor
' fills. DefineReports rebuilds the report list each time it runs. It holds one report that calls
' the rptx_LedgerChargesByInvoiceSet stored procedure with the selected set's Value. It adds a
' title and business header fields from the current configuration. The Load handler runs
' InitialiseFunction.
Imports System.Reflection
Imports Tortenix.Manager.DataProxy
Imports Tortenix.CoreV4

Public Class frmPrintLedgerCharges

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "PrintLedgerCharges"
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupInvoiceSet(cbxInvoiceSet)
    End Sub

    Protected Overrides Sub DefineReports()

        Dim lReport As Report

        ' Clearing first stops repeated calls from stacking duplicate reports, so the list always
        ' ends with exactly this one report.
        Reports.Clear()

        lReport = Nothing

        lReport = New Report(Assembly.GetExecutingAssembly, "LedgerCharges")
        ' The combo's Value is read when DefineReports runs, so whatever invoice set is selected
        ' then is what the procedure receives.
        lReport.ReportSQLCommand.Parameters.AddWithValue("@InvoiceSetId", cbxInvoiceSet.Value)
        lReport.RunTimeLocalFields.Add("__ReportTitle", String.Format("Ledger Charges"))
        lReport.ReportSQLCommand.CommandText = "rptx_LedgerChargesByInvoiceSet"
        lReport.ReportSQLCommand.CommandType = System.Data.CommandType.StoredProcedure
        ' The header fields are copied from the configuration each time the report is defined.
        lReport.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
        lReport.RunTimeLocalFields.Add("__ReportBusinessAddress", Tortenix.CoreV4.Common.curConfiguration.GetBusinessAddress)
        lReport.RunTimeLocalFields.Add("__ReportTelNo", Tortenix.CoreV4.Common.curConfiguration.TelNo)
        lReport.RunTimeLocalFields.Add("__ReportBusinessEmail", Tortenix.CoreV4.Common.curConfiguration.EmailAddress)
        Reports.Add(lReport)

    End Sub

#Region "Form Load"

    Private Sub frmPrintReceiptSummary_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

#End Region
End Class
