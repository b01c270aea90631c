<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChartOptions3DCone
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
        Me.chkShowLegend = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.SuspendLayout()
        '
        'chkShowLegend
        '
        Me.chkShowLegend.Location = New System.Drawing.Point(21, 47)
        Me.chkShowLegend.Name = "chkShowLegend"
        Me.chkShowLegend.Size = New System.Drawing.Size(120, 20)
        Me.chkShowLegend.TabIndex = 40
        Me.chkShowLegend.Text = "Show Legend"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(15, 15)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(155, 23)
        Me.lblTitle.TabIndex = 37
        Me.lblTitle.Text = "3D Cone Chart Options"
        '
        'ChartOptions3DCone
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkShowLegend)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "ChartOptions3DCone"
        Me.Size = New System.Drawing.Size(350, 361)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkShowLegend As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Protected Friend WithEvents lblTitle As Infragistics.Win.Misc.UltraLabel

End Class
