<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTrial
    Inherits Tortenix.CoreV4.frmBase

    'Form overrides dispose to clean up the component list.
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblNote1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblNote2 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnContinue = New Infragistics.Win.Misc.UltraButton()
        Me.btnRegister = New Infragistics.Win.Misc.UltraButton()
        Me.tlPanel = New System.Windows.Forms.TableLayoutPanel()
        Me.lblNote0 = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblNote1
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.lblNote1.Appearance = Appearance1
        Me.lblNote1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote1.Location = New System.Drawing.Point(12, 56)
        Me.lblNote1.Name = "lblNote1"
        Me.lblNote1.Size = New System.Drawing.Size(477, 70)
        Me.lblNote1.TabIndex = 0
        Me.lblNote1.Text = "You are currently running a trial version of this product."
        '
        'lblNote2
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.lblNote2.Appearance = Appearance2
        Me.lblNote2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote2.Location = New System.Drawing.Point(12, 143)
        Me.lblNote2.Name = "lblNote2"
        Me.lblNote2.Size = New System.Drawing.Size(477, 66)
        Me.lblNote2.TabIndex = 1
        Me.lblNote2.Text = "There are n days remaining for your trial period."
        '
        'btnContinue
        '
        Me.btnContinue.Location = New System.Drawing.Point(322, 215)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(75, 23)
        Me.btnContinue.TabIndex = 2
        Me.btnContinue.Text = "Continue"
        '
        'btnRegister
        '
        Me.btnRegister.Location = New System.Drawing.Point(414, 215)
        Me.btnRegister.Name = "btnRegister"
        Me.btnRegister.Size = New System.Drawing.Size(75, 23)
        Me.btnRegister.TabIndex = 3
        Me.btnRegister.Text = "Register"
        '
        'tlPanel
        '
        Me.tlPanel.AutoSize = True
        Me.tlPanel.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlPanel.ColumnCount = 1
        Me.tlPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlPanel.Location = New System.Drawing.Point(12, 267)
        Me.tlPanel.Name = "tlPanel"
        Me.tlPanel.RowCount = 1
        Me.tlPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.tlPanel.Size = New System.Drawing.Size(0, 0)
        Me.InboxControlStyler1.SetStyleSettings(Me.tlPanel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[False]))
        Me.tlPanel.TabIndex = 4
        '
        'lblNote0
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Me.lblNote0.Appearance = Appearance3
        Me.lblNote0.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNote0.Location = New System.Drawing.Point(12, 26)
        Me.lblNote0.Name = "lblNote0"
        Me.lblNote0.Size = New System.Drawing.Size(477, 24)
        Me.lblNote0.TabIndex = 5
        Me.lblNote0.Text = "Welcome to"
        '
        'frmTrial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ClientSize = New System.Drawing.Size(494, 250)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblNote0)
        Me.Controls.Add(Me.tlPanel)
        Me.Controls.Add(Me.btnRegister)
        Me.Controls.Add(Me.btnContinue)
        Me.Controls.Add(Me.lblNote2)
        Me.Controls.Add(Me.lblNote1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmTrial"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[False]))
        Me.Text = "Trial Version"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblNote1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblNote2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnContinue As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRegister As Infragistics.Win.Misc.UltraButton
    Friend WithEvents tlPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblNote0 As Infragistics.Win.Misc.UltraLabel
End Class
