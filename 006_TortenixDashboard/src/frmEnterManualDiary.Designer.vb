<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnterManualDiary
    Inherits Tortenix.Dashboard.frmConfirmBase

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
        Me.lblActivityPlan = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxActivityPlan = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblProvision = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxProvision = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblStartDateTime = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpStartDateTime = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblDuration = New Infragistics.Win.Misc.UltraLabel()
        Me.numDuration = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.lblTaskResult = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxTaskResult = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblActivityPlan)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivityPlan)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProvision)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxProvision)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblStartDateTime)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpStartDateTime)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDuration)
        Me.frmBase_Fill_Panel.Controls.Add(Me.numDuration)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblTaskResult)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTaskResult)
        '
        'lblActivityPlan
        '
        Me.lblActivityPlan.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblActivityPlan.Location = New System.Drawing.Point(20, 24)
        Me.lblActivityPlan.Name = "lblActivityPlan"
        Me.lblActivityPlan.Size = New System.Drawing.Size(110, 23)
        Me.lblActivityPlan.TabIndex = 0
        Me.lblActivityPlan.Text = "Activity plan"
        '
        'cbxActivityPlan
        '
        Me.cbxActivityPlan.Location = New System.Drawing.Point(136, 20)
        Me.cbxActivityPlan.Name = "cbxActivityPlan"
        Me.cbxActivityPlan.Size = New System.Drawing.Size(340, 21)
        Me.cbxActivityPlan.TabIndex = 1
        '
        'lblProvision
        '
        Me.lblProvision.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblProvision.Location = New System.Drawing.Point(20, 56)
        Me.lblProvision.Name = "lblProvision"
        Me.lblProvision.Size = New System.Drawing.Size(110, 23)
        Me.lblProvision.TabIndex = 2
        Me.lblProvision.Text = "Provision"
        '
        'cbxProvision
        '
        Me.cbxProvision.Location = New System.Drawing.Point(136, 52)
        Me.cbxProvision.Name = "cbxProvision"
        Me.cbxProvision.Size = New System.Drawing.Size(340, 21)
        Me.cbxProvision.TabIndex = 3
        '
        'lblStartDateTime
        '
        Me.lblStartDateTime.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblStartDateTime.Location = New System.Drawing.Point(20, 88)
        Me.lblStartDateTime.Name = "lblStartDateTime"
        Me.lblStartDateTime.Size = New System.Drawing.Size(110, 23)
        Me.lblStartDateTime.TabIndex = 4
        Me.lblStartDateTime.Text = "Start"
        '
        'dtpStartDateTime
        '
        Me.dtpStartDateTime.Location = New System.Drawing.Point(136, 84)
        Me.dtpStartDateTime.Name = "dtpStartDateTime"
        Me.dtpStartDateTime.Size = New System.Drawing.Size(160, 21)
        Me.dtpStartDateTime.TabIndex = 5
        Me.dtpStartDateTime.FormatString = "dd/MM/yyyy HH:mm"
        '
        'lblDuration
        '
        Me.lblDuration.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDuration.Location = New System.Drawing.Point(20, 120)
        Me.lblDuration.Name = "lblDuration"
        Me.lblDuration.Size = New System.Drawing.Size(110, 23)
        Me.lblDuration.TabIndex = 6
        Me.lblDuration.Text = "Duration (mins)"
        '
        'numDuration
        '
        Me.numDuration.Location = New System.Drawing.Point(136, 116)
        Me.numDuration.Name = "numDuration"
        Me.numDuration.Size = New System.Drawing.Size(80, 21)
        Me.numDuration.TabIndex = 7
        Me.numDuration.MinValue = 1
        Me.numDuration.MaxValue = 1440
        Me.numDuration.Value = 60
        '
        'lblTaskResult
        '
        Me.lblTaskResult.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTaskResult.Location = New System.Drawing.Point(20, 152)
        Me.lblTaskResult.Name = "lblTaskResult"
        Me.lblTaskResult.Size = New System.Drawing.Size(110, 23)
        Me.lblTaskResult.TabIndex = 8
        Me.lblTaskResult.Text = "Result"
        '
        'cbxTaskResult
        '
        Me.cbxTaskResult.Location = New System.Drawing.Point(136, 148)
        Me.cbxTaskResult.Name = "cbxTaskResult"
        Me.cbxTaskResult.Size = New System.Drawing.Size(240, 21)
        Me.cbxTaskResult.TabIndex = 9
        '
        'frmEnterManualDiary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(520, 360)
        Me.Name = "frmEnterManualDiary"
        Me.Text = "Enter Manual Diary"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblActivityPlan As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxActivityPlan As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblProvision As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxProvision As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblStartDateTime As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpStartDateTime As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblDuration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents numDuration As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblTaskResult As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxTaskResult As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
