<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmulateUser
    Inherits Tortenix.CoreV4.frmBase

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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.lblEmulateUser = New Infragistics.Win.Misc.UltraLabel()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.cbxUser = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkChargeable = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxUser, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChargeable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblEmulateUser
        '
        Appearance1.TextHAlignAsString = "Center"
        Me.lblEmulateUser.Appearance = Appearance1
        Me.lblEmulateUser.Location = New System.Drawing.Point(75, 83)
        Me.lblEmulateUser.Name = "lblEmulateUser"
        Me.lblEmulateUser.Size = New System.Drawing.Size(271, 23)
        Me.lblEmulateUser.TabIndex = 1
        Me.lblEmulateUser.Text = "Select which user you want to emulate."
        Me.lblEmulateUser.UseAppStyling = False
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(175, 195)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "OK"
        Me.btnOK.UseAppStyling = False
        '
        'cbxUser
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxUser.DisplayLayout.Appearance = Appearance2
        Me.cbxUser.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxUser.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxUser.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxUser.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Me.cbxUser.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance5.BackColor2 = System.Drawing.SystemColors.Control
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxUser.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.cbxUser.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxUser.DisplayLayout.MaxRowScrollRegions = 1
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxUser.DisplayLayout.Override.ActiveCellAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxUser.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.cbxUser.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxUser.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.cbxUser.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxUser.DisplayLayout.Override.CellAppearance = Appearance9
        Me.cbxUser.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxUser.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxUser.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Appearance11.TextHAlignAsString = "Left"
        Me.cbxUser.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.cbxUser.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxUser.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.cbxUser.DisplayLayout.Override.RowAppearance = Appearance12
        Me.cbxUser.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxUser.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
        Me.cbxUser.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxUser.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxUser.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxUser.Location = New System.Drawing.Point(75, 131)
        Me.cbxUser.Name = "cbxUser"
        Me.cbxUser.Size = New System.Drawing.Size(271, 22)
        Me.cbxUser.TabIndex = 3
        Me.cbxUser.UseAppStyling = False
        '
        'chkChargeable
        '
        Me.chkChargeable.Checked = True
        Me.chkChargeable.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkChargeable.Location = New System.Drawing.Point(75, 35)
        Me.chkChargeable.Name = "chkChargeable"
        Me.chkChargeable.Size = New System.Drawing.Size(175, 20)
        Me.chkChargeable.TabIndex = 21
        Me.chkChargeable.Text = "Use Default Support User"
        Me.chkChargeable.UseAppStyling = False
        '
        'frmEmulateUser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(451, 311)
        Me.Controls.Add(Me.chkChargeable)
        Me.Controls.Add(Me.cbxUser)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblEmulateUser)
        Me.Name = "frmEmulateUser"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "frmEmulateUser"
        Me.Controls.SetChildIndex(Me.lblEmulateUser, 0)
        Me.Controls.SetChildIndex(Me.btnOK, 0)
        Me.Controls.SetChildIndex(Me.cbxUser, 0)
        Me.Controls.SetChildIndex(Me.chkChargeable, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxUser, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChargeable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblEmulateUser As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cbxUser As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkChargeable As Infragistics.Win.UltraWinEditors.UltraCheckEditor


End Class
