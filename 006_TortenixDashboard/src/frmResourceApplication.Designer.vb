Partial Class frmResourceApplication
    Inherits Tortenix.Dashboard.frmInputBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Pupil Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmResourceApplication))
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Payer's name and address.", Infragistics.Win.ToolTipImage.[Default], "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Find Pupil", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Payer's name and address.", Infragistics.Win.ToolTipImage.[Default], "Payer Details", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant remission from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance216 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance229 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo61 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant charge from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance239 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance251 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance255 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance259 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance260 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance261 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo68 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box if the pupil is to recieve a remission", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo76 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant resource from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo77 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant subsidy from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo78 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box if the pupil is to recieve a subsidy", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance262 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance263 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem37 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem38 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem39 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem40 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo88 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the hire type for the resource", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo89 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter any relevant hire notes", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance264 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance265 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo60 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant venue from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo95 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant date for when the hire will start on or after", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance266 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance267 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance268 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance269 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo96 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this box if a reciept is required", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance270 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance271 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo97 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the total paid amount", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance272 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance273 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance274 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance275 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance276 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance277 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance278 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance279 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance280 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance281 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance282 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance283 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo98 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant department from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance284 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance285 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance286 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance287 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance288 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance289 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance290 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance291 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance292 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance293 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance294 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance295 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance296 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance297 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance298 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance299 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo99 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant funding from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance300 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance301 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance302 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance303 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance304 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance305 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance306 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance307 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance308 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance309 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance310 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance311 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo100 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant invoice set from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance312 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance313 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance314 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance315 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance316 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance317 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance318 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance319 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance320 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance321 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance322 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance323 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo101 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant billing type from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo102 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the cheque number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem157 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem158 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem159 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem160 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo103 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the payment method", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance324 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo104 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter any relevant payment notes", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.txtPupilName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPupilAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnFindPayer = New Infragistics.Win.Misc.UltraButton()
        Me.txtPayerName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnFindPupil = New Infragistics.Win.Misc.UltraButton()
        Me.txtPayerAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblPayerHireRemission = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxHireRemission = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtTotalHireCost = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPayerHireRemissionDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cbxHireRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtHireRemission = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPayerHireRemission = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label5 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtHireCost = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtHireSibling = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblHireRate = New Infragistics.Win.Misc.UltraLabel()
        Me.txtHireSubsidy = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.chkHireRemission = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblTotalHireCost = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxResource = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxHireSubsidy = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkHireSubsidy = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.gbxResource = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblPayerRemission = New Infragistics.Win.Misc.UltraLabel()
        Me.lblHireType = New Infragistics.Win.Misc.UltraLabel()
        Me.optHireType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.txtHireNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblStartDate = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxCustomer = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dtStartDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblCustomer = New Infragistics.Win.Misc.UltraLabel()
        Me.BorderLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxSummary = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtTotalCost = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTotalDue = New Infragistics.Win.Misc.UltraLabel()
        Me.chkReceiptRequired = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblTotalPaid = New Infragistics.Win.Misc.UltraLabel()
        Me.txtTotalPaid = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.gbxPayment = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblDepartment = New Infragistics.Win.Misc.UltraLabel()
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblInvoiceSet = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxFunding = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxInvoiceSet = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxBillingtype = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtChequeNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.optPaymentType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.BorderLabel14 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPaymentNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxHireRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalHireCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerHireRemissionDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxHireRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHireRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPayerHireRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHireCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHireSibling, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHireSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHireRemission, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxHireSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHireSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxResource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxResource.SuspendLayout()
        CType(Me.optHireType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHireNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxSummary.SuspendLayout()
        CType(Me.txtTotalCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkReceiptRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalPaid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxPayment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPayment.SuspendLayout()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingtype, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChequeNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optPaymentType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPaymentNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxPayment)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxSummary)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxResource)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPupilName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPupilAddress)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnFindPayer)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPayerName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnFindPupil)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPayerAddress)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1029, 568)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'txtPupilName
        '
        Appearance2.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Appearance = Appearance2
        Me.txtPupilName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilName.Location = New System.Drawing.Point(6, 28)
        Me.txtPupilName.Name = "txtPupilName"
        Me.txtPupilName.ReadOnly = True
        Me.txtPupilName.Size = New System.Drawing.Size(184, 21)
        Me.txtPupilName.TabIndex = 140
        Me.txtPupilName.TabStop = False
        UltraToolTipInfo2.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo2.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilName, UltraToolTipInfo2)
        '
        'txtPupilAddress
        '
        Appearance1.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Appearance = Appearance1
        Me.txtPupilAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPupilAddress.Location = New System.Drawing.Point(6, 52)
        Me.txtPupilAddress.Multiline = True
        Me.txtPupilAddress.Name = "txtPupilAddress"
        Me.txtPupilAddress.ReadOnly = True
        Me.txtPupilAddress.Size = New System.Drawing.Size(184, 89)
        Me.txtPupilAddress.TabIndex = 141
        Me.txtPupilAddress.TabStop = False
        UltraToolTipInfo3.ToolTipTextFormatted = "Pupil's name and address."
        UltraToolTipInfo3.ToolTipTitle = "Pupil Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPupilAddress, UltraToolTipInfo3)
        '
        'btnFindPayer
        '
        Me.btnFindPayer.Location = New System.Drawing.Point(5, 162)
        Me.btnFindPayer.Name = "btnFindPayer"
        Me.btnFindPayer.Size = New System.Drawing.Size(185, 23)
        Me.btnFindPayer.TabIndex = 145
        Me.btnFindPayer.Text = "Find Payer..."
        UltraToolTipInfo5.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo22.ToolTipTextFormatted")
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPayer, UltraToolTipInfo5)
        '
        'txtPayerName
        '
        Appearance37.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Appearance = Appearance37
        Me.txtPayerName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerName.Location = New System.Drawing.Point(5, 185)
        Me.txtPayerName.Name = "txtPayerName"
        Me.txtPayerName.ReadOnly = True
        Me.txtPayerName.Size = New System.Drawing.Size(184, 21)
        Me.txtPayerName.TabIndex = 142
        Me.txtPayerName.TabStop = False
        UltraToolTipInfo6.ToolTipText = "Payer's name and address."
        UltraToolTipInfo6.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerName, UltraToolTipInfo6)
        '
        'btnFindPupil
        '
        Me.btnFindPupil.Location = New System.Drawing.Point(6, 6)
        Me.btnFindPupil.Name = "btnFindPupil"
        Me.btnFindPupil.Size = New System.Drawing.Size(184, 23)
        Me.btnFindPupil.TabIndex = 144
        Me.btnFindPupil.Text = "Find Pupil..."
        UltraToolTipInfo7.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo24.ToolTipTextFormatted")
        UltraToolTipInfo7.ToolTipTitle = "Find Pupil"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnFindPupil, UltraToolTipInfo7)
        '
        'txtPayerAddress
        '
        Appearance41.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Appearance = Appearance41
        Me.txtPayerAddress.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerAddress.Location = New System.Drawing.Point(5, 208)
        Me.txtPayerAddress.Multiline = True
        Me.txtPayerAddress.Name = "txtPayerAddress"
        Me.txtPayerAddress.ReadOnly = True
        Me.txtPayerAddress.Size = New System.Drawing.Size(184, 89)
        Me.txtPayerAddress.TabIndex = 143
        Me.txtPayerAddress.TabStop = False
        UltraToolTipInfo8.ToolTipText = "Payer's name and address."
        UltraToolTipInfo8.ToolTipTitle = "Payer Details"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPayerAddress, UltraToolTipInfo8)
        '
        'lblPayerHireRemission
        '
        Me.lblPayerHireRemission.Location = New System.Drawing.Point(0, 0)
        Me.lblPayerHireRemission.Name = "lblPayerHireRemission"
        Me.lblPayerHireRemission.Size = New System.Drawing.Size(100, 23)
        Me.lblPayerHireRemission.TabIndex = 181
        '
        'cbxHireRemission
        '
        Me.cbxHireRemission.LimitToList = True
        Me.cbxHireRemission.Location = New System.Drawing.Point(112, 173)
        Me.cbxHireRemission.Name = "cbxHireRemission"
        Me.cbxHireRemission.Size = New System.Drawing.Size(217, 22)
        Me.cbxHireRemission.TabIndex = 164
        UltraToolTipInfo9.ToolTipText = "Select the relevant remission from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxHireRemission, UltraToolTipInfo9)
        Me.cbxHireRemission.Visible = False
        '
        'txtTotalHireCost
        '
        Appearance216.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTotalHireCost.Appearance = Appearance216
        Me.txtTotalHireCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTotalHireCost.Location = New System.Drawing.Point(337, 222)
        Me.txtTotalHireCost.Name = "txtTotalHireCost"
        Me.txtTotalHireCost.ReadOnly = True
        Me.txtTotalHireCost.Size = New System.Drawing.Size(56, 21)
        Me.txtTotalHireCost.TabIndex = 159
        Me.txtTotalHireCost.TabStop = False
        Me.txtTotalHireCost.Text = "£0.00"
        '
        'txtPayerHireRemissionDsc
        '
        Appearance229.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerHireRemissionDsc.Appearance = Appearance229
        Me.txtPayerHireRemissionDsc.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerHireRemissionDsc.Location = New System.Drawing.Point(112, 149)
        Me.txtPayerHireRemissionDsc.Name = "txtPayerHireRemissionDsc"
        Me.txtPayerHireRemissionDsc.ReadOnly = True
        Me.txtPayerHireRemissionDsc.Size = New System.Drawing.Size(217, 21)
        Me.txtPayerHireRemissionDsc.TabIndex = 166
        Me.txtPayerHireRemissionDsc.TabStop = False
        Me.txtPayerHireRemissionDsc.Visible = False
        '
        'cbxHireRate
        '
        Me.cbxHireRate.LimitToList = True
        Me.cbxHireRate.Location = New System.Drawing.Point(112, 99)
        Me.cbxHireRate.Name = "cbxHireRate"
        Me.cbxHireRate.Size = New System.Drawing.Size(217, 22)
        Me.cbxHireRate.TabIndex = 163
        UltraToolTipInfo61.ToolTipText = "Select the relevant charge from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxHireRate, UltraToolTipInfo61)
        '
        'txtHireRemission
        '
        Appearance239.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHireRemission.Appearance = Appearance239
        Me.txtHireRemission.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHireRemission.Location = New System.Drawing.Point(337, 173)
        Me.txtHireRemission.Name = "txtHireRemission"
        Me.txtHireRemission.ReadOnly = True
        Me.txtHireRemission.Size = New System.Drawing.Size(55, 21)
        Me.txtHireRemission.TabIndex = 158
        Me.txtHireRemission.TabStop = False
        Me.txtHireRemission.Text = "£0.00"
        Me.txtHireRemission.Visible = False
        '
        'txtPayerHireRemission
        '
        Appearance251.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerHireRemission.Appearance = Appearance251
        Me.txtPayerHireRemission.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtPayerHireRemission.Location = New System.Drawing.Point(337, 150)
        Me.txtPayerHireRemission.Name = "txtPayerHireRemission"
        Me.txtPayerHireRemission.ReadOnly = True
        Me.txtPayerHireRemission.Size = New System.Drawing.Size(55, 21)
        Me.txtPayerHireRemission.TabIndex = 167
        Me.txtPayerHireRemission.TabStop = False
        Me.txtPayerHireRemission.Text = "£0.00"
        Me.txtPayerHireRemission.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label5.Location = New System.Drawing.Point(297, 202)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(49, 15)
        Me.Label5.TabIndex = 171
        Me.Label5.Text = "Sibling:"
        Me.Label5.Visible = False
        '
        'txtHireCost
        '
        Appearance255.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHireCost.Appearance = Appearance255
        Me.txtHireCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHireCost.Location = New System.Drawing.Point(337, 100)
        Me.txtHireCost.Name = "txtHireCost"
        Me.txtHireCost.ReadOnly = True
        Me.txtHireCost.Size = New System.Drawing.Size(55, 21)
        Me.txtHireCost.TabIndex = 156
        Me.txtHireCost.TabStop = False
        Me.txtHireCost.Text = "£0.00"
        '
        'txtHireSibling
        '
        Appearance259.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHireSibling.Appearance = Appearance259
        Me.txtHireSibling.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHireSibling.Location = New System.Drawing.Point(337, 198)
        Me.txtHireSibling.Name = "txtHireSibling"
        Me.txtHireSibling.ReadOnly = True
        Me.txtHireSibling.Size = New System.Drawing.Size(56, 21)
        Me.txtHireSibling.TabIndex = 170
        Me.txtHireSibling.TabStop = False
        Me.txtHireSibling.Text = "£0.00"
        Me.txtHireSibling.Visible = False
        '
        'lblHireRate
        '
        Appearance260.TextHAlignAsString = "Right"
        Me.lblHireRate.Appearance = Appearance260
        Me.lblHireRate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHireRate.Location = New System.Drawing.Point(9, 104)
        Me.lblHireRate.Name = "lblHireRate"
        Me.lblHireRate.Size = New System.Drawing.Size(88, 14)
        Me.lblHireRate.TabIndex = 162
        Me.lblHireRate.Text = "Charge:"
        '
        'txtHireSubsidy
        '
        Appearance261.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHireSubsidy.Appearance = Appearance261
        Me.txtHireSubsidy.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtHireSubsidy.Location = New System.Drawing.Point(337, 124)
        Me.txtHireSubsidy.Name = "txtHireSubsidy"
        Me.txtHireSubsidy.ReadOnly = True
        Me.txtHireSubsidy.Size = New System.Drawing.Size(55, 21)
        Me.txtHireSubsidy.TabIndex = 169
        Me.txtHireSubsidy.TabStop = False
        Me.txtHireSubsidy.Text = "£0.00"
        Me.txtHireSubsidy.Visible = False
        '
        'chkHireRemission
        '
        Me.chkHireRemission.BackColor = System.Drawing.Color.Transparent
        Me.chkHireRemission.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHireRemission.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHireRemission.Location = New System.Drawing.Point(24, 175)
        Me.chkHireRemission.Name = "chkHireRemission"
        Me.chkHireRemission.Size = New System.Drawing.Size(80, 17)
        Me.chkHireRemission.TabIndex = 157
        Me.chkHireRemission.Text = "Remission:"
        UltraToolTipInfo68.ToolTipText = "Tick this box if the pupil is to recieve a remission"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkHireRemission, UltraToolTipInfo68)
        '
        'lblTotalHireCost
        '
        Me.lblTotalHireCost.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTotalHireCost.Location = New System.Drawing.Point(295, 223)
        Me.lblTotalHireCost.Name = "lblTotalHireCost"
        Me.lblTotalHireCost.Size = New System.Drawing.Size(40, 16)
        Me.lblTotalHireCost.TabIndex = 160
        Me.lblTotalHireCost.Text = "Total:"
        '
        'cbxResource
        '
        Me.cbxResource.LimitToList = True
        Me.cbxResource.Location = New System.Drawing.Point(112, 49)
        Me.cbxResource.Name = "cbxResource"
        Me.cbxResource.Size = New System.Drawing.Size(217, 22)
        Me.cbxResource.TabIndex = 155
        UltraToolTipInfo76.ToolTipText = "Select the relevant resource from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxResource, UltraToolTipInfo76)
        '
        'cbxHireSubsidy
        '
        Me.cbxHireSubsidy.LimitToList = True
        Me.cbxHireSubsidy.Location = New System.Drawing.Point(112, 124)
        Me.cbxHireSubsidy.Name = "cbxHireSubsidy"
        Me.cbxHireSubsidy.Size = New System.Drawing.Size(217, 22)
        Me.cbxHireSubsidy.TabIndex = 172
        UltraToolTipInfo77.ToolTipText = "Select the relevant subsidy from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxHireSubsidy, UltraToolTipInfo77)
        Me.cbxHireSubsidy.Visible = False
        '
        'chkHireSubsidy
        '
        Me.chkHireSubsidy.BackColor = System.Drawing.Color.Transparent
        Me.chkHireSubsidy.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkHireSubsidy.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkHireSubsidy.Location = New System.Drawing.Point(37, 125)
        Me.chkHireSubsidy.Name = "chkHireSubsidy"
        Me.chkHireSubsidy.Size = New System.Drawing.Size(66, 21)
        Me.chkHireSubsidy.TabIndex = 168
        Me.chkHireSubsidy.Text = "Subsidy:"
        UltraToolTipInfo78.ToolTipText = "Tick this box if the pupil is to recieve a subsidy"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkHireSubsidy, UltraToolTipInfo78)
        Me.chkHireSubsidy.Visible = False
        '
        'gbxResource
        '
        Me.gbxResource.Controls.Add(Me.lblPayerRemission)
        Me.gbxResource.Controls.Add(Me.lblHireType)
        Me.gbxResource.Controls.Add(Me.optHireType)
        Me.gbxResource.Controls.Add(Me.txtHireNotes)
        Me.gbxResource.Controls.Add(Me.UltraLabel1)
        Me.gbxResource.Controls.Add(Me.lblStartDate)
        Me.gbxResource.Controls.Add(Me.cbxCustomer)
        Me.gbxResource.Controls.Add(Me.dtStartDate)
        Me.gbxResource.Controls.Add(Me.lblCustomer)
        Me.gbxResource.Controls.Add(Me.BorderLabel13)
        Me.gbxResource.Controls.Add(Me.cbxHireSubsidy)
        Me.gbxResource.Controls.Add(Me.chkHireSubsidy)
        Me.gbxResource.Controls.Add(Me.cbxResource)
        Me.gbxResource.Controls.Add(Me.lblPayerHireRemission)
        Me.gbxResource.Controls.Add(Me.cbxHireRate)
        Me.gbxResource.Controls.Add(Me.cbxHireRemission)
        Me.gbxResource.Controls.Add(Me.lblTotalHireCost)
        Me.gbxResource.Controls.Add(Me.chkHireRemission)
        Me.gbxResource.Controls.Add(Me.txtTotalHireCost)
        Me.gbxResource.Controls.Add(Me.txtPayerHireRemissionDsc)
        Me.gbxResource.Controls.Add(Me.txtHireSubsidy)
        Me.gbxResource.Controls.Add(Me.lblHireRate)
        Me.gbxResource.Controls.Add(Me.txtHireRemission)
        Me.gbxResource.Controls.Add(Me.txtHireSibling)
        Me.gbxResource.Controls.Add(Me.txtPayerHireRemission)
        Me.gbxResource.Controls.Add(Me.txtHireCost)
        Me.gbxResource.Controls.Add(Me.Label5)
        Me.gbxResource.Location = New System.Drawing.Point(195, 2)
        Me.gbxResource.Name = "gbxResource"
        Me.gbxResource.Size = New System.Drawing.Size(526, 344)
        Me.gbxResource.TabIndex = 174
        Me.gbxResource.Text = "Resource"
        '
        'lblPayerRemission
        '
        Appearance262.TextHAlignAsString = "Right"
        Me.lblPayerRemission.Appearance = Appearance262
        Me.lblPayerRemission.Location = New System.Drawing.Point(2, 152)
        Me.lblPayerRemission.Name = "lblPayerRemission"
        Me.lblPayerRemission.Size = New System.Drawing.Size(97, 21)
        Me.lblPayerRemission.TabIndex = 183
        Me.lblPayerRemission.Text = "Payer Remission:"
        '
        'lblHireType
        '
        Appearance263.TextHAlignAsString = "Right"
        Me.lblHireType.Appearance = Appearance263
        Me.lblHireType.Location = New System.Drawing.Point(11, 26)
        Me.lblHireType.Name = "lblHireType"
        Me.lblHireType.Size = New System.Drawing.Size(76, 23)
        Me.lblHireType.TabIndex = 182
        Me.lblHireType.Text = "Hire Type:"
        '
        'optHireType
        '
        Me.optHireType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optHireType.CheckedIndex = 0
        ValueListItem37.DataValue = "P"c
        ValueListItem37.DisplayText = "Pupil"
        ValueListItem38.DataValue = "S"c
        ValueListItem38.DisplayText = "School"
        ValueListItem39.DataValue = "X"
        ValueListItem39.DisplayText = "School Hire For Pupil"
        ValueListItem40.DataValue = "C"
        ValueListItem40.DisplayText = "Centre"
        Me.optHireType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem37, ValueListItem38, ValueListItem39, ValueListItem40})
        Me.optHireType.ItemSpacingHorizontal = 20
        Me.optHireType.Location = New System.Drawing.Point(96, 26)
        Me.optHireType.Name = "optHireType"
        Me.optHireType.Size = New System.Drawing.Size(343, 21)
        Me.optHireType.TabIndex = 180
        Me.optHireType.Text = "Pupil"
        UltraToolTipInfo88.ToolTipText = "Select the hire type for the resource"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optHireType, UltraToolTipInfo88)
        '
        'txtHireNotes
        '
        Me.txtHireNotes.Location = New System.Drawing.Point(112, 252)
        Me.txtHireNotes.Multiline = True
        Me.txtHireNotes.Name = "txtHireNotes"
        Me.txtHireNotes.Size = New System.Drawing.Size(222, 86)
        Me.txtHireNotes.TabIndex = 180
        UltraToolTipInfo89.ToolTipText = "Enter any relevant hire notes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtHireNotes, UltraToolTipInfo89)
        '
        'UltraLabel1
        '
        Appearance264.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance264
        Me.UltraLabel1.Location = New System.Drawing.Point(9, 252)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(91, 23)
        Me.UltraLabel1.TabIndex = 179
        Me.UltraLabel1.Text = "Hire Notes:"
        '
        'lblStartDate
        '
        Appearance265.TextHAlignAsString = "Right"
        Me.lblStartDate.Appearance = Appearance265
        Me.lblStartDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblStartDate.Location = New System.Drawing.Point(7, 206)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(93, 17)
        Me.lblStartDate.TabIndex = 178
        Me.lblStartDate.Text = "Start On or After:"
        '
        'cbxCustomer
        '
        Me.cbxCustomer.AllowNull = Infragistics.Win.DefaultableBoolean.[False]
        Me.cbxCustomer.LimitToList = True
        Me.cbxCustomer.Location = New System.Drawing.Point(112, 74)
        Me.cbxCustomer.Name = "cbxCustomer"
        Me.cbxCustomer.Size = New System.Drawing.Size(217, 22)
        Me.cbxCustomer.TabIndex = 177
        UltraToolTipInfo60.ToolTipText = "Select the relevant venue from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCustomer, UltraToolTipInfo60)
        '
        'dtStartDate
        '
        Me.dtStartDate.Location = New System.Drawing.Point(112, 202)
        Me.dtStartDate.Name = "dtStartDate"
        Me.dtStartDate.Size = New System.Drawing.Size(177, 21)
        Me.dtStartDate.TabIndex = 177
        UltraToolTipInfo95.ToolTipText = "Enter the relevant date for when the hire will start on or after"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtStartDate, UltraToolTipInfo95)
        '
        'lblCustomer
        '
        Appearance266.TextHAlignAsString = "Right"
        Me.lblCustomer.Appearance = Appearance266
        Me.lblCustomer.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCustomer.Location = New System.Drawing.Point(15, 77)
        Me.lblCustomer.Name = "lblCustomer"
        Me.lblCustomer.Size = New System.Drawing.Size(82, 14)
        Me.lblCustomer.TabIndex = 178
        Me.lblCustomer.Text = "Venue:"
        '
        'BorderLabel13
        '
        Appearance267.TextHAlignAsString = "Right"
        Me.BorderLabel13.Appearance = Appearance267
        Me.BorderLabel13.BackColorInternal = System.Drawing.Color.Transparent
        Me.BorderLabel13.Location = New System.Drawing.Point(25, 52)
        Me.BorderLabel13.Name = "BorderLabel13"
        Me.BorderLabel13.Size = New System.Drawing.Size(71, 19)
        Me.BorderLabel13.TabIndex = 175
        Me.BorderLabel13.Text = "Resource:"
        '
        'gbxSummary
        '
        Me.gbxSummary.Controls.Add(Me.txtTotalCost)
        Me.gbxSummary.Controls.Add(Me.lblTotalDue)
        Me.gbxSummary.Controls.Add(Me.chkReceiptRequired)
        Me.gbxSummary.Controls.Add(Me.lblTotalPaid)
        Me.gbxSummary.Controls.Add(Me.txtTotalPaid)
        Me.gbxSummary.Location = New System.Drawing.Point(195, 488)
        Me.gbxSummary.Name = "gbxSummary"
        Me.gbxSummary.Size = New System.Drawing.Size(348, 76)
        Me.gbxSummary.TabIndex = 175
        Me.gbxSummary.Text = "Summary"
        '
        'txtTotalCost
        '
        Appearance268.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTotalCost.Appearance = Appearance268
        Me.txtTotalCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTotalCost.Location = New System.Drawing.Point(117, 22)
        Me.txtTotalCost.Name = "txtTotalCost"
        Me.txtTotalCost.ReadOnly = True
        Me.txtTotalCost.Size = New System.Drawing.Size(56, 21)
        Me.txtTotalCost.TabIndex = 48
        Me.txtTotalCost.TabStop = False
        Me.txtTotalCost.Text = "£0.00"
        '
        'lblTotalDue
        '
        Appearance269.TextHAlignAsString = "Right"
        Me.lblTotalDue.Appearance = Appearance269
        Me.lblTotalDue.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTotalDue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalDue.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblTotalDue.Location = New System.Drawing.Point(19, 26)
        Me.lblTotalDue.Name = "lblTotalDue"
        Me.lblTotalDue.Size = New System.Drawing.Size(80, 24)
        Me.lblTotalDue.TabIndex = 51
        Me.lblTotalDue.Text = "Total Due:"
        '
        'chkReceiptRequired
        '
        Me.chkReceiptRequired.BackColor = System.Drawing.Color.Transparent
        Me.chkReceiptRequired.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkReceiptRequired.Location = New System.Drawing.Point(226, 32)
        Me.chkReceiptRequired.Name = "chkReceiptRequired"
        Me.chkReceiptRequired.Size = New System.Drawing.Size(113, 24)
        Me.chkReceiptRequired.TabIndex = 61
        Me.chkReceiptRequired.Text = "Receipt Required"
        UltraToolTipInfo96.ToolTipText = "Tick this box if a reciept is required"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkReceiptRequired, UltraToolTipInfo96)
        '
        'lblTotalPaid
        '
        Appearance270.TextHAlignAsString = "Right"
        Me.lblTotalPaid.Appearance = Appearance270
        Me.lblTotalPaid.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTotalPaid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalPaid.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.lblTotalPaid.Location = New System.Drawing.Point(19, 50)
        Me.lblTotalPaid.Name = "lblTotalPaid"
        Me.lblTotalPaid.Size = New System.Drawing.Size(80, 24)
        Me.lblTotalPaid.TabIndex = 71
        Me.lblTotalPaid.Text = "Total Paid:"
        '
        'txtTotalPaid
        '
        Appearance271.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTotalPaid.Appearance = Appearance271
        Me.txtTotalPaid.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTotalPaid.Location = New System.Drawing.Point(117, 46)
        Me.txtTotalPaid.Name = "txtTotalPaid"
        Me.txtTotalPaid.Size = New System.Drawing.Size(56, 21)
        Me.txtTotalPaid.TabIndex = 70
        Me.txtTotalPaid.Text = "£0.00"
        UltraToolTipInfo97.ToolTipText = "Enter the total paid amount"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTotalPaid, UltraToolTipInfo97)
        '
        'gbxPayment
        '
        Me.gbxPayment.Controls.Add(Me.cbxDepartment)
        Me.gbxPayment.Controls.Add(Me.lblDepartment)
        Me.gbxPayment.Controls.Add(Me.lblBillingType)
        Me.gbxPayment.Controls.Add(Me.UltraLabel2)
        Me.gbxPayment.Controls.Add(Me.lblInvoiceSet)
        Me.gbxPayment.Controls.Add(Me.cbxFunding)
        Me.gbxPayment.Controls.Add(Me.cbxInvoiceSet)
        Me.gbxPayment.Controls.Add(Me.cbxBillingtype)
        Me.gbxPayment.Controls.Add(Me.txtChequeNo)
        Me.gbxPayment.Controls.Add(Me.optPaymentType)
        Me.gbxPayment.Controls.Add(Me.BorderLabel14)
        Me.gbxPayment.Controls.Add(Me.txtPaymentNotes)
        Me.gbxPayment.Location = New System.Drawing.Point(195, 350)
        Me.gbxPayment.Name = "gbxPayment"
        Me.gbxPayment.Size = New System.Drawing.Size(796, 136)
        Me.gbxPayment.TabIndex = 176
        Me.gbxPayment.Text = "Payment Details"
        '
        'cbxDepartment
        '
        Appearance272.BackColor = System.Drawing.SystemColors.Window
        Appearance272.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxDepartment.DisplayLayout.Appearance = Appearance272
        Me.cbxDepartment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxDepartment.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance273.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance273.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance273.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance273.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.GroupByBox.Appearance = Appearance273
        Appearance274.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance274
        Me.cbxDepartment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance275.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance275.BackColor2 = System.Drawing.SystemColors.Control
        Appearance275.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance275.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.PromptAppearance = Appearance275
        Me.cbxDepartment.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxDepartment.DisplayLayout.MaxRowScrollRegions = 1
        Appearance276.BackColor = System.Drawing.SystemColors.Window
        Appearance276.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxDepartment.DisplayLayout.Override.ActiveCellAppearance = Appearance276
        Appearance277.BackColor = System.Drawing.SystemColors.Highlight
        Appearance277.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxDepartment.DisplayLayout.Override.ActiveRowAppearance = Appearance277
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance278.BackColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.CardAreaAppearance = Appearance278
        Appearance279.BorderColor = System.Drawing.Color.Silver
        Appearance279.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxDepartment.DisplayLayout.Override.CellAppearance = Appearance279
        Me.cbxDepartment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.cbxDepartment.DisplayLayout.Override.CellPadding = 0
        Appearance280.BackColor = System.Drawing.SystemColors.Control
        Appearance280.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance280.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance280.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance280.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.GroupByRowAppearance = Appearance280
        Appearance281.TextHAlignAsString = "Left"
        Me.cbxDepartment.DisplayLayout.Override.HeaderAppearance = Appearance281
        Me.cbxDepartment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxDepartment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance282.BackColor = System.Drawing.SystemColors.Window
        Appearance282.BorderColor = System.Drawing.Color.Silver
        Me.cbxDepartment.DisplayLayout.Override.RowAppearance = Appearance282
        Me.cbxDepartment.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance283.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxDepartment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance283
        Me.cbxDepartment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxDepartment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxDepartment.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxDepartment.Location = New System.Drawing.Point(569, 80)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(221, 22)
        Me.cbxDepartment.TabIndex = 184
        UltraToolTipInfo98.ToolTipText = "Select the relevant department from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDepartment, UltraToolTipInfo98)
        '
        'lblDepartment
        '
        Appearance284.TextHAlignAsString = "Right"
        Me.lblDepartment.Appearance = Appearance284
        Me.lblDepartment.Location = New System.Drawing.Point(487, 84)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(73, 23)
        Me.lblDepartment.TabIndex = 183
        Me.lblDepartment.Text = "Department:"
        '
        'lblBillingType
        '
        Appearance285.TextHAlignAsString = "Right"
        Me.lblBillingType.Appearance = Appearance285
        Me.lblBillingType.Location = New System.Drawing.Point(460, 29)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(100, 23)
        Me.lblBillingType.TabIndex = 182
        Me.lblBillingType.Text = "Billing Type:"
        '
        'UltraLabel2
        '
        Appearance286.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance286
        Me.UltraLabel2.Location = New System.Drawing.Point(462, 55)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 181
        Me.UltraLabel2.Text = "Funding:"
        '
        'lblInvoiceSet
        '
        Appearance287.TextHAlignAsString = "Right"
        Appearance287.TextVAlignAsString = "Middle"
        Me.lblInvoiceSet.Appearance = Appearance287
        Me.lblInvoiceSet.Location = New System.Drawing.Point(463, 108)
        Me.lblInvoiceSet.Name = "lblInvoiceSet"
        Me.lblInvoiceSet.Size = New System.Drawing.Size(100, 19)
        Me.lblInvoiceSet.TabIndex = 178
        Me.lblInvoiceSet.Text = "Invoice Set:"
        '
        'cbxFunding
        '
        Appearance288.BackColor = System.Drawing.SystemColors.Window
        Appearance288.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxFunding.DisplayLayout.Appearance = Appearance288
        Me.cbxFunding.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxFunding.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance289.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance289.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance289.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance289.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxFunding.DisplayLayout.GroupByBox.Appearance = Appearance289
        Appearance290.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxFunding.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance290
        Me.cbxFunding.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance291.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance291.BackColor2 = System.Drawing.SystemColors.Control
        Appearance291.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance291.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxFunding.DisplayLayout.GroupByBox.PromptAppearance = Appearance291
        Me.cbxFunding.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxFunding.DisplayLayout.MaxRowScrollRegions = 1
        Appearance292.BackColor = System.Drawing.SystemColors.Window
        Appearance292.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxFunding.DisplayLayout.Override.ActiveCellAppearance = Appearance292
        Appearance293.BackColor = System.Drawing.SystemColors.Highlight
        Appearance293.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxFunding.DisplayLayout.Override.ActiveRowAppearance = Appearance293
        Me.cbxFunding.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxFunding.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance294.BackColor = System.Drawing.SystemColors.Window
        Me.cbxFunding.DisplayLayout.Override.CardAreaAppearance = Appearance294
        Appearance295.BorderColor = System.Drawing.Color.Silver
        Appearance295.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxFunding.DisplayLayout.Override.CellAppearance = Appearance295
        Me.cbxFunding.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.cbxFunding.DisplayLayout.Override.CellPadding = 0
        Appearance296.BackColor = System.Drawing.SystemColors.Control
        Appearance296.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance296.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance296.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance296.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxFunding.DisplayLayout.Override.GroupByRowAppearance = Appearance296
        Appearance297.TextHAlignAsString = "Left"
        Me.cbxFunding.DisplayLayout.Override.HeaderAppearance = Appearance297
        Me.cbxFunding.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxFunding.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance298.BackColor = System.Drawing.SystemColors.Window
        Appearance298.BorderColor = System.Drawing.Color.Silver
        Me.cbxFunding.DisplayLayout.Override.RowAppearance = Appearance298
        Me.cbxFunding.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance299.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxFunding.DisplayLayout.Override.TemplateAddRowAppearance = Appearance299
        Me.cbxFunding.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxFunding.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxFunding.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxFunding.Location = New System.Drawing.Point(569, 53)
        Me.cbxFunding.Name = "cbxFunding"
        Me.cbxFunding.Size = New System.Drawing.Size(221, 22)
        Me.cbxFunding.TabIndex = 179
        UltraToolTipInfo99.ToolTipText = "Select the relevant funding from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxFunding, UltraToolTipInfo99)
        '
        'cbxInvoiceSet
        '
        Appearance300.BackColor = System.Drawing.SystemColors.Window
        Appearance300.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxInvoiceSet.DisplayLayout.Appearance = Appearance300
        Me.cbxInvoiceSet.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxInvoiceSet.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance301.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance301.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance301.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance301.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.Appearance = Appearance301
        Appearance302.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance302
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance303.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance303.BackColor2 = System.Drawing.SystemColors.Control
        Appearance303.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance303.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.PromptAppearance = Appearance303
        Me.cbxInvoiceSet.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxInvoiceSet.DisplayLayout.MaxRowScrollRegions = 1
        Appearance304.BackColor = System.Drawing.SystemColors.Window
        Appearance304.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveCellAppearance = Appearance304
        Appearance305.BackColor = System.Drawing.SystemColors.Highlight
        Appearance305.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveRowAppearance = Appearance305
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance306.BackColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.CardAreaAppearance = Appearance306
        Appearance307.BorderColor = System.Drawing.Color.Silver
        Appearance307.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxInvoiceSet.DisplayLayout.Override.CellAppearance = Appearance307
        Me.cbxInvoiceSet.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.cbxInvoiceSet.DisplayLayout.Override.CellPadding = 0
        Appearance308.BackColor = System.Drawing.SystemColors.Control
        Appearance308.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance308.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance308.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance308.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.GroupByRowAppearance = Appearance308
        Appearance309.TextHAlignAsString = "Left"
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderAppearance = Appearance309
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance310.BackColor = System.Drawing.SystemColors.Window
        Appearance310.BorderColor = System.Drawing.Color.Silver
        Me.cbxInvoiceSet.DisplayLayout.Override.RowAppearance = Appearance310
        Me.cbxInvoiceSet.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance311.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxInvoiceSet.DisplayLayout.Override.TemplateAddRowAppearance = Appearance311
        Me.cbxInvoiceSet.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxInvoiceSet.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxInvoiceSet.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxInvoiceSet.Location = New System.Drawing.Point(569, 107)
        Me.cbxInvoiceSet.Name = "cbxInvoiceSet"
        Me.cbxInvoiceSet.Size = New System.Drawing.Size(221, 22)
        Me.cbxInvoiceSet.TabIndex = 177
        UltraToolTipInfo100.ToolTipText = "Select the relevant invoice set from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxInvoiceSet, UltraToolTipInfo100)
        '
        'cbxBillingtype
        '
        Appearance312.BackColor = System.Drawing.SystemColors.Window
        Appearance312.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxBillingtype.DisplayLayout.Appearance = Appearance312
        Me.cbxBillingtype.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxBillingtype.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance313.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance313.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance313.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance313.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingtype.DisplayLayout.GroupByBox.Appearance = Appearance313
        Appearance314.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingtype.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance314
        Me.cbxBillingtype.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance315.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance315.BackColor2 = System.Drawing.SystemColors.Control
        Appearance315.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance315.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingtype.DisplayLayout.GroupByBox.PromptAppearance = Appearance315
        Me.cbxBillingtype.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxBillingtype.DisplayLayout.MaxRowScrollRegions = 1
        Appearance316.BackColor = System.Drawing.SystemColors.Window
        Appearance316.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxBillingtype.DisplayLayout.Override.ActiveCellAppearance = Appearance316
        Appearance317.BackColor = System.Drawing.SystemColors.Highlight
        Appearance317.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxBillingtype.DisplayLayout.Override.ActiveRowAppearance = Appearance317
        Me.cbxBillingtype.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxBillingtype.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance318.BackColor = System.Drawing.SystemColors.Window
        Me.cbxBillingtype.DisplayLayout.Override.CardAreaAppearance = Appearance318
        Appearance319.BorderColor = System.Drawing.Color.Silver
        Appearance319.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxBillingtype.DisplayLayout.Override.CellAppearance = Appearance319
        Me.cbxBillingtype.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.cbxBillingtype.DisplayLayout.Override.CellPadding = 0
        Appearance320.BackColor = System.Drawing.SystemColors.Control
        Appearance320.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance320.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance320.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance320.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingtype.DisplayLayout.Override.GroupByRowAppearance = Appearance320
        Appearance321.TextHAlignAsString = "Left"
        Me.cbxBillingtype.DisplayLayout.Override.HeaderAppearance = Appearance321
        Me.cbxBillingtype.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxBillingtype.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance322.BackColor = System.Drawing.SystemColors.Window
        Appearance322.BorderColor = System.Drawing.Color.Silver
        Me.cbxBillingtype.DisplayLayout.Override.RowAppearance = Appearance322
        Me.cbxBillingtype.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance323.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxBillingtype.DisplayLayout.Override.TemplateAddRowAppearance = Appearance323
        Me.cbxBillingtype.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxBillingtype.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxBillingtype.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxBillingtype.Location = New System.Drawing.Point(569, 26)
        Me.cbxBillingtype.Name = "cbxBillingtype"
        Me.cbxBillingtype.Size = New System.Drawing.Size(221, 22)
        Me.cbxBillingtype.TabIndex = 180
        UltraToolTipInfo101.ToolTipText = "Select the relevant billing type from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingtype, UltraToolTipInfo101)
        '
        'txtChequeNo
        '
        Me.txtChequeNo.Location = New System.Drawing.Point(113, 76)
        Me.txtChequeNo.Name = "txtChequeNo"
        Me.txtChequeNo.Size = New System.Drawing.Size(55, 21)
        Me.txtChequeNo.TabIndex = 6
        UltraToolTipInfo102.ToolTipText = "Enter the cheque number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtChequeNo, UltraToolTipInfo102)
        Me.txtChequeNo.Visible = False
        '
        'optPaymentType
        '
        Me.optPaymentType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optPaymentType.CheckedIndex = 1
        ValueListItem157.DataValue = CType(0, Byte)
        ValueListItem157.DisplayText = "Cash"
        ValueListItem158.DataValue = CType(5, Byte)
        ValueListItem158.DisplayText = "On Account"
        ValueListItem159.DataValue = CType(1, Byte)
        ValueListItem159.DisplayText = "Cheque"
        ValueListItem160.DataValue = CType(3, Byte)
        ValueListItem160.DisplayText = "Card"
        Me.optPaymentType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem157, ValueListItem158, ValueListItem159, ValueListItem160})
        Me.optPaymentType.ItemSpacingVertical = 6
        Me.optPaymentType.Location = New System.Drawing.Point(10, 32)
        Me.optPaymentType.Name = "optPaymentType"
        Me.optPaymentType.Size = New System.Drawing.Size(93, 87)
        Me.optPaymentType.TabIndex = 98
        Me.optPaymentType.Text = "On Account"
        UltraToolTipInfo103.ToolTipText = "Select the payment method"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optPaymentType, UltraToolTipInfo103)
        '
        'BorderLabel14
        '
        Appearance324.TextHAlignAsString = "Right"
        Me.BorderLabel14.Appearance = Appearance324
        Me.BorderLabel14.BackColorInternal = System.Drawing.Color.Transparent
        Me.BorderLabel14.Location = New System.Drawing.Point(105, 35)
        Me.BorderLabel14.Name = "BorderLabel14"
        Me.BorderLabel14.Size = New System.Drawing.Size(87, 16)
        Me.BorderLabel14.TabIndex = 58
        Me.BorderLabel14.Text = "Payment Notes:"
        '
        'txtPaymentNotes
        '
        Me.txtPaymentNotes.AutoSize = False
        Me.txtPaymentNotes.Location = New System.Drawing.Point(198, 32)
        Me.txtPaymentNotes.Multiline = True
        Me.txtPaymentNotes.Name = "txtPaymentNotes"
        Me.txtPaymentNotes.Size = New System.Drawing.Size(228, 87)
        Me.txtPaymentNotes.TabIndex = 57
        UltraToolTipInfo104.ToolTipText = "Enter any relevant payment notes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPaymentNotes, UltraToolTipInfo104)
        '
        'frmResourceApplication
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1029, 757)
        Me.Name = "frmResourceApplication"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Resource Application"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPupilAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxHireRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalHireCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerHireRemissionDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxHireRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHireRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPayerHireRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHireCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHireSibling, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHireSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHireRemission, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxHireSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHireSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxResource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxResource.ResumeLayout(False)
        Me.gbxResource.PerformLayout()
        CType(Me.optHireType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHireNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxSummary, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxSummary.ResumeLayout(False)
        Me.gbxSummary.PerformLayout()
        CType(Me.txtTotalCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkReceiptRequired, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalPaid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxPayment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPayment.ResumeLayout(False)
        Me.gbxPayment.PerformLayout()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingtype, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChequeNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optPaymentType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPaymentNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
