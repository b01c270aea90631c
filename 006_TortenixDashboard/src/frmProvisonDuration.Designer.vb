<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProvisonDuration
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
        Me.lblProvisionDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.lblNoOfSessions = New Infragistics.Win.Misc.UltraLabel()
        Me.numNoOfSessions = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblSessionDuration = New Infragistics.Win.Misc.UltraLabel()
        Me.numSessionDuration = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblOrderedDuration = New Infragistics.Win.Misc.UltraLabel()
        Me.numOrderedDuration = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblTeacherDuration = New Infragistics.Win.Misc.UltraLabel()
        Me.numTeacherDuration = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'lblProvisionDsc
        '
        Me.lblProvisionDsc.Location = New System.Drawing.Point(12, 12)
        Me.lblProvisionDsc.Size = New System.Drawing.Size(370, 23)
        Me.lblProvisionDsc.Name = "lblProvisionDsc"
        Me.lblProvisionDsc.TabIndex = 0
        Me.lblProvisionDsc.Text = ""
        '
        'lblNoOfSessions
        '
        Me.lblNoOfSessions.Location = New System.Drawing.Point(20, 45)
        Me.lblNoOfSessions.Size = New System.Drawing.Size(115, 21)
        Me.lblNoOfSessions.Name = "lblNoOfSessions"
        Me.lblNoOfSessions.TabIndex = 1
        Me.lblNoOfSessions.Text = "No Of Sessions"
        '
        'numNoOfSessions
        '
        Me.numNoOfSessions.Location = New System.Drawing.Point(140, 45)
        Me.numNoOfSessions.Size = New System.Drawing.Size(80, 21)
        Me.numNoOfSessions.Name = "numNoOfSessions"
        Me.numNoOfSessions.TabIndex = 2
        '
        'lblSessionDuration
        '
        Me.lblSessionDuration.Location = New System.Drawing.Point(20, 72)
        Me.lblSessionDuration.Size = New System.Drawing.Size(115, 21)
        Me.lblSessionDuration.Name = "lblSessionDuration"
        Me.lblSessionDuration.TabIndex = 3
        Me.lblSessionDuration.Text = "Session Duration"
        '
        'numSessionDuration
        '
        Me.numSessionDuration.Location = New System.Drawing.Point(140, 72)
        Me.numSessionDuration.Size = New System.Drawing.Size(80, 21)
        Me.numSessionDuration.Name = "numSessionDuration"
        Me.numSessionDuration.TabIndex = 4
        '
        'lblOrderedDuration
        '
        Me.lblOrderedDuration.Location = New System.Drawing.Point(20, 99)
        Me.lblOrderedDuration.Size = New System.Drawing.Size(115, 21)
        Me.lblOrderedDuration.Name = "lblOrderedDuration"
        Me.lblOrderedDuration.TabIndex = 5
        Me.lblOrderedDuration.Text = "Ordered Duration"
        '
        'numOrderedDuration
        '
        Me.numOrderedDuration.Location = New System.Drawing.Point(140, 99)
        Me.numOrderedDuration.Size = New System.Drawing.Size(80, 21)
        Me.numOrderedDuration.Name = "numOrderedDuration"
        Me.numOrderedDuration.TabIndex = 6
        '
        'lblTeacherDuration
        '
        Me.lblTeacherDuration.Location = New System.Drawing.Point(20, 126)
        Me.lblTeacherDuration.Size = New System.Drawing.Size(115, 21)
        Me.lblTeacherDuration.Name = "lblTeacherDuration"
        Me.lblTeacherDuration.TabIndex = 7
        Me.lblTeacherDuration.Text = "Teacher Duration"
        '
        'numTeacherDuration
        '
        Me.numTeacherDuration.Location = New System.Drawing.Point(140, 126)
        Me.numTeacherDuration.Size = New System.Drawing.Size(80, 21)
        Me.numTeacherDuration.Name = "numTeacherDuration"
        Me.numTeacherDuration.TabIndex = 8
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(220, 190)
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(305, 190)
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'frmProvisonDuration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(400, 230)
        Me.Controls.Add(Me.lblProvisionDsc)
        Me.Controls.Add(Me.lblNoOfSessions)
        Me.Controls.Add(Me.numNoOfSessions)
        Me.Controls.Add(Me.lblSessionDuration)
        Me.Controls.Add(Me.numSessionDuration)
        Me.Controls.Add(Me.lblOrderedDuration)
        Me.Controls.Add(Me.numOrderedDuration)
        Me.Controls.Add(Me.lblTeacherDuration)
        Me.Controls.Add(Me.numTeacherDuration)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.Name = "frmProvisonDuration"
        Me.Text = "Provision Duration"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblProvisionDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblNoOfSessions As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numNoOfSessions As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblSessionDuration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numSessionDuration As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblOrderedDuration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numOrderedDuration As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblTeacherDuration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numTeacherDuration As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
End Class
