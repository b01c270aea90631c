' Builds the invoice report and sends its filters to the rptx_Invoices stored procedure, using a
' pupil layout or a school layout. DefineReports reads the radio buttons, option sets, range boxes
' and billing-type combo to build one Report. SetRelationships links the two result tables on
' their Debtor column, and AfterReportProduced records the print status after a new-invoice run.
' PrintFromLedger presets the controls for a single invoice and previews it. Its m_Classification
' and m_IsPrintFromLedger fields carry that context into DefineReports, while the CheckedChanged
' handlers show only the controls each mode uses.
Imports Infragistics.Win.UltraWinEditors
Public Class frmPrintInvoices

    Inherits frmPrintBase

    Private IncludeZeroValue As Boolean
    Private m_IsPrintFromOtherForm As Boolean = False
    Private m_IsPrintFromLedger As Boolean = False

    ''' <summary>
    ''' Set only by PrintFromLedger. DefineReports uses this account-type letter whenever
    ''' optAccountType has no value.
    ''' </summary>
    Private m_Classification As Char

    Protected Overrides Sub SetFunctionKey()
        ' The inherited print form uses m_FunctionKey to identify this screen; InitialiseFunction
        ' runs at load.
        m_FunctionKey = "PrintInvoices"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        ComboLookup.LookupBillingType(cbxBillingType, "")

        ' With only one billing type there is nothing to choose, so the label and combo are
        ' hidden, but the combo still supplies @BillingType in DefineReports.
        If cbxBillingType.DataSource.count = 1 Then
            lblBillingType.Visible = False
            cbxBillingType.Visible = False
        End If

    End Sub

    Public Sub PrintFromLedger(InvoiceNo As Integer, BillingType As Guid, DebtorClassification As Integer, DDPayer As Boolean)

        rdoReprintInvoices.Checked = True
        txtFrom.Text = InvoiceNo
        txtTo.Text = InvoiceNo
        cbxBillingType.Value = BillingType
        If DDPayer Then
            optDD.Value = "D"
        Else
            optDD.Value = "N"
        End If
        ' Classification 1 maps to "S", 3 to "P" and 4 to "O". Any other value leaves
        ' m_Classification as it was.
        Select Case DebtorClassification
            Case 1
                m_Classification = "S"
            Case 3
                m_Classification = "P"
            Case 4
                m_Classification = "O"
        End Select
        optAccountType.Value = m_Classification
        chkPrintZeroValueInvoices.Checked = True
        m_IsPrintFromLedger = True
        PreviewReport()

    End Sub

    Private Sub frmPrintInvoices_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call InitialiseFunction()
    End Sub

    ''' <summary>
    ''' Only a new-invoice run marks invoices as printed, so reprints and test runs leave the print
    ''' status as it was. The TransID of every row in the first table is collected and passed in one
    ''' call.
    ''' </summary>
    Protected Overrides Sub AfterReportProduced(rep As Report)

        If rdoNewInvoices.Checked Then
            Dim TransIds As New List(Of Guid)
            For Each thisRow As DataRow In CType(rep.ReportDataSource, DataSet).Tables(0).Rows
                TransIds.Add(thisRow("TransID"))
            Next

            Using db As New DLInvoice(Tortenix.CoreV4.Common.ConnectionKey)
                db.UpdateInvoicePrintStatus(UpdateContext, TransIds)
            End Using

        End If

    End Sub

    ''' <summary>
    ''' Makes table 0 the parent of table 1 through their Debtor columns. The False argument creates
    ''' no constraints, so child rows without a matching parent debtor don't raise an error.
    ''' </summary>
    Protected Overrides Sub SetRelationships(rep As Report)
        Dim Module1, Module2 As DataColumn()
        ReDim Module1(0)
        ReDim Module2(0)
        With CType(rep.ReportDataSource, DataSet)
            Module1(0) = .Tables(0).Columns("Debtor")
            Module2(0) = .Tables(1).Columns("Debtor")
            ' Clearing first lets the report run again, because adding a second relation with the
            ' same name would throw.
            .Relations.Clear()
            Dim relDebtor As DataRelation = New DataRelation(.Tables(0).TableName & "_" & .Tables(1).TableName, Module1, Module2, False)
            .Relations.Add(relDebtor)
        End With

    End Sub

    ''' <summary>
    ''' Builds the one report for this run and clears Reports first, so earlier runs leave nothing
    ''' behind.
    ''' </summary>
    Protected Overrides Sub DefineReports()

        Dim rpt As Report = Nothing
        Reports.Clear()
        Dim pupilCriteria As String = ""
        If rdoTest.Checked = False Then

            ' With no option chosen, as can happen after PrintFromLedger, the stored
            ' classification letter picks the layout instead.
            If optAccountType.Value Is Nothing Then
                Select Case m_Classification
                    ' "P" and "O" share the pupil layout and "S" uses the school layout. The
                    ' letter itself goes to @ReportType so the procedure can tell "P" from "O".
                    Case "O", "P"
                        rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "InvoicePupils", pupilCriteria)
                    Case "S"
                        rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "InvoiceSchools", pupilCriteria)
                End Select
                rpt.ReportSQLCommand.Parameters.AddWithValue("@ReportType", m_Classification)
            Else
                Select Case optAccountType.Value
                    Case "P", "O"
                        rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "InvoicePupils", pupilCriteria)
                    Case "S"
                        rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "InvoiceSchools", pupilCriteria)
                End Select
                rpt.ReportSQLCommand.Parameters.AddWithValue("@ReportType", optAccountType.Value)
            End If

            ' @NewInvoicesOnly is added only when one of these two radio buttons is checked.
            If rdoNewInvoices.Checked = True Then
                rpt.ReportSQLCommand.Parameters.AddWithValue("@NewInvoicesOnly", True)
            ElseIf rdoReprintInvoices.Checked Then
                rpt.ReportSQLCommand.Parameters.AddWithValue("@NewInvoicesOnly", False)
            End If

            ' Any value other than "N", including the "D" that PrintFromLedger sets, selects
            ' direct-debit debtors.
            If optDD.Value = "N" Then
                rpt.ReportSQLCommand.Parameters.AddWithValue("@DDDebtors", False)
            Else
                rpt.ReportSQLCommand.Parameters.AddWithValue("@DDDebtors", True)
            End If

            If chkPrintZeroValueInvoices.Checked Then
                rpt.ReportSQLCommand.Parameters.AddWithValue("@IncludeZeroValue", True)
                IncludeZeroValue = True
            Else
                rpt.ReportSQLCommand.Parameters.AddWithValue("@IncludeZeroValue", False)
                IncludeZeroValue = False
            End If

            If m_IsPrintFromLedger Then
                rpt.ReportSQLCommand.Parameters.AddWithValue("@PrintSingleInvoice", True)
            Else
                rpt.ReportSQLCommand.Parameters.AddWithValue("@PrintSingleInvoice", False)
            End If

            ' The range goes over as raw text. When the range group box is hidden in new-invoice
            ' mode, its text is still sent.
            rpt.ReportSQLCommand.Parameters.AddWithValue("@FromTransNo", txtFrom.Text)
            rpt.ReportSQLCommand.Parameters.AddWithValue("@ToTransNo", txtTo.Text)
            ' IIf evaluates both of its arguments before choosing. When printing from another
            ' form, Guid.Empty replaces the combo value.
            rpt.ReportSQLCommand.Parameters.AddWithValue("@BillingType", IIf(m_IsPrintFromOtherForm, Guid.Empty, cbxBillingType.Value))
            rpt.ReportSQLCommand.Parameters.AddWithValue("@TestMode", False)
            rpt.ReportSQLCommand.CommandText = "rptx_Invoices"
            rpt.ReportSQLCommand.CommandType = CommandType.StoredProcedure

            ' Allows 300 seconds for the procedure before the command times out.
            rpt.ReportSQLCommand.CommandTimeout = 300

            ' These runtime fields fill the report header from the current configuration. The
            ' print date is today's date with no time part.
            rpt.RunTimeLocalFields.Add("__ReportTitle", "Invoice")
            rpt.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
            rpt.RunTimeLocalFields.Add("__ReportBusinessAddress", Tortenix.CoreV4.Common.curConfiguration.GetBusinessAddress)
            rpt.RunTimeLocalFields.Add("__ReportBusinessAddressSingleLine", Tortenix.CoreV4.Common.curConfiguration.GetBusinessAddressSingleLine(True))
            rpt.RunTimeLocalFields.Add("__ReportBusinessTelNo", Tortenix.CoreV4.Common.curConfiguration.TelNo)
            rpt.RunTimeLocalFields.Add("__ReportBusinessFaxNo", Tortenix.CoreV4.Common.curConfiguration.FaxNo)
            rpt.RunTimeLocalFields.Add("__EmailAddress", Tortenix.CoreV4.Common.curConfiguration.EmailAddress)
            rpt.RunTimeLocalFields.Add("__ReportPrintDate", Now.Date)

        Else
            ' In test mode most filters are fixed: direct-debit debtors, zero values included, new
            ' invoices only, and TestMode True. Only the account type, the range and the billing
            ' type come from the controls.
            Select Case optAccountType.Value
                Case "P", "O"
                    rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "InvoicePupils", pupilCriteria)
                Case "S"
                    rpt = New Report(System.Reflection.Assembly.GetExecutingAssembly, "InvoiceSchools", pupilCriteria)
            End Select

            rpt.ReportSQLCommand.Parameters.AddWithValue("@ReportType", optAccountType.Value)
            rpt.ReportSQLCommand.Parameters.AddWithValue("@PrintSingleInvoice", False)
            rpt.ReportSQLCommand.Parameters.AddWithValue("@TestMode", True)
            rpt.ReportSQLCommand.Parameters.AddWithValue("@IncludeZeroValue", True)
            rpt.ReportSQLCommand.Parameters.AddWithValue("@DDDebtors", True)
            rpt.ReportSQLCommand.Parameters.AddWithValue("@NewInvoicesOnly", True)
            rpt.ReportSQLCommand.Parameters.AddWithValue("@FromTransNo", txtFrom.Text)
            rpt.ReportSQLCommand.Parameters.AddWithValue("@ToTransNo", txtTo.Text)
            rpt.ReportSQLCommand.Parameters.AddWithValue("@BillingType", IIf(m_IsPrintFromOtherForm, Guid.Empty, cbxBillingType.Value))

            rpt.ReportSQLCommand.CommandText = "rptx_Invoices"
            rpt.ReportSQLCommand.CommandType = CommandType.StoredProcedure

            rpt.RunTimeLocalFields.Add("__ReportTitle", "Invoice")
            rpt.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)
            rpt.RunTimeLocalFields.Add("__ReportBusinessAddress", Tortenix.CoreV4.Common.curConfiguration.GetBusinessAddress)
            rpt.RunTimeLocalFields.Add("__ReportBusinessAddressSingleLine", Tortenix.CoreV4.Common.curConfiguration.GetBusinessAddressSingleLine(True))
            rpt.RunTimeLocalFields.Add("__ReportBusinessTelNo", Tortenix.CoreV4.Common.curConfiguration.TelNo)
            rpt.RunTimeLocalFields.Add("__ReportBusinessFaxNo", Tortenix.CoreV4.Common.curConfiguration.FaxNo)
            rpt.RunTimeLocalFields.Add("__EmailAddress", Tortenix.CoreV4.Common.curConfiguration.EmailAddress)
            rpt.RunTimeLocalFields.Add("__ReportPrintDate", Now.Date)

        End If
        ' Exactly one report is registered per run.
        Reports.Add(rpt)

    End Sub

    ''' <summary>
    ''' The number range group is shown only while reprinting.
    ''' </summary>
    Private Sub rdoReprintInvoices_CheckedChanged(sender As Object, e As EventArgs) Handles rdoReprintInvoices.CheckedChanged
        If rdoReprintInvoices.Checked Then
            gbxReprintInvoicesNumberRange.Visible = True
        Else
            gbxReprintInvoicesNumberRange.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Test mode hides the direct-debit and zero-value controls, because the test branch sends
    ''' fixed values for them. The range group comes back only when test mode is left with reprint
    ''' selected.
    ''' </summary>
    Private Sub rdoTest_CheckedChanged(sender As Object, e As EventArgs) Handles rdoTest.CheckedChanged
        gbxReprintInvoicesNumberRange.Visible = Not rdoTest.Checked AndAlso rdoReprintInvoices.Checked
        optDD.Visible = Not rdoTest.Checked
        chkPrintZeroValueInvoices.Visible = Not rdoTest.Checked
    End Sub

End Class
