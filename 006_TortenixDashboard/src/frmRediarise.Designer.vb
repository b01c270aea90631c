<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRediarise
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
        Me.chkProvisionType = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxProvisionType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblFromDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblToDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpToDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkSchools = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCentres = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkGroups = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkAllowances = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkAllowances)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkGroups)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkCentres)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSchools)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblToDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFromDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxProvisionType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkProvisionType)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(520, 230)
        '
        'chkProvisionType
        '
        Me.chkProvisionType.Location = New System.Drawing.Point(20, 20)
        Me.chkProvisionType.Size = New System.Drawing.Size(115, 21)
        Me.chkProvisionType.Name = "chkProvisionType"
        Me.chkProvisionType.TabIndex = 0
        Me.chkProvisionType.Text = "Provision Type"
        '
        'cbxProvisionType
        '
        Me.cbxProvisionType.Location = New System.Drawing.Point(140, 20)
        Me.cbxProvisionType.Size = New System.Drawing.Size(300, 21)
        Me.cbxProvisionType.Name = "cbxProvisionType"
        Me.cbxProvisionType.TabIndex = 1
        Me.cbxProvisionType.Visible = False
        '
        'lblFromDate
        '
        Me.lblFromDate.Location = New System.Drawing.Point(20, 47)
        Me.lblFromDate.Size = New System.Drawing.Size(115, 21)
        Me.lblFromDate.Name = "lblFromDate"
        Me.lblFromDate.TabIndex = 2
        Me.lblFromDate.Text = "From Date"
        '
        'dtpFromDate
        '
        Me.dtpFromDate.Location = New System.Drawing.Point(140, 47)
        Me.dtpFromDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.TabIndex = 3
        '
        'lblToDate
        '
        Me.lblToDate.Location = New System.Drawing.Point(20, 74)
        Me.lblToDate.Size = New System.Drawing.Size(115, 21)
        Me.lblToDate.Name = "lblToDate"
        Me.lblToDate.TabIndex = 4
        Me.lblToDate.Text = "To Date"
        '
        'dtpToDate
        '
        Me.dtpToDate.Location = New System.Drawing.Point(140, 74)
        Me.dtpToDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.TabIndex = 5
        '
        'chkSchools
        '
        Me.chkSchools.Location = New System.Drawing.Point(140, 101)
        Me.chkSchools.Size = New System.Drawing.Size(200, 21)
        Me.chkSchools.Name = "chkSchools"
        Me.chkSchools.TabIndex = 6
        Me.chkSchools.Text = "School schedules"
        Me.chkSchools.Checked = True
        '
        'chkCentres
        '
        Me.chkCentres.Location = New System.Drawing.Point(140, 124)
        Me.chkCentres.Size = New System.Drawing.Size(200, 21)
        Me.chkCentres.Name = "chkCentres"
        Me.chkCentres.TabIndex = 7
        Me.chkCentres.Text = "Centre schedules"
        Me.chkCentres.Checked = True
        '
        'chkGroups
        '
        Me.chkGroups.Location = New System.Drawing.Point(140, 147)
        Me.chkGroups.Size = New System.Drawing.Size(200, 21)
        Me.chkGroups.Name = "chkGroups"
        Me.chkGroups.TabIndex = 8
        Me.chkGroups.Text = "Group schedules"
        Me.chkGroups.Checked = True
        '
        'chkAllowances
        '
        Me.chkAllowances.Location = New System.Drawing.Point(140, 170)
        Me.chkAllowances.Size = New System.Drawing.Size(200, 21)
        Me.chkAllowances.Name = "chkAllowances"
        Me.chkAllowances.TabIndex = 9
        Me.chkAllowances.Text = "Allowance activities"
        '
        'frmRediarise
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(520, 330)
        Me.Name = "frmRediarise"
        Me.Text = "Rediarise Schedules"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkProvisionType As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxProvisionType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblFromDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblToDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpToDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents chkSchools As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkCentres As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkGroups As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkAllowances As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
