<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPupilCourseList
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
        Me.lblCourse = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxCourse = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkCourseModule = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxCourseModule = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkCurrentOnly = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCourse)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxCourse)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkCourseModule)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxCourseModule)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkCurrentOnly)
        '
        'lblCourse
        '
        Me.lblCourse.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblCourse.Location = New System.Drawing.Point(48, 24)
        Me.lblCourse.Name = "lblCourse"
        Me.lblCourse.Size = New System.Drawing.Size(80, 23)
        Me.lblCourse.TabIndex = 0
        Me.lblCourse.Text = "Course"
        '
        'cbxCourse
        '
        Me.cbxCourse.Location = New System.Drawing.Point(136, 20)
        Me.cbxCourse.Name = "cbxCourse"
        Me.cbxCourse.Size = New System.Drawing.Size(280, 21)
        Me.cbxCourse.TabIndex = 1
        '
        'chkCourseModule
        '
        Me.chkCourseModule.Location = New System.Drawing.Point(48, 56)
        Me.chkCourseModule.Name = "chkCourseModule"
        Me.chkCourseModule.Size = New System.Drawing.Size(80, 20)
        Me.chkCourseModule.TabIndex = 2
        Me.chkCourseModule.Text = "Module"
        '
        'cbxCourseModule
        '
        Me.cbxCourseModule.Location = New System.Drawing.Point(136, 54)
        Me.cbxCourseModule.Name = "cbxCourseModule"
        Me.cbxCourseModule.Size = New System.Drawing.Size(280, 21)
        Me.cbxCourseModule.TabIndex = 3
        Me.cbxCourseModule.Visible = False
        '
        'chkCurrentOnly
        '
        Me.chkCurrentOnly.Location = New System.Drawing.Point(48, 88)
        Me.chkCurrentOnly.Name = "chkCurrentOnly"
        Me.chkCurrentOnly.Size = New System.Drawing.Size(300, 20)
        Me.chkCurrentOnly.TabIndex = 4
        Me.chkCurrentOnly.Text = "Current course members only"
        Me.chkCurrentOnly.Checked = True
        '
        'frmPrintPupilCourseList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(487, 356)
        Me.Name = "frmPrintPupilCourseList"
        Me.Text = "Print Pupil Course List"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblCourse As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxCourse As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkCourseModule As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxCourseModule As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkCurrentOnly As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
