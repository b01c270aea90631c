<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPupilFinish
    Inherits Tortenix.CoreV4.frmBase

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
        Me.lblPupilInfo = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoEndOfProvision = New System.Windows.Forms.RadioButton()
        Me.rdoSpecifiedDate = New System.Windows.Forms.RadioButton()
        Me.dtpFinishDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblLeaveReason = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxLeaveReason = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'lblPupilInfo
        '
        Me.lblPupilInfo.Location = New System.Drawing.Point(12, 12)
        Me.lblPupilInfo.Size = New System.Drawing.Size(430, 60)
        Me.lblPupilInfo.Name = "lblPupilInfo"
        Me.lblPupilInfo.TabIndex = 0
        Me.lblPupilInfo.Text = ""
        '
        'rdoEndOfProvision
        '
        Me.rdoEndOfProvision.Location = New System.Drawing.Point(20, 80)
        Me.rdoEndOfProvision.Size = New System.Drawing.Size(400, 21)
        Me.rdoEndOfProvision.Name = "rdoEndOfProvision"
        Me.rdoEndOfProvision.TabIndex = 1
        Me.rdoEndOfProvision.Text = "End of provision"
        Me.rdoEndOfProvision.Checked = True
        '
        'rdoSpecifiedDate
        '
        Me.rdoSpecifiedDate.Location = New System.Drawing.Point(20, 107)
        Me.rdoSpecifiedDate.Size = New System.Drawing.Size(120, 21)
        Me.rdoSpecifiedDate.Name = "rdoSpecifiedDate"
        Me.rdoSpecifiedDate.TabIndex = 2
        Me.rdoSpecifiedDate.Text = "Specified date"
        '
        'dtpFinishDate
        '
        Me.dtpFinishDate.Location = New System.Drawing.Point(150, 107)
        Me.dtpFinishDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpFinishDate.Name = "dtpFinishDate"
        Me.dtpFinishDate.TabIndex = 3
        '
        'lblLeaveReason
        '
        Me.lblLeaveReason.Location = New System.Drawing.Point(20, 140)
        Me.lblLeaveReason.Size = New System.Drawing.Size(115, 21)
        Me.lblLeaveReason.Name = "lblLeaveReason"
        Me.lblLeaveReason.TabIndex = 4
        Me.lblLeaveReason.Text = "Leave Reason"
        '
        'cbxLeaveReason
        '
        Me.cbxLeaveReason.Location = New System.Drawing.Point(140, 140)
        Me.cbxLeaveReason.Size = New System.Drawing.Size(250, 21)
        Me.cbxLeaveReason.Name = "cbxLeaveReason"
        Me.cbxLeaveReason.TabIndex = 5
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(280, 210)
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(365, 210)
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'frmPupilFinish
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(460, 250)
        Me.Controls.Add(Me.lblPupilInfo)
        Me.Controls.Add(Me.rdoEndOfProvision)
        Me.Controls.Add(Me.rdoSpecifiedDate)
        Me.Controls.Add(Me.dtpFinishDate)
        Me.Controls.Add(Me.lblLeaveReason)
        Me.Controls.Add(Me.cbxLeaveReason)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.Name = "frmPupilFinish"
        Me.Text = "Pupil Finish Date"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPupilInfo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rdoEndOfProvision As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSpecifiedDate As System.Windows.Forms.RadioButton
    Friend WithEvents dtpFinishDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblLeaveReason As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxLeaveReason As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
End Class
