<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPayerRemissions
    Inherits frmPrintBase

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
        Dim UltraLabel3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraLabel2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Verified Date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the date the Payer is Active", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpRemissionDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpAsAtDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpRemissionDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpAsAtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpAsAtDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpRemissionDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel2)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(516, 302)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraLabel1
        '
        UltraLabel3.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = UltraLabel3
        Me.UltraLabel1.Location = New System.Drawing.Point(100, 86)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(127, 23)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Last Verified Before:"
        '
        'UltraLabel2
        '
        UltraLabel2.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = UltraLabel2
        Me.UltraLabel2.Location = New System.Drawing.Point(75, 115)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(152, 23)
        Me.UltraLabel2.TabIndex = 1
        Me.UltraLabel2.Text = "Active Payers As At:"
        '
        'dtpRemissionDate
        '
        Me.dtpRemissionDate.Location = New System.Drawing.Point(233, 82)
        Me.dtpRemissionDate.Name = "dtpRemissionDate"
        Me.dtpRemissionDate.Size = New System.Drawing.Size(103, 21)
        Me.dtpRemissionDate.TabIndex = 2
        UltraToolTipInfo3.ToolTipText = "Enter the Verified Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpRemissionDate, UltraToolTipInfo3)
        '
        'dtpAsAtDate
        '
        Me.dtpAsAtDate.Location = New System.Drawing.Point(233, 111)
        Me.dtpAsAtDate.Name = "dtpAsAtDate"
        Me.dtpAsAtDate.Size = New System.Drawing.Size(103, 21)
        Me.dtpAsAtDate.TabIndex = 3
        UltraToolTipInfo2.ToolTipText = "Enter the date the Payer is Active"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpAsAtDate, UltraToolTipInfo2)
        '
        'frmPrintPayerRemissions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(516, 491)
        Me.Name = "frmPrintPayerRemissions"
        Me.RibbonText = "Print Payer Remissions"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Payer Remissions"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpRemissionDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpAsAtDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpAsAtDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpRemissionDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
