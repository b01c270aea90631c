<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixDatePicker
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.chk1 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.dtp1 = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        CType(Me.chk1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtp1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chk1
        '
        Me.chk1.Dock = System.Windows.Forms.DockStyle.Left
        Me.chk1.Location = New System.Drawing.Point(0, 0)
        Me.chk1.Name = "chk1"
        Me.chk1.Size = New System.Drawing.Size(17, 22)
        Me.chk1.TabIndex = 0
        '
        'dtp1
        '
        Me.dtp1.DateTime = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtp1.Dock = System.Windows.Forms.DockStyle.Right
        Me.dtp1.Location = New System.Drawing.Point(18, 0)
        Me.dtp1.Name = "dtp1"
        Me.dtp1.Size = New System.Drawing.Size(96, 21)
        Me.dtp1.TabIndex = 1
        Me.dtp1.Value = New Date(1753, 1, 1, 0, 0, 0, 0)
        '
        'TortenixDatePicker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.dtp1)
        Me.Controls.Add(Me.chk1)
        Me.Name = "TortenixDatePicker"
        Me.Size = New System.Drawing.Size(114, 22)
        CType(Me.chk1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtp1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chk1 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dtp1 As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
