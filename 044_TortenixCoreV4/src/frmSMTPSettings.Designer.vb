<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSMTPSettings
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxMailSettings = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblVerificationStatus = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnVerify = New Infragistics.Win.Misc.UltraButton()
        Me.txtReplyToEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.pbEmailVerified = New System.Windows.Forms.PictureBox()
        Me.lblEmailAddress = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.gbxUserCredentials = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkUseDefaultCredentials = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlUserDetails = New System.Windows.Forms.Panel()
        Me.txtDomainName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtUsername = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPassword = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtPassword1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtEmailAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.gbxServerDetails = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkEnableSSL = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPortNo = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.txtSMTPServer = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        Me.btnTest = New Infragistics.Win.Misc.UltraButton()
        Me.tcEmailSettings = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.OptSMTPMethod = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl1.SuspendLayout
        CType(Me.gbxMailSettings,System.ComponentModel.ISupportInitialize).BeginInit
        Me.gbxMailSettings.SuspendLayout
        CType(Me.txtReplyToEmail,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.pbEmailVerified,System.ComponentModel.ISupportInitialize).BeginInit
        Me.UltraTabPageControl2.SuspendLayout
        CType(Me.gbxUserCredentials,System.ComponentModel.ISupportInitialize).BeginInit
        Me.gbxUserCredentials.SuspendLayout
        CType(Me.chkUseDefaultCredentials,System.ComponentModel.ISupportInitialize).BeginInit
        Me.pnlUserDetails.SuspendLayout
        CType(Me.txtDomainName,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtUsername,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtPassword,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtPassword1,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtEmailAddress,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.gbxServerDetails,System.ComponentModel.ISupportInitialize).BeginInit
        Me.gbxServerDetails.SuspendLayout
        CType(Me.chkEnableSSL,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtPortNo,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtSMTPServer,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.InboxControlStyler1,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.tcEmailSettings,System.ComponentModel.ISupportInitialize).BeginInit
        Me.tcEmailSettings.SuspendLayout
        CType(Me.OptSMTPMethod,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel13)
        Me.UltraTabPageControl1.Controls.Add(Me.gbxMailSettings)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(663, 328)
        '
        'UltraLabel13
        '
        Appearance43.BackColor = System.Drawing.Color.Transparent
        Appearance43.FontData.BoldAsString = "True"
        Appearance43.TextHAlignAsString = "Left"
        Appearance43.TextVAlignAsString = "Middle"
        Me.UltraLabel13.Appearance = Appearance43
        Me.UltraLabel13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.UltraLabel13.Location = New System.Drawing.Point(16, 26)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(132, 28)
        Me.UltraLabel13.TabIndex = 45
        Me.UltraLabel13.Text = "Tortenix Mail Service"
        '
        'gbxMailSettings
        '
        Me.gbxMailSettings.Controls.Add(Me.lblVerificationStatus)
        Me.gbxMailSettings.Controls.Add(Me.UltraLabel11)
        Me.gbxMailSettings.Controls.Add(Me.btnVerify)
        Me.gbxMailSettings.Controls.Add(Me.txtReplyToEmail)
        Me.gbxMailSettings.Controls.Add(Me.pbEmailVerified)
        Me.gbxMailSettings.Controls.Add(Me.lblEmailAddress)
        Me.gbxMailSettings.Controls.Add(Me.UltraLabel12)
        Me.gbxMailSettings.Location = New System.Drawing.Point(16, 63)
        Me.gbxMailSettings.Name = "gbxMailSettings"
        Me.gbxMailSettings.Size = New System.Drawing.Size(644, 248)
        Me.gbxMailSettings.TabIndex = 44
        Me.gbxMailSettings.Text = "Email Settings"
        '
        'lblVerificationStatus
        '
        Appearance44.BackColor = System.Drawing.Color.Transparent
        Appearance44.TextHAlignAsString = "Left"
        Appearance44.TextVAlignAsString = "Middle"
        Me.lblVerificationStatus.Appearance = Appearance44
        Me.lblVerificationStatus.Location = New System.Drawing.Point(361, 138)
        Me.lblVerificationStatus.Name = "lblVerificationStatus"
        Me.lblVerificationStatus.Size = New System.Drawing.Size(116, 21)
        Me.lblVerificationStatus.TabIndex = 43
        Me.lblVerificationStatus.Text = "(Not Verified)"
        '
        'UltraLabel11
        '
        Appearance45.BackColor = System.Drawing.Color.Transparent
        Appearance45.TextHAlignAsString = "Left"
        Appearance45.TextVAlignAsString = "Middle"
        Me.UltraLabel11.Appearance = Appearance45
        Me.UltraLabel11.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.UltraLabel11.Location = New System.Drawing.Point(25, 54)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(336, 23)
        Me.UltraLabel11.TabIndex = 38
        Me.UltraLabel11.Text = "Emails will be sent out using Tortenixs Mail Service."
        '
        'btnVerify
        '
        Me.btnVerify.Location = New System.Drawing.Point(269, 164)
        Me.btnVerify.Name = "btnVerify"
        Me.btnVerify.Size = New System.Drawing.Size(48, 23)
        Me.btnVerify.TabIndex = 42
        Me.btnVerify.Text = "Verify"
        '
        'txtReplyToEmail
        '
        Me.txtReplyToEmail.Location = New System.Drawing.Point(113, 137)
        Me.txtReplyToEmail.Name = "txtReplyToEmail"
        Me.txtReplyToEmail.Size = New System.Drawing.Size(204, 21)
        Me.txtReplyToEmail.TabIndex = 29
        '
        'pbEmailVerified
        '
        Me.pbEmailVerified.AccessibleDescription = "Verified"
        Me.pbEmailVerified.Image = My.Resources.Resources.QuestionMark32
        Me.pbEmailVerified.Location = New System.Drawing.Point(323, 126)
        Me.pbEmailVerified.Name = "pbEmailVerified"
        Me.pbEmailVerified.Size = New System.Drawing.Size(32, 32)
        Me.pbEmailVerified.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.InboxControlStyler1.SetStyleSettings(Me.pbEmailVerified, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[False]))
        Me.pbEmailVerified.TabIndex = 41
        Me.pbEmailVerified.TabStop = false
        '
        'lblEmailAddress
        '
        Appearance39.BackColor = System.Drawing.Color.Transparent
        Appearance39.TextHAlignAsString = "Right"
        Appearance39.TextVAlignAsString = "Middle"
        Me.lblEmailAddress.Appearance = Appearance39
        Me.lblEmailAddress.Location = New System.Drawing.Point(20, 135)
        Me.lblEmailAddress.Name = "lblEmailAddress"
        Me.lblEmailAddress.Size = New System.Drawing.Size(87, 21)
        Me.lblEmailAddress.TabIndex = 30
        Me.lblEmailAddress.Text = "Email Address:"
        '
        'UltraLabel12
        '
        Appearance34.BackColor = System.Drawing.Color.Transparent
        Appearance34.TextHAlignAsString = "Left"
        Appearance34.TextVAlignAsString = "Middle"
        Me.UltraLabel12.Appearance = Appearance34
        Me.UltraLabel12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.UltraLabel12.Location = New System.Drawing.Point(25, 83)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(431, 21)
        Me.UltraLabel12.TabIndex = 39
        Me.UltraLabel12.Text = "Please enter your email address below and click 'Verify'."
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.gbxUserCredentials)
        Me.UltraTabPageControl2.Controls.Add(Me.gbxServerDetails)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel6)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(663, 328)
        '
        'gbxUserCredentials
        '
        Appearance46.BackColor = System.Drawing.Color.Transparent
        Me.gbxUserCredentials.Appearance = Appearance46
        Me.gbxUserCredentials.Controls.Add(Me.UltraLabel8)
        Me.gbxUserCredentials.Controls.Add(Me.chkUseDefaultCredentials)
        Me.gbxUserCredentials.Controls.Add(Me.UltraLabel10)
        Me.gbxUserCredentials.Controls.Add(Me.pnlUserDetails)
        Me.gbxUserCredentials.Controls.Add(Me.txtEmailAddress)
        Me.gbxUserCredentials.Location = New System.Drawing.Point(310, 63)
        Me.gbxUserCredentials.Name = "gbxUserCredentials"
        Me.gbxUserCredentials.Size = New System.Drawing.Size(350, 257)
        Me.gbxUserCredentials.TabIndex = 34
        Me.gbxUserCredentials.Text = "User Credentials"
        '
        'UltraLabel8
        '
        Appearance37.BackColor = System.Drawing.Color.Transparent
        Appearance37.TextHAlignAsString = "Right"
        Appearance37.TextVAlignAsString = "Middle"
        Me.UltraLabel8.Appearance = Appearance37
        Me.UltraLabel8.Location = New System.Drawing.Point(32, 47)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(100, 21)
        Me.UltraLabel8.TabIndex = 28
        Me.UltraLabel8.Text = "Email Address:"
        '
        'chkUseDefaultCredentials
        '
        Appearance35.BackColor = System.Drawing.Color.Transparent
        Me.chkUseDefaultCredentials.Appearance = Appearance35
        Me.chkUseDefaultCredentials.BackColor = System.Drawing.Color.Transparent
        Me.chkUseDefaultCredentials.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseDefaultCredentials.Checked = true
        Me.chkUseDefaultCredentials.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkUseDefaultCredentials.Location = New System.Drawing.Point(138, 85)
        Me.chkUseDefaultCredentials.Name = "chkUseDefaultCredentials"
        Me.chkUseDefaultCredentials.Size = New System.Drawing.Size(176, 20)
        Me.chkUseDefaultCredentials.TabIndex = 32
        Me.chkUseDefaultCredentials.Text = "Use Default Credentials"
        '
        'UltraLabel10
        '
        Appearance36.BackColor = System.Drawing.Color.Transparent
        Appearance36.TextHAlignAsString = "Left"
        Appearance36.TextVAlignAsString = "Middle"
        Me.UltraLabel10.Appearance = Appearance36
        Me.UltraLabel10.Location = New System.Drawing.Point(140, 20)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(100, 21)
        Me.UltraLabel10.TabIndex = 30
        Me.UltraLabel10.Text = "User Credentials:"
        '
        'pnlUserDetails
        '
        Me.pnlUserDetails.BackColor = System.Drawing.Color.Transparent
        Me.pnlUserDetails.Controls.Add(Me.txtDomainName)
        Me.pnlUserDetails.Controls.Add(Me.txtUsername)
        Me.pnlUserDetails.Controls.Add(Me.txtPassword)
        Me.pnlUserDetails.Controls.Add(Me.txtPassword1)
        Me.pnlUserDetails.Controls.Add(Me.UltraLabel3)
        Me.pnlUserDetails.Controls.Add(Me.UltraLabel4)
        Me.pnlUserDetails.Controls.Add(Me.UltraLabel7)
        Me.pnlUserDetails.Controls.Add(Me.UltraLabel5)
        Me.pnlUserDetails.Location = New System.Drawing.Point(16, 111)
        Me.pnlUserDetails.Name = "pnlUserDetails"
        Me.pnlUserDetails.Size = New System.Drawing.Size(312, 134)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlUserDetails, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlUserDetails.TabIndex = 31
        Me.pnlUserDetails.Visible = false
        '
        'txtDomainName
        '
        Me.txtDomainName.Location = New System.Drawing.Point(113, 3)
        Me.txtDomainName.Name = "txtDomainName"
        Me.txtDomainName.Size = New System.Drawing.Size(176, 21)
        Me.txtDomainName.TabIndex = 3
        '
        'txtUsername
        '
        Me.txtUsername.Location = New System.Drawing.Point(113, 30)
        Me.txtUsername.Name = "txtUsername"
        Me.txtUsername.Size = New System.Drawing.Size(176, 21)
        Me.txtUsername.TabIndex = 4
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(112, 57)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(176, 21)
        Me.txtPassword.TabIndex = 5
        '
        'txtPassword1
        '
        Me.txtPassword1.Location = New System.Drawing.Point(112, 83)
        Me.txtPassword1.Name = "txtPassword1"
        Me.txtPassword1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword1.Size = New System.Drawing.Size(176, 21)
        Me.txtPassword1.TabIndex = 6
        '
        'UltraLabel3
        '
        Appearance18.BackColor = System.Drawing.Color.Transparent
        Appearance18.TextHAlignAsString = "Right"
        Appearance18.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance18
        Me.UltraLabel3.Location = New System.Drawing.Point(7, 28)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(100, 21)
        Me.UltraLabel3.TabIndex = 19
        Me.UltraLabel3.Text = "Username:"
        '
        'UltraLabel4
        '
        Appearance26.BackColor = System.Drawing.Color.Transparent
        Appearance26.TextHAlignAsString = "Right"
        Appearance26.TextVAlignAsString = "Middle"
        Me.UltraLabel4.Appearance = Appearance26
        Me.UltraLabel4.Location = New System.Drawing.Point(6, 57)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(100, 21)
        Me.UltraLabel4.TabIndex = 20
        Me.UltraLabel4.Text = "Password:"
        '
        'UltraLabel7
        '
        Appearance31.BackColor = System.Drawing.Color.Transparent
        Appearance31.TextHAlignAsString = "Right"
        Appearance31.TextVAlignAsString = "Middle"
        Me.UltraLabel7.Appearance = Appearance31
        Me.UltraLabel7.Location = New System.Drawing.Point(7, 3)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(100, 21)
        Me.UltraLabel7.TabIndex = 26
        Me.UltraLabel7.Text = "Domain Name:"
        '
        'UltraLabel5
        '
        Appearance32.BackColor = System.Drawing.Color.Transparent
        Appearance32.TextHAlignAsString = "Right"
        Appearance32.TextVAlignAsString = "Middle"
        Me.UltraLabel5.Appearance = Appearance32
        Me.UltraLabel5.Location = New System.Drawing.Point(6, 83)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(100, 21)
        Me.UltraLabel5.TabIndex = 21
        Me.UltraLabel5.Text = "Confirm Password:"
        '
        'txtEmailAddress
        '
        Me.txtEmailAddress.Location = New System.Drawing.Point(138, 49)
        Me.txtEmailAddress.Name = "txtEmailAddress"
        Me.txtEmailAddress.ReadOnly = true
        Me.txtEmailAddress.Size = New System.Drawing.Size(176, 21)
        Me.txtEmailAddress.TabIndex = 7
        '
        'gbxServerDetails
        '
        Appearance33.BackColor = System.Drawing.Color.Transparent
        Me.gbxServerDetails.Appearance = Appearance33
        Me.gbxServerDetails.Controls.Add(Me.chkEnableSSL)
        Me.gbxServerDetails.Controls.Add(Me.UltraLabel1)
        Me.gbxServerDetails.Controls.Add(Me.UltraLabel2)
        Me.gbxServerDetails.Controls.Add(Me.txtPortNo)
        Me.gbxServerDetails.Controls.Add(Me.txtSMTPServer)
        Me.gbxServerDetails.Location = New System.Drawing.Point(16, 63)
        Me.gbxServerDetails.Name = "gbxServerDetails"
        Me.gbxServerDetails.Size = New System.Drawing.Size(288, 109)
        Me.gbxServerDetails.TabIndex = 33
        Me.gbxServerDetails.Text = "Server Details"
        '
        'chkEnableSSL
        '
        Me.chkEnableSSL.BackColor = System.Drawing.Color.Transparent
        Me.chkEnableSSL.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkEnableSSL.Checked = true
        Me.chkEnableSSL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkEnableSSL.Location = New System.Drawing.Point(99, 78)
        Me.chkEnableSSL.Name = "chkEnableSSL"
        Me.chkEnableSSL.Size = New System.Drawing.Size(176, 20)
        Me.chkEnableSSL.TabIndex = 33
        Me.chkEnableSSL.Text = "Enable SSL"
        '
        'UltraLabel1
        '
        Appearance40.BackColor = System.Drawing.Color.Transparent
        Appearance40.TextHAlignAsString = "Right"
        Appearance40.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance40
        Me.UltraLabel1.Location = New System.Drawing.Point(11, 19)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(82, 21)
        Me.UltraLabel1.TabIndex = 17
        Me.UltraLabel1.Text = "SMTP Server:"
        '
        'UltraLabel2
        '
        Appearance41.BackColor = System.Drawing.Color.Transparent
        Appearance41.TextHAlignAsString = "Right"
        Appearance41.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance41
        Me.UltraLabel2.Location = New System.Drawing.Point(11, 45)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(82, 21)
        Me.UltraLabel2.TabIndex = 18
        Me.UltraLabel2.Text = "Port No:"
        '
        'txtPortNo
        '
        Me.txtPortNo.Location = New System.Drawing.Point(99, 46)
        Me.txtPortNo.MaskInput = "nnnnnn"
        Me.txtPortNo.MinValue = 0
        Me.txtPortNo.Name = "txtPortNo"
        Me.txtPortNo.Size = New System.Drawing.Size(59, 21)
        Me.txtPortNo.TabIndex = 2
        '
        'txtSMTPServer
        '
        Me.txtSMTPServer.Location = New System.Drawing.Point(99, 19)
        Me.txtSMTPServer.Name = "txtSMTPServer"
        Me.txtSMTPServer.Size = New System.Drawing.Size(176, 21)
        Me.txtSMTPServer.TabIndex = 1
        '
        'UltraLabel6
        '
        Appearance42.BackColor = System.Drawing.Color.Transparent
        Appearance42.FontData.BoldAsString = "True"
        Appearance42.TextHAlignAsString = "Left"
        Appearance42.TextVAlignAsString = "Middle"
        Me.UltraLabel6.Appearance = Appearance42
        Me.UltraLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.UltraLabel6.Location = New System.Drawing.Point(16, 26)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(132, 28)
        Me.UltraLabel6.TabIndex = 24
        Me.UltraLabel6.Text = "SMTP mail settings"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(519, 426)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(600, 426)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Cancel"
        '
        'btnTest
        '
        Me.btnTest.Location = New System.Drawing.Point(393, 426)
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(75, 23)
        Me.btnTest.TabIndex = 8
        Me.btnTest.Text = "Test"
        '
        'tcEmailSettings
        '
        Appearance38.BackColor = System.Drawing.Color.Transparent
        Me.tcEmailSettings.Appearance = Appearance38
        Me.tcEmailSettings.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcEmailSettings.Controls.Add(Me.UltraTabPageControl1)
        Me.tcEmailSettings.Controls.Add(Me.UltraTabPageControl2)
        Me.tcEmailSettings.Location = New System.Drawing.Point(12, 92)
        Me.tcEmailSettings.Name = "tcEmailSettings"
        Me.tcEmailSettings.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcEmailSettings.Size = New System.Drawing.Size(663, 328)
        Me.tcEmailSettings.Style = CType(8, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
        Me.tcEmailSettings.TabIndex = 35
        UltraTab1.Key = "P"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "tab1"
        UltraTab2.Key = "S"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "tab2"
        Me.tcEmailSettings.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        Me.tcEmailSettings.UseAppStyling = false
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(663, 328)
        '
        'OptSMTPMethod
        '
        Me.OptSMTPMethod.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.OptSMTPMethod.CheckedIndex = 0
        ValueListItem1.DataValue = "P"
        ValueListItem1.DisplayText = "Use Tortenix to send email"
        ValueListItem2.DataValue = "S"
        ValueListItem2.DisplayText = "Use my organisations SMTP server"
        Me.OptSMTPMethod.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.OptSMTPMethod.ItemSpacingHorizontal = 4
        Me.OptSMTPMethod.ItemSpacingVertical = 4
        Me.OptSMTPMethod.Location = New System.Drawing.Point(28, 46)
        Me.OptSMTPMethod.Name = "OptSMTPMethod"
        Me.OptSMTPMethod.Size = New System.Drawing.Size(224, 43)
        Me.OptSMTPMethod.TabIndex = 36
        Me.OptSMTPMethod.Text = "Use Tortenix to send email"
        '
        'UltraLabel9
        '
        Appearance47.BackColor = System.Drawing.Color.Transparent
        Appearance47.FontData.BoldAsString = "True"
        Appearance47.TextHAlignAsString = "Left"
        Appearance47.TextVAlignAsString = "Middle"
        Me.UltraLabel9.Appearance = Appearance47
        Me.UltraLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.UltraLabel9.Location = New System.Drawing.Point(12, 12)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(339, 28)
        Me.UltraLabel9.TabIndex = 37
        Me.UltraLabel9.Text = "Please enter your email settings"
        '
        'frmSMTPSettings
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(702, 466)
        Me.Controls.Add(Me.UltraLabel9)
        Me.Controls.Add(Me.OptSMTPMethod)
        Me.Controls.Add(Me.tcEmailSettings)
        Me.Controls.Add(Me.btnTest)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Name = "frmSMTPSettings"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings("", Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "SMTP Settings"
        Me.UltraTabPageControl1.ResumeLayout(false)
        CType(Me.gbxMailSettings,System.ComponentModel.ISupportInitialize).EndInit
        Me.gbxMailSettings.ResumeLayout(false)
        Me.gbxMailSettings.PerformLayout
        CType(Me.txtReplyToEmail,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.pbEmailVerified,System.ComponentModel.ISupportInitialize).EndInit
        Me.UltraTabPageControl2.ResumeLayout(false)
        CType(Me.gbxUserCredentials,System.ComponentModel.ISupportInitialize).EndInit
        Me.gbxUserCredentials.ResumeLayout(false)
        Me.gbxUserCredentials.PerformLayout
        CType(Me.chkUseDefaultCredentials,System.ComponentModel.ISupportInitialize).EndInit
        Me.pnlUserDetails.ResumeLayout(false)
        Me.pnlUserDetails.PerformLayout
        CType(Me.txtDomainName,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtUsername,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtPassword,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtPassword1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtEmailAddress,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.gbxServerDetails,System.ComponentModel.ISupportInitialize).EndInit
        Me.gbxServerDetails.ResumeLayout(false)
        Me.gbxServerDetails.PerformLayout
        CType(Me.chkEnableSSL,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtPortNo,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtSMTPServer,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.InboxControlStyler1,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.tcEmailSettings,System.ComponentModel.ISupportInitialize).EndInit
        Me.tcEmailSettings.ResumeLayout(false)
        CType(Me.OptSMTPMethod,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents txtSMTPServer As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPortNo As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents txtUsername As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPassword As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPassword1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtDomainName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEmailAddress As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel10 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnTest As Infragistics.Win.Misc.UltraButton
    Friend WithEvents pnlUserDetails As System.Windows.Forms.Panel
    Friend WithEvents chkUseDefaultCredentials As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkEnableSSL As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents tcEmailSettings As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents gbxUserCredentials As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbxServerDetails As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents OptSMTPMethod As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblEmailAddress As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtReplyToEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents pbEmailVerified As System.Windows.Forms.PictureBox
    Friend WithEvents lblVerificationStatus As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnVerify As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbxMailSettings As Infragistics.Win.Misc.UltraGroupBox
End Class
