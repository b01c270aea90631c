<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResourceSync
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
        Me.chkReinitialise = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtMessages = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtMessages)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkReinitialise)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(560, 250)
        '
        'chkReinitialise
        '
        Me.chkReinitialise.Location = New System.Drawing.Point(20, 20)
        Me.chkReinitialise.Size = New System.Drawing.Size(450, 21)
        Me.chkReinitialise.Name = "chkReinitialise"
        Me.chkReinitialise.TabIndex = 0
        Me.chkReinitialise.Text = "Re-initialise the mobile database (after an application update)"
        '
        'txtMessages
        '
        Me.txtMessages.Location = New System.Drawing.Point(20, 50)
        Me.txtMessages.Size = New System.Drawing.Size(510, 180)
        Me.txtMessages.Name = "txtMessages"
        Me.txtMessages.TabIndex = 1
        Me.txtMessages.ReadOnly = True
        Me.txtMessages.Multiline = True
        Me.txtMessages.Scrollbars = System.Windows.Forms.ScrollBars.Vertical
        '
        'frmResourceSync
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(560, 340)
        Me.Name = "frmResourceSync"
        Me.Text = "Resource Mobile Sync"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkReinitialise As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtMessages As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
