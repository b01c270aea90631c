<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnalysisTemplate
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
        Me.tabPageDetails = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.SuspendLayout()
        '
        'tabPageDetails
        '
        Me.tabPageDetails.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageDetails.Name = "tabPageDetails"
        Me.tabPageDetails.Size = New System.Drawing.Size(403, 295)
        '
        'AnalysisTemplate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Name = "AnalysisTemplate"
        Me.Size = New System.Drawing.Size(407, 321)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabPageDetails As Infragistics.Win.UltraWinTabControl.UltraTabPageControl

End Class
