<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintBankingList
    Inherits frmPrintBase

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

    Friend WithEvents lblPayslipNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtPaySlipNo As Infragistics.Win.UltraWinEditors.UltraTextEditor


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Paying in slip number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.txtPaySlipNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblPayslipNo = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPaySlipNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblPayslipNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtPaySlipNo)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(458, 94)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'txtPaySlipNo
        '
        Me.txtPaySlipNo.Location = New System.Drawing.Point(130, 29)
        Me.txtPaySlipNo.Name = "txtPaySlipNo"
        Me.txtPaySlipNo.Size = New System.Drawing.Size(143, 21)
        Me.txtPaySlipNo.TabIndex = 25
        UltraToolTipInfo1.ToolTipText = "Enter Paying in slip number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPaySlipNo, UltraToolTipInfo1)
        '
        'lblPayslipNo
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblPayslipNo.Appearance = Appearance1
        Me.lblPayslipNo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPayslipNo.Location = New System.Drawing.Point(52, 33)
        Me.lblPayslipNo.Name = "lblPayslipNo"
        Me.lblPayslipNo.Size = New System.Drawing.Size(72, 24)
        Me.lblPayslipNo.TabIndex = 34
        Me.lblPayslipNo.Text = "Pay Slip No:"
        '
        'frmPrintBankingList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(458, 278)
        Me.Name = "frmPrintBankingList"
        Me.RibbonText = "Print Banking List"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Banking List"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPaySlipNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
