<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFinishDateCredit
    Inherits Tortenix.Dashboard.frmSingleBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.optCreateCredit = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.lblCreateCredit = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxCreditReason = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtCreditValue = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.lblCreditReason = New Infragistics.Win.Misc.UltraLabel()
        Me.lblCreditValue = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlCreditDetails = New Infragistics.Win.Misc.UltraPanel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCreateCredit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCreditReason, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCreditValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlCreditDetails.ClientArea.SuspendLayout()
        Me.pnlCreditDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlCreditDetails)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCreateCredit)
        Me.frmBase_Fill_Panel.Controls.Add(Me.optCreateCredit)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(471, 214)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'optCreateCredit
        '
        Me.optCreateCredit.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCreateCredit.CheckedIndex = 0
        ValueListItem1.DataValue = CType(False, Object)
        ValueListItem1.DisplayText = "No"
        ValueListItem2.DataValue = CType(True, Object)
        ValueListItem2.DisplayText = "Yes"
        Me.optCreateCredit.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optCreateCredit.Location = New System.Drawing.Point(12, 99)
        Me.optCreateCredit.Name = "optCreateCredit"
        Me.optCreateCredit.Size = New System.Drawing.Size(68, 50)
        Me.optCreateCredit.TabIndex = 0
        Me.optCreateCredit.Text = "No"
        '
        'lblCreateCredit
        '
        Me.lblCreateCredit.Location = New System.Drawing.Point(12, 19)
        Me.lblCreateCredit.Name = "lblCreateCredit"
        Me.lblCreateCredit.Size = New System.Drawing.Size(396, 59)
        Me.lblCreateCredit.TabIndex = 1
        Me.lblCreateCredit.Text = "The finish date you have entered is for a provision that has been invoiced. Would " &
    "you like to create a credit for this amount?"
        '
        'cbxCreditReason
        '
        Appearance31.BackColor = System.Drawing.SystemColors.Window
        Appearance31.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxCreditReason.DisplayLayout.Appearance = Appearance31
        Me.cbxCreditReason.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxCreditReason.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCreditReason.DisplayLayout.GroupByBox.Appearance = Appearance4
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCreditReason.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance5
        Me.cbxCreditReason.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance6.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance6.BackColor2 = System.Drawing.SystemColors.Control
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxCreditReason.DisplayLayout.GroupByBox.PromptAppearance = Appearance6
        Me.cbxCreditReason.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxCreditReason.DisplayLayout.MaxRowScrollRegions = 1
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxCreditReason.DisplayLayout.Override.ActiveCellAppearance = Appearance20
        Appearance22.BackColor = System.Drawing.SystemColors.Highlight
        Appearance22.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxCreditReason.DisplayLayout.Override.ActiveRowAppearance = Appearance22
        Me.cbxCreditReason.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxCreditReason.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxCreditReason.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Appearance10.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxCreditReason.DisplayLayout.Override.CellAppearance = Appearance10
        Me.cbxCreditReason.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxCreditReason.DisplayLayout.Override.CellPadding = 0
        Appearance24.BackColor = System.Drawing.SystemColors.Control
        Appearance24.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance24.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance24.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance24.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxCreditReason.DisplayLayout.Override.GroupByRowAppearance = Appearance24
        Appearance9.TextHAlignAsString = "Left"
        Me.cbxCreditReason.DisplayLayout.Override.HeaderAppearance = Appearance9
        Me.cbxCreditReason.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxCreditReason.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.Color.Silver
        Me.cbxCreditReason.DisplayLayout.Override.RowAppearance = Appearance2
        Me.cbxCreditReason.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxCreditReason.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cbxCreditReason.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxCreditReason.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxCreditReason.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxCreditReason.Location = New System.Drawing.Point(109, 4)
        Me.cbxCreditReason.Name = "cbxCreditReason"
        Me.cbxCreditReason.Size = New System.Drawing.Size(186, 22)
        Me.cbxCreditReason.TabIndex = 2
        '
        'txtCreditValue
        '
        Me.txtCreditValue.Location = New System.Drawing.Point(109, 32)
        Me.txtCreditValue.Name = "txtCreditValue"
        Me.txtCreditValue.Size = New System.Drawing.Size(100, 21)
        Me.txtCreditValue.TabIndex = 3
        '
        'lblCreditReason
        '
        Appearance13.TextHAlignAsString = "Right"
        Me.lblCreditReason.Appearance = Appearance13
        Me.lblCreditReason.Location = New System.Drawing.Point(3, 7)
        Me.lblCreditReason.Name = "lblCreditReason"
        Me.lblCreditReason.Size = New System.Drawing.Size(100, 23)
        Me.lblCreditReason.TabIndex = 4
        Me.lblCreditReason.Text = "Credit Reason:"
        '
        'lblCreditValue
        '
        Appearance14.TextHAlignAsString = "Right"
        Me.lblCreditValue.Appearance = Appearance14
        Me.lblCreditValue.Location = New System.Drawing.Point(3, 36)
        Me.lblCreditValue.Name = "lblCreditValue"
        Me.lblCreditValue.Size = New System.Drawing.Size(100, 23)
        Me.lblCreditValue.TabIndex = 5
        Me.lblCreditValue.Text = "Credit Value:"
        '
        'pnlCreditDetails.ClientArea
        '
        Me.pnlCreditDetails.ClientArea.Controls.Add(Me.lblCreditReason)
        Me.pnlCreditDetails.ClientArea.Controls.Add(Me.lblCreditValue)
        Me.pnlCreditDetails.ClientArea.Controls.Add(Me.cbxCreditReason)
        Me.pnlCreditDetails.ClientArea.Controls.Add(Me.txtCreditValue)
        Me.pnlCreditDetails.Location = New System.Drawing.Point(86, 99)
        Me.pnlCreditDetails.Name = "pnlCreditDetails"
        Me.pnlCreditDetails.Size = New System.Drawing.Size(322, 64)
        Me.pnlCreditDetails.TabIndex = 6
        Me.pnlCreditDetails.Visible = False
        '
        'frmFinishDateCredit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(471, 403)
        Me.Name = "frmFinishDateCredit"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Create Credit"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCreateCredit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCreditReason, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCreditValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlCreditDetails.ClientArea.ResumeLayout(False)
        Me.pnlCreditDetails.ClientArea.PerformLayout()
        Me.pnlCreditDetails.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents optCreateCredit As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblCreateCredit As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCreditValue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCreditReason As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCreditValue As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents cbxCreditReason As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents pnlCreditDetails As Infragistics.Win.Misc.UltraPanel
End Class
