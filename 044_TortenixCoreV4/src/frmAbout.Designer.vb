<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
    Inherits Tortenix.CoreV4.frmBase

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTelNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdOK As Infragistics.Win.Misc.UltraButton
    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label2 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label6 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTelNo = New Infragistics.Win.Misc.UltraLabel()
        Me.Label8 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label7 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label10 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label13 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdOK = New Infragistics.Win.Misc.UltraButton()
        Me.lblStatus = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblBusinessName = New Infragistics.Win.Misc.UltraLabel()
        Me.lblCustomerNo = New Infragistics.Win.Misc.UltraLabel()
        Me.lblKey = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lnkSupport = New System.Windows.Forms.LinkLabel()
        Me.lnkTortenix = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblVersion = New Infragistics.Win.Misc.UltraLabel()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Appearance33.TextHAlignAsString = "Right"
        Me.Label1.Appearance = Appearance33
        Me.Label1.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label1.Location = New System.Drawing.Point(447, 209)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(32, 24)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Mail:"
        '
        'Label2
        '
        Appearance2.ImageHAlign = Infragistics.Win.HAlign.Right
        Appearance2.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.Label2.Appearance = Appearance2
        Me.Label2.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label2.Location = New System.Drawing.Point(450, 232)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 12)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Web:"
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label6.Location = New System.Drawing.Point(7, 175)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(211, 16)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "1 Example Road"
        '
        'lblTelNo
        '
        Me.lblTelNo.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblTelNo.Location = New System.Drawing.Point(7, 236)
        Me.lblTelNo.Name = "lblTelNo"
        Me.lblTelNo.Size = New System.Drawing.Size(120, 13)
        Me.lblTelNo.TabIndex = 24
        Me.lblTelNo.Text = "Tel (01632) 960000"
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label8.Location = New System.Drawing.Point(7, 209)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(119, 16)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Sampleshire, AB1 2CD"
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label7.Location = New System.Drawing.Point(7, 192)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(211, 16)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Sampletown"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label10.Location = New System.Drawing.Point(7, 140)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(311, 29)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Tortenix Ltd"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label13.Location = New System.Drawing.Point(7, 292)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(422, 18)
        Me.Label13.TabIndex = 34
        Me.Label13.Text = "Copyright(c) Tortenix Ltd 2010"
        '
        'cmdOK
        '
        Me.cmdOK.BackColorInternal = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(525, 286)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(72, 24)
        Me.cmdOK.TabIndex = 27
        Me.cmdOK.Text = "OK"
        '
        'lblStatus
        '
        Appearance3.BackColor = System.Drawing.Color.Transparent
        Appearance3.TextHAlignAsString = "Left"
        Appearance3.TextVAlignAsString = "Middle"
        Me.lblStatus.Appearance = Appearance3
        Me.lblStatus.Location = New System.Drawing.Point(422, 98)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(231, 23)
        Me.lblStatus.TabIndex = 47
        Me.lblStatus.Text = "Trial"
        '
        'UltraLabel12
        '
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Appearance4.TextHAlignAsString = "Right"
        Appearance4.TextVAlignAsString = "Middle"
        Me.UltraLabel12.Appearance = Appearance4
        Me.UltraLabel12.Location = New System.Drawing.Point(316, 98)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel12.TabIndex = 46
        Me.UltraLabel12.Text = "Status:"
        '
        'lblBusinessName
        '
        Appearance5.BackColor = System.Drawing.Color.Transparent
        Appearance5.TextHAlignAsString = "Left"
        Appearance5.TextVAlignAsString = "Middle"
        Me.lblBusinessName.Appearance = Appearance5
        Me.lblBusinessName.Location = New System.Drawing.Point(422, 75)
        Me.lblBusinessName.Name = "lblBusinessName"
        Me.lblBusinessName.Size = New System.Drawing.Size(204, 17)
        Me.lblBusinessName.TabIndex = 43
        Me.lblBusinessName.Text = "Business Name"
        '
        'lblCustomerNo
        '
        Appearance6.BackColor = System.Drawing.Color.Transparent
        Appearance6.TextHAlignAsString = "Left"
        Appearance6.TextVAlignAsString = "Middle"
        Me.lblCustomerNo.Appearance = Appearance6
        Me.lblCustomerNo.Location = New System.Drawing.Point(422, 47)
        Me.lblCustomerNo.Name = "lblCustomerNo"
        Me.lblCustomerNo.Size = New System.Drawing.Size(169, 23)
        Me.lblCustomerNo.TabIndex = 42
        Me.lblCustomerNo.Text = "0"
        '
        'lblKey
        '
        Appearance7.BackColor = System.Drawing.Color.Transparent
        Appearance7.TextHAlignAsString = "Left"
        Appearance7.TextVAlignAsString = "Middle"
        Me.lblKey.Appearance = Appearance7
        Me.lblKey.Location = New System.Drawing.Point(422, 26)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(204, 23)
        Me.lblKey.TabIndex = 41
        Me.lblKey.Text = "0000-0000-0000-00000"
        '
        'UltraLabel4
        '
        Appearance8.BackColor = System.Drawing.Color.Transparent
        Appearance8.TextHAlignAsString = "Right"
        Appearance8.TextVAlignAsString = "Middle"
        Me.UltraLabel4.Appearance = Appearance8
        Me.UltraLabel4.Location = New System.Drawing.Point(316, 75)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(100, 17)
        Me.UltraLabel4.TabIndex = 39
        Me.UltraLabel4.Text = "Business Name:"
        '
        'UltraLabel3
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance1
        Me.UltraLabel3.Location = New System.Drawing.Point(316, 47)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel3.TabIndex = 38
        Me.UltraLabel3.Text = "Customer No:"
        '
        'UltraLabel2
        '
        Appearance11.BackColor = System.Drawing.Color.Transparent
        Appearance11.TextHAlignAsString = "Right"
        Appearance11.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance11
        Me.UltraLabel2.Location = New System.Drawing.Point(316, 26)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 37
        Me.UltraLabel2.Text = "Product Key:"
        '
        'lnkSupport
        '
        Me.lnkSupport.AutoSize = True
        Me.lnkSupport.Location = New System.Drawing.Point(485, 209)
        Me.lnkSupport.Name = "lnkSupport"
        Me.lnkSupport.Size = New System.Drawing.Size(112, 13)
        Me.lnkSupport.TabIndex = 49
        Me.lnkSupport.TabStop = True
        Me.lnkSupport.Text = "support@vendor.example"
        '
        'lnkTortenix
        '
        Me.lnkTortenix.AutoSize = True
        Me.lnkTortenix.Location = New System.Drawing.Point(486, 232)
        Me.lnkTortenix.Name = "lnkTortenix"
        Me.lnkTortenix.Size = New System.Drawing.Size(86, 13)
        Me.InboxControlStyler1.SetStyleSettings(Me.lnkTortenix, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(Infragistics.Win.DefaultableBoolean.[Default], Infragistics.Win.DefaultableBoolean)))
        Me.lnkTortenix.TabIndex = 50
        Me.lnkTortenix.TabStop = True
        Me.lnkTortenix.Text = "www.vendor.example"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(4, 5)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(322, 120)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(Infragistics.Win.DefaultableBoolean.[Default], Infragistics.Win.DefaultableBoolean)))
        Me.PictureBox1.TabIndex = 51
        Me.PictureBox1.TabStop = False
        '
        'UltraLabel1
        '
        Appearance10.ImageHAlign = Infragistics.Win.HAlign.Right
        Appearance10.ImageVAlign = Infragistics.Win.VAlign.Middle
        Appearance10.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance10
        Me.UltraLabel1.ForeColor = System.Drawing.Color.DarkBlue
        Me.UltraLabel1.Location = New System.Drawing.Point(347, 7)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(69, 16)
        Me.UltraLabel1.TabIndex = 52
        Me.UltraLabel1.Text = "Version:"
        '
        'lblVersion
        '
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Appearance9.TextHAlignAsString = "Left"
        Appearance9.TextVAlignAsString = "Middle"
        Me.lblVersion.Appearance = Appearance9
        Me.lblVersion.Location = New System.Drawing.Point(422, 7)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(125, 16)
        Me.lblVersion.TabIndex = 53
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(626, 322)
        Me.Controls.Add(Me.lblVersion)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lnkTortenix)
        Me.Controls.Add(Me.lnkSupport)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.UltraLabel12)
        Me.Controls.Add(Me.lblBusinessName)
        Me.Controls.Add(Me.lblCustomerNo)
        Me.Controls.Add(Me.lblKey)
        Me.Controls.Add(Me.UltraLabel4)
        Me.Controls.Add(Me.UltraLabel3)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblTelNo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(CType(Infragistics.Win.DefaultableBoolean.[Default], Infragistics.Win.DefaultableBoolean)))
        Me.Text = "About Us"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblStatus As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblBusinessName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCustomerNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblKey As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lnkSupport As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkTortenix As System.Windows.Forms.LinkLabel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblVersion As Infragistics.Win.Misc.UltraLabel
End Class
