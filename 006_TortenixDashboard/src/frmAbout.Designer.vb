<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
    Inherits Tortenix.CoreV4.frmBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblFax As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTelNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cmdOK As Infragistics.Win.Misc.UltraButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAbout))
        Dim UltraListViewSubItemColumn1 As Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn = New Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn("Version")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtChangeLog = New System.Windows.Forms.TextBox()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lvInstalledProduct = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFax = New Infragistics.Win.Misc.UltraLabel()
        Me.Label6 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTelNo = New Infragistics.Win.Misc.UltraLabel()
        Me.Label8 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label7 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label10 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label13 = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdOK = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblProductName = New Infragistics.Win.Misc.UltraLabel()
        Me.lblNoOfUsers = New Infragistics.Win.Misc.UltraLabel()
        Me.lblConnectionPassword = New Infragistics.Win.Misc.UltraLabel()
        Me.lblConnectionID = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lnkSupport = New System.Windows.Forms.LinkLabel()
        Me.lnkTortenix = New System.Windows.Forms.LinkLabel()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblProductVersion = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDashboardVersion = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPluginVersion = New Infragistics.Win.Misc.UltraLabel()
        Me.lbl1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPluginName = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel16 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtCompanyName = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox2 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.lvInstalledProduct, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.txtChangeLog)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(531, 272)
        '
        'txtChangeLog
        '
        Me.txtChangeLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtChangeLog.Location = New System.Drawing.Point(0, 0)
        Me.txtChangeLog.Multiline = True
        Me.txtChangeLog.Name = "txtChangeLog"
        Me.txtChangeLog.ReadOnly = True
        Me.txtChangeLog.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtChangeLog.Size = New System.Drawing.Size(531, 272)
        Me.txtChangeLog.TabIndex = 0
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.lvInstalledProduct)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(531, 272)
        '
        'lvInstalledProduct
        '
        Me.lvInstalledProduct.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.lvInstalledProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvInstalledProduct.ItemSettings.DefaultImage = CType(resources.GetObject("lvInstalledProduct.ItemSettings.DefaultImage"), System.Drawing.Image)
        Me.lvInstalledProduct.Location = New System.Drawing.Point(0, 0)
        Me.lvInstalledProduct.MainColumn.Text = "Assembly"
        Me.lvInstalledProduct.MainColumn.Width = 350
        Me.lvInstalledProduct.Name = "lvInstalledProduct"
        Me.lvInstalledProduct.Size = New System.Drawing.Size(531, 272)
        UltraListViewSubItemColumn1.DataType = GetType(String)
        UltraListViewSubItemColumn1.Key = "Version"
        Me.lvInstalledProduct.SubItemColumns.AddRange(New Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn() {UltraListViewSubItemColumn1})
        Me.lvInstalledProduct.TabIndex = 35
        Me.lvInstalledProduct.Text = "lvInstalledPlugins"
        Me.lvInstalledProduct.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        Me.lvInstalledProduct.ViewSettingsDetails.ColumnHeaderBorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.lvInstalledProduct.ViewSettingsDetails.FullRowSelect = True
        '
        'Label1
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.Label1.Appearance = Appearance1
        Me.Label1.ForeColor = System.Drawing.Color.DarkBlue
        Me.Label1.Location = New System.Drawing.Point(418, 456)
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
        Me.Label2.Location = New System.Drawing.Point(421, 479)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(32, 12)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "Web:"
        '
        'lblFax
        '
        Me.lblFax.ForeColor = System.Drawing.Color.DarkBlue
        Me.lblFax.Location = New System.Drawing.Point(4, 210)
        Me.lblFax.Name = "lblFax"
        Me.lblFax.Size = New System.Drawing.Size(120, 14)
        Me.lblFax.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(15, 417)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(211, 16)
        Me.Label6.TabIndex = 21
        Me.Label6.Text = "Sample House"
        Me.Label6.UseOsThemes = Infragistics.Win.DefaultableBoolean.[False]
        '
        'lblTelNo
        '
        Me.lblTelNo.ForeColor = System.Drawing.Color.Black
        Me.lblTelNo.Location = New System.Drawing.Point(15, 483)
        Me.lblTelNo.Name = "lblTelNo"
        Me.lblTelNo.Size = New System.Drawing.Size(120, 13)
        Me.lblTelNo.TabIndex = 24
        Me.lblTelNo.Text = "Tel (01632) 960000"
        '
        'Label8
        '
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(15, 463)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(119, 16)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Sampleshire, AB1 2CD"
        '
        'Label7
        '
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(15, 432)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(211, 16)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "Example Road"
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(12, 388)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(314, 29)
        Me.Label10.TabIndex = 31
        Me.Label10.Text = "Tortenix Ltd"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(15, 514)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(422, 18)
        Me.Label13.TabIndex = 34
        Me.Label13.Text = "Copyright(c) Tortenix Ltd 2009-2015"
        '
        'cmdOK
        '
        Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdOK.BackColorInternal = System.Drawing.Color.White
        Me.cmdOK.Location = New System.Drawing.Point(612, 500)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(72, 24)
        Me.cmdOK.TabIndex = 27
        Me.cmdOK.Text = "OK"
        '
        'UltraLabel6
        '
        Appearance37.BackColor = System.Drawing.Color.Transparent
        Appearance37.TextHAlignAsString = "Right"
        Appearance37.TextVAlignAsString = "Middle"
        Me.UltraLabel6.Appearance = Appearance37
        Me.UltraLabel6.Location = New System.Drawing.Point(71, 161)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(72, 23)
        Me.UltraLabel6.TabIndex = 48
        Me.UltraLabel6.Text = "Changes:"
        '
        'lblProductName
        '
        Appearance38.BackColor = System.Drawing.Color.Transparent
        Appearance38.TextHAlignAsString = "Left"
        Appearance38.TextVAlignAsString = "Middle"
        Me.lblProductName.Appearance = Appearance38
        Me.lblProductName.Location = New System.Drawing.Point(149, 67)
        Me.lblProductName.Name = "lblProductName"
        Me.lblProductName.Size = New System.Drawing.Size(226, 16)
        Me.lblProductName.TabIndex = 45
        Me.lblProductName.Text = "Product Name"
        '
        'lblNoOfUsers
        '
        Appearance39.BackColor = System.Drawing.Color.Transparent
        Appearance39.TextHAlignAsString = "Left"
        Appearance39.TextVAlignAsString = "Middle"
        Me.lblNoOfUsers.Appearance = Appearance39
        Me.lblNoOfUsers.Location = New System.Drawing.Point(524, 91)
        Me.lblNoOfUsers.Name = "lblNoOfUsers"
        Me.lblNoOfUsers.Size = New System.Drawing.Size(100, 17)
        Me.lblNoOfUsers.TabIndex = 44
        Me.lblNoOfUsers.Text = "Unlimited"
        '
        'lblConnectionPassword
        '
        Appearance33.BackColor = System.Drawing.Color.Transparent
        Appearance33.TextHAlignAsString = "Left"
        Appearance33.TextVAlignAsString = "Middle"
        Me.lblConnectionPassword.Appearance = Appearance33
        Me.lblConnectionPassword.Location = New System.Drawing.Point(524, 64)
        Me.lblConnectionPassword.Name = "lblConnectionPassword"
        Me.lblConnectionPassword.Size = New System.Drawing.Size(226, 16)
        Me.lblConnectionPassword.TabIndex = 43
        Me.lblConnectionPassword.Text = "xxxxxx"
        '
        'lblConnectionID
        '
        Appearance34.BackColor = System.Drawing.Color.Transparent
        Appearance34.TextHAlignAsString = "Left"
        Appearance34.TextVAlignAsString = "Middle"
        Me.lblConnectionID.Appearance = Appearance34
        Me.lblConnectionID.Location = New System.Drawing.Point(524, 42)
        Me.lblConnectionID.Name = "lblConnectionID"
        Me.lblConnectionID.Size = New System.Drawing.Size(154, 23)
        Me.lblConnectionID.TabIndex = 41
        Me.lblConnectionID.Text = "XX9999"
        '
        'UltraLabel5
        '
        Appearance35.BackColor = System.Drawing.Color.Transparent
        Appearance35.TextHAlignAsString = "Right"
        Appearance35.TextVAlignAsString = "Middle"
        Me.UltraLabel5.Appearance = Appearance35
        Me.UltraLabel5.Location = New System.Drawing.Point(418, 91)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(100, 17)
        Me.UltraLabel5.TabIndex = 40
        Me.UltraLabel5.Text = "No Of Users:"
        '
        'UltraLabel4
        '
        Appearance36.BackColor = System.Drawing.Color.Transparent
        Appearance36.TextHAlignAsString = "Right"
        Appearance36.TextVAlignAsString = "Middle"
        Me.UltraLabel4.Appearance = Appearance36
        Me.UltraLabel4.Location = New System.Drawing.Point(351, 64)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(167, 16)
        Me.UltraLabel4.TabIndex = 39
        Me.UltraLabel4.Text = "Connection Password:"
        '
        'UltraLabel2
        '
        Appearance30.BackColor = System.Drawing.Color.Transparent
        Appearance30.TextHAlignAsString = "Right"
        Appearance30.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance30
        Me.UltraLabel2.Location = New System.Drawing.Point(418, 42)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel2.TabIndex = 37
        Me.UltraLabel2.Text = "Connection ID:"
        '
        'UltraLabel1
        '
        Appearance31.BackColor = System.Drawing.Color.Transparent
        Appearance31.TextHAlignAsString = "Right"
        Appearance31.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance31
        Me.UltraLabel1.Location = New System.Drawing.Point(43, 67)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(100, 16)
        Me.UltraLabel1.TabIndex = 36
        Me.UltraLabel1.Text = "Installed Product:"
        '
        'lnkSupport
        '
        Me.lnkSupport.AutoSize = True
        Me.lnkSupport.Location = New System.Drawing.Point(456, 456)
        Me.lnkSupport.Name = "lnkSupport"
        Me.lnkSupport.Size = New System.Drawing.Size(112, 13)
        Me.lnkSupport.TabIndex = 49
        Me.lnkSupport.TabStop = True
        Me.lnkSupport.Text = "support@tortenix.example"
        '
        'lnkTortenix
        '
        Me.lnkTortenix.AutoSize = True
        Me.lnkTortenix.Location = New System.Drawing.Point(457, 479)
        Me.lnkTortenix.Name = "lnkTortenix"
        Me.lnkTortenix.Size = New System.Drawing.Size(86, 13)
        Me.lnkTortenix.TabIndex = 50
        Me.lnkTortenix.TabStop = True
        Me.lnkTortenix.Text = "www.tortenix.example"
        '
        'UltraLabel7
        '
        Appearance11.BackColor = System.Drawing.Color.Transparent
        Appearance11.TextHAlignAsString = "Right"
        Appearance11.TextVAlignAsString = "Middle"
        Me.UltraLabel7.Appearance = Appearance11
        Me.UltraLabel7.Location = New System.Drawing.Point(43, 88)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(100, 16)
        Me.UltraLabel7.TabIndex = 51
        Me.UltraLabel7.Text = "Product Version:"
        '
        'lblProductVersion
        '
        Appearance22.BackColor = System.Drawing.Color.Transparent
        Appearance22.TextHAlignAsString = "Left"
        Appearance22.TextVAlignAsString = "Middle"
        Me.lblProductVersion.Appearance = Appearance22
        Me.lblProductVersion.Location = New System.Drawing.Point(149, 88)
        Me.lblProductVersion.Name = "lblProductVersion"
        Me.lblProductVersion.Size = New System.Drawing.Size(226, 17)
        Me.lblProductVersion.TabIndex = 52
        Me.lblProductVersion.Text = "Product Version"
        '
        'lblDashboardVersion
        '
        Appearance23.BackColor = System.Drawing.Color.Transparent
        Appearance23.TextHAlignAsString = "Left"
        Appearance23.TextVAlignAsString = "Middle"
        Me.lblDashboardVersion.Appearance = Appearance23
        Me.lblDashboardVersion.Location = New System.Drawing.Point(149, 42)
        Me.lblDashboardVersion.Name = "lblDashboardVersion"
        Me.lblDashboardVersion.Size = New System.Drawing.Size(226, 17)
        Me.lblDashboardVersion.TabIndex = 60
        Me.lblDashboardVersion.Text = "Dashboard Version"
        '
        'UltraLabel13
        '
        Appearance24.BackColor = System.Drawing.Color.Transparent
        Appearance24.TextHAlignAsString = "Right"
        Appearance24.TextVAlignAsString = "Middle"
        Me.UltraLabel13.Appearance = Appearance24
        Me.UltraLabel13.Location = New System.Drawing.Point(4, 42)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(139, 17)
        Me.UltraLabel13.TabIndex = 59
        Me.UltraLabel13.Text = "Dashboard Version:"
        '
        'lblPluginVersion
        '
        Appearance25.BackColor = System.Drawing.Color.Transparent
        Appearance25.TextHAlignAsString = "Left"
        Appearance25.TextVAlignAsString = "Middle"
        Me.lblPluginVersion.Appearance = Appearance25
        Me.lblPluginVersion.Location = New System.Drawing.Point(149, 135)
        Me.lblPluginVersion.Name = "lblPluginVersion"
        Me.lblPluginVersion.Size = New System.Drawing.Size(226, 17)
        Me.lblPluginVersion.TabIndex = 64
        Me.lblPluginVersion.Text = "Product Version"
        '
        'lbl1
        '
        Appearance26.BackColor = System.Drawing.Color.Transparent
        Appearance26.TextHAlignAsString = "Right"
        Appearance26.TextVAlignAsString = "Middle"
        Me.lbl1.Appearance = Appearance26
        Me.lbl1.Location = New System.Drawing.Point(43, 136)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(100, 16)
        Me.lbl1.TabIndex = 63
        Me.lbl1.Text = "Plugin Version:"
        '
        'lblPluginName
        '
        Appearance27.BackColor = System.Drawing.Color.Transparent
        Appearance27.TextHAlignAsString = "Left"
        Appearance27.TextVAlignAsString = "Middle"
        Me.lblPluginName.Appearance = Appearance27
        Me.lblPluginName.Location = New System.Drawing.Point(149, 115)
        Me.lblPluginName.Name = "lblPluginName"
        Me.lblPluginName.Size = New System.Drawing.Size(226, 16)
        Me.lblPluginName.TabIndex = 62
        Me.lblPluginName.Text = "Plugin Name"
        '
        'UltraLabel16
        '
        Appearance28.BackColor = System.Drawing.Color.Transparent
        Appearance28.TextHAlignAsString = "Right"
        Appearance28.TextVAlignAsString = "Middle"
        Me.UltraLabel16.Appearance = Appearance28
        Me.UltraLabel16.Location = New System.Drawing.Point(43, 115)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(100, 16)
        Me.UltraLabel16.TabIndex = 61
        Me.UltraLabel16.Text = "Installed Plugin:"
        '
        'txtCompanyName
        '
        Appearance29.BackColor = System.Drawing.Color.Transparent
        Appearance29.TextHAlignAsString = "Left"
        Appearance29.TextVAlignAsString = "Middle"
        Me.txtCompanyName.Appearance = Appearance29
        Me.txtCompanyName.Location = New System.Drawing.Point(150, 12)
        Me.txtCompanyName.Name = "txtCompanyName"
        Me.txtCompanyName.Size = New System.Drawing.Size(496, 17)
        Me.txtCompanyName.TabIndex = 66
        Me.txtCompanyName.Text = "Company Name"
        '
        'UltraLabel8
        '
        Appearance32.BackColor = System.Drawing.Color.Transparent
        Appearance32.TextHAlignAsString = "Right"
        Appearance32.TextVAlignAsString = "Middle"
        Me.UltraLabel8.Appearance = Appearance32
        Me.UltraLabel8.Location = New System.Drawing.Point(5, 12)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(139, 17)
        Me.UltraLabel8.TabIndex = 65
        Me.UltraLabel8.Text = "Licensed to:"
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Location = New System.Drawing.Point(150, 158)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(535, 298)
        Me.UltraTabControl1.TabIndex = 68
        UltraTab1.Key = "Changes"
        UltraTab1.TabPage = Me.UltraTabPageControl2
        UltraTab1.Text = "Change Log"
        UltraTab2.Key = "Assemblies"
        UltraTab2.TabPage = Me.UltraTabPageControl1
        UltraTab2.Text = "Assemblies"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(531, 272)
        '
        'UltraLabel3
        '
        Me.UltraLabel3.ImageTransparentColor = System.Drawing.Color.Maroon
        Me.UltraLabel3.Location = New System.Drawing.Point(15, 447)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(100, 12)
        Me.UltraLabel3.TabIndex = 69
        Me.UltraLabel3.Text = "Sampletown"
        '
        'UltraPictureBox2
        '
        Me.UltraPictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox2.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox2.Image = CType(resources.GetObject("UltraPictureBox2.Image"), Object)
        Me.UltraPictureBox2.Location = New System.Drawing.Point(7, 253)
        Me.UltraPictureBox2.Name = "UltraPictureBox2"
        Me.UltraPictureBox2.Size = New System.Drawing.Size(138, 129)
        Me.UltraPictureBox2.TabIndex = 1
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(697, 536)
        Me.Controls.Add(Me.UltraPictureBox2)
        Me.Controls.Add(Me.UltraLabel3)
        Me.Controls.Add(Me.UltraTabControl1)
        Me.Controls.Add(Me.txtCompanyName)
        Me.Controls.Add(Me.UltraLabel8)
        Me.Controls.Add(Me.lblPluginVersion)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.lblPluginName)
        Me.Controls.Add(Me.UltraLabel16)
        Me.Controls.Add(Me.lblDashboardVersion)
        Me.Controls.Add(Me.UltraLabel13)
        Me.Controls.Add(Me.lblProductVersion)
        Me.Controls.Add(Me.UltraLabel7)
        Me.Controls.Add(Me.lnkTortenix)
        Me.Controls.Add(Me.lnkSupport)
        Me.Controls.Add(Me.UltraLabel6)
        Me.Controls.Add(Me.lblProductName)
        Me.Controls.Add(Me.lblNoOfUsers)
        Me.Controls.Add(Me.lblConnectionPassword)
        Me.Controls.Add(Me.lblConnectionID)
        Me.Controls.Add(Me.UltraLabel5)
        Me.Controls.Add(Me.UltraLabel4)
        Me.Controls.Add(Me.UltraLabel2)
        Me.Controls.Add(Me.UltraLabel1)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblTelNo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblFax)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAbout"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.Text = "About Us"
        Me.Controls.SetChildIndex(Me.Label1, 0)
        Me.Controls.SetChildIndex(Me.Label2, 0)
        Me.Controls.SetChildIndex(Me.lblFax, 0)
        Me.Controls.SetChildIndex(Me.Label6, 0)
        Me.Controls.SetChildIndex(Me.lblTelNo, 0)
        Me.Controls.SetChildIndex(Me.Label8, 0)
        Me.Controls.SetChildIndex(Me.Label7, 0)
        Me.Controls.SetChildIndex(Me.cmdOK, 0)
        Me.Controls.SetChildIndex(Me.Label10, 0)
        Me.Controls.SetChildIndex(Me.Label13, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel1, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel2, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel4, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel5, 0)
        Me.Controls.SetChildIndex(Me.lblConnectionID, 0)
        Me.Controls.SetChildIndex(Me.lblConnectionPassword, 0)
        Me.Controls.SetChildIndex(Me.lblNoOfUsers, 0)
        Me.Controls.SetChildIndex(Me.lblProductName, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel6, 0)
        Me.Controls.SetChildIndex(Me.lnkSupport, 0)
        Me.Controls.SetChildIndex(Me.lnkTortenix, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel7, 0)
        Me.Controls.SetChildIndex(Me.lblProductVersion, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel13, 0)
        Me.Controls.SetChildIndex(Me.lblDashboardVersion, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel16, 0)
        Me.Controls.SetChildIndex(Me.lblPluginName, 0)
        Me.Controls.SetChildIndex(Me.lbl1, 0)
        Me.Controls.SetChildIndex(Me.lblPluginVersion, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel8, 0)
        Me.Controls.SetChildIndex(Me.txtCompanyName, 0)
        Me.Controls.SetChildIndex(Me.UltraTabControl1, 0)
        Me.Controls.SetChildIndex(Me.UltraLabel3, 0)
        Me.Controls.SetChildIndex(Me.UltraPictureBox2, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.lvInstalledProduct, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblProductName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblNoOfUsers As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConnectionPassword As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblConnectionID As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lvInstalledProduct As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents lnkSupport As System.Windows.Forms.LinkLabel
    Friend WithEvents lnkTortenix As System.Windows.Forms.LinkLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblProductVersion As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDashboardVersion As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPluginVersion As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lbl1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPluginName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel16 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCompanyName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Private WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtChangeLog As System.Windows.Forms.TextBox
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraPictureBox2 As Infragistics.Win.UltraWinEditors.UltraPictureBox
End Class
