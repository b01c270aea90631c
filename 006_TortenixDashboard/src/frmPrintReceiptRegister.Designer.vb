<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintReceiptRegister
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents dtpTo As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblToDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter To Date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter From Date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the name of the specific User", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Produce report for All Users, Current User or a Specific User", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Invoice Set from menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Invoice Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Produce Report based on Invoice Set", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Starting Transaction Number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Ending Transaction Number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce report based on a Date Range", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Produce report based on Transaction Numbers", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Receipt Reference Number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Produce the report based on Receipt Reference Numbers", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.dtpTo = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoAllUsers = New System.Windows.Forms.RadioButton()
        Me.rdoCurrentUser = New System.Windows.Forms.RadioButton()
        Me.rdoSpecifiedUser = New System.Windows.Forms.RadioButton()
        Me.txtuser = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.pnlUser = New System.Windows.Forms.Panel()
        Me.cbxInvoiceSets = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblInvoiceSet = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoInvoiceSet = New System.Windows.Forms.RadioButton()
        Me.txtFromTransNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtToTransNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblToTransNo = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoByDate = New System.Windows.Forms.RadioButton()
        Me.lblFromTransNo = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoByReceiptNo = New System.Windows.Forms.RadioButton()
        Me.txtRefNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.rdoByRef = New System.Windows.Forms.RadioButton()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtuser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlUser.SuspendLayout()
        CType(Me.cbxInvoiceSets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFromTransNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtToTransNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRefNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtRefNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoByRef)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtFromTransNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtToTransNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToTransNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoByDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromTransNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoByReceiptNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxInvoiceSets)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlUser)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpTo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToDate)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(585, 279)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'dtpTo
        '
        Me.dtpTo.Location = New System.Drawing.Point(365, 21)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Size = New System.Drawing.Size(80, 21)
        Me.dtpTo.TabIndex = 67
        UltraToolTipInfo19.ToolTipText = "Enter To Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpTo, UltraToolTipInfo19)
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Location = New System.Drawing.Point(219, 21)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(80, 21)
        Me.dtpFromDate.TabIndex = 66
        UltraToolTipInfo18.ToolTipText = "Enter From Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpFromDate, UltraToolTipInfo18)
        '
        'lblToDate
        '
        Me.lblToDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblToDate.Location = New System.Drawing.Point(335, 25)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(24, 22)
        Me.lblToDate.TabIndex = 62
        Me.lblToDate.Text = "To"
        '
        'lblFromDate
        '
        Me.lblFromDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromDate.Location = New System.Drawing.Point(145, 25)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(64, 22)
        Me.lblFromDate.TabIndex = 60
        Me.lblFromDate.Text = "From Date"
        '
        'rdoAllUsers
        '
        Me.rdoAllUsers.AutoSize = True
        Me.rdoAllUsers.Checked = True
        Me.rdoAllUsers.Location = New System.Drawing.Point(91, 12)
        Me.rdoAllUsers.Name = "rdoAllUsers"
        Me.rdoAllUsers.Size = New System.Drawing.Size(66, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoAllUsers, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoAllUsers.TabIndex = 71
        Me.rdoAllUsers.TabStop = True
        Me.rdoAllUsers.Text = "All Users"
        Me.rdoAllUsers.UseVisualStyleBackColor = True
        '
        'rdoCurrentUser
        '
        Me.rdoCurrentUser.AutoSize = True
        Me.rdoCurrentUser.Location = New System.Drawing.Point(91, 35)
        Me.rdoCurrentUser.Name = "rdoCurrentUser"
        Me.rdoCurrentUser.Size = New System.Drawing.Size(84, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCurrentUser, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCurrentUser.TabIndex = 72
        Me.rdoCurrentUser.Text = "Current User"
        Me.rdoCurrentUser.UseVisualStyleBackColor = True
        '
        'rdoSpecifiedUser
        '
        Me.rdoSpecifiedUser.AutoSize = True
        Me.rdoSpecifiedUser.Location = New System.Drawing.Point(91, 58)
        Me.rdoSpecifiedUser.Name = "rdoSpecifiedUser"
        Me.rdoSpecifiedUser.Size = New System.Drawing.Size(94, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSpecifiedUser, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSpecifiedUser.TabIndex = 73
        Me.rdoSpecifiedUser.Text = "Specified User"
        Me.rdoSpecifiedUser.UseVisualStyleBackColor = True
        '
        'txtuser
        '
        Me.txtuser.Location = New System.Drawing.Point(191, 54)
        Me.txtuser.MaxLength = 30
        Me.txtuser.Name = "txtuser"
        Me.txtuser.Size = New System.Drawing.Size(132, 21)
        Me.txtuser.TabIndex = 74
        UltraToolTipInfo2.ToolTipText = "Enter the name of the specific User"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtuser, UltraToolTipInfo2)
        Me.txtuser.Visible = False
        '
        'pnlUser
        '
        Me.pnlUser.Controls.Add(Me.txtuser)
        Me.pnlUser.Controls.Add(Me.rdoSpecifiedUser)
        Me.pnlUser.Controls.Add(Me.rdoCurrentUser)
        Me.pnlUser.Controls.Add(Me.rdoAllUsers)
        Me.pnlUser.Location = New System.Drawing.Point(53, 184)
        Me.pnlUser.Name = "pnlUser"
        Me.pnlUser.Size = New System.Drawing.Size(358, 86)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlUser, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlUser.TabIndex = 71
        UltraToolTipInfo1.ToolTipText = "Produce report for All Users, Current User or a Specific User"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.pnlUser, UltraToolTipInfo1)
        '
        'cbxInvoiceSets
        '
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxInvoiceSets.DisplayLayout.Appearance = Appearance19
        Me.cbxInvoiceSets.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxInvoiceSets.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance25.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance25.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance25.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSets.DisplayLayout.GroupByBox.Appearance = Appearance25
        Appearance26.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSets.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance26
        Me.cbxInvoiceSets.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance27.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance27.BackColor2 = System.Drawing.SystemColors.Control
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance27.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSets.DisplayLayout.GroupByBox.PromptAppearance = Appearance27
        Me.cbxInvoiceSets.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxInvoiceSets.DisplayLayout.MaxRowScrollRegions = 1
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxInvoiceSets.DisplayLayout.Override.ActiveCellAppearance = Appearance28
        Appearance15.BackColor = System.Drawing.SystemColors.Highlight
        Appearance15.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxInvoiceSets.DisplayLayout.Override.ActiveRowAppearance = Appearance15
        Me.cbxInvoiceSets.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxInvoiceSets.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance29.BackColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSets.DisplayLayout.Override.CardAreaAppearance = Appearance29
        Appearance30.BorderColor = System.Drawing.Color.Silver
        Appearance30.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxInvoiceSets.DisplayLayout.Override.CellAppearance = Appearance30
        Me.cbxInvoiceSets.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxInvoiceSets.DisplayLayout.Override.CellPadding = 0
        Appearance1.BackColor = System.Drawing.SystemColors.Control
        Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSets.DisplayLayout.Override.GroupByRowAppearance = Appearance1
        Appearance31.TextHAlignAsString = "Left"
        Me.cbxInvoiceSets.DisplayLayout.Override.HeaderAppearance = Appearance31
        Me.cbxInvoiceSets.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxInvoiceSets.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.Color.Silver
        Me.cbxInvoiceSets.DisplayLayout.Override.RowAppearance = Appearance3
        Me.cbxInvoiceSets.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxInvoiceSets.DisplayLayout.Override.TemplateAddRowAppearance = Appearance4
        Me.cbxInvoiceSets.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxInvoiceSets.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxInvoiceSets.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxInvoiceSets.Location = New System.Drawing.Point(213, 134)
        Me.cbxInvoiceSets.Name = "cbxInvoiceSets"
        Me.cbxInvoiceSets.Size = New System.Drawing.Size(165, 22)
        Me.cbxInvoiceSets.TabIndex = 74
        UltraToolTipInfo16.ToolTipText = "Select relevant Invoice Set from menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxInvoiceSets, UltraToolTipInfo16)
        '
        'lblInvoiceSet
        '
        Appearance17.TextHAlignAsString = "Right"
        Appearance17.TextVAlignAsString = "Middle"
        Me.lblInvoiceSet.Appearance = Appearance17
        Me.lblInvoiceSet.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInvoiceSet.Location = New System.Drawing.Point(134, 135)
        Me.lblInvoiceSet.Name = "lblInvoiceSet"
        Me.lblInvoiceSet.Size = New System.Drawing.Size(73, 21)
        Me.lblInvoiceSet.TabIndex = 125
        Me.lblInvoiceSet.Text = "Invoice Set:"
        UltraToolTipInfo7.ToolTipTextFormatted = "Select a date that<br/>will appear on the<br/>invoice.<br/>"
        UltraToolTipInfo7.ToolTipTitle = "Invoice Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblInvoiceSet, UltraToolTipInfo7)
        Me.lblInvoiceSet.Visible = False
        '
        'rdoInvoiceSet
        '
        Me.rdoInvoiceSet.AutoSize = True
        Me.rdoInvoiceSet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdoInvoiceSet.Location = New System.Drawing.Point(35, 137)
        Me.rdoInvoiceSet.Name = "rdoInvoiceSet"
        Me.rdoInvoiceSet.Size = New System.Drawing.Size(93, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoInvoiceSet, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoInvoiceSet.TabIndex = 124
        Me.rdoInvoiceSet.TabStop = True
        Me.rdoInvoiceSet.Text = "By Invoice Set"
        UltraToolTipInfo15.ToolTipText = "Produce Report based on Invoice Set"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoInvoiceSet, UltraToolTipInfo15)
        Me.rdoInvoiceSet.UseVisualStyleBackColor = True
        '
        'txtFromTransNo
        '
        Me.txtFromTransNo.Location = New System.Drawing.Point(186, 59)
        Me.txtFromTransNo.Name = "txtFromTransNo"
        Me.txtFromTransNo.Size = New System.Drawing.Size(79, 21)
        Me.txtFromTransNo.TabIndex = 123
        Me.txtFromTransNo.Text = "1"
        UltraToolTipInfo3.ToolTipText = "Enter Starting Transaction Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFromTransNo, UltraToolTipInfo3)
        Me.txtFromTransNo.Visible = False
        '
        'txtToTransNo
        '
        Me.txtToTransNo.Location = New System.Drawing.Point(299, 59)
        Me.txtToTransNo.Name = "txtToTransNo"
        Me.txtToTransNo.Size = New System.Drawing.Size(79, 21)
        Me.txtToTransNo.TabIndex = 122
        Me.txtToTransNo.Text = "999999"
        UltraToolTipInfo4.ToolTipText = "Enter Ending Transaction Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtToTransNo, UltraToolTipInfo4)
        Me.txtToTransNo.Visible = False
        '
        'lblToTransNo
        '
        Me.lblToTransNo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblToTransNo.Location = New System.Drawing.Point(269, 61)
        Me.lblToTransNo.Name = "lblToTransNo"
        Me.lblToTransNo.Size = New System.Drawing.Size(31, 23)
        Me.lblToTransNo.TabIndex = 121
        Me.lblToTransNo.Text = "To :"
        Me.lblToTransNo.Visible = False
        '
        'rdoByDate
        '
        Me.rdoByDate.BackColor = System.Drawing.Color.Transparent
        Me.rdoByDate.Checked = True
        Me.rdoByDate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdoByDate.Location = New System.Drawing.Point(35, 19)
        Me.rdoByDate.Name = "rdoByDate"
        Me.rdoByDate.Size = New System.Drawing.Size(104, 25)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByDate, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoByDate.TabIndex = 118
        Me.rdoByDate.TabStop = True
        Me.rdoByDate.Text = "By Date"
        UltraToolTipInfo5.ToolTipText = "Tick to produce report based on a Date Range"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByDate, UltraToolTipInfo5)
        Me.rdoByDate.UseVisualStyleBackColor = False
        '
        'lblFromTransNo
        '
        Me.lblFromTransNo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromTransNo.Location = New System.Drawing.Point(145, 63)
        Me.lblFromTransNo.Name = "lblFromTransNo"
        Me.lblFromTransNo.Size = New System.Drawing.Size(37, 23)
        Me.lblFromTransNo.TabIndex = 120
        Me.lblFromTransNo.Text = "From:"
        Me.lblFromTransNo.Visible = False
        '
        'rdoByReceiptNo
        '
        Me.rdoByReceiptNo.BackColor = System.Drawing.Color.Transparent
        Me.rdoByReceiptNo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdoByReceiptNo.Location = New System.Drawing.Point(35, 58)
        Me.rdoByReceiptNo.Name = "rdoByReceiptNo"
        Me.rdoByReceiptNo.Size = New System.Drawing.Size(95, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByReceiptNo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoByReceiptNo.TabIndex = 119
        Me.rdoByReceiptNo.Text = "By Trans No"
        UltraToolTipInfo6.ToolTipText = "Produce report based on Transaction Numbers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByReceiptNo, UltraToolTipInfo6)
        Me.rdoByReceiptNo.UseVisualStyleBackColor = False
        '
        'txtRefNo
        '
        Me.txtRefNo.Location = New System.Drawing.Point(144, 96)
        Me.txtRefNo.Name = "txtRefNo"
        Me.txtRefNo.Size = New System.Drawing.Size(79, 21)
        Me.txtRefNo.TabIndex = 127
        UltraToolTipInfo17.ToolTipText = "Enter Receipt Reference Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtRefNo, UltraToolTipInfo17)
        Me.txtRefNo.Visible = False
        '
        'rdoByRef
        '
        Me.rdoByRef.BackColor = System.Drawing.Color.Transparent
        Me.rdoByRef.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdoByRef.Location = New System.Drawing.Point(35, 94)
        Me.rdoByRef.Name = "rdoByRef"
        Me.rdoByRef.Size = New System.Drawing.Size(104, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByRef, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoByRef.TabIndex = 126
        Me.rdoByRef.Text = "By Receipt Ref."
        UltraToolTipInfo8.ToolTipText = "Produce the report based on Receipt Reference Numbers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByRef, UltraToolTipInfo8)
        Me.rdoByRef.UseVisualStyleBackColor = False
        '
        'frmPrintReceiptRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(585, 468)
        Me.Name = "frmPrintReceiptRegister"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Receipt Audit"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtuser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlUser.ResumeLayout(False)
        Me.pnlUser.PerformLayout()
        CType(Me.cbxInvoiceSets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFromTransNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtToTransNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRefNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlUser As System.Windows.Forms.Panel
    Friend WithEvents txtuser As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents rdoSpecifiedUser As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCurrentUser As System.Windows.Forms.RadioButton
    Friend WithEvents rdoAllUsers As System.Windows.Forms.RadioButton
    Friend WithEvents cbxInvoiceSets As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtRefNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents rdoByRef As System.Windows.Forms.RadioButton
    Friend WithEvents lblInvoiceSet As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rdoInvoiceSet As System.Windows.Forms.RadioButton
    Friend WithEvents txtFromTransNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtToTransNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblToTransNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rdoByDate As System.Windows.Forms.RadioButton
    Friend WithEvents lblFromTransNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rdoByReceiptNo As System.Windows.Forms.RadioButton
End Class
