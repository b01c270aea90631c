<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChartOptions2DBubble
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
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkShowXLabels = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.trackXExtent = New System.Windows.Forms.TrackBar()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkShowYSeriesLabels = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkShowYLabels = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.trackYExtent = New System.Windows.Forms.TrackBar()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTitle = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.trackXExtent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.trackYExtent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chkShowLegend
        '
        Me.chkShowLegend.Location = New System.Drawing.Point(19, 44)
        Me.chkShowLegend.Name = "chkShowLegend"
        Me.chkShowLegend.Size = New System.Drawing.Size(120, 20)
        Me.chkShowLegend.TabIndex = 36
        Me.chkShowLegend.Text = "Show Legend"
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.chkShowXLabels)
        Me.UltraGroupBox2.Controls.Add(Me.trackXExtent)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel1)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(13, 195)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(239, 110)
        Me.UltraGroupBox2.TabIndex = 35
        Me.UltraGroupBox2.Text = "X-Axis Options"
        '
        'chkShowXLabels
        '
        Me.chkShowXLabels.Location = New System.Drawing.Point(6, 48)
        Me.chkShowXLabels.Name = "chkShowXLabels"
        Me.chkShowXLabels.Size = New System.Drawing.Size(187, 20)
        Me.chkShowXLabels.TabIndex = 20
        Me.chkShowXLabels.Text = "Show Labels"
        '
        'trackXExtent
        '
        Me.trackXExtent.Location = New System.Drawing.Point(51, 19)
        Me.trackXExtent.Maximum = 255
        Me.trackXExtent.Name = "trackXExtent"
        Me.trackXExtent.Size = New System.Drawing.Size(157, 45)
        Me.trackXExtent.TabIndex = 18
        Me.trackXExtent.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Location = New System.Drawing.Point(6, 19)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(59, 23)
        Me.UltraLabel1.TabIndex = 21
        Me.UltraLabel1.Text = "Extent"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.chkShowYSeriesLabels)
        Me.UltraGroupBox1.Controls.Add(Me.chkShowYLabels)
        Me.UltraGroupBox1.Controls.Add(Me.trackYExtent)
        Me.UltraGroupBox1.Controls.Add(Me.UltraLabel9)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(13, 79)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(239, 110)
        Me.UltraGroupBox1.TabIndex = 34
        Me.UltraGroupBox1.Text = "Y-Axis Options"
        '
        'chkShowYSeriesLabels
        '
        Me.chkShowYSeriesLabels.Location = New System.Drawing.Point(6, 74)
        Me.chkShowYSeriesLabels.Name = "chkShowYSeriesLabels"
        Me.chkShowYSeriesLabels.Size = New System.Drawing.Size(187, 20)
        Me.chkShowYSeriesLabels.TabIndex = 19
        Me.chkShowYSeriesLabels.Text = "Show Series Labels"
        '
        'chkShowYLabels
        '
        Me.chkShowYLabels.Location = New System.Drawing.Point(6, 48)
        Me.chkShowYLabels.Name = "chkShowYLabels"
        Me.chkShowYLabels.Size = New System.Drawing.Size(187, 20)
        Me.chkShowYLabels.TabIndex = 20
        Me.chkShowYLabels.Text = "Show Labels"
        '
        'trackYExtent
        '
        Me.trackYExtent.Location = New System.Drawing.Point(51, 19)
        Me.trackYExtent.Maximum = 255
        Me.trackYExtent.Name = "trackYExtent"
        Me.trackYExtent.Size = New System.Drawing.Size(157, 45)
        Me.trackYExtent.TabIndex = 18
        Me.trackYExtent.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'UltraLabel9
        '
        Me.UltraLabel9.Location = New System.Drawing.Point(6, 19)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(59, 23)
        Me.UltraLabel9.TabIndex = 21
        Me.UltraLabel9.Text = "Extent"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(13, 12)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(239, 23)
        Me.lblTitle.TabIndex = 33
        Me.lblTitle.Text = "Bubble Chart Options"
        '
        'ChartOptions2DBubble
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkShowLegend)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "ChartOptions2DBubble"
        Me.Size = New System.Drawing.Size(289, 343)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.trackXExtent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.trackYExtent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkShowLegend As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkShowXLabels As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Private WithEvents trackXExtent As System.Windows.Forms.TrackBar
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkShowYSeriesLabels As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkShowYLabels As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Private WithEvents trackYExtent As System.Windows.Forms.TrackBar
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Protected Friend WithEvents lblTitle As Infragistics.Win.Misc.UltraLabel

End Class
