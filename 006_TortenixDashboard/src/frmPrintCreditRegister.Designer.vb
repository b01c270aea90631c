<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintCreditRegister
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dtpTo As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblToDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Enter To Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Enter From Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Tick this button for a Summary of Report", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Select which items to include on the report", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce report based on a date range", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce report based on reference numbers", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Enter Starting Reference Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Enter the ending Reference Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Invoice Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Select relevant Invoice Set from menu", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Tick to produce report based on Invoice Sets", Infragistics.Win.DefaultableBoolean.[Default])
        Me.dtpTo = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxInclude = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkSummaryOnly = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.optAccountType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.rdoByDate = New System.Windows.Forms.RadioButton()
        Me.rdoByRef = New System.Windows.Forms.RadioButton()
        Me.lblFromRef = New Infragistics.Win.Misc.UltraLabel()
        Me.lblToRef = New System.Windows.Forms.Label()
        Me.txtFromRef = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtToRef = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblInvoiceSet = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxInvoiceSet = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.rdoInvoiceSet = New System.Windows.Forms.RadioButton()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxInclude.SuspendLayout()
        CType(Me.chkSummaryOnly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFromRef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtToRef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoInvoiceSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtToRef)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtFromRef)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToRef)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromRef)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoByRef)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoByDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxInclude)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpTo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToDate)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(738, 278)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'dtpTo
        '
        Me.dtpTo.Location = New System.Drawing.Point(274, 38)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Size = New System.Drawing.Size(80, 21)
        Me.dtpTo.TabIndex = 55
        UltraToolTipInfo10.ToolTipTitle = "Enter To Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpTo, UltraToolTipInfo10)
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Location = New System.Drawing.Point(160, 37)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(80, 21)
        Me.dtpFromDate.TabIndex = 54
        UltraToolTipInfo11.ToolTipTitle = "Enter From Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpFromDate, UltraToolTipInfo11)
        '
        'lblToDate
        '
        Me.lblToDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblToDate.Location = New System.Drawing.Point(248, 41)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(24, 23)
        Me.lblToDate.TabIndex = 50
        Me.lblToDate.Text = "To:"
        '
        'lblFromDate
        '
        Me.lblFromDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromDate.Location = New System.Drawing.Point(118, 39)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(41, 23)
        Me.lblFromDate.TabIndex = 48
        Me.lblFromDate.Text = "From:"
        '
        'gbxInclude
        '
        Me.gbxInclude.Controls.Add(Me.chkSummaryOnly)
        Me.gbxInclude.Controls.Add(Me.optAccountType)
        Me.gbxInclude.Location = New System.Drawing.Point(413, 17)
        Me.gbxInclude.Name = "gbxInclude"
        Me.gbxInclude.Size = New System.Drawing.Size(159, 130)
        Me.gbxInclude.TabIndex = 109
        Me.gbxInclude.Text = "Include"
        '
        'chkSummaryOnly
        '
        Me.chkSummaryOnly.BackColor = System.Drawing.Color.Transparent
        Me.chkSummaryOnly.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSummaryOnly.Checked = True
        Me.chkSummaryOnly.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSummaryOnly.Location = New System.Drawing.Point(17, 93)
        Me.chkSummaryOnly.Name = "chkSummaryOnly"
        Me.chkSummaryOnly.Size = New System.Drawing.Size(104, 23)
        Me.chkSummaryOnly.TabIndex = 108
        Me.chkSummaryOnly.Text = "Summary Only"
        UltraToolTipInfo16.ToolTipTitle = "Tick this button for a Summary of Report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSummaryOnly, UltraToolTipInfo16)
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
        Me.optAccountType.Size = New System.Drawing.Size(105, 69)
        Me.optAccountType.TabIndex = 107
        Me.optAccountType.Text = "All"
        UltraToolTipInfo17.ToolTipTitle = "Select which items to include on the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optAccountType, UltraToolTipInfo17)
        '
        'rdoByDate
        '
        Me.rdoByDate.AutoSize = True
        Me.rdoByDate.Checked = True
        Me.rdoByDate.Location = New System.Drawing.Point(18, 37)
        Me.rdoByDate.Name = "rdoByDate"
        Me.rdoByDate.Size = New System.Drawing.Size(63, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByDate, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoByDate.TabIndex = 111
        Me.rdoByDate.TabStop = True
        Me.rdoByDate.Text = "By Date"
        UltraToolTipInfo7.ToolTipText = "Tick to produce report based on a date range"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByDate, UltraToolTipInfo7)
        Me.rdoByDate.UseVisualStyleBackColor = True
        '
        'rdoByRef
        '
        Me.rdoByRef.AutoSize = True
        Me.rdoByRef.Location = New System.Drawing.Point(18, 86)
        Me.rdoByRef.Name = "rdoByRef"
        Me.rdoByRef.Size = New System.Drawing.Size(57, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByRef, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoByRef.TabIndex = 112
        Me.rdoByRef.Text = "By Ref"
        UltraToolTipInfo8.ToolTipText = "Tick to produce report based on reference numbers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByRef, UltraToolTipInfo8)
        Me.rdoByRef.UseVisualStyleBackColor = True
        '
        'lblFromRef
        '
        Me.lblFromRef.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromRef.Location = New System.Drawing.Point(119, 87)
        Me.lblFromRef.Name = "lblFromRef"
        Me.lblFromRef.Size = New System.Drawing.Size(41, 23)
        Me.lblFromRef.TabIndex = 113
        Me.lblFromRef.Text = "From:"
        Me.lblFromRef.Visible = False
        '
        'lblToRef
        '
        Me.lblToRef.AutoSize = True
        Me.lblToRef.Location = New System.Drawing.Point(248, 88)
        Me.lblToRef.Name = "lblToRef"
        Me.lblToRef.Size = New System.Drawing.Size(23, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.lblToRef, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.lblToRef.TabIndex = 115
        Me.lblToRef.Text = "To:"
        Me.lblToRef.Visible = False
        '
        'txtFromRef
        '
        Me.txtFromRef.Location = New System.Drawing.Point(160, 84)
        Me.txtFromRef.Name = "txtFromRef"
        Me.txtFromRef.Size = New System.Drawing.Size(80, 21)
        Me.txtFromRef.TabIndex = 116
        Me.txtFromRef.Text = "1"
        UltraToolTipInfo14.ToolTipTitle = "Enter Starting Reference Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFromRef, UltraToolTipInfo14)
        Me.txtFromRef.Visible = False
        '
        'txtToRef
        '
        Me.txtToRef.Location = New System.Drawing.Point(274, 84)
        Me.txtToRef.Name = "txtToRef"
        Me.txtToRef.Size = New System.Drawing.Size(80, 21)
        Me.txtToRef.TabIndex = 117
        Me.txtToRef.Text = "999999"
        UltraToolTipInfo15.ToolTipTitle = "Enter the ending Reference Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtToRef, UltraToolTipInfo15)
        Me.txtToRef.Visible = False
        '
        'lblInvoiceSet
        '
        Appearance12.TextHAlignAsString = "Right"
        Appearance12.TextVAlignAsString = "Middle"
        Me.lblInvoiceSet.Appearance = Appearance12
        Me.lblInvoiceSet.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblInvoiceSet.Location = New System.Drawing.Point(117, 135)
        Me.lblInvoiceSet.Name = "lblInvoiceSet"
        Me.lblInvoiceSet.Size = New System.Drawing.Size(73, 21)
        Me.lblInvoiceSet.TabIndex = 120
        Me.lblInvoiceSet.Text = "Invoice Set:"
        UltraToolTipInfo2.ToolTipTextFormatted = "Select a date that<br/>will appear on the<br/>invoice.<br/>"
        UltraToolTipInfo2.ToolTipTitle = "Invoice Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblInvoiceSet, UltraToolTipInfo2)
        Me.lblInvoiceSet.Visible = False
        '
        'cbxInvoiceSet
        '
        Appearance50.BackColor = System.Drawing.SystemColors.Window
        Appearance50.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxInvoiceSet.DisplayLayout.Appearance = Appearance50
        Me.cbxInvoiceSet.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxInvoiceSet.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance30.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance30.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance30.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance30.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.Appearance = Appearance30
        Appearance45.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance45
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance44.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance44.BackColor2 = System.Drawing.SystemColors.Control
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance44.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvoiceSet.DisplayLayout.GroupByBox.PromptAppearance = Appearance44
        Me.cbxInvoiceSet.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxInvoiceSet.DisplayLayout.MaxRowScrollRegions = 1
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Appearance49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveCellAppearance = Appearance49
        Appearance31.BackColor = System.Drawing.SystemColors.Highlight
        Appearance31.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxInvoiceSet.DisplayLayout.Override.ActiveRowAppearance = Appearance31
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxInvoiceSet.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.CardAreaAppearance = Appearance39
        Appearance47.BorderColor = System.Drawing.Color.Silver
        Appearance47.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxInvoiceSet.DisplayLayout.Override.CellAppearance = Appearance47
        Me.cbxInvoiceSet.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxInvoiceSet.DisplayLayout.Override.CellPadding = 0
        Appearance36.BackColor = System.Drawing.SystemColors.Control
        Appearance36.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance36.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance36.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvoiceSet.DisplayLayout.Override.GroupByRowAppearance = Appearance36
        Appearance41.TextHAlignAsString = "Left"
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderAppearance = Appearance41
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxInvoiceSet.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.BorderColor = System.Drawing.Color.Silver
        Me.cbxInvoiceSet.DisplayLayout.Override.RowAppearance = Appearance37
        Me.cbxInvoiceSet.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance40.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxInvoiceSet.DisplayLayout.Override.TemplateAddRowAppearance = Appearance40
        Me.cbxInvoiceSet.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxInvoiceSet.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxInvoiceSet.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxInvoiceSet.Location = New System.Drawing.Point(196, 135)
        Me.cbxInvoiceSet.Name = "cbxInvoiceSet"
        Me.cbxInvoiceSet.Size = New System.Drawing.Size(180, 22)
        Me.cbxInvoiceSet.TabIndex = 119
        UltraToolTipInfo1.ToolTipTitle = "Select relevant Invoice Set from menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxInvoiceSet, UltraToolTipInfo1)
        Me.cbxInvoiceSet.Visible = False
        '
        'rdoInvoiceSet
        '
        Me.rdoInvoiceSet.AutoSize = True
        Me.rdoInvoiceSet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.rdoInvoiceSet.Location = New System.Drawing.Point(18, 137)
        Me.rdoInvoiceSet.Name = "rdoInvoiceSet"
        Me.rdoInvoiceSet.Size = New System.Drawing.Size(93, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoInvoiceSet, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoInvoiceSet.TabIndex = 118
        Me.rdoInvoiceSet.TabStop = True
        Me.rdoInvoiceSet.Text = "By Invoice Set"
        UltraToolTipInfo3.ToolTipTitle = "Tick to produce report based on Invoice Sets"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoInvoiceSet, UltraToolTipInfo3)
        Me.rdoInvoiceSet.UseVisualStyleBackColor = True
        '
        'frmPrintCreditRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(738, 462)
        Me.Name = "frmPrintCreditRegister"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Credit Audit"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxInclude, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxInclude.ResumeLayout(False)
        CType(Me.chkSummaryOnly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFromRef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtToRef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxInvoiceSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gbxInclude As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optAccountType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents rdoByRef As System.Windows.Forms.RadioButton
    Friend WithEvents rdoByDate As System.Windows.Forms.RadioButton
    Friend WithEvents lblToRef As System.Windows.Forms.Label
    Friend WithEvents lblFromRef As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtToRef As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtFromRef As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblInvoiceSet As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxInvoiceSet As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents rdoInvoiceSet As System.Windows.Forms.RadioButton
    Friend WithEvents chkSummaryOnly As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
