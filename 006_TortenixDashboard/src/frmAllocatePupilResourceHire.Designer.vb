<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAllocatePupilResourceHire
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
        Me.lblPupil = New Infragistics.Win.Misc.UltraLabel()
        Me.lblActivityPlan = New Infragistics.Win.Misc.UltraLabel()
        Me.dgHires = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblPupil)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblActivityPlan)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgHires)
        '
        'lblPupil
        '
        Me.lblPupil.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPupil.Location = New System.Drawing.Point(12, 8)
        Me.lblPupil.Name = "lblPupil"
        Me.lblPupil.Size = New System.Drawing.Size(520, 23)
        Me.lblPupil.TabIndex = 0
        Me.lblPupil.Text = ""
        '
        'lblActivityPlan
        '
        Me.lblActivityPlan.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblActivityPlan.Location = New System.Drawing.Point(12, 32)
        Me.lblActivityPlan.Name = "lblActivityPlan"
        Me.lblActivityPlan.Size = New System.Drawing.Size(520, 23)
        Me.lblActivityPlan.TabIndex = 1
        Me.lblActivityPlan.Text = ""
        '
        'dgHires
        '
        Me.dgHires.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgHires.Location = New System.Drawing.Point(12, 60)
        Me.dgHires.Name = "dgHires"
        Me.dgHires.Size = New System.Drawing.Size(530, 180)
        Me.dgHires.TabIndex = 2
        '
        'frmAllocatePupilResourceHire
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(560, 360)
        Me.Name = "frmAllocatePupilResourceHire"
        Me.Text = "Allocate Hire to Tuition"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblPupil As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblActivityPlan As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dgHires As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
