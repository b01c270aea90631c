<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintHireAgreement
    Inherits Tortenix.Dashboard.frmPrintBase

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
        Me.lblHirerName = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDateRange = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpFrom = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblTo = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpTo = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblHirerName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDateRange)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpFrom)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblTo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpTo)
        '
        'lblHirerName
        '
        Me.lblHirerName.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblHirerName.Location = New System.Drawing.Point(48, 20)
        Me.lblHirerName.Name = "lblHirerName"
        Me.lblHirerName.Size = New System.Drawing.Size(400, 23)
        Me.lblHirerName.TabIndex = 0
        Me.lblHirerName.Text = ""
        Me.lblHirerName.Visible = False
        '
        'lblDateRange
        '
        Me.lblDateRange.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDateRange.Location = New System.Drawing.Point(48, 52)
        Me.lblDateRange.Name = "lblDateRange"
        Me.lblDateRange.Size = New System.Drawing.Size(400, 23)
        Me.lblDateRange.TabIndex = 1
        Me.lblDateRange.Text = "Print hire agreements not yet printed for hires starting between:"
        '
        'dtpFrom
        '
        Me.dtpFrom.Location = New System.Drawing.Point(48, 80)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Size = New System.Drawing.Size(88, 21)
        Me.dtpFrom.TabIndex = 2
        '
        'lblTo
        '
        Me.lblTo.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTo.Location = New System.Drawing.Point(156, 84)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(32, 23)
        Me.lblTo.TabIndex = 3
        Me.lblTo.Text = "and"
        '
        'dtpTo
        '
        Me.dtpTo.Location = New System.Drawing.Point(204, 80)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Size = New System.Drawing.Size(89, 21)
        Me.dtpTo.TabIndex = 4
        '
        'frmPrintHireAgreement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(487, 356)
        Me.Name = "frmPrintHireAgreement"
        Me.Text = "Print Hire Agreements"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHirerName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDateRange As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpFrom As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblTo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpTo As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
