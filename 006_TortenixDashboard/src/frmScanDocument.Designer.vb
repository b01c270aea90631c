<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScanDocument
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
        Me.lblScanner = New Infragistics.Win.Misc.UltraLabel()
        Me.btnClose = New Infragistics.Win.Misc.UltraButton()
        Me.SuspendLayout()
        '
        'lblScanner
        '
        Me.lblScanner.Location = New System.Drawing.Point(12, 12)
        Me.lblScanner.Size = New System.Drawing.Size(370, 60)
        Me.lblScanner.Name = "lblScanner"
        Me.lblScanner.TabIndex = 0
        Me.lblScanner.Text = "No scanner is available on this computer."
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(305, 100)
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "Close"
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        '
        'frmScanDocument
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(400, 140)
        Me.Controls.Add(Me.lblScanner)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.CancelButton = Me.btnClose
        Me.Name = "frmScanDocument"
        Me.Text = "Scan Document"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblScanner As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
End Class
