''' <summary>
''' Lets the user choose how receipts are selected for a register report: by date range, receipt
''' number range, reference, or invoice set. It also lets the user choose whose receipts to include,
''' then builds the report from those choices. Each mode handler shows only the inputs that mode
''' uses, and the user handler puts the filter text in txtuser. DefineReports turns the radio
''' buttons and every input, visible or hidden, into stored-procedure parameters and replaces the
''' inherited Reports list with one report. The invoice-set combo is filled in the constructor and
''' starts hidden on load.
''' </summary>
Public Class frmPrintReceiptRegister
    Inherits frmPrintBase
    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "ReceiptRegister"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupInvoiceSet(cbxInvoiceSets)
    End Sub


    ''' <summary>
    ''' The handler acts only when its button becomes checked, so the uncheck event from a
    ''' previously chosen button changes nothing here.
    ''' </summary>
    Private Sub rdoByDate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoByDate.CheckedChanged
        If rdoByDate.Checked Then
            lblFromDate.Visible = True
            dtpFromDate.Visible = True
            lblToDate.Visible = True
            dtpTo.Visible = True
            lblFromTransNo.Visible = False
            lblToTransNo.Visible = False
            txtFromTransNo.Visible = False
            txtToTransNo.Visible = False
            txtRefNo.Visible = False
            lblInvoiceSet.Visible = False
            cbxInvoiceSets.Visible = False
        End If
    End Sub

    Private Sub rdoByReceiptNo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoByReceiptNo.CheckedChanged
        If rdoByReceiptNo.Checked Then
            lblFromDate.Visible = False
            dtpFromDate.Visible = False
            lblToDate.Visible = False
            dtpTo.Visible = False
            lblFromTransNo.Visible = True
            lblToTransNo.Visible = True
            txtFromTransNo.Visible = True
            txtToTransNo.Visible = True
            txtRefNo.Visible = False
            lblInvoiceSet.Visible = False
            cbxInvoiceSets.Visible = False
        End If
    End Sub

    Private Sub rdoByRef_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoByRef.CheckedChanged
        If rdoByRef.Checked Then
            lblFromDate.Visible = False
            dtpFromDate.Visible = False
            lblToDate.Visible = False
            dtpTo.Visible = False
            lblFromTransNo.Visible = False
            lblToTransNo.Visible = False
            txtFromTransNo.Visible = False
            txtToTransNo.Visible = False
            txtRefNo.Visible = True
            lblInvoiceSet.Visible = False
            cbxInvoiceSets.Visible = False
        End If
    End Sub

    Private Sub rdoUsers_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoAllUsers.CheckedChanged, rdoCurrentUser.CheckedChanged, rdoSpecifiedUser.CheckedChanged
        If rdoAllUsers.Checked = True Then
            txtuser.Text = ""
            txtuser.Visible = False
        ElseIf rdoCurrentUser.Checked = True Then
            txtuser.Text = Tortenix.CoreV4.Common.CurrenttblUser.DomainLoginID
            txtuser.Visible = False
        Else
            txtuser.Text = Tortenix.CoreV4.Common.CurrenttblUser.tblContact.FirstName + " " + Tortenix.CoreV4.Common.CurrenttblUser.tblContact.LastName
            txtuser.Visible = True
        End If
    End Sub

    Private Sub rdoInvoiceSet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoInvoiceSet.CheckedChanged
        lblFromDate.Visible = False
        dtpFromDate.Visible = False
        lblToDate.Visible = False
        dtpTo.Visible = False
        lblFromTransNo.Visible = False
        lblToTransNo.Visible = False
        txtFromTransNo.Visible = False
        txtToTransNo.Visible = False
        txtRefNo.Visible = False
        ' Only the invoice-set label and combo stay visible, and the combo's value is sent as
        ' @InvoiceSetID.
        lblInvoiceSet.Visible = True
        cbxInvoiceSets.Visible = True
    End Sub

    Protected Overrides Sub DefineReports()
        ' Clearing first leaves exactly one report in Reports after each call, so repeated runs do
        ' not pile up reports.
        Reports.Clear()
        Dim rpt As New Report(System.Reflection.Assembly.GetExecutingAssembly, "ReceiptRegister")

        ' The CompareBy codes are: date 1, receipt number 0, reference 3. Any other case gets 2,
        ' which includes the invoice-set option.
        If rdoByDate.Checked Then
            rpt.ReportSQLCommand.Parameters.AddWithValue("@CompareBy", 1)
        Else
            If rdoByReceiptNo.Checked Then
                rpt.ReportSQLCommand.Parameters.AddWithValue("@CompareBy", 0)
            Else
                If rdoByRef.Checked Then
                    rpt.ReportSQLCommand.Parameters.AddWithValue("@CompareBy", 3)
                Else
                    rpt.ReportSQLCommand.Parameters.AddWithValue("@CompareBy", 2)
                End If


            End If
        End If

        ' All seven filters are sent whatever the mode, including values from hidden controls.
        ' Using .Date drops the time, so a picker showing 3:45 PM passes midnight of that same
        ' day.
        rpt.ReportSQLCommand.Parameters.AddWithValue("@FromDate", dtpFromDate.Value.Date)
        rpt.ReportSQLCommand.Parameters.AddWithValue("@ToDate", dtpTo.Value.Date)
        rpt.ReportSQLCommand.Parameters.AddWithValue("@FromTransNo", txtFromTransNo.Text)
        rpt.ReportSQLCommand.Parameters.AddWithValue("@ToTransNo", txtToTransNo.Text)
        rpt.ReportSQLCommand.Parameters.AddWithValue("@InvoiceSetID", cbxInvoiceSets.Value)
        rpt.ReportSQLCommand.Parameters.AddWithValue("@Ref", txtRefNo.Text)
        rpt.ReportSQLCommand.Parameters.AddWithValue("@UserLoginMask", txtuser.Text)

        ' These runtime fields give the report its title and the configured business name.
        rpt.RunTimeLocalFields.Add("__ReportTitle", "Receipt Register")
        rpt.RunTimeLocalFields.Add("__ReportBusinessName", Tortenix.CoreV4.Common.curConfiguration.BusinessName)

        ' The command runs as a stored procedure by this name, using the parameters added above.
        rpt.ReportSQLCommand.CommandText = "rptx_PayslipRegister"
        rpt.ReportSQLCommand.CommandType = System.Data.CommandType.StoredProcedure

        Reports.Add(rpt)
    End Sub

    Private Sub frmPrintReceiptListing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()
        ' The combo is hidden after InitialiseFunction runs, and only the invoice-set handler
        ' shows it again.
        cbxInvoiceSets.Visible = False
    End Sub
End Class
