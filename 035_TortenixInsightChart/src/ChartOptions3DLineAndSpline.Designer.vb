<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ChartOptions3DLineAndSpline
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
        Me.chkShowYLabels = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkShowXLabels = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.trackScale = New Infragistics.Win.UltraWinEditors.UltraTrackBar()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'chkShowLegend
        '
        Me.chkShowLegend.Location = New System.Drawing.Point(9, 32)
        Me.chkShowLegend.Name = "chkShowLegend"
        Me.chkShowLegend.Size = New System.Drawing.Size(120, 20)
        Me.chkShowLegend.TabIndex = 33
        Me.chkShowLegend.Text = "Show Legend"
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.chkShowYLabels)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(3, 206)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(294, 65)
        Me.UltraGroupBox2.TabIndex = 32
        Me.UltraGroupBox2.Text = "Y-Axis Options"
        '
        'chkShowYLabels
        '
        Me.chkShowYLabels.Location = New System.Drawing.Point(6, 30)
        Me.chkShowYLabels.Name = "chkShowYLabels"
        Me.chkShowYLabels.Size = New System.Drawing.Size(187, 20)
        Me.chkShowYLabels.TabIndex = 20
        Me.chkShowYLabels.Text = "Show Labels"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.chkShowXLabels)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(3, 137)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(294, 63)
        Me.UltraGroupBox1.TabIndex = 31
        Me.UltraGroupBox1.Text = "X-Axis Options"
        '
        'chkShowXLabels
        '
        Me.chkShowXLabels.Location = New System.Drawing.Point(6, 30)
        Me.chkShowXLabels.Name = "chkShowXLabels"
        Me.chkShowXLabels.Size = New System.Drawing.Size(187, 20)
        Me.chkShowXLabels.TabIndex = 20
        Me.chkShowXLabels.Text = "Show Labels"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(3, 3)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(239, 23)
        Me.lblTitle.TabIndex = 30
        Me.lblTitle.Text = "3D Line && Spline Options"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.trackScale)
        Me.GroupBox1.Controls.Add(Me.UltraLabel2)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 58)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(294, 60)
        Me.GroupBox1.TabIndex = 41
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "3D Options"
        '
        'trackScale
        '
        Me.trackScale.Location = New System.Drawing.Point(63, 21)
        Me.trackScale.MaxValue = 100
        Me.trackScale.Name = "trackScale"
        Me.trackScale.Size = New System.Drawing.Size(225, 23)
        Me.trackScale.TabIndex = 39
        Me.trackScale.ViewStyle = Infragistics.Win.UltraWinEditors.TrackBarViewStyle.VisualStudio2005
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Location = New System.Drawing.Point(13, 24)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(43, 23)
        Me.UltraLabel2.TabIndex = 38
        Me.UltraLabel2.Text = "Scale"
        '
        'ChartOptions3DLineAndSpline
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.chkShowLegend)
        Me.Controls.Add(Me.UltraGroupBox2)
        Me.Controls.Add(Me.UltraGroupBox1)
        Me.Controls.Add(Me.lblTitle)
        Me.Name = "ChartOptions3DLineAndSpline"
        Me.Size = New System.Drawing.Size(310, 316)
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents chkShowLegend As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkShowYLabels As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkShowXLabels As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Protected Friend WithEvents lblTitle As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents trackScale As Infragistics.Win.UltraWinEditors.UltraTrackBar
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
End Class
