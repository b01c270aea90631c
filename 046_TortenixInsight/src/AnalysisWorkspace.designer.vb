<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AnalysisWorkspace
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
        Me.tcWorkspace = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        CType(Me.tcWorkspace, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcWorkspace.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabPageDetails
        '
        Me.tabPageDetails.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabPageDetails.Name = "tabPageDetails"
        Me.tabPageDetails.Size = New System.Drawing.Size(403, 295)
        '
        'tcWorkspace
        '
        Me.tcWorkspace.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcWorkspace.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcWorkspace.Location = New System.Drawing.Point(0, 0)
        Me.tcWorkspace.Name = "tcWorkspace"
        Me.tcWorkspace.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcWorkspace.Size = New System.Drawing.Size(407, 321)
        Me.tcWorkspace.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio
        Me.tcWorkspace.TabIndex = 0
        Me.tcWorkspace.TabOrientation = Infragistics.Win.UltraWinTabs.TabOrientation.BottomLeft
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(407, 321)
        '
        'AnalysisWorkspace
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tcWorkspace)
        Me.Name = "AnalysisWorkspace"
        Me.Size = New System.Drawing.Size(407, 321)
        CType(Me.tcWorkspace, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcWorkspace.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tcWorkspace As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabPageDetails As Infragistics.Win.UltraWinTabControl.UltraTabPageControl

End Class
