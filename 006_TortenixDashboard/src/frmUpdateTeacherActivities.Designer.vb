<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdateTeacherActivities
    Inherits frmProcessBase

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
        Me.chkReplaceActivities = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkReplaceActivities)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(520, 150)
        '
        'chkReplaceActivities
        '
        Me.chkReplaceActivities.Location = New System.Drawing.Point(20, 20)
        Me.chkReplaceActivities.Size = New System.Drawing.Size(450, 21)
        Me.chkReplaceActivities.Name = "chkReplaceActivities"
        Me.chkReplaceActivities.TabIndex = 0
        Me.chkReplaceActivities.Text = "Replace existing teacher activities"
        '
        'frmUpdateTeacherActivities
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(520, 240)
        Me.Name = "frmUpdateTeacherActivities"
        Me.Text = "Update Teacher Activities"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkReplaceActivities As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
