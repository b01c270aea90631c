<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProgressPupils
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
        Me.rdoSchool = New System.Windows.Forms.RadioButton()
        Me.rdoCentre = New System.Windows.Forms.RadioButton()
        Me.chkVenue = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxVenue = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblProgressFromYear = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxProgressFromYear = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkProgressRemissionInfo = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkProgressRemissionInfo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxProgressFromYear)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProgressFromYear)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxVenue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkVenue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoCentre)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoSchool)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(520, 250)
        '
        'rdoSchool
        '
        Me.rdoSchool.Location = New System.Drawing.Point(140, 20)
        Me.rdoSchool.Size = New System.Drawing.Size(100, 21)
        Me.rdoSchool.Name = "rdoSchool"
        Me.rdoSchool.TabIndex = 0
        Me.rdoSchool.Text = "Schools"
        Me.rdoSchool.Checked = True
        '
        'rdoCentre
        '
        Me.rdoCentre.Location = New System.Drawing.Point(250, 20)
        Me.rdoCentre.Size = New System.Drawing.Size(100, 21)
        Me.rdoCentre.Name = "rdoCentre"
        Me.rdoCentre.TabIndex = 1
        Me.rdoCentre.Text = "Centres"
        '
        'chkVenue
        '
        Me.chkVenue.Location = New System.Drawing.Point(20, 47)
        Me.chkVenue.Size = New System.Drawing.Size(115, 21)
        Me.chkVenue.Name = "chkVenue"
        Me.chkVenue.TabIndex = 2
        Me.chkVenue.Text = "Venue"
        '
        'cbxVenue
        '
        Me.cbxVenue.Location = New System.Drawing.Point(140, 47)
        Me.cbxVenue.Size = New System.Drawing.Size(300, 21)
        Me.cbxVenue.Name = "cbxVenue"
        Me.cbxVenue.TabIndex = 3
        Me.cbxVenue.Visible = False
        '
        'lblProgressFromYear
        '
        Me.lblProgressFromYear.Location = New System.Drawing.Point(20, 74)
        Me.lblProgressFromYear.Size = New System.Drawing.Size(115, 21)
        Me.lblProgressFromYear.Name = "lblProgressFromYear"
        Me.lblProgressFromYear.TabIndex = 4
        Me.lblProgressFromYear.Text = "Progress From Year"
        '
        'cbxProgressFromYear
        '
        Me.cbxProgressFromYear.Location = New System.Drawing.Point(140, 74)
        Me.cbxProgressFromYear.Size = New System.Drawing.Size(120, 21)
        Me.cbxProgressFromYear.Name = "cbxProgressFromYear"
        Me.cbxProgressFromYear.TabIndex = 5
        '
        'chkProgressRemissionInfo
        '
        Me.chkProgressRemissionInfo.Location = New System.Drawing.Point(140, 101)
        Me.chkProgressRemissionInfo.Size = New System.Drawing.Size(300, 21)
        Me.chkProgressRemissionInfo.Name = "chkProgressRemissionInfo"
        Me.chkProgressRemissionInfo.TabIndex = 6
        Me.chkProgressRemissionInfo.Text = "Progress remission information"
        '
        'frmProgressPupils
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(520, 340)
        Me.Name = "frmProgressPupils"
        Me.Text = "Progress Pupils"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rdoSchool As System.Windows.Forms.RadioButton
    Friend WithEvents rdoCentre As System.Windows.Forms.RadioButton
    Friend WithEvents chkVenue As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxVenue As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblProgressFromYear As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxProgressFromYear As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkProgressRemissionInfo As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
