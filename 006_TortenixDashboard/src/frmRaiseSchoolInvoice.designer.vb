<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRaiseSchoolInvoice
    Inherits frmProcessBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dtpInvoiceDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblInvoice As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtInvoiceTitle As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblInvoiceTitle As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbPeriodText As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rbPeriodText4 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPeriodText3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPeriodText2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPeriodText1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtUserSpec As Infragistics.Win.UltraWinEditors.UltraTextEditor
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Invoice Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Invoice Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Invoice Title", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Invoice Title", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Period Text", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Invoice Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Invoice Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Invoice Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Invoice Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.dtpInvoiceDate = New System.Windows.Forms.DateTimePicker()
        Me.lblInvoice = New Infragistics.Win.Misc.UltraLabel()
        Me.txtInvoiceTitle = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblInvoiceTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.gbPeriodText = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtUserSpec = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.rbPeriodText4 = New System.Windows.Forms.RadioButton()
        Me.rbPeriodText3 = New System.Windows.Forms.RadioButton()
        Me.rbPeriodText2 = New System.Windows.Forms.RadioButton()
        Me.rbPeriodText1 = New System.Windows.Forms.RadioButton()
        Me.gbxInclude = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkSubsidy = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkInstrumentHire = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkTuition = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TortenixBillingType1 = New Tortenix.Dashboard.TortenixBillingType()
        Me.lblInvoiceSet = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxInvoiceSet = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInvoiceTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbPeriodText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPeriodText.SuspendLayout()
        CType(Me.txtUserSpec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxInclude.SuspendLayout()
        CType(Me.chkSubsidy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkInstrumentHire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTuition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixBillingType1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxInclude)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbPeriodText)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtInvoiceTitle)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceTitle)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpInvoiceDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoice)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(689, 356)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 520)
        Me.StatusBar.Size = New System.Drawing.Size(689, 25)
        '
        'dtpInvoiceDate
        '
        Me.dtpInvoiceDate.Location = New System.Drawing.Point(448, 9)
        Me.dtpInvoiceDate.Name = "dtpInvoiceDate"
        Me.dtpInvoiceDate.Size = New System.Drawing.Size(131, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.dtpInvoiceDate, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.dtpInvoiceDate.TabIndex = 37
        UltraToolTipInfo1.ToolTipTextFormatted = "Select the date that<br/>will appear on the<br/>invoice(s).<br/>"
        UltraToolTipInfo1.ToolTipTitle = "Invoice Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpInvoiceDate, UltraToolTipInfo1)
        '
        'lblInvoice
        '
        Appearance6.TextHAlignAsString = "Right"
        Me.lblInvoice.Appearance = Appearance6
        Me.lblInvoice.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInvoice.Location = New System.Drawing.Point(361, 9)
        Me.lblInvoice.Name = "lblInvoice"
        Me.lblInvoice.Size = New System.Drawing.Size(72, 20)
        Me.lblInvoice.TabIndex = 36
        Me.lblInvoice.Text = "Invoice Date:"
        UltraToolTipInfo2.ToolTipTextFormatted = "Select the date that<br/>will appear on the<br/>invoice(s).<br/>"
        UltraToolTipInfo2.ToolTipTitle = "Invoice Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblInvoice, UltraToolTipInfo2)
        '
        'txtInvoiceTitle
        '
        Me.txtInvoiceTitle.Location = New System.Drawing.Point(104, 168)
        Me.txtInvoiceTitle.MaxLength = 100
        Me.txtInvoiceTitle.Name = "txtInvoiceTitle"
        Me.txtInvoiceTitle.Size = New System.Drawing.Size(522, 21)
        Me.txtInvoiceTitle.TabIndex = 44
        UltraToolTipInfo3.ToolTipTextFormatted = "This will appear on<br/>printed invoices.<br/>"
        UltraToolTipInfo3.ToolTipTitle = "Invoice Title"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtInvoiceTitle, UltraToolTipInfo3)
        '
        'lblInvoiceTitle
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblInvoiceTitle.Appearance = Appearance1
        Me.lblInvoiceTitle.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInvoiceTitle.Location = New System.Drawing.Point(21, 170)
        Me.lblInvoiceTitle.Name = "lblInvoiceTitle"
        Me.lblInvoiceTitle.Size = New System.Drawing.Size(72, 22)
        Me.lblInvoiceTitle.TabIndex = 43
        Me.lblInvoiceTitle.Text = "Invoice Title:"
        UltraToolTipInfo4.ToolTipTextFormatted = "This will appear on<br/>printed invoices.<br/>"
        UltraToolTipInfo4.ToolTipTitle = "Invoice Title"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblInvoiceTitle, UltraToolTipInfo4)
        '
        'gbPeriodText
        '
        Me.gbPeriodText.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbPeriodText.Controls.Add(Me.txtUserSpec)
        Me.gbPeriodText.Controls.Add(Me.UltraLabel3)
        Me.gbPeriodText.Controls.Add(Me.UltraLabel2)
        Me.gbPeriodText.Controls.Add(Me.UltraLabel1)
        Me.gbPeriodText.Controls.Add(Me.rbPeriodText4)
        Me.gbPeriodText.Controls.Add(Me.rbPeriodText3)
        Me.gbPeriodText.Controls.Add(Me.rbPeriodText2)
        Me.gbPeriodText.Controls.Add(Me.rbPeriodText1)
        Me.gbPeriodText.Location = New System.Drawing.Point(21, 204)
        Me.gbPeriodText.Name = "gbPeriodText"
        Me.gbPeriodText.Size = New System.Drawing.Size(605, 128)
        Me.gbPeriodText.TabIndex = 42
        Me.gbPeriodText.Text = "Period Text"
        UltraToolTipInfo5.ToolTipTextFormatted = "Select how you'd like <br/>the invoice period to <br/>display on&edsp; invoices."
        UltraToolTipInfo5.ToolTipTitle = "Period Text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbPeriodText, UltraToolTipInfo5)
        '
        'txtUserSpec
        '
        Me.txtUserSpec.Location = New System.Drawing.Point(112, 96)
        Me.txtUserSpec.MaxLength = 100
        Me.txtUserSpec.Name = "txtUserSpec"
        Me.txtUserSpec.Size = New System.Drawing.Size(408, 21)
        Me.txtUserSpec.TabIndex = 32
        Me.txtUserSpec.Visible = False
        '
        'UltraLabel3
        '
        Appearance2.TextHAlignAsString = "Left"
        Me.UltraLabel3.Appearance = Appearance2
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Location = New System.Drawing.Point(241, 78)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(280, 18)
        Me.UltraLabel3.TabIndex = 39
        Me.UltraLabel3.Text = "(eg 2010 Spring Term)  "
        UltraToolTipInfo6.ToolTipTextFormatted = "Select the date that<br/>will appear on the<br/>invoice(s).<br/>"
        UltraToolTipInfo6.ToolTipTitle = "Invoice Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel3, UltraToolTipInfo6)
        '
        'UltraLabel2
        '
        Appearance4.TextHAlignAsString = "Left"
        Me.UltraLabel2.Appearance = Appearance4
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Location = New System.Drawing.Point(241, 54)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(280, 22)
        Me.UltraLabel2.TabIndex = 38
        Me.UltraLabel2.Text = "(eg For Academic Year 2010 Spring Term)"
        UltraToolTipInfo7.ToolTipTextFormatted = "Select the date that<br/>will appear on the<br/>invoice(s).<br/>"
        UltraToolTipInfo7.ToolTipTitle = "Invoice Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel2, UltraToolTipInfo7)
        '
        'UltraLabel1
        '
        Appearance3.TextHAlignAsString = "Left"
        Me.UltraLabel1.Appearance = Appearance3
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Location = New System.Drawing.Point(241, 30)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(280, 22)
        Me.UltraLabel1.TabIndex = 37
        Me.UltraLabel1.Text = "(eg For the period 07-Jan-2010 to 04-Apr-2010)"
        UltraToolTipInfo8.ToolTipTextFormatted = "Select the date that<br/>will appear on the<br/>invoice(s).<br/>"
        UltraToolTipInfo8.ToolTipTitle = "Invoice Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo8)
        '
        'rbPeriodText4
        '
        Me.rbPeriodText4.BackColor = System.Drawing.Color.Transparent
        Me.rbPeriodText4.Location = New System.Drawing.Point(16, 96)
        Me.rbPeriodText4.Name = "rbPeriodText4"
        Me.rbPeriodText4.Size = New System.Drawing.Size(96, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbPeriodText4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbPeriodText4.TabIndex = 3
        Me.rbPeriodText4.Text = "User Specified"
        Me.rbPeriodText4.UseVisualStyleBackColor = False
        '
        'rbPeriodText3
        '
        Me.rbPeriodText3.BackColor = System.Drawing.Color.Transparent
        Me.rbPeriodText3.Location = New System.Drawing.Point(16, 72)
        Me.rbPeriodText3.Name = "rbPeriodText3"
        Me.rbPeriodText3.Size = New System.Drawing.Size(194, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbPeriodText3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbPeriodText3.TabIndex = 2
        Me.rbPeriodText3.Text = "yyyy xxxxxxxx "
        Me.rbPeriodText3.UseVisualStyleBackColor = False
        '
        'rbPeriodText2
        '
        Me.rbPeriodText2.BackColor = System.Drawing.Color.Transparent
        Me.rbPeriodText2.Location = New System.Drawing.Point(16, 48)
        Me.rbPeriodText2.Name = "rbPeriodText2"
        Me.rbPeriodText2.Size = New System.Drawing.Size(219, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbPeriodText2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbPeriodText2.TabIndex = 1
        Me.rbPeriodText2.Text = "For Academic Year yyyy xxxxxxxx"
        Me.rbPeriodText2.UseVisualStyleBackColor = False
        '
        'rbPeriodText1
        '
        Me.rbPeriodText1.BackColor = System.Drawing.Color.Transparent
        Me.rbPeriodText1.Checked = True
        Me.rbPeriodText1.Location = New System.Drawing.Point(16, 24)
        Me.rbPeriodText1.Name = "rbPeriodText1"
        Me.rbPeriodText1.Size = New System.Drawing.Size(194, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbPeriodText1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbPeriodText1.TabIndex = 0
        Me.rbPeriodText1.TabStop = True
        Me.rbPeriodText1.Text = "For the period dd-mmm-yy "
        Me.rbPeriodText1.UseVisualStyleBackColor = False
        '
        'gbxInclude
        '
        Me.gbxInclude.Controls.Add(Me.chkSubsidy)
        Me.gbxInclude.Controls.Add(Me.chkInstrumentHire)
        Me.gbxInclude.Controls.Add(Me.chkTuition)
        Me.gbxInclude.Location = New System.Drawing.Point(30, 93)
        Me.gbxInclude.Name = "gbxInclude"
        Me.gbxInclude.Size = New System.Drawing.Size(286, 71)
        Me.gbxInclude.TabIndex = 57
        Me.gbxInclude.Text = "Include"
        '
        'chkSubsidy
        '
        Me.chkSubsidy.Checked = True
        Me.chkSubsidy.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSubsidy.Location = New System.Drawing.Point(132, 20)
        Me.chkSubsidy.Name = "chkSubsidy"
        Me.chkSubsidy.Size = New System.Drawing.Size(120, 20)
        Me.chkSubsidy.TabIndex = 59
        Me.chkSubsidy.Text = "Tuition Subsidy"
        '
        'chkInstrumentHire
        '
        Me.chkInstrumentHire.Checked = True
        Me.chkInstrumentHire.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkInstrumentHire.Location = New System.Drawing.Point(6, 45)
        Me.chkInstrumentHire.Name = "chkInstrumentHire"
        Me.chkInstrumentHire.Size = New System.Drawing.Size(120, 20)
        Me.chkInstrumentHire.TabIndex = 1
        Me.chkInstrumentHire.Text = "Resource Hire"
        '
        'chkTuition
        '
        Me.chkTuition.Checked = True
        Me.chkTuition.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkTuition.Location = New System.Drawing.Point(6, 19)
        Me.chkTuition.Name = "chkTuition"
        Me.chkTuition.Size = New System.Drawing.Size(120, 20)
        Me.chkTuition.TabIndex = 0
        Me.chkTuition.Text = "Tuition"
        '
        'TortenixBillingType1
        '
        Me.TortenixBillingType1.ActivityPlan = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.AdhocActivityPlanRequired = False
        Me.TortenixBillingType1.AdhocDateRangeRequired = False
        Me.TortenixBillingType1.AdhocYear = 0
        Me.TortenixBillingType1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixBillingType1.BillingPeriod = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.BillingPeriodType = "T"
        Me.TortenixBillingType1.BillingType = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixBillingType1.Location = New System.Drawing.Point(3, 6)
        Me.TortenixBillingType1.Name = "TortenixBillingType1"
        Me.TortenixBillingType1.PeriodYear = 0
        Me.TortenixBillingType1.Size = New System.Drawing.Size(313, 80)
        Me.TortenixBillingType1.TabIndex = 58
        '
        'lblInvoiceSet
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.lblInvoiceSet.Appearance = Appearance5
        Me.lblInvoiceSet.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInvoiceSet.Location = New System.Drawing.Point(361, 37)
        Me.lblInvoiceSet.Name = "lblInvoiceSet"
        Me.lblInvoiceSet.Size = New System.Drawing.Size(72, 16)
        Me.lblInvoiceSet.TabIndex = 53
        Me.lblInvoiceSet.Text = "Invoice Set:"
        UltraToolTipInfo9.ToolTipTextFormatted = "Select the date that<br/>you want to appear<br/>on the invoice(s).<br/>"
        UltraToolTipInfo9.ToolTipTitle = "Invoice Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblInvoiceSet, UltraToolTipInfo9)
        '
        'cbxInvoiceSet
        '
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxInvoiceSet.DisplayLayout.Appearance = Appearance8
        Me.cbxInvoiceSet.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxInvoiceSet.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance10.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.Appearance = Appearance10
        Appearance11.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance11
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance12.BackColor2 = System.Drawing.SystemColors.Control
        Appearance12.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance12.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.PromptAppearance = Appearance12
        Me.cbxInvoiceSet.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxInvoiceSet.DisplayLayout.MaxRowScrollRegions = 1
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveCellAppearance = Appearance13
        Appearance14.BackColor = System.Drawing.SystemColors.Highlight
        Appearance14.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveRowAppearance = Appearance14
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.CardAreaAppearance = Appearance15
        Appearance17.BorderColor = System.Drawing.Color.Silver
        Appearance17.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxInvoiceSet.DisplayLayout.Override.CellAppearance = Appearance17
        Me.cbxInvoiceSet.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxInvoiceSet.DisplayLayout.Override.CellPadding = 0
        Appearance18.BackColor = System.Drawing.SystemColors.Control
        Appearance18.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance18.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.GroupByRowAppearance = Appearance18
        Appearance19.TextHAlignAsString = "Left"
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderAppearance = Appearance19
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Me.cbxInvoiceSet.DisplayLayout.Override.RowAppearance = Appearance20
        Me.cbxInvoiceSet.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance21.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxInvoiceSet.DisplayLayout.Override.TemplateAddRowAppearance = Appearance21
        Me.cbxInvoiceSet.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxInvoiceSet.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxInvoiceSet.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxInvoiceSet.Location = New System.Drawing.Point(448, 35)
        Me.cbxInvoiceSet.Name = "cbxInvoiceSet"
        Me.cbxInvoiceSet.Size = New System.Drawing.Size(131, 22)
        Me.cbxInvoiceSet.TabIndex = 52
        '
        'frmRaiseSchoolInvoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(689, 545)
        Me.Name = "frmRaiseSchoolInvoice"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Raise School Invoices"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInvoiceTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbPeriodText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPeriodText.ResumeLayout(False)
        Me.gbPeriodText.PerformLayout()
        CType(Me.txtUserSpec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxInclude.ResumeLayout(False)
        CType(Me.chkSubsidy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkInstrumentHire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTuition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxInclude As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkInstrumentHire As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkTuition As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TortenixBillingType1 As Tortenix.Dashboard.TortenixBillingType
    Friend WithEvents chkSubsidy As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblInvoiceSet As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxInvoiceSet As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
