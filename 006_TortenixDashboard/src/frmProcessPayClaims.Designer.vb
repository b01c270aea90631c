<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProcessPayClaims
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
        Me.lblPayClaimDate = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpPayClaimDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dgIssues = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgIssues)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpPayClaimDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblPayClaimDate)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(700, 340)
        '
        'lblPayClaimDate
        '
        Me.lblPayClaimDate.Location = New System.Drawing.Point(20, 20)
        Me.lblPayClaimDate.Size = New System.Drawing.Size(115, 21)
        Me.lblPayClaimDate.Name = "lblPayClaimDate"
        Me.lblPayClaimDate.TabIndex = 0
        Me.lblPayClaimDate.Text = "Process Claims Until"
        '
        'dtpPayClaimDate
        '
        Me.dtpPayClaimDate.Location = New System.Drawing.Point(140, 20)
        Me.dtpPayClaimDate.Size = New System.Drawing.Size(120, 21)
        Me.dtpPayClaimDate.Name = "dtpPayClaimDate"
        Me.dtpPayClaimDate.TabIndex = 1
        '
        'dgIssues
        '
        Me.dgIssues.Location = New System.Drawing.Point(20, 55)
        Me.dgIssues.Size = New System.Drawing.Size(650, 270)
        Me.dgIssues.Name = "dgIssues"
        Me.dgIssues.TabIndex = 2
        Me.dgIssues.Text = "Pay claim issues"
        Me.dgIssues.Visible = False
        '
        'frmProcessPayClaims
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(700, 420)
        Me.Name = "frmProcessPayClaims"
        Me.Text = "Process Pay Claims"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPayClaimDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpPayClaimDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dgIssues As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
