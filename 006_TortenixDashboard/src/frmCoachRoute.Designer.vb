<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCoachRoute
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
    Friend WithEvents lblCoachRouteDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCoachRouteDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblActivityRate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblLedgerCodeID As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxLedgerCodeID As Infragistics.Win.UltraWinGrid.UltraCombo

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the coach route.", Infragistics.Win.ToolTipImage.[Default], "Coach Routes", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the charge.", Infragistics.Win.ToolTipImage.[Default], "Coach Routes", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the ledger code.", Infragistics.Win.ToolTipImage.[Default], "Coach Routes", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblCoachRouteDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtCoachRouteDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblActivityRate = New Infragistics.Win.Misc.UltraLabel
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.lblLedgerCodeID = New Infragistics.Win.Misc.UltraLabel
        Me.cbxLedgerCodeID = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCoachRouteDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLedgerCodeID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCoachRouteDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtCoachRouteDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblActivityRate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivityRate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLedgerCodeID)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxLedgerCodeID)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 136)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Coach Route"
        '
        'lblCoachRouteDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblCoachRouteDsc.Appearance = Appearance1
        Me.lblCoachRouteDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblCoachRouteDsc.Name = "lblCoachRouteDsc"
        Me.lblCoachRouteDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblCoachRouteDsc.TabIndex = 10
        Me.lblCoachRouteDsc.Text = "Coach Route:"
        '
        'txtCoachRouteDsc
        '
        Me.txtCoachRouteDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtCoachRouteDsc.MaxLength = 50
        Me.txtCoachRouteDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtCoachRouteDsc.Name = "txtCoachRouteDsc"
        Me.txtCoachRouteDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the coach route."
        UltraToolTipInfo1.ToolTipTitle = "Coach Routes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtCoachRouteDsc, UltraToolTipInfo1)
        '
        'lblActivityRate
        '
        Appearance2.TextHAlignAsString = "Right"
        Appearance2.TextVAlignAsString = "Middle"
        Me.lblActivityRate.Appearance = Appearance2
        Me.lblActivityRate.Location = New System.Drawing.Point(9, 62)
        Me.lblActivityRate.Name = "lblActivityRate"
        Me.lblActivityRate.Size = New System.Drawing.Size(140, 23)
        Me.lblActivityRate.TabIndex = 12
        Me.lblActivityRate.Text = "Charge:"
        '
        'cbxActivityRate
        '
        Me.cbxActivityRate.Location = New System.Drawing.Point(155, 62)
        Me.cbxActivityRate.LimitToList = True
        Me.cbxActivityRate.Size = New System.Drawing.Size(211, 21)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.TabIndex = 13
        UltraToolTipInfo2.ToolTipText = "Select the charge."
        UltraToolTipInfo2.ToolTipTitle = "Coach Routes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityRate, UltraToolTipInfo2)
        '
        'lblLedgerCodeID
        '
        Appearance3.TextHAlignAsString = "Right"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblLedgerCodeID.Appearance = Appearance3
        Me.lblLedgerCodeID.Location = New System.Drawing.Point(9, 89)
        Me.lblLedgerCodeID.Name = "lblLedgerCodeID"
        Me.lblLedgerCodeID.Size = New System.Drawing.Size(140, 23)
        Me.lblLedgerCodeID.TabIndex = 14
        Me.lblLedgerCodeID.Text = "Ledger Code:"
        '
        'cbxLedgerCodeID
        '
        Me.cbxLedgerCodeID.Location = New System.Drawing.Point(155, 89)
        Me.cbxLedgerCodeID.LimitToList = True
        Me.cbxLedgerCodeID.Size = New System.Drawing.Size(211, 21)
        Me.cbxLedgerCodeID.Name = "cbxLedgerCodeID"
        Me.cbxLedgerCodeID.TabIndex = 15
        UltraToolTipInfo3.ToolTipText = "Select the ledger code."
        UltraToolTipInfo3.ToolTipTitle = "Coach Routes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxLedgerCodeID, UltraToolTipInfo3)
        '
        'frmCoachRoute
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 326)
        Me.Name = "frmCoachRoute"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Coach Routes"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCoachRouteDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLedgerCodeID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
