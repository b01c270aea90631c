<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChartDataType2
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
        Me.cbxLabel = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxSeries = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.cbxLabel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSeries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxLabel
        '
        Me.cbxLabel.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cbxLabel.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cbxLabel.LimitToList = True
        Me.cbxLabel.Location = New System.Drawing.Point(17, 36)
        Me.cbxLabel.Name = "cbxLabel"
        Me.cbxLabel.Size = New System.Drawing.Size(226, 22)
        Me.cbxLabel.TabIndex = 7
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(17, 10)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel1.TabIndex = 6
        Me.UltraLabel1.Text = "Label Column:"
        '
        'cbxSeries
        '
        Me.cbxSeries.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal
        Me.cbxSeries.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.[Default]
        Me.cbxSeries.LimitToList = True
        Me.cbxSeries.Location = New System.Drawing.Point(17, 105)
        Me.cbxSeries.Name = "cbxSeries"
        Me.cbxSeries.Size = New System.Drawing.Size(226, 22)
        Me.cbxSeries.TabIndex = 9
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(17, 79)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 8
        Me.UltraLabel2.Text = "Series Column:"
        '
        'ChartDataType2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.cbxSeries)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.cbxLabel)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Name = "ChartDataType2"
        Me.Size = New System.Drawing.Size(270, 311)
        CType(Me.cbxLabel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSeries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbxLabel As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxSeries As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel

End Class
