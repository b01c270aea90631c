<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRaisePayerInvoice
    Inherits Dashboard.frmProcessBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents chkCentreTuitionDirect As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkGroupDirect As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents gbBillingOptions As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblInvoiceDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpInvoiceDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblInvoiceTitle As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtInvoiceTitle As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents rbPeriodText1 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPeriodText2 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPeriodText3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbPeriodText4 As System.Windows.Forms.RadioButton
    Friend WithEvents gbPeriodText As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtUserSpec As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents chkResourceHire As Infragistics.Win.UltraWinEditors.UltraCheckEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Billing Options", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoice Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoice Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoice Title", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoice Title", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Period Text", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoice Date", Infragistics.Win.DefaultableBoolean.[Default])
        Me.gbBillingOptions = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkIncludeEvents = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSchoolTuitionDirect = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSubscriptions = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkIncludeSponsorship = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkResourceHire = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkGroupDirect = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCentreTuitionDirect = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblInvoiceDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpInvoiceDate = New System.Windows.Forms.DateTimePicker()
        Me.lblInvoiceTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.txtInvoiceTitle = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.gbPeriodText = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtUserSpec = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblOP1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lbOP3 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblOP2 = New Infragistics.Win.Misc.UltraLabel()
        Me.rbPeriodText4 = New System.Windows.Forms.RadioButton()
        Me.rbPeriodText3 = New System.Windows.Forms.RadioButton()
        Me.rbPeriodText2 = New System.Windows.Forms.RadioButton()
        Me.rbPeriodText1 = New System.Windows.Forms.RadioButton()
        Me.pnlBillingType = New System.Windows.Forms.Panel()
        Me.cbxInvoiceSet = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblInvoiceSet = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbBillingOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbBillingOptions.SuspendLayout()
        CType(Me.chkIncludeEvents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchoolTuitionDirect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSubscriptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeSponsorship, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkResourceHire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroupDirect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCentreTuitionDirect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInvoiceTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbPeriodText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbPeriodText.SuspendLayout()
        CType(Me.txtUserSpec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbBillingOptions)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbPeriodText)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpInvoiceDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceTitle)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtInvoiceTitle)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(705, 400)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 564)
        Me.StatusBar.Size = New System.Drawing.Size(705, 20)
        '
        'gbBillingOptions
        '
        Me.gbBillingOptions.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbBillingOptions.Controls.Add(Me.chkIncludeEvents)
        Me.gbBillingOptions.Controls.Add(Me.chkSchoolTuitionDirect)
        Me.gbBillingOptions.Controls.Add(Me.chkSubscriptions)
        Me.gbBillingOptions.Controls.Add(Me.chkIncludeSponsorship)
        Me.gbBillingOptions.Controls.Add(Me.chkResourceHire)
        Me.gbBillingOptions.Controls.Add(Me.chkGroupDirect)
        Me.gbBillingOptions.Controls.Add(Me.chkCentreTuitionDirect)
        Me.gbBillingOptions.Location = New System.Drawing.Point(21, 11)
        Me.gbBillingOptions.Name = "gbBillingOptions"
        Me.gbBillingOptions.Size = New System.Drawing.Size(274, 188)
        Me.gbBillingOptions.TabIndex = 25
        Me.gbBillingOptions.Text = "Billing Options"
        UltraToolTipInfo1.ToolTipTextFormatted = "Which of these do<br/>you want to raise<br/>invoices for?<br/>"
        UltraToolTipInfo1.ToolTipTitle = "Billing Options"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbBillingOptions, UltraToolTipInfo1)
        '
        'chkIncludeEvents
        '
        Me.chkIncludeEvents.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeEvents.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeEvents.Location = New System.Drawing.Point(16, 162)
        Me.chkIncludeEvents.Name = "chkIncludeEvents"
        Me.chkIncludeEvents.Size = New System.Drawing.Size(200, 24)
        Me.chkIncludeEvents.TabIndex = 7
        Me.chkIncludeEvents.Text = "Include Events"
        '
        'chkSchoolTuitionDirect
        '
        Me.chkSchoolTuitionDirect.BackColor = System.Drawing.Color.Transparent
        Me.chkSchoolTuitionDirect.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSchoolTuitionDirect.Location = New System.Drawing.Point(16, 18)
        Me.chkSchoolTuitionDirect.Name = "chkSchoolTuitionDirect"
        Me.chkSchoolTuitionDirect.Size = New System.Drawing.Size(224, 24)
        Me.chkSchoolTuitionDirect.TabIndex = 6
        Me.chkSchoolTuitionDirect.Text = "Include School Tuition Activity Charges"
        '
        'chkSubscriptions
        '
        Me.chkSubscriptions.BackColor = System.Drawing.Color.Transparent
        Me.chkSubscriptions.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSubscriptions.Location = New System.Drawing.Point(16, 138)
        Me.chkSubscriptions.Name = "chkSubscriptions"
        Me.chkSubscriptions.Size = New System.Drawing.Size(200, 24)
        Me.chkSubscriptions.TabIndex = 5
        Me.chkSubscriptions.Text = "Subscriptions"
        '
        'chkIncludeSponsorship
        '
        Me.chkIncludeSponsorship.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeSponsorship.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeSponsorship.Location = New System.Drawing.Point(16, 114)
        Me.chkIncludeSponsorship.Name = "chkIncludeSponsorship"
        Me.chkIncludeSponsorship.Size = New System.Drawing.Size(200, 24)
        Me.chkIncludeSponsorship.TabIndex = 4
        Me.chkIncludeSponsorship.Text = "Include Sponsorship"
        '
        'chkResourceHire
        '
        Me.chkResourceHire.BackColor = System.Drawing.Color.Transparent
        Me.chkResourceHire.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkResourceHire.Location = New System.Drawing.Point(16, 90)
        Me.chkResourceHire.Name = "chkResourceHire"
        Me.chkResourceHire.Size = New System.Drawing.Size(200, 24)
        Me.chkResourceHire.TabIndex = 3
        Me.chkResourceHire.Text = "Include Resource Hire Charges"
        '
        'chkGroupDirect
        '
        Me.chkGroupDirect.BackColor = System.Drawing.Color.Transparent
        Me.chkGroupDirect.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkGroupDirect.Location = New System.Drawing.Point(16, 66)
        Me.chkGroupDirect.Name = "chkGroupDirect"
        Me.chkGroupDirect.Size = New System.Drawing.Size(224, 24)
        Me.chkGroupDirect.TabIndex = 2
        Me.chkGroupDirect.Text = "Include Group Membership Charges"
        '
        'chkCentreTuitionDirect
        '
        Me.chkCentreTuitionDirect.BackColor = System.Drawing.Color.Transparent
        Me.chkCentreTuitionDirect.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCentreTuitionDirect.Location = New System.Drawing.Point(16, 42)
        Me.chkCentreTuitionDirect.Name = "chkCentreTuitionDirect"
        Me.chkCentreTuitionDirect.Size = New System.Drawing.Size(252, 24)
        Me.chkCentreTuitionDirect.TabIndex = 0
        Me.chkCentreTuitionDirect.Text = "Include Music Centre Tuition Activity Charges"
        '
        'lblInvoiceDate
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblInvoiceDate.Appearance = Appearance1
        Me.lblInvoiceDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInvoiceDate.Location = New System.Drawing.Point(328, 29)
        Me.lblInvoiceDate.Name = "lblInvoiceDate"
        Me.lblInvoiceDate.Size = New System.Drawing.Size(72, 16)
        Me.lblInvoiceDate.TabIndex = 26
        Me.lblInvoiceDate.Text = "Invoice Date:"
        UltraToolTipInfo2.ToolTipTextFormatted = "Select the date that<br/>you want to appear<br/>on the invoice(s).<br/>"
        UltraToolTipInfo2.ToolTipTitle = "Invoice Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblInvoiceDate, UltraToolTipInfo2)
        '
        'dtpInvoiceDate
        '
        Me.dtpInvoiceDate.Location = New System.Drawing.Point(423, 25)
        Me.dtpInvoiceDate.Name = "dtpInvoiceDate"
        Me.dtpInvoiceDate.Size = New System.Drawing.Size(131, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.dtpInvoiceDate, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.dtpInvoiceDate.TabIndex = 27
        UltraToolTipInfo4.ToolTipTextFormatted = "Select the date that<br/>you want to appear<br/>on the invoice(s).<br/>"
        UltraToolTipInfo4.ToolTipTitle = "Invoice Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpInvoiceDate, UltraToolTipInfo4)
        '
        'lblInvoiceTitle
        '
        Me.lblInvoiceTitle.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInvoiceTitle.Location = New System.Drawing.Point(37, 209)
        Me.lblInvoiceTitle.Name = "lblInvoiceTitle"
        Me.lblInvoiceTitle.Size = New System.Drawing.Size(73, 17)
        Me.lblInvoiceTitle.TabIndex = 28
        Me.lblInvoiceTitle.Text = "Invoice Title:"
        UltraToolTipInfo6.ToolTipTextFormatted = "This will appear on<br/>all printed invoices.<br/>Change it if you&edsp;<br/>need to." & _
            "<br/>"
        UltraToolTipInfo6.ToolTipTitle = "Invoice Title"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblInvoiceTitle, UltraToolTipInfo6)
        '
        'txtInvoiceTitle
        '
        Me.txtInvoiceTitle.Location = New System.Drawing.Point(111, 205)
        Me.txtInvoiceTitle.MaxLength = 100
        Me.txtInvoiceTitle.Name = "txtInvoiceTitle"
        Me.txtInvoiceTitle.Size = New System.Drawing.Size(495, 21)
        Me.txtInvoiceTitle.TabIndex = 29
        UltraToolTipInfo8.ToolTipTextFormatted = "This will appear on<br/>all printed invoices.<br/>Change it if you&edsp;<br/>need to." & _
            "<br/>"
        UltraToolTipInfo8.ToolTipTitle = "Invoice Title"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtInvoiceTitle, UltraToolTipInfo8)
        '
        'gbPeriodText
        '
        Me.gbPeriodText.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbPeriodText.Controls.Add(Me.txtUserSpec)
        Me.gbPeriodText.Controls.Add(Me.lblOP1)
        Me.gbPeriodText.Controls.Add(Me.lbOP3)
        Me.gbPeriodText.Controls.Add(Me.lblOP2)
        Me.gbPeriodText.Controls.Add(Me.rbPeriodText4)
        Me.gbPeriodText.Controls.Add(Me.rbPeriodText3)
        Me.gbPeriodText.Controls.Add(Me.rbPeriodText2)
        Me.gbPeriodText.Controls.Add(Me.rbPeriodText1)
        Me.gbPeriodText.Location = New System.Drawing.Point(31, 239)
        Me.gbPeriodText.Name = "gbPeriodText"
        Me.gbPeriodText.Size = New System.Drawing.Size(575, 128)
        Me.gbPeriodText.TabIndex = 26
        Me.gbPeriodText.Text = "Period Text"
        UltraToolTipInfo10.ToolTipTextFormatted = "Select how the period<br/>text will appear on<br/>printed invoices."
        UltraToolTipInfo10.ToolTipTitle = "Period Text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbPeriodText, UltraToolTipInfo10)
        '
        'txtUserSpec
        '
        Me.txtUserSpec.Location = New System.Drawing.Point(112, 92)
        Me.txtUserSpec.MaxLength = 100
        Me.txtUserSpec.Name = "txtUserSpec"
        Me.txtUserSpec.Size = New System.Drawing.Size(408, 21)
        Me.txtUserSpec.TabIndex = 32
        Me.txtUserSpec.Visible = False
        '
        'lblOP1
        '
        Appearance13.TextVAlignAsString = "Middle"
        Me.lblOP1.Appearance = Appearance13
        Me.lblOP1.Location = New System.Drawing.Point(253, 68)
        Me.lblOP1.Name = "lblOP1"
        Me.lblOP1.Size = New System.Drawing.Size(267, 23)
        Me.lblOP1.TabIndex = 35
        Me.lblOP1.Text = "(eg For the period 07-Jan-2012 to 04-Apr-2012)"
        '
        'lbOP3
        '
        Appearance14.TextHAlignAsString = "Left"
        Appearance14.TextVAlignAsString = "Middle"
        Me.lbOP3.Appearance = Appearance14
        Me.lbOP3.Location = New System.Drawing.Point(253, 44)
        Me.lbOP3.Name = "lbOP3"
        Me.lbOP3.Size = New System.Drawing.Size(284, 23)
        Me.lbOP3.TabIndex = 34
        Me.lbOP3.Text = "(eg 2012 Spring Term)  "
        '
        'lblOP2
        '
        Appearance15.TextHAlignAsString = "Left"
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblOP2.Appearance = Appearance15
        Me.lblOP2.Location = New System.Drawing.Point(253, 19)
        Me.lblOP2.Name = "lblOP2"
        Me.lblOP2.Size = New System.Drawing.Size(267, 23)
        Me.lblOP2.TabIndex = 33
        Me.lblOP2.Text = "(eg For Academic Year 2012 Spring Term)"
        '
        'rbPeriodText4
        '
        Me.rbPeriodText4.BackColor = System.Drawing.Color.Transparent
        Me.rbPeriodText4.Location = New System.Drawing.Point(16, 90)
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
        Me.rbPeriodText3.Location = New System.Drawing.Point(16, 43)
        Me.rbPeriodText3.Name = "rbPeriodText3"
        Me.rbPeriodText3.Size = New System.Drawing.Size(180, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbPeriodText3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbPeriodText3.TabIndex = 2
        Me.rbPeriodText3.Text = "yyyy xxxxxxxx "
        Me.rbPeriodText3.UseVisualStyleBackColor = False
        '
        'rbPeriodText2
        '
        Me.rbPeriodText2.BackColor = System.Drawing.Color.Transparent
        Me.rbPeriodText2.Checked = True
        Me.rbPeriodText2.Location = New System.Drawing.Point(16, 19)
        Me.rbPeriodText2.Name = "rbPeriodText2"
        Me.rbPeriodText2.Size = New System.Drawing.Size(239, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbPeriodText2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbPeriodText2.TabIndex = 1
        Me.rbPeriodText2.TabStop = True
        Me.rbPeriodText2.Text = "For Academic Year yyyy xxxxxxxx "
        Me.rbPeriodText2.UseVisualStyleBackColor = False
        '
        'rbPeriodText1
        '
        Me.rbPeriodText1.BackColor = System.Drawing.Color.Transparent
        Me.rbPeriodText1.Location = New System.Drawing.Point(16, 66)
        Me.rbPeriodText1.Name = "rbPeriodText1"
        Me.rbPeriodText1.Size = New System.Drawing.Size(180, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rbPeriodText1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rbPeriodText1.TabIndex = 0
        Me.rbPeriodText1.Text = "For the period dd-mmm-yy"
        Me.rbPeriodText1.UseVisualStyleBackColor = False
        '
        'pnlBillingType
        '
        Me.pnlBillingType.Location = New System.Drawing.Point(301, 83)
        Me.pnlBillingType.Name = "pnlBillingType"
        Me.pnlBillingType.Size = New System.Drawing.Size(365, 99)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlBillingType, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlBillingType.TabIndex = 49
        '
        'cbxInvoiceSet
        '
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxInvoiceSet.DisplayLayout.Appearance = Appearance16
        Me.cbxInvoiceSet.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxInvoiceSet.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance17.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance17.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance17.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.Appearance = Appearance17
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance18
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance19.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance19.BackColor2 = System.Drawing.SystemColors.Control
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance19.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.PromptAppearance = Appearance19
        Me.cbxInvoiceSet.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxInvoiceSet.DisplayLayout.MaxRowScrollRegions = 1
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveCellAppearance = Appearance20
        Appearance21.BackColor = System.Drawing.SystemColors.Highlight
        Appearance21.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveRowAppearance = Appearance21
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.CardAreaAppearance = Appearance22
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Appearance23.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxInvoiceSet.DisplayLayout.Override.CellAppearance = Appearance23
        Me.cbxInvoiceSet.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.cbxInvoiceSet.DisplayLayout.Override.CellPadding = 0
        Appearance24.BackColor = System.Drawing.SystemColors.Control
        Appearance24.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance24.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance24.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.GroupByRowAppearance = Appearance24
        Appearance25.TextHAlignAsString = "Left"
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderAppearance = Appearance25
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.Color.Silver
        Me.cbxInvoiceSet.DisplayLayout.Override.RowAppearance = Appearance26
        Me.cbxInvoiceSet.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance27.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxInvoiceSet.DisplayLayout.Override.TemplateAddRowAppearance = Appearance27
        Me.cbxInvoiceSet.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxInvoiceSet.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxInvoiceSet.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxInvoiceSet.Location = New System.Drawing.Point(423, 51)
        Me.cbxInvoiceSet.Name = "cbxInvoiceSet"
        Me.cbxInvoiceSet.Size = New System.Drawing.Size(131, 22)
        Me.cbxInvoiceSet.TabIndex = 50
        '
        'lblInvoiceSet
        '
        Appearance28.TextHAlignAsString = "Right"
        Me.lblInvoiceSet.Appearance = Appearance28
        Me.lblInvoiceSet.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInvoiceSet.Location = New System.Drawing.Point(328, 57)
        Me.lblInvoiceSet.Name = "lblInvoiceSet"
        Me.lblInvoiceSet.Size = New System.Drawing.Size(72, 16)
        Me.lblInvoiceSet.TabIndex = 51
        Me.lblInvoiceSet.Text = "Invoice Set:"
        UltraToolTipInfo7.ToolTipTextFormatted = "Select the date that<br/>you want to appear<br/>on the invoice(s).<br/>"
        UltraToolTipInfo7.ToolTipTitle = "Invoice Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblInvoiceSet, UltraToolTipInfo7)
        '
        'frmRaisePayerInvoice
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(705, 584)
        Me.Name = "frmRaisePayerInvoice"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = " Raise Parental Invoices"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbBillingOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbBillingOptions.ResumeLayout(False)
        CType(Me.chkIncludeEvents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchoolTuitionDirect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSubscriptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeSponsorship, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkResourceHire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroupDirect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCentreTuitionDirect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtInvoiceTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbPeriodText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbPeriodText.ResumeLayout(False)
        Me.gbPeriodText.PerformLayout()
        CType(Me.txtUserSpec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlBillingType As System.Windows.Forms.Panel
    Friend WithEvents chkIncludeSponsorship As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSubscriptions As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblOP1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lbOP3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblOP2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxInvoiceSet As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblInvoiceSet As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkSchoolTuitionDirect As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludeEvents As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
