<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintDebtAllowanceListing
    Inherits Tortenix.Dashboard.frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblDateBefore As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Agreements made before the date you need to enter", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.dtpDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblDateBefore = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDateBefore)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(439, 105)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'dtpDate
        '
        Me.dtpDate.Location = New System.Drawing.Point(181, 29)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(88, 21)
        Me.dtpDate.TabIndex = 25
        UltraToolTipInfo1.ToolTipText = "Agreements made before the date you need to enter"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpDate, UltraToolTipInfo1)
        '
        'lblDateBefore
        '
        Me.lblDateBefore.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDateBefore.Location = New System.Drawing.Point(51, 33)
        Me.lblDateBefore.Name = "lblDateBefore"
        Me.lblDateBefore.Size = New System.Drawing.Size(127, 24)
        Me.lblDateBefore.TabIndex = 26
        Me.lblDateBefore.Text = "Agreement made before"
        '
        'frmPrintDebtAllowanceListing
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(439, 289)
        Me.Name = "frmPrintDebtAllowanceListing"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Debt Allowance Listing"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
