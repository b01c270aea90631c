<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdatePupils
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
        Me.btnOpenFile = New Infragistics.Win.Misc.UltraButton()
        Me.lblFileName = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFormat = New Infragistics.Win.Misc.UltraLabel()
        Me.dgPupils = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgPupils)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFormat)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFileName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnOpenFile)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(700, 360)
        '
        'btnOpenFile
        '
        Me.btnOpenFile.Location = New System.Drawing.Point(20, 15)
        Me.btnOpenFile.Size = New System.Drawing.Size(120, 23)
        Me.btnOpenFile.Name = "btnOpenFile"
        Me.btnOpenFile.TabIndex = 0
        Me.btnOpenFile.Text = "Open File..."
        '
        'lblFileName
        '
        Me.lblFileName.Location = New System.Drawing.Point(150, 15)
        Me.lblFileName.Size = New System.Drawing.Size(520, 23)
        Me.lblFileName.Name = "lblFileName"
        Me.lblFileName.TabIndex = 1
        Me.lblFileName.Text = ""
        '
        'lblFormat
        '
        Me.lblFormat.Location = New System.Drawing.Point(20, 42)
        Me.lblFormat.Size = New System.Drawing.Size(650, 23)
        Me.lblFormat.Name = "lblFormat"
        Me.lblFormat.TabIndex = 2
        Me.lblFormat.Text = "Comma separated: PupilID, UPN, FSM, SEN, LAC, Ethnicity (a header line is skipped)"
        '
        'dgPupils
        '
        Me.dgPupils.Location = New System.Drawing.Point(20, 70)
        Me.dgPupils.Size = New System.Drawing.Size(650, 270)
        Me.dgPupils.Name = "dgPupils"
        Me.dgPupils.TabIndex = 3
        Me.dgPupils.Text = "Pupils to update"
        '
        'frmUpdatePupils
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(700, 440)
        Me.Name = "frmUpdatePupils"
        Me.Text = "Update Pupil UPNs"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOpenFile As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lblFileName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblFormat As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dgPupils As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
