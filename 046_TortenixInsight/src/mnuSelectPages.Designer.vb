<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mnuSelectPages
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
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.Page1X1 = New System.Windows.Forms.PictureBox()
        Me.Page2X1 = New System.Windows.Forms.PictureBox()
        Me.Page3X1 = New System.Windows.Forms.PictureBox()
        Me.Page4X1 = New System.Windows.Forms.PictureBox()
        Me.Page1X2 = New System.Windows.Forms.PictureBox()
        Me.Page2X2 = New System.Windows.Forms.PictureBox()
        Me.Page3X2 = New System.Windows.Forms.PictureBox()
        Me.Page4X2 = New System.Windows.Forms.PictureBox()
        Me.Page1X3 = New System.Windows.Forms.PictureBox()
        Me.Page2X3 = New System.Windows.Forms.PictureBox()
        Me.Page3X3 = New System.Windows.Forms.PictureBox()
        Me.Page4X3 = New System.Windows.Forms.PictureBox()
        Me.Page1X4 = New System.Windows.Forms.PictureBox()
        Me.Page2X4 = New System.Windows.Forms.PictureBox()
        Me.Page3X4 = New System.Windows.Forms.PictureBox()
        Me.Page4X4 = New System.Windows.Forms.PictureBox()
        Me.lblSelection = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.Page1X1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page2X1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page3X1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page4X1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page1X2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page2X2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page3X2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page4X2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page1X3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page2X3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page3X3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page4X3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page1X4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page2X4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page3X4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Page4X4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Page1X1
        '
        Me.Page1X1.Image = My.Resources.Resources.MultiplePagesSelect16
        Me.Page1X1.Location = New System.Drawing.Point(3, 3)
        Me.Page1X1.Name = "Page1X1"
        Me.Page1X1.Size = New System.Drawing.Size(17, 18)
        Me.Page1X1.TabIndex = 0
        Me.Page1X1.TabStop = False
        '
        'Page2X1
        '
        Me.Page2X1.Image = My.Resources.Resources.MultiplePagesSelect16
        Me.Page2X1.Location = New System.Drawing.Point(26, 3)
        Me.Page2X1.Name = "Page2X1"
        Me.Page2X1.Size = New System.Drawing.Size(17, 18)
        Me.Page2X1.TabIndex = 1
        Me.Page2X1.TabStop = False
        '
        'Page3X1
        '
        Me.Page3X1.Image = My.Resources.Resources.MultiplePagesSelect16
        Me.Page3X1.Location = New System.Drawing.Point(49, 3)
        Me.Page3X1.Name = "Page3X1"
        Me.Page3X1.Size = New System.Drawing.Size(17, 18)
        Me.Page3X1.TabIndex = 2
        Me.Page3X1.TabStop = False
        '
        'Page4X1
        '
        Me.Page4X1.Image = My.Resources.Resources.MultiplePagesSelect16
        Me.Page4X1.Location = New System.Drawing.Point(72, 3)
        Me.Page4X1.Name = "Page4X1"
        Me.Page4X1.Size = New System.Drawing.Size(17, 18)
        Me.Page4X1.TabIndex = 3
        Me.Page4X1.TabStop = False
        '
        'Page1X2
        '
        Me.Page1X2.Image = My.Resources.Resources.MultiplePagesSelect16
        Me.Page1X2.Location = New System.Drawing.Point(3, 27)
        Me.Page1X2.Name = "Page1X2"
        Me.Page1X2.Size = New System.Drawing.Size(17, 18)
        Me.Page1X2.TabIndex = 4
        Me.Page1X2.TabStop = False
        '
        'Page2X2
        '
        Me.Page2X2.Image = My.Resources.Resources.MultiplePagesSelect16
        Me.Page2X2.Location = New System.Drawing.Point(26, 27)
        Me.Page2X2.Name = "Page2X2"
        Me.Page2X2.Size = New System.Drawing.Size(17, 18)
        Me.Page2X2.TabIndex = 5
        Me.Page2X2.TabStop = False
        '
        'Page3X2
        '
        Me.Page3X2.Image = My.Resources.Resources.MultiplePagesSelect16
        Me.Page3X2.Location = New System.Drawing.Point(49, 27)
        Me.Page3X2.Name = "Page3X2"
        Me.Page3X2.Size = New System.Drawing.Size(17, 18)
        Me.Page3X2.TabIndex = 6
        Me.Page3X2.TabStop = False
        '
        'Page4X2
        '
        Me.Page4X2.Image = My.Resources.Resources.MultiplePagesSelect16
        Me.Page4X2.Location = New System.Drawing.Point(72, 27)
        Me.Page4X2.Name = "Page4X2"
        Me.Page4X2.Size = New System.Drawing.Size(17, 18)
        Me.Page4X2.TabIndex = 7
        Me.Page4X2.TabStop = False
        '
        'Page1X3
        '
        Me.Page1X3.Image = My.Resources.Resources.MultiplePagesSelect16
        Me.Page1X3.Location = New System.Drawing.Point(3, 51)
        Me.Page1X3.Name = "Page1X3"
        Me.Page1X3.Size = New System.Drawing.Size(17, 18)
        Me.Page1X3.TabIndex = 8
        Me.Page1X3.TabStop = False
        '
        'Page2X3
        '
        Me.Page2X3.Image = My.Resources.Resources.MultiplePagesSelect16
        Me.Page2X3.Location = New System.Drawing.Point(26, 51)
        Me.Page2X3.Name = "Page2X3"
        Me.Page2X3.Size = New System.Drawing.Size(17, 18)
        Me.Page2X3.TabIndex = 9
        Me.Page2X3.TabStop = False
        '
        'Page3X3
        '
        Me.Page3X3.Image = My.Resources.Resources.MultiplePagesSelect16
        Me.Page3X3.Location = New System.Drawing.Point(49, 51)
        Me.Page3X3.Name = "Page3X3"
        Me.Page3X3.Size = New System.Drawing.Size(17, 18)
        Me.Page3X3.TabIndex = 10
        Me.Page3X3.TabStop = False
        '
        'Page4X3
        '
        Me.Page4X3.Image = My.Resources.Resources.MultiplePagesSelect16
        Me.Page4X3.Location = New System.Drawing.Point(72, 51)
        Me.Page4X3.Name = "Page4X3"
        Me.Page4X3.Size = New System.Drawing.Size(17, 18)
        Me.Page4X3.TabIndex = 11
        Me.Page4X3.TabStop = False
        '
        'Page1X4
        '
        Me.Page1X4.Image = My.Resources.Resources.MultiplePagesSelect16
        Me.Page1X4.Location = New System.Drawing.Point(3, 75)
        Me.Page1X4.Name = "Page1X4"
        Me.Page1X4.Size = New System.Drawing.Size(17, 18)
        Me.Page1X4.TabIndex = 12
        Me.Page1X4.TabStop = False
        '
        'Page2X4
        '
        Me.Page2X4.Image = My.Resources.Resources.MultiplePagesSelect16
        Me.Page2X4.Location = New System.Drawing.Point(26, 75)
        Me.Page2X4.Name = "Page2X4"
        Me.Page2X4.Size = New System.Drawing.Size(17, 18)
        Me.Page2X4.TabIndex = 13
        Me.Page2X4.TabStop = False
        '
        'Page3X4
        '
        Me.Page3X4.Image = My.Resources.Resources.MultiplePagesSelect16
        Me.Page3X4.Location = New System.Drawing.Point(49, 75)
        Me.Page3X4.Name = "Page3X4"
        Me.Page3X4.Size = New System.Drawing.Size(17, 18)
        Me.Page3X4.TabIndex = 14
        Me.Page3X4.TabStop = False
        '
        'Page4X4
        '
        Me.Page4X4.Image = My.Resources.Resources.MultiplePagesSelect16
        Me.Page4X4.Location = New System.Drawing.Point(72, 75)
        Me.Page4X4.Name = "Page4X4"
        Me.Page4X4.Size = New System.Drawing.Size(17, 18)
        Me.Page4X4.TabIndex = 15
        Me.Page4X4.TabStop = False
        '
        'lblSelection
        '
        Appearance24.TextHAlignAsString = "Center"
        Appearance24.TextVAlignAsString = "Middle"
        Me.lblSelection.Appearance = Appearance24
        Me.lblSelection.Location = New System.Drawing.Point(3, 97)
        Me.lblSelection.Name = "lblSelection"
        Me.lblSelection.Size = New System.Drawing.Size(86, 16)
        Me.lblSelection.TabIndex = 16
        Me.lblSelection.Text = "1 X 1"
        '
        'mnuSelectPages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblSelection)
        Me.Controls.Add(Me.Page4X4)
        Me.Controls.Add(Me.Page3X4)
        Me.Controls.Add(Me.Page2X4)
        Me.Controls.Add(Me.Page1X4)
        Me.Controls.Add(Me.Page4X3)
        Me.Controls.Add(Me.Page3X3)
        Me.Controls.Add(Me.Page2X3)
        Me.Controls.Add(Me.Page1X3)
        Me.Controls.Add(Me.Page4X2)
        Me.Controls.Add(Me.Page3X2)
        Me.Controls.Add(Me.Page2X2)
        Me.Controls.Add(Me.Page1X2)
        Me.Controls.Add(Me.Page4X1)
        Me.Controls.Add(Me.Page3X1)
        Me.Controls.Add(Me.Page2X1)
        Me.Controls.Add(Me.Page1X1)
        Me.Name = "mnuSelectPages"
        Me.Size = New System.Drawing.Size(94, 119)
        CType(Me.Page1X1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page2X1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page3X1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page4X1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page1X2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page2X2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page3X2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page4X2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page1X3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page2X3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page3X3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page4X3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page1X4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page2X4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page3X4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Page4X4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Page1X1 As PictureBox
    Friend WithEvents Page2X1 As PictureBox
    Friend WithEvents Page3X1 As PictureBox
    Friend WithEvents Page4X1 As PictureBox
    Friend WithEvents Page1X2 As PictureBox
    Friend WithEvents Page2X2 As PictureBox
    Friend WithEvents Page3X2 As PictureBox
    Friend WithEvents Page4X2 As PictureBox
    Friend WithEvents Page1X3 As PictureBox
    Friend WithEvents Page2X3 As PictureBox
    Friend WithEvents Page3X3 As PictureBox
    Friend WithEvents Page4X3 As PictureBox
    Friend WithEvents Page1X4 As PictureBox
    Friend WithEvents Page2X4 As PictureBox
    Friend WithEvents Page3X4 As PictureBox
    Friend WithEvents Page4X4 As PictureBox
    Friend WithEvents lblSelection As Infragistics.Win.Misc.UltraLabel
End Class
