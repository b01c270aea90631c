<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintTeacherDBS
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblCheckedBefore = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpCheckedBefore = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkCheckedBeforeOnly = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkCheckedBeforeOnly)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpCheckedBefore)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCheckedBefore)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(491, 127)
        '
        'chkTeacher
        '
        Me.chkTeacher.Location = New System.Drawing.Point(20, 20)
        Me.chkTeacher.Size = New System.Drawing.Size(115, 21)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.TabIndex = 0
        Me.chkTeacher.Text = "Teacher"
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Location = New System.Drawing.Point(140, 20)
        Me.cbxTeacher.Size = New System.Drawing.Size(260, 21)
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.TabIndex = 1
        Me.cbxTeacher.Visible = False
        '
        'lblCheckedBefore
        '
        Me.lblCheckedBefore.Location = New System.Drawing.Point(20, 47)
        Me.lblCheckedBefore.Size = New System.Drawing.Size(115, 21)
        Me.lblCheckedBefore.Name = "lblCheckedBefore"
        Me.lblCheckedBefore.TabIndex = 2
        Me.lblCheckedBefore.Text = "DBS Checked Before"
        '
        'dtpCheckedBefore
        '
        Me.dtpCheckedBefore.Location = New System.Drawing.Point(140, 47)
        Me.dtpCheckedBefore.Size = New System.Drawing.Size(120, 21)
        Me.dtpCheckedBefore.Name = "dtpCheckedBefore"
        Me.dtpCheckedBefore.TabIndex = 3
        '
        'chkCheckedBeforeOnly
        '
        Me.chkCheckedBeforeOnly.Location = New System.Drawing.Point(140, 74)
        Me.chkCheckedBeforeOnly.Size = New System.Drawing.Size(250, 21)
        Me.chkCheckedBeforeOnly.Name = "chkCheckedBeforeOnly"
        Me.chkCheckedBeforeOnly.TabIndex = 4
        Me.chkCheckedBeforeOnly.Text = "Only DBS checks dated before this date"
        '
        'frmPrintTeacherDBS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(491, 311)
        Me.Name = "frmPrintTeacherDBS"
        Me.Text = "Teacher DBS"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblCheckedBefore As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpCheckedBefore As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents chkCheckedBeforeOnly As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
