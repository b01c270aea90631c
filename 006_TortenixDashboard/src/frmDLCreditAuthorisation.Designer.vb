<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDLCreditAuthorisation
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
        Me.btnAuthorise = New Infragistics.Win.Misc.UltraButton()
        Me.btnReject = New Infragistics.Win.Misc.UltraButton()
        Me.dgSubmissions = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnAuthorise)
        Me.frmBase_Fill_Panel.Controls.Add(Me.btnReject)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgSubmissions)
        '
        'btnAuthorise
        '
        Me.btnAuthorise.Location = New System.Drawing.Point(12, 8)
        Me.btnAuthorise.Name = "btnAuthorise"
        Me.btnAuthorise.Size = New System.Drawing.Size(120, 23)
        Me.btnAuthorise.TabIndex = 0
        Me.btnAuthorise.Text = "Authorise"
        '
        'btnReject
        '
        Me.btnReject.Location = New System.Drawing.Point(140, 8)
        Me.btnReject.Name = "btnReject"
        Me.btnReject.Size = New System.Drawing.Size(120, 23)
        Me.btnReject.TabIndex = 1
        Me.btnReject.Text = "Reject"
        '
        'dgSubmissions
        '
        Me.dgSubmissions.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSubmissions.Location = New System.Drawing.Point(12, 40)
        Me.dgSubmissions.Name = "dgSubmissions"
        Me.dgSubmissions.Size = New System.Drawing.Size(730, 250)
        Me.dgSubmissions.TabIndex = 2
        '
        'frmDLCreditAuthorisation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(760, 480)
        Me.Name = "frmDLCreditAuthorisation"
        Me.Text = "Credit Authorisation"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAuthorise As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnReject As Infragistics.Win.Misc.UltraButton
    Friend WithEvents dgSubmissions As Infragistics.Win.UltraWinGrid.UltraGrid
End Class
