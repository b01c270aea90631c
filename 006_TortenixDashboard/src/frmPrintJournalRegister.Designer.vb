<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintJournalRegister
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
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Produce a register based on a date range", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Produce register based on Invoice Set", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Starting Invoice Number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Ending Invoice Number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Produce a register by Invoice Numbers", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.dtpTo = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoByDate = New System.Windows.Forms.RadioButton()
        Me.rdoInvSet = New System.Windows.Forms.RadioButton()
        Me.cbxInvSet = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtFromJournalNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtToJournalNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblToJournalNo = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFromJournalNo = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoByJournalNo = New System.Windows.Forms.RadioButton()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxInvSet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFromJournalNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtToJournalNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtFromJournalNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtToJournalNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToJournalNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromJournalNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoByJournalNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxInvSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoInvSet)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoByDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpTo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToDate)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(698, 321)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'dtpTo
        '
        Me.dtpTo.Location = New System.Drawing.Point(327, 60)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Size = New System.Drawing.Size(80, 21)
        Me.dtpTo.TabIndex = 55
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Location = New System.Drawing.Point(199, 60)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(80, 21)
        Me.dtpFromDate.TabIndex = 54
        '
        'lblToDate
        '
        Appearance11.TextVAlignAsString = "Middle"
        Me.lblToDate.Appearance = Appearance11
        Me.lblToDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblToDate.Location = New System.Drawing.Point(298, 57)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.Size = New System.Drawing.Size(24, 25)
        Me.lblToDate.TabIndex = 50
        Me.lblToDate.Text = "To"
        '
        'lblFromDate
        '
        Appearance15.TextVAlignAsString = "Middle"
        Me.lblFromDate.Appearance = Appearance15
        Me.lblFromDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromDate.Location = New System.Drawing.Point(162, 56)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.Size = New System.Drawing.Size(64, 25)
        Me.lblFromDate.TabIndex = 48
        Me.lblFromDate.Text = "From"
        '
        'rdoByDate
        '
        Me.rdoByDate.AutoSize = True
        Me.rdoByDate.Checked = True
        Me.rdoByDate.Location = New System.Drawing.Point(33, 61)
        Me.rdoByDate.Name = "rdoByDate"
        Me.rdoByDate.Size = New System.Drawing.Size(63, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByDate, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoByDate.TabIndex = 56
        Me.rdoByDate.TabStop = True
        Me.rdoByDate.Text = "By Date"
        UltraToolTipInfo1.ToolTipText = "Produce a register based on a date range"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByDate, UltraToolTipInfo1)
        Me.rdoByDate.UseVisualStyleBackColor = True
        '
        'rdoInvSet
        '
        Me.rdoInvSet.AutoSize = True
        Me.rdoInvSet.Location = New System.Drawing.Point(33, 125)
        Me.rdoInvSet.Name = "rdoInvSet"
        Me.rdoInvSet.Size = New System.Drawing.Size(94, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoInvSet, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoInvSet.TabIndex = 58
        Me.rdoInvSet.Text = "By Invoice Set"
        UltraToolTipInfo2.ToolTipText = "Produce register based on Invoice Set"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoInvSet, UltraToolTipInfo2)
        Me.rdoInvSet.UseVisualStyleBackColor = True
        '
        'cbxInvSet
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxInvSet.DisplayLayout.Appearance = Appearance1
        Me.cbxInvSet.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxInvSet.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvSet.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvSet.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance5
        Me.cbxInvSet.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance6.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance6.BackColor2 = System.Drawing.SystemColors.Control
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxInvSet.DisplayLayout.GroupByBox.PromptAppearance = Appearance6
        Me.cbxInvSet.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxInvSet.DisplayLayout.MaxRowScrollRegions = 1
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxInvSet.DisplayLayout.Override.ActiveCellAppearance = Appearance24
        Appearance3.BackColor = System.Drawing.SystemColors.Highlight
        Appearance3.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxInvSet.DisplayLayout.Override.ActiveRowAppearance = Appearance3
        Me.cbxInvSet.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxInvSet.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Me.cbxInvSet.DisplayLayout.Override.CardAreaAppearance = Appearance4
        Appearance13.BorderColor = System.Drawing.Color.Silver
        Appearance13.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxInvSet.DisplayLayout.Override.CellAppearance = Appearance13
        Me.cbxInvSet.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxInvSet.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxInvSet.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance8.TextHAlignAsString = "Left"
        Me.cbxInvSet.DisplayLayout.Override.HeaderAppearance = Appearance8
        Me.cbxInvSet.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxInvSet.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Me.cbxInvSet.DisplayLayout.Override.RowAppearance = Appearance10
        Me.cbxInvSet.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance17.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxInvSet.DisplayLayout.Override.TemplateAddRowAppearance = Appearance17
        Me.cbxInvSet.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxInvSet.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxInvSet.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxInvSet.Location = New System.Drawing.Point(199, 125)
        Me.cbxInvSet.Name = "cbxInvSet"
        Me.cbxInvSet.Size = New System.Drawing.Size(80, 22)
        Me.cbxInvSet.TabIndex = 64
        Me.cbxInvSet.Visible = False
        '
        'txtFromJournalNo
        '
        Me.txtFromJournalNo.Location = New System.Drawing.Point(202, 186)
        Me.txtFromJournalNo.Name = "txtFromJournalNo"
        Me.txtFromJournalNo.Size = New System.Drawing.Size(79, 21)
        Me.txtFromJournalNo.TabIndex = 69
        Me.txtFromJournalNo.Text = "1"
        UltraToolTipInfo3.ToolTipText = "Enter Starting Invoice Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFromJournalNo, UltraToolTipInfo3)
        Me.txtFromJournalNo.Visible = False
        '
        'txtToJournalNo
        '
        Me.txtToJournalNo.Location = New System.Drawing.Point(315, 186)
        Me.txtToJournalNo.Name = "txtToJournalNo"
        Me.txtToJournalNo.Size = New System.Drawing.Size(79, 21)
        Me.txtToJournalNo.TabIndex = 68
        Me.txtToJournalNo.Text = "999999"
        UltraToolTipInfo4.ToolTipText = "Enter Ending Invoice Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtToJournalNo, UltraToolTipInfo4)
        Me.txtToJournalNo.Visible = False
        '
        'lblToJournalNo
        '
        Me.lblToJournalNo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblToJournalNo.Location = New System.Drawing.Point(285, 188)
        Me.lblToJournalNo.Name = "lblToJournalNo"
        Me.lblToJournalNo.Size = New System.Drawing.Size(31, 23)
        Me.lblToJournalNo.TabIndex = 67
        Me.lblToJournalNo.Text = "To :"
        Me.lblToJournalNo.Visible = False
        '
        'lblFromJournalNo
        '
        Me.lblFromJournalNo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblFromJournalNo.Location = New System.Drawing.Point(161, 190)
        Me.lblFromJournalNo.Name = "lblFromJournalNo"
        Me.lblFromJournalNo.Size = New System.Drawing.Size(37, 23)
        Me.lblFromJournalNo.TabIndex = 66
        Me.lblFromJournalNo.Text = "From:"
        Me.lblFromJournalNo.Visible = False
        '
        'rdoByJournalNo
        '
        Me.rdoByJournalNo.BackColor = System.Drawing.Color.Transparent
        Me.rdoByJournalNo.Location = New System.Drawing.Point(34, 184)
        Me.rdoByJournalNo.Name = "rdoByJournalNo"
        Me.rdoByJournalNo.Size = New System.Drawing.Size(95, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByJournalNo, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoByJournalNo.TabIndex = 65
        Me.rdoByJournalNo.Text = "By Journal No"
        UltraToolTipInfo5.ToolTipText = "Produce a register by Invoice Numbers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByJournalNo, UltraToolTipInfo5)
        Me.rdoByJournalNo.UseVisualStyleBackColor = False
        '
        'frmPrintJournalRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(698, 510)
        Me.Name = "frmPrintJournalRegister"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Journal Audit"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxInvSet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFromJournalNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtToJournalNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rdoInvSet As System.Windows.Forms.RadioButton
    Friend WithEvents rdoByDate As System.Windows.Forms.RadioButton
    Friend WithEvents cbxInvSet As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtFromJournalNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtToJournalNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblToJournalNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblFromJournalNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rdoByJournalNo As System.Windows.Forms.RadioButton
End Class
