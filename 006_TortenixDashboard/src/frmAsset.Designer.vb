<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAsset
    Inherits Tortenix.Dashboard.frmRecordCardBase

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
    Friend WithEvents lblAssetDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtAssetDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblVATCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxVATCode As Infragistics.Win.UltraWinGrid.UltraCombo

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the asset.", Infragistics.Win.ToolTipImage.[Default], "Assets", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the vat code.", Infragistics.Win.ToolTipImage.[Default], "Assets", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblAssetDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtAssetDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblVATCode = New Infragistics.Win.Misc.UltraLabel
        Me.cbxVATCode = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAssetDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxVATCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAssetDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtAssetDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblVATCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxVATCode)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 109)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Asset"
        '
        'lblAssetDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblAssetDsc.Appearance = Appearance1
        Me.lblAssetDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblAssetDsc.Name = "lblAssetDsc"
        Me.lblAssetDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblAssetDsc.TabIndex = 10
        Me.lblAssetDsc.Text = "Asset:"
        '
        'txtAssetDsc
        '
        Me.txtAssetDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtAssetDsc.MaxLength = 50
        Me.txtAssetDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtAssetDsc.Name = "txtAssetDsc"
        Me.txtAssetDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the asset."
        UltraToolTipInfo1.ToolTipTitle = "Assets"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAssetDsc, UltraToolTipInfo1)
        '
        'lblVATCode
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblVATCode.Appearance = Appearance2
        Me.lblVATCode.Location = New System.Drawing.Point(9, 62)
        Me.lblVATCode.Name = "lblVATCode"
        Me.lblVATCode.Size = New System.Drawing.Size(140, 23)
        Me.lblVATCode.TabIndex = 12
        Me.lblVATCode.Text = "VAT Code:"
        '
        'cbxVATCode
        '
        Me.cbxVATCode.Location = New System.Drawing.Point(155, 62)
        Me.cbxVATCode.LimitToList = True
        Me.cbxVATCode.Size = New System.Drawing.Size(211, 21)
        Me.cbxVATCode.Name = "cbxVATCode"
        Me.cbxVATCode.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Select the vat code."
        UltraToolTipInfo2.ToolTipTitle = "Assets"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxVATCode, UltraToolTipInfo2)
        '
        'frmAsset
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 299)
        Me.Name = "frmAsset"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Assets"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAssetDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxVATCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
