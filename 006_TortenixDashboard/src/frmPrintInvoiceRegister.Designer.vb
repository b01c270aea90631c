<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintInvoiceRegister
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents chkSummaryOnly As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkDisputedOnly As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblToDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpTo As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for Summary", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for Disputed Invocies Only", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter From Date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter To Date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for Outstanding Invoices Only", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Include Direct Debit Payers", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Specify through Pupil Payers or Schools, or Both", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Produce register by a date range", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Produce a register by Invoice Numbers", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Ending Invoice Number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Starting Invoice Number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Produce register by Invoice Sets", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoice Date", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Invoice Set from menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Me.chkSummaryOnly = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkDisputedOnly = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpTo = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkOutstandingOnly = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.gbxInclude = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkDirectDebit = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.optAccountType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.rdoByDate = New System.Windows.Forms.RadioButton()
        Me.rdoByInvoiceNo = New System.Windows.Forms.RadioButton()
        Me.lblFromInvoiceNo = New Infragistics.Win.Misc.UltraLabel()
        Me.lblToInvoiceNo = New Infragistics.Win.Misc.UltraLabel()
        Me.txtToInvoiceNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtFromInvoiceNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.rdoInvoiceSet = New System.Windows.Forms.RadioButton()
        Me.lblInvoiceSet = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxInvoiceSet = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSummaryOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDisputedOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkOutstandingOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxInclude.SuspendLayout()
        CType(Me.chkDirectDebit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtToInvoiceNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFromInvoiceNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxInclude)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpTo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtFromInvoiceNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtToInvoiceNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToInvoiceNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoByDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromInvoiceNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoByInvoiceNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(689, 288)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        '
        'chkSummaryOnly
        '
        Me.chkSummaryOnly.BackColor = System.Drawing.Color.Transparent
        Me.chkSummaryOnly.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSummaryOnly.Checked = True
        Me.chkSummaryOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSummaryOnly.Location = New System.Drawing.Point(16, 193)
        Me.chkSummaryOnly.Name = "chkSummaryOnly"
        Me.chkSummaryOnly.Size = New System.Drawing.Size(104, 23)
        Me.chkSummaryOnly.TabIndex = 28
        Me.chkSummaryOnly.Text = "Summary Only"
        UltraToolTipInfo1.ToolTipText = "Tick for Summary"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSummaryOnly, UltraToolTipInfo1)
        '
        'chkDisputedOnly
        '
        Me.chkDisputedOnly.BackColor = System.Drawing.Color.Transparent
        Me.chkDisputedOnly.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkDisputedOnly.Location = New System.Drawing.Point(16, 137)
        Me.chkDisputedOnly.Name = "chkDisputedOnly"
        Me.chkDisputedOnly.Size = New System.Drawing.Size(104, 24)
        Me.chkDisputedOnly.TabIndex = 29
        Me.chkDisputedOnly.Text = "Disputed Only"
        UltraToolTipInfo2.ToolTipText = "Tick for Disputed Invocies Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDisputedOnly, UltraToolTipInfo2)
        '
        'lblFromDate
        '
        Me.lblFromDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromDate.Location = New System.Drawing.Point(131, 35)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(37, 23)
        Me.lblFromDate.TabIndex = 32
        Me.lblFromDate.Text = "From:"
        '
        'lblToDate
        '
        Me.lblToDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblToDate.Location = New System.Drawing.Point(255, 34)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(31, 23)
        Me.lblToDate.TabIndex = 34
        Me.lblToDate.Text = "To :"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Location = New System.Drawing.Point(172, 32)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(79, 21)
        Me.dtpFromDate.TabIndex = 42
        UltraToolTipInfo3.ToolTipText = "Enter From Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpFromDate, UltraToolTipInfo3)
        '
        'dtpTo
        '
        Me.dtpTo.Location = New System.Drawing.Point(285, 32)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Size = New System.Drawing.Size(79, 21)
        Me.dtpTo.TabIndex = 43
        UltraToolTipInfo4.ToolTipText = "Enter To Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpTo, UltraToolTipInfo4)
        '
        'chkOutstandingOnly
        '
        Me.chkOutstandingOnly.BackColor = System.Drawing.Color.Transparent
        Me.chkOutstandingOnly.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkOutstandingOnly.Location = New System.Drawing.Point(16, 110)
        Me.chkOutstandingOnly.Name = "chkOutstandingOnly"
        Me.chkOutstandingOnly.Size = New System.Drawing.Size(139, 23)
        Me.chkOutstandingOnly.TabIndex = 44
        Me.chkOutstandingOnly.Text = "Outstanding Only"
        UltraToolTipInfo7.ToolTipText = "Tick for Outstanding Invoices Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkOutstandingOnly, UltraToolTipInfo7)
        '
        'gbxInclude
        '
        Me.gbxInclude.Controls.Add(Me.chkDirectDebit)
        Me.gbxInclude.Controls.Add(Me.chkOutstandingOnly)
        Me.gbxInclude.Controls.Add(Me.optAccountType)
        Me.gbxInclude.Controls.Add(Me.chkSummaryOnly)
        Me.gbxInclude.Controls.Add(Me.chkDisputedOnly)
        Me.gbxInclude.Location = New System.Drawing.Point(399, 32)
        Me.gbxInclude.Name = "gbxInclude"
        Me.gbxInclude.Size = New System.Drawing.Size(243, 234)
        Me.gbxInclude.TabIndex = 111
        Me.gbxInclude.Text = "Include"
        '
        'chkDirectDebit
        '
        Me.chkDirectDebit.BackColor = System.Drawing.Color.Transparent
        Me.chkDirectDebit.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkDirectDebit.Checked = True
        Me.chkDirectDebit.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDirectDebit.Location = New System.Drawing.Point(16, 165)
        Me.chkDirectDebit.Name = "chkDirectDebit"
        Me.chkDirectDebit.Size = New System.Drawing.Size(221, 24)
        Me.chkDirectDebit.TabIndex = 108
        Me.chkDirectDebit.Text = "Include Paid by Direct Debit"
        UltraToolTipInfo8.ToolTipText = "Include Direct Debit Payers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDirectDebit, UltraToolTipInfo8)
        '
        'optAccountType
        '
        Me.optAccountType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optAccountType.CheckedIndex = 0
        ValueListItem1.DataValue = "A"
        ValueListItem1.DisplayText = "All"
        ValueListItem2.DataValue = "P"
        ValueListItem2.DisplayText = "Pupil Payers"
        ValueListItem3.DataValue = "S"
        ValueListItem3.DisplayText = "Schools"
        Me.optAccountType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optAccountType.ItemSpacingHorizontal = 8
        Me.optAccountType.ItemSpacingVertical = 8
        Me.optAccountType.Location = New System.Drawing.Point(16, 18)
        Me.optAccountType.Name = "optAccountType"
        Me.optAccountType.Size = New System.Drawing.Size(105, 83)
        Me.optAccountType.TabIndex = 107
        Me.optAccountType.Text = "All"
        UltraToolTipInfo18.ToolTipText = "Specify through Pupil Payers or Schools, or Both"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optAccountType, UltraToolTipInfo18)
        '
        'rdoByDate
        '
        Me.rdoByDate.BackColor = System.Drawing.Color.Transparent
        Me.rdoByDate.Checked = True
        Me.rdoByDate.Location = New System.Drawing.Point(21, 30)
        Me.rdoByDate.Name = "rdoByDate"
        Me.rdoByDate.Size = New System.Drawing.Size(104, 25)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByDate, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.rdoByDate.TabIndex = 30
        Me.rdoByDate.TabStop = True
        Me.rdoByDate.Text = "By Date"
        UltraToolTipInfo19.ToolTipText = "Produce register by a date range"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByDate, UltraToolTipInfo19)
        Me.rdoByDate.UseVisualStyleBackColor = False
        '
        'rdoByInvoiceNo
        '
        Me.rdoByInvoiceNo.BackColor = System.Drawing.Color.Transparent
        Me.rdoByInvoiceNo.Location = New System.Drawing.Point(21, 72)
        Me.rdoByInvoiceNo.Name = "rdoByInvoiceNo"
        Me.rdoByInvoiceNo.Size = New System.Drawing.Size(95, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByInvoiceNo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.rdoByInvoiceNo.TabIndex = 31
        Me.rdoByInvoiceNo.Text = "By Invoice No"
        UltraToolTipInfo21.ToolTipText = "Produce a register by Invoice Numbers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByInvoiceNo, UltraToolTipInfo21)
        Me.rdoByInvoiceNo.UseVisualStyleBackColor = False
        '
        'lblFromInvoiceNo
        '
        Me.lblFromInvoiceNo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromInvoiceNo.Location = New System.Drawing.Point(131, 77)
        Me.lblFromInvoiceNo.Name = "lblFromInvoiceNo"
        Me.lblFromInvoiceNo.Size = New System.Drawing.Size(37, 23)
        Me.lblFromInvoiceNo.TabIndex = 33
        Me.lblFromInvoiceNo.Text = "From:"
        Me.lblFromInvoiceNo.Visible = False
        '
        'lblToInvoiceNo
        '
        Me.lblToInvoiceNo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblToInvoiceNo.Location = New System.Drawing.Point(255, 75)
        Me.lblToInvoiceNo.Name = "lblToInvoiceNo"
        Me.lblToInvoiceNo.Size = New System.Drawing.Size(31, 23)
        Me.lblToInvoiceNo.TabIndex = 35
        Me.lblToInvoiceNo.Text = "To :"
        Me.lblToInvoiceNo.Visible = False
        '
        'txtToInvoiceNo
        '
        Me.txtToInvoiceNo.Location = New System.Drawing.Point(285, 73)
        Me.txtToInvoiceNo.Name = "txtToInvoiceNo"
        Me.txtToInvoiceNo.Size = New System.Drawing.Size(79, 21)
        Me.txtToInvoiceNo.TabIndex = 39
        Me.txtToInvoiceNo.Text = "999999"
        UltraToolTipInfo20.ToolTipText = "Enter Ending Invoice Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtToInvoiceNo, UltraToolTipInfo20)
        Me.txtToInvoiceNo.Visible = False
        '
        'txtFromInvoiceNo
        '
        Me.txtFromInvoiceNo.Location = New System.Drawing.Point(172, 73)
        Me.txtFromInvoiceNo.Name = "txtFromInvoiceNo"
        Me.txtFromInvoiceNo.Size = New System.Drawing.Size(79, 21)
        Me.txtFromInvoiceNo.TabIndex = 41
        Me.txtFromInvoiceNo.Text = "1"
        UltraToolTipInfo23.ToolTipText = "Enter Starting Invoice Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFromInvoiceNo, UltraToolTipInfo23)
        Me.txtFromInvoiceNo.Visible = False
        '
        'rdoInvoiceSet
        '
        Me.rdoInvoiceSet.AutoSize = True
        Me.rdoInvoiceSet.Location = New System.Drawing.Point(21, 116)
        Me.rdoInvoiceSet.Name = "rdoInvoiceSet"
        Me.rdoInvoiceSet.Size = New System.Drawing.Size(94, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoInvoiceSet, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.rdoInvoiceSet.TabIndex = 114
        Me.rdoInvoiceSet.TabStop = True
        Me.rdoInvoiceSet.Text = "By Invoice Set"
        UltraToolTipInfo24.ToolTipText = "Produce register by Invoice Sets"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoInvoiceSet, UltraToolTipInfo24)
        Me.rdoInvoiceSet.UseVisualStyleBackColor = True
        '
        'lblInvoiceSet
        '
        Appearance4.TextHAlignAsString = "Right"
        Appearance4.TextVAlignAsString = "Middle"
        Me.lblInvoiceSet.Appearance = Appearance4
        Me.lblInvoiceSet.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInvoiceSet.Location = New System.Drawing.Point(120, 114)
        Me.lblInvoiceSet.Name = "lblInvoiceSet"
        Me.lblInvoiceSet.Size = New System.Drawing.Size(73, 21)
        Me.lblInvoiceSet.TabIndex = 117
        Me.lblInvoiceSet.Text = "Invoice Set:"
        UltraToolTipInfo25.ToolTipTextFormatted = "Select a date that<br/>will appear on the<br/>invoice.<br/>"
        UltraToolTipInfo25.ToolTipTitle = "Invoice Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblInvoiceSet, UltraToolTipInfo25)
        Me.lblInvoiceSet.Visible = False
        '
        'cbxInvoiceSet
        '
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxInvoiceSet.DisplayLayout.Appearance = Appearance7
        Me.cbxInvoiceSet.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxInvoiceSet.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.[Horizontal]
        Appearance8.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.Appearance = Appearance8
        Appearance9.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance9
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance10.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance10.BackColor2 = System.Drawing.SystemColors.Control
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.[Vertical]
        Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.PromptAppearance = Appearance10
        Me.cbxInvoiceSet.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxInvoiceSet.DisplayLayout.MaxRowScrollRegions = 1
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveCellAppearance = Appearance11
        Appearance12.BackColor = System.Drawing.SystemColors.Highlight
        Appearance12.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveRowAppearance = Appearance12
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.CardAreaAppearance = Appearance13
        Appearance15.BorderColor = System.Drawing.Color.Silver
        Appearance15.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxInvoiceSet.DisplayLayout.Override.CellAppearance = Appearance15
        Me.cbxInvoiceSet.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxInvoiceSet.DisplayLayout.Override.CellPadding = 0
        Appearance16.BackColor = System.Drawing.SystemColors.Control
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.[Vertical]
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.GroupByRowAppearance = Appearance16
        Appearance17.TextHAlignAsString = "Left"
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderAppearance = Appearance17
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.Color.Silver
        Me.cbxInvoiceSet.DisplayLayout.Override.RowAppearance = Appearance1
        Me.cbxInvoiceSet.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxInvoiceSet.DisplayLayout.Override.TemplateAddRowAppearance = Appearance3
        Me.cbxInvoiceSet.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxInvoiceSet.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxInvoiceSet.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxInvoiceSet.Location = New System.Drawing.Point(199, 114)
        Me.cbxInvoiceSet.Name = "cbxInvoiceSet"
        Me.cbxInvoiceSet.Size = New System.Drawing.Size(180, 22)
        Me.cbxInvoiceSet.TabIndex = 116
        UltraToolTipInfo22.ToolTipText = "Select Invoice Set from menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxInvoiceSet, UltraToolTipInfo22)
        Me.cbxInvoiceSet.Visible = False
        '
        'frmPrintInvoiceRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(689, 477)
        Me.Name = "frmPrintInvoiceRegister"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.Text = "Print Invoice Audit"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSummaryOnly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDisputedOnly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkOutstandingOnly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxInclude.ResumeLayout(False)
        CType(Me.chkDirectDebit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtToInvoiceNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFromInvoiceNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkOutstandingOnly As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents gbxInclude As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optAccountType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents txtFromInvoiceNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtToInvoiceNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblToInvoiceNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rdoByDate As System.Windows.Forms.RadioButton
    Friend WithEvents lblFromInvoiceNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rdoByInvoiceNo As System.Windows.Forms.RadioButton
    Friend WithEvents chkDirectDebit As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents rdoInvoiceSet As System.Windows.Forms.RadioButton
    Friend WithEvents lblInvoiceSet As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxInvoiceSet As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
