<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPupilAttendance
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
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TortenixDateRange1 = New Tortenix.Dashboard.TortenixDateRange()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixDateRange1)
        '
        'chkTeacher
        '
        Me.chkTeacher.Location = New System.Drawing.Point(48, 20)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.Size = New System.Drawing.Size(120, 20)
        Me.chkTeacher.TabIndex = 0
        Me.chkTeacher.Text = "Select a teacher"
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Location = New System.Drawing.Point(176, 18)
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(260, 21)
        Me.cbxTeacher.TabIndex = 1
        Me.cbxTeacher.Visible = False
        '
        'TortenixDateRange1
        '
        Me.TortenixDateRange1.Location = New System.Drawing.Point(40, 52)
        Me.TortenixDateRange1.Name = "TortenixDateRange1"
        Me.TortenixDateRange1.Size = New System.Drawing.Size(420, 150)
        Me.TortenixDateRange1.TabIndex = 2
        Me.TortenixDateRange1.BackColor = System.Drawing.Color.Transparent
        '
        'frmPrintPupilAttendance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(487, 400)
        Me.Name = "frmPrintPupilAttendance"
        Me.Text = "Print Pupil Attendance"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents TortenixDateRange1 As Tortenix.Dashboard.TortenixDateRange
End Class
