<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmployee
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the Employee's Gender.", Infragistics.Win.ToolTipImage.Default, "Gender", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Gender", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the employees mobile number", Infragistics.Win.ToolTipImage.Default, "Mobile Number", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the employee's full address", Infragistics.Win.ToolTipImage.Default, "Employee's Address", Infragistics.Win.DefaultableBoolean.[True])
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the employee's bank account number", Infragistics.Win.ToolTipImage.Default, "Account Number", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the employee's telephone number", Infragistics.Win.ToolTipImage.Default, "Telephone Number", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of the employee's bank", Infragistics.Win.ToolTipImage.Default, "Bank Name", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the bank's sort code", Infragistics.Win.ToolTipImage.Default, "Sort Code", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the bank's sort code", Infragistics.Win.ToolTipImage.Default, "Sort Code", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the employee's bank account number", Infragistics.Win.ToolTipImage.Default, "Account Number", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the employees email address", Infragistics.Win.ToolTipImage.Default, "Email Address", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the employee's telephone number", Infragistics.Win.ToolTipImage.Default, "Telephone Number", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the employee's full address", Infragistics.Win.ToolTipImage.Default, "Employee's Address", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the name of the employee's bank", Infragistics.Win.ToolTipImage.Default, "Employee's Bank", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the employees email address", Infragistics.Win.ToolTipImage.Default, "Email Address", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the employees mobile number", Infragistics.Win.ToolTipImage.Default, "Mobile Number", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the employee's full name", Infragistics.Win.ToolTipImage.Default, "Employee Name", Infragistics.Win.DefaultableBoolean.[True])
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Type the employee's full name", Infragistics.Win.ToolTipImage.Default, "Employee's Name", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.TabDetails = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.rdoFemale = New System.Windows.Forms.RadioButton()
        Me.rdoMale = New System.Windows.Forms.RadioButton()
        Me.txtMobile1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtAddress = New Tortenix.Dashboard.TortenixAddress()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLandLine1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtBankName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblBankSort = New Infragistics.Win.Misc.UltraLabel()
        Me.txtBankSort = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBankAcc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtLandLine1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblEmail = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMobile1 = New Infragistics.Win.Misc.UltraLabel()
        Me.TabNotes = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixRichTextEditor1 = New Tortenix.CoreV4.TortenixRichTextEditor()
        Me.txtName = New Tortenix.CoreV4.TortenixName()
        Me.lblName = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.tabControl = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabDetails.SuspendLayout()
        CType(Me.txtMobile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankSort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBankAcc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLandLine1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabNotes.SuspendLayout()
        CType(Me.tabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.tabControl)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblName)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(883, 498)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Area"
        '
        'TabDetails
        '
        Me.TabDetails.Controls.Add(Me.rdoFemale)
        Me.TabDetails.Controls.Add(Me.rdoMale)
        Me.TabDetails.Controls.Add(Me.txtMobile1)
        Me.TabDetails.Controls.Add(Me.txtAddress)
        Me.TabDetails.Controls.Add(Me.UltraLabel2)
        Me.TabDetails.Controls.Add(Me.lblLandLine1)
        Me.TabDetails.Controls.Add(Me.txtBankName)
        Me.TabDetails.Controls.Add(Me.lblBankSort)
        Me.TabDetails.Controls.Add(Me.txtBankSort)
        Me.TabDetails.Controls.Add(Me.txtBankAcc)
        Me.TabDetails.Controls.Add(Me.txtEmail)
        Me.TabDetails.Controls.Add(Me.txtLandLine1)
        Me.TabDetails.Controls.Add(Me.UltraLabel3)
        Me.TabDetails.Controls.Add(Me.UltraLabel1)
        Me.TabDetails.Controls.Add(Me.lblEmail)
        Me.TabDetails.Controls.Add(Me.lblMobile1)
        Me.TabDetails.Location = New System.Drawing.Point(1, 23)
        Me.TabDetails.Name = "TabDetails"
        Me.TabDetails.Size = New System.Drawing.Size(879, 428)
        '
        'rdoFemale
        '
        Me.rdoFemale.Location = New System.Drawing.Point(149, 16)
        Me.rdoFemale.Name = "rdoFemale"
        Me.rdoFemale.Size = New System.Drawing.Size(104, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoFemale, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.rdoFemale.TabIndex = 3
        Me.rdoFemale.Text = "Female"
        UltraToolTipInfo1.ToolTipText = "Select the Employee's Gender."
        UltraToolTipInfo1.ToolTipTitle = "Gender"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoFemale, UltraToolTipInfo1)
        '
        'rdoMale
        '
        Me.rdoMale.Checked = True
        Me.rdoMale.Location = New System.Drawing.Point(84, 16)
        Me.rdoMale.Name = "rdoMale"
        Me.rdoMale.Size = New System.Drawing.Size(104, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoMale, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.rdoMale.TabIndex = 2
        Me.rdoMale.TabStop = True
        Me.rdoMale.Text = "Male"
        UltraToolTipInfo2.ToolTipTextFormatted = "Select the Employee's Gender."
        UltraToolTipInfo2.ToolTipTitle = "Gender"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoMale, UltraToolTipInfo2)
        '
        'txtMobile1
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtMobile1, Tortenix.CoreV4.EnableType.Disabled)
        Me.txtMobile1.Location = New System.Drawing.Point(84, 193)
        Me.txtMobile1.MaxLength = 30
        Me.txtMobile1.Name = "txtMobile1"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtMobile1, 2)
        Me.txtMobile1.Size = New System.Drawing.Size(223, 21)
        Me.txtMobile1.TabIndex = 15
        UltraToolTipInfo3.ToolTipText = "Type the employees mobile number"
        UltraToolTipInfo3.ToolTipTitle = "Mobile Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMobile1, UltraToolTipInfo3)
        '
        'txtAddress
        '
        Me.txtAddress.AddressLine1 = Nothing
        Me.txtAddress.AddressLine2 = Nothing
        Me.txtAddress.BackColor = System.Drawing.Color.Transparent
        Me.txtAddress.Country = "United Kingdom"
        Me.txtAddress.County = Nothing
        Me.txtAddress.Location = New System.Drawing.Point(84, 60)
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.PostCode = Nothing
        Me.txtAddress.Size = New System.Drawing.Size(248, 96)
        Me.txtAddress.TabIndex = 5
        Me.txtAddress.Town = Nothing
        UltraToolTipInfo4.Enabled = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolTipInfo4.ToolTipText = "Type the employee's full address"
        UltraToolTipInfo4.ToolTipTitle = "Employee's Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAddress, UltraToolTipInfo4)
        '
        'UltraLabel2
        '
        Appearance17.TextHAlignAsString = "Right"
        Appearance17.TextVAlignAsString = "Middle"
        Me.UltraLabel2.Appearance = Appearance17
        Me.UltraLabel2.Location = New System.Drawing.Point(371, 85)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(128, 23)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "Bank Account Number:"
        UltraToolTipInfo5.ToolTipText = "Type the employee's bank account number"
        UltraToolTipInfo5.ToolTipTitle = "Account Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel2, UltraToolTipInfo5)
        '
        'lblLandLine1
        '
        Appearance18.TextHAlignAsString = "Right"
        Appearance18.TextVAlignAsString = "Middle"
        Me.lblLandLine1.Appearance = Appearance18
        Me.lblLandLine1.Location = New System.Drawing.Point(17, 162)
        Me.lblLandLine1.Name = "lblLandLine1"
        Me.lblLandLine1.Size = New System.Drawing.Size(61, 23)
        Me.lblLandLine1.TabIndex = 0
        Me.lblLandLine1.Text = "TelNo:"
        UltraToolTipInfo6.ToolTipText = "Type the employee's telephone number"
        UltraToolTipInfo6.ToolTipTitle = "Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLandLine1, UltraToolTipInfo6)
        '
        'txtBankName
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtBankName, Tortenix.CoreV4.EnableType.Disabled)
        Me.txtBankName.Location = New System.Drawing.Point(505, 33)
        Me.txtBankName.MaxLength = 30
        Me.txtBankName.Name = "txtBankName"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtBankName, 2)
        Me.txtBankName.Size = New System.Drawing.Size(211, 21)
        Me.txtBankName.TabIndex = 25
        UltraToolTipInfo7.ToolTipText = "Type the name of the employee's bank"
        UltraToolTipInfo7.ToolTipTitle = "Bank Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtBankName, UltraToolTipInfo7)
        '
        'lblBankSort
        '
        Appearance19.TextHAlignAsString = "Right"
        Appearance19.TextVAlignAsString = "Middle"
        Me.lblBankSort.Appearance = Appearance19
        Me.lblBankSort.Location = New System.Drawing.Point(409, 58)
        Me.lblBankSort.Name = "lblBankSort"
        Me.lblBankSort.Size = New System.Drawing.Size(90, 23)
        Me.lblBankSort.TabIndex = 0
        Me.lblBankSort.Text = "Bank Sort code:"
        UltraToolTipInfo8.ToolTipText = "Type the bank's sort code"
        UltraToolTipInfo8.ToolTipTitle = "Sort Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblBankSort, UltraToolTipInfo8)
        '
        'txtBankSort
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtBankSort, Tortenix.CoreV4.EnableType.Disabled)
        Me.txtBankSort.Location = New System.Drawing.Point(505, 60)
        Me.txtBankSort.MaxLength = 30
        Me.txtBankSort.Name = "txtBankSort"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtBankSort, 2)
        Me.txtBankSort.Size = New System.Drawing.Size(211, 21)
        Me.txtBankSort.TabIndex = 30
        UltraToolTipInfo9.ToolTipText = "Type the bank's sort code"
        UltraToolTipInfo9.ToolTipTitle = "Sort Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtBankSort, UltraToolTipInfo9)
        '
        'txtBankAcc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtBankAcc, Tortenix.CoreV4.EnableType.Disabled)
        Me.txtBankAcc.Location = New System.Drawing.Point(505, 87)
        Me.txtBankAcc.MaxLength = 30
        Me.txtBankAcc.Name = "txtBankAcc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtBankAcc, 2)
        Me.txtBankAcc.Size = New System.Drawing.Size(211, 21)
        Me.txtBankAcc.TabIndex = 35
        UltraToolTipInfo10.ToolTipText = "Type the employee's bank account number"
        UltraToolTipInfo10.ToolTipTitle = "Account Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtBankAcc, UltraToolTipInfo10)
        '
        'txtEmail
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtEmail, Tortenix.CoreV4.EnableType.Disabled)
        Me.txtEmail.Location = New System.Drawing.Point(84, 220)
        Me.txtEmail.MaxLength = 30
        Me.txtEmail.Name = "txtEmail"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtEmail, 2)
        Me.txtEmail.Size = New System.Drawing.Size(223, 21)
        Me.txtEmail.TabIndex = 20
        UltraToolTipInfo11.ToolTipText = "Type the employees email address"
        UltraToolTipInfo11.ToolTipTitle = "Email Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEmail, UltraToolTipInfo11)
        '
        'txtLandLine1
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtLandLine1, Tortenix.CoreV4.EnableType.Disabled)
        Me.txtLandLine1.Location = New System.Drawing.Point(84, 164)
        Me.txtLandLine1.MaxLength = 30
        Me.txtLandLine1.Name = "txtLandLine1"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtLandLine1, 2)
        Me.txtLandLine1.Size = New System.Drawing.Size(223, 21)
        Me.txtLandLine1.TabIndex = 10
        UltraToolTipInfo12.ToolTipText = "Type the employee's telephone number"
        UltraToolTipInfo12.ToolTipTitle = "Telephone Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtLandLine1, UltraToolTipInfo12)
        '
        'UltraLabel3
        '
        Appearance20.TextHAlignAsString = "Right"
        Appearance20.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance20
        Me.UltraLabel3.Location = New System.Drawing.Point(2, 70)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(76, 23)
        Me.UltraLabel3.TabIndex = 0
        Me.UltraLabel3.Text = "Address:"
        UltraToolTipInfo13.ToolTipText = "Type the employee's full address"
        UltraToolTipInfo13.ToolTipTitle = "Employee's Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel3, UltraToolTipInfo13)
        '
        'UltraLabel1
        '
        Appearance21.TextHAlignAsString = "Right"
        Appearance21.TextVAlignAsString = "Middle"
        Me.UltraLabel1.Appearance = Appearance21
        Me.UltraLabel1.Location = New System.Drawing.Point(423, 32)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(76, 23)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "Bank Name:"
        UltraToolTipInfo14.ToolTipText = "Type the name of the employee's bank"
        UltraToolTipInfo14.ToolTipTitle = "Employee's Bank"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo14)
        '
        'lblEmail
        '
        Appearance22.TextHAlignAsString = "Right"
        Appearance22.TextVAlignAsString = "Middle"
        Me.lblEmail.Appearance = Appearance22
        Me.lblEmail.Location = New System.Drawing.Point(17, 218)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(61, 23)
        Me.lblEmail.TabIndex = 0
        Me.lblEmail.Text = "Email:"
        UltraToolTipInfo15.ToolTipText = "Type the employees email address"
        UltraToolTipInfo15.ToolTipTitle = "Email Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblEmail, UltraToolTipInfo15)
        '
        'lblMobile1
        '
        Appearance23.TextHAlignAsString = "Right"
        Appearance23.TextVAlignAsString = "Middle"
        Me.lblMobile1.Appearance = Appearance23
        Me.lblMobile1.Location = New System.Drawing.Point(17, 191)
        Me.lblMobile1.Name = "lblMobile1"
        Me.lblMobile1.Size = New System.Drawing.Size(61, 23)
        Me.lblMobile1.TabIndex = 0
        Me.lblMobile1.Text = "MobNo:"
        UltraToolTipInfo16.ToolTipText = "Type the employees mobile number"
        UltraToolTipInfo16.ToolTipTitle = "Mobile Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblMobile1, UltraToolTipInfo16)
        '
        'TabNotes
        '
        Me.TabNotes.Controls.Add(Me.TortenixRichTextEditor1)
        Me.TabNotes.Location = New System.Drawing.Point(-10000, -10000)
        Me.TabNotes.Name = "TabNotes"
        Me.TabNotes.Size = New System.Drawing.Size(879, 427)
        '
        'TortenixRichTextEditor1
        '
        Me.TortenixRichTextEditor1.AutoFitPastedImages = False
        Me.TortenixRichTextEditor1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixRichTextEditor1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixRichTextEditor1.Name = "TortenixRichTextEditor1"
        Me.TortenixRichTextEditor1.PlainText = ""
        Me.TortenixRichTextEditor1.RTFText = "{\rtf1\ansi\ansicpg1252\deff0\deflang2057{\fonttbl{\f0\fnil\fcharset0 Microsoft Sa" & _
            "ns Serif;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\f0\fs17\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.TortenixRichTextEditor1.Size = New System.Drawing.Size(879, 427)
        Me.TortenixRichTextEditor1.SpellChecker = False
        Me.TortenixRichTextEditor1.SpellCheckingMode = Infragistics.Win.UltraWinSpellChecker.SpellCheckingMode.Manual
        Me.TortenixRichTextEditor1.TabIndex = 0
        '
        'txtName
        '
        Me.txtName.AllowSwitch = False
        Me.txtName.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.PadlockExtender1.SetEnablePadlock(Me.txtName, Tortenix.CoreV4.EnableType.Disabled)
        Me.txtName.FirstName = Nothing
        Me.txtName.LastName = Nothing
        Me.txtName.Location = New System.Drawing.Point(120, 16)
        Me.txtName.MiddleName = Nothing
        Me.txtName.Name = "txtName"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtName, 2)
        Me.txtName.PupilDOBRequiredForExternalLookup = False
        Me.txtName.Size = New System.Drawing.Size(250, 22)
        Me.txtName.TabIndex = 1
        Me.txtName.Title = Nothing
        UltraToolTipInfo17.Enabled = Infragistics.Win.DefaultableBoolean.[True]
        UltraToolTipInfo17.ToolTipText = "Type the employee's full name"
        UltraToolTipInfo17.ToolTipTitle = "Employee Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtName, UltraToolTipInfo17)
        Me.txtName.UseExternalLookup = False
        Me.txtName.UseTitle = True
        '
        'lblName
        '
        Appearance24.TextHAlignAsString = "Right"
        Appearance24.TextVAlignAsString = "Middle"
        Me.lblName.Appearance = Appearance24
        Me.lblName.Location = New System.Drawing.Point(38, 15)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(76, 23)
        Me.lblName.TabIndex = 0
        Me.lblName.Text = "Name:"
        UltraToolTipInfo18.ToolTipText = "Type the employee's full name"
        UltraToolTipInfo18.ToolTipTitle = "Employee's Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblName, UltraToolTipInfo18)
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(879, 428)
        '
        'tabControl
        '
        Me.tabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabControl.Controls.Add(Me.TabDetails)
        Me.tabControl.Controls.Add(Me.TabNotes)
        Me.tabControl.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabControl.Location = New System.Drawing.Point(0, 44)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabControl.Size = New System.Drawing.Size(883, 454)
        Me.tabControl.TabIndex = 36
        UltraTab1.Key = "Details"
        UltraTab1.TabPage = Me.TabDetails
        UltraTab1.Text = "Details"
        UltraTab2.Key = "Notes"
        UltraTab2.TabPage = Me.TabNotes
        UltraTab2.Text = "Notes"
        Me.tabControl.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'frmEmployee
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(883, 687)
        Me.Name = "frmEmployee"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.Text = "Employees"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabDetails.ResumeLayout(False)
        Me.TabDetails.PerformLayout()
        CType(Me.txtMobile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankSort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBankAcc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLandLine1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabNotes.ResumeLayout(False)
        CType(Me.tabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tabControl As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents TabDetails As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtName As Tortenix.CoreV4.TortenixName
    Friend WithEvents txtMobile1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtAddress As TortenixAddress
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLandLine1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBankName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblBankSort As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtBankSort As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtBankAcc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLandLine1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblEmail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMobile1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TabNotes As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixRichTextEditor1 As Tortenix.CoreV4.TortenixRichTextEditor
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents rdoFemale As System.Windows.Forms.RadioButton
    Friend WithEvents rdoMale As System.Windows.Forms.RadioButton
End Class
