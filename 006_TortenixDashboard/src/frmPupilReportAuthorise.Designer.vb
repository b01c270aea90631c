<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPupilReportAuthorise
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
        Me.lblPeriod = New Infragistics.Win.Misc.UltraLabel()
        Me.dgReports = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.btnAuthorise = New Infragistics.Win.Misc.UltraButton()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'lblPeriod
        '
        Me.lblPeriod.Location = New System.Drawing.Point(12, 12)
        Me.lblPeriod.Size = New System.Drawing.Size(670, 23)
        Me.lblPeriod.Name = "lblPeriod"
        Me.lblPeriod.TabIndex = 0
        Me.lblPeriod.Text = ""
        '
        'dgReports
        '
        Me.dgReports.Location = New System.Drawing.Point(12, 40)
        Me.dgReports.Size = New System.Drawing.Size(670, 370)
        Me.dgReports.Name = "dgReports"
        Me.dgReports.TabIndex = 1
        Me.dgReports.Text = "Reports awaiting authorisation"
        '
        'btnAuthorise
        '
        Me.btnAuthorise.Location = New System.Drawing.Point(500, 425)
        Me.btnAuthorise.Size = New System.Drawing.Size(85, 23)
        Me.btnAuthorise.Name = "btnAuthorise"
        Me.btnAuthorise.TabIndex = 2
        Me.btnAuthorise.Text = "Authorise"
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(597, 425)
        Me.btnClose.Size = New System.Drawing.Size(85, 23)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabIndex = 3
        Me.btnClose.Text = "Close"
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'frmPupilReportAuthorise
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(700, 460)
        Me.Controls.Add(Me.lblPeriod)
        Me.Controls.Add(Me.dgReports)
        Me.Controls.Add(Me.btnAuthorise)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.CancelButton = Me.btnClose
        Me.Name = "frmPupilReportAuthorise"
        Me.Text = "Authorise Pupil Reports"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPeriod As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dgReports As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnAuthorise As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
End Class
