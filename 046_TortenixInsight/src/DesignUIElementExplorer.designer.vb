<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DesignUIElementExplorer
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
        Me.tvUIElements = New Infragistics.Win.UltraWinTree.UltraTree()
        CType(Me.tvUIElements, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tvUIElements
        '
        Me.tvUIElements.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.tvUIElements.ColumnSettings.AllowCellEdit = CType(4, Infragistics.Win.UltraWinTree.AllowCellEdit)
        Me.tvUIElements.ColumnSettings.AllowCellSizing = Infragistics.Win.UltraWinTree.LayoutSizing.Both
        Me.tvUIElements.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvUIElements.Location = New System.Drawing.Point(0, 0)
        Me.tvUIElements.Name = "tvUIElements"
        Me.tvUIElements.Size = New System.Drawing.Size(185, 199)
        Me.tvUIElements.TabIndex = 11
        '
        'DesignUIElementExplorer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.tvUIElements)
        Me.Name = "DesignUIElementExplorer"
        Me.Size = New System.Drawing.Size(185, 199)
        CType(Me.tvUIElements, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tvUIElements As Infragistics.Win.UltraWinTree.UltraTree
End Class
