<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStartupHelp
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
    Friend WithEvents btnClose As Infragistics.Win.Misc.UltraButton
    Friend WithEvents chkOption As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtTitle As Infragistics.Win.Misc.UltraLabel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStartupHelp))
    Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Me.chkOption = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
    Me.btnClose = New Infragistics.Win.Misc.UltraButton()
    Me.txtTitle = New Infragistics.Win.Misc.UltraLabel()
    Me.PictureBox1 = New System.Windows.Forms.PictureBox()
    Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
    Me.lnkHelp1 = New System.Windows.Forms.LinkLabel()
    Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
    Me.UltraLabel25 = New Infragistics.Win.Misc.UltraLabel()
    Me.UltraLabel24 = New Infragistics.Win.Misc.UltraLabel()
    Me.UltraPictureBox1 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
    Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
    Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
    Me.lnkSupportTickets = New System.Windows.Forms.LinkLabel()
    CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.chkOption, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.UltraPanel1.ClientArea.SuspendLayout()
    Me.UltraPanel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'chkOption
    '
    Me.chkOption.BackColor = System.Drawing.Color.Transparent
    Me.chkOption.BackColorInternal = System.Drawing.Color.Transparent
    Me.chkOption.Location = New System.Drawing.Point(57, 399)
    Me.chkOption.Name = "chkOption"
    Me.chkOption.Size = New System.Drawing.Size(192, 16)
    Me.chkOption.TabIndex = 6
    Me.chkOption.Text = "Do not show Startup Help"
    '
    'btnClose
    '
    Me.btnClose.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnClose.Location = New System.Drawing.Point(411, 413)
    Me.btnClose.Name = "btnClose"
    Me.btnClose.Size = New System.Drawing.Size(75, 23)
    Me.btnClose.TabIndex = 9
    Me.btnClose.Text = "Close"
    '
    'txtTitle
    '
    Me.txtTitle.BackColorInternal = System.Drawing.Color.Transparent
    Me.txtTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!)
    Me.txtTitle.ForeColor = System.Drawing.SystemColors.Desktop
    Me.txtTitle.Location = New System.Drawing.Point(57, 15)
    Me.txtTitle.Name = "txtTitle"
    Me.txtTitle.Size = New System.Drawing.Size(486, 66)
    Me.txtTitle.TabIndex = 10
    Me.txtTitle.Text = "As a new user of this version of the software you may find the following of some h" & _
    "elp."
    '
    'PictureBox1
    '
    Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
    Me.PictureBox1.Location = New System.Drawing.Point(8, 20)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(43, 38)
    Me.PictureBox1.TabIndex = 12
    Me.PictureBox1.TabStop = False
    '
    'UltraLabel1
    '
    Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
    Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
    Me.UltraLabel1.ForeColor = System.Drawing.SystemColors.Desktop
    Me.UltraLabel1.Location = New System.Drawing.Point(64, 80)
    Me.UltraLabel1.Name = "UltraLabel1"
    Me.UltraLabel1.Size = New System.Drawing.Size(91, 23)
    Me.UltraLabel1.TabIndex = 13
    Me.UltraLabel1.Text = "Web Casts"
    '
    'lnkHelp1
    '
    Me.lnkHelp1.AutoSize = True
    Me.lnkHelp1.Location = New System.Drawing.Point(408, 116)
    Me.lnkHelp1.Name = "lnkHelp1"
    Me.lnkHelp1.Size = New System.Drawing.Size(107, 13)
    Me.InboxControlStyler1.SetStyleSettings(Me.lnkHelp1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
    Me.lnkHelp1.TabIndex = 15
    Me.lnkHelp1.TabStop = True
    Me.lnkHelp1.Text = "Open the Help Guide"
    '
    'UltraPanel1
    '
    Me.UltraPanel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Appearance4.BackColor = System.Drawing.Color.DarkSlateGray
    Appearance4.BackColor2 = System.Drawing.Color.White
    Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
    Me.UltraPanel1.Appearance = Appearance4
    '
    'UltraPanel1.ClientArea
    '
    Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraLabel25)
    Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraLabel24)
    Me.UltraPanel1.ClientArea.Controls.Add(Me.UltraPictureBox1)
    Me.UltraPanel1.Location = New System.Drawing.Point(564, 15)
    Me.UltraPanel1.Name = "UltraPanel1"
    Me.UltraPanel1.Size = New System.Drawing.Size(304, 425)
    Me.UltraPanel1.TabIndex = 17
    '
    'UltraLabel25
    '
    Me.UltraLabel25.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Appearance5.BackColor = System.Drawing.Color.Transparent
    Me.UltraLabel25.Appearance = Appearance5
    Me.UltraLabel25.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
    Me.UltraLabel25.Location = New System.Drawing.Point(5, 75)
    Me.UltraLabel25.Name = "UltraLabel25"
    Me.UltraLabel25.Size = New System.Drawing.Size(295, 346)
    Me.UltraLabel25.TabIndex = 3
    Me.UltraLabel25.Text = resources.GetString("UltraLabel25.Text")
    '
    'UltraLabel24
    '
    Appearance6.BackColor = System.Drawing.Color.Transparent
    Appearance6.ForeColor = System.Drawing.Color.Black
    Appearance6.TextVAlignAsString = "Middle"
    Me.UltraLabel24.Appearance = Appearance6
    Me.UltraLabel24.Font = New System.Drawing.Font("Microsoft Sans Serif", 36.0!, System.Drawing.FontStyle.Bold)
    Me.UltraLabel24.Location = New System.Drawing.Point(71, 4)
    Me.UltraLabel24.Name = "UltraLabel24"
    Me.UltraLabel24.Size = New System.Drawing.Size(130, 65)
    Me.UltraLabel24.TabIndex = 2
    Me.UltraLabel24.Text = "Hint!"
    '
    'UltraPictureBox1
    '
    Appearance7.BackColor = System.Drawing.Color.Transparent
    Me.UltraPictureBox1.Appearance = Appearance7
    Me.UltraPictureBox1.BorderShadowColor = System.Drawing.Color.Empty
    Me.UltraPictureBox1.Image = CType(resources.GetObject("UltraPictureBox1.Image"), Object)
    Me.UltraPictureBox1.Location = New System.Drawing.Point(6, 4)
    Me.UltraPictureBox1.Name = "UltraPictureBox1"
    Me.UltraPictureBox1.Size = New System.Drawing.Size(65, 65)
    Me.UltraPictureBox1.TabIndex = 1
    '
    'UltraLabel2
    '
    Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
    Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
    Me.UltraLabel2.ForeColor = System.Drawing.SystemColors.Desktop
    Me.UltraLabel2.Location = New System.Drawing.Point(411, 80)
    Me.UltraLabel2.Name = "UltraLabel2"
    Me.UltraLabel2.Size = New System.Drawing.Size(91, 23)
    Me.UltraLabel2.TabIndex = 18
    Me.UltraLabel2.Text = "Help"
    '
    'UltraLabel3
    '
    Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
    Me.UltraLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle))
    Me.UltraLabel3.ForeColor = System.Drawing.SystemColors.Desktop
    Me.UltraLabel3.Location = New System.Drawing.Point(411, 265)
    Me.UltraLabel3.Name = "UltraLabel3"
    Me.UltraLabel3.Size = New System.Drawing.Size(91, 23)
    Me.UltraLabel3.TabIndex = 19
    Me.UltraLabel3.Text = "Support"
    '
    'lnkSupportTickets
    '
    Me.lnkSupportTickets.AutoSize = True
    Me.lnkSupportTickets.Location = New System.Drawing.Point(411, 301)
    Me.lnkSupportTickets.Name = "lnkSupportTickets"
    Me.lnkSupportTickets.Size = New System.Drawing.Size(115, 13)
    Me.InboxControlStyler1.SetStyleSettings(Me.lnkSupportTickets, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
    Me.lnkSupportTickets.TabIndex = 20
    Me.lnkSupportTickets.TabStop = True
    Me.lnkSupportTickets.Text = "Open a Support Ticket"
    '
    'frmStartupHelp
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.ClientSize = New System.Drawing.Size(878, 453)
    Me.Controls.Add(Me.lnkSupportTickets)
    Me.Controls.Add(Me.UltraLabel3)
    Me.Controls.Add(Me.UltraLabel2)
    Me.Controls.Add(Me.UltraPanel1)
    Me.Controls.Add(Me.lnkHelp1)
    Me.Controls.Add(Me.UltraLabel1)
    Me.Controls.Add(Me.PictureBox1)
    Me.Controls.Add(Me.txtTitle)
    Me.Controls.Add(Me.btnClose)
    Me.Controls.Add(Me.chkOption)
    Me.Name = "frmStartupHelp"
    Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
    Me.Text = "Startup Help"
    CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.chkOption, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.UltraPanel1.ClientArea.ResumeLayout(False)
    Me.UltraPanel1.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lnkHelp1 As System.Windows.Forms.LinkLabel
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents UltraLabel25 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel24 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPictureBox1 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lnkSupportTickets As System.Windows.Forms.LinkLabel
End Class
