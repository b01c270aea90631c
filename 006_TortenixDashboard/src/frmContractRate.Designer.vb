<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmContractRate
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
    Friend WithEvents lblContractRateDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtContractRateDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the contract rate.", Infragistics.Win.ToolTipImage.[Default], "Contract Rates", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblContractRateDsc = New Infragistics.Win.Misc.UltraLabel
        Me.txtContractRateDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtContractRateDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblContractRateDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtContractRateDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(677, 82)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Contract Rate"
        '
        'lblContractRateDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblContractRateDsc.Appearance = Appearance1
        Me.lblContractRateDsc.Location = New System.Drawing.Point(9, 35)
        Me.lblContractRateDsc.Name = "lblContractRateDsc"
        Me.lblContractRateDsc.Size = New System.Drawing.Size(140, 23)
        Me.lblContractRateDsc.TabIndex = 10
        Me.lblContractRateDsc.Text = "Contract Rate:"
        '
        'txtContractRateDsc
        '
        Me.txtContractRateDsc.Location = New System.Drawing.Point(155, 35)
        Me.txtContractRateDsc.MaxLength = 50
        Me.txtContractRateDsc.Size = New System.Drawing.Size(211, 21)
        Me.txtContractRateDsc.Name = "txtContractRateDsc"
        Me.txtContractRateDsc.TabIndex = 11
        UltraToolTipInfo1.ToolTipText = "Type the contract rate."
        UltraToolTipInfo1.ToolTipTitle = "Contract Rates"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtContractRateDsc, UltraToolTipInfo1)
        '
        'frmContractRate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(693, 272)
        Me.Name = "frmContractRate"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Contract Rates"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtContractRateDsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
