<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixUserAccess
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
        Me.components = New System.ComponentModel.Container()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UserAccess_Ribbon_Tab = New Infragistics.Win.UltraWinToolbars.RibbonTab("UserAccess")
        Dim UserAccess_Ribbon_Group1 = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UserAccess_EnableDisableWebAccess = New Infragistics.Win.UltraWinToolbars.ButtonTool("EnableDisableWebAccess")
        Dim UserAccess_OfficeAccess = New Infragistics.Win.UltraWinToolbars.ButtonTool("OfficeAccess")
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TortenixUserAccess))
        Dim UserAccess_WebAccess = New Infragistics.Win.UltraWinToolbars.ButtonTool("WebAccess")
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UserAccess_MailDetails = New Infragistics.Win.UltraWinToolbars.ButtonTool("MailDetails")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UserAccess_ResetPassword = New Infragistics.Win.UltraWinToolbars.ButtonTool("ResetPassword")
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UserAccess_ToggleLiveAccess = New Infragistics.Win.UltraWinToolbars.ButtonTool("EnableDisableWebAccess")
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UserAccess_ToggleBackOfficeAccess = New Infragistics.Win.UltraWinToolbars.ButtonTool("EnableDisableBackOfficeAccess")
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UserAccess_OpenUserRecord = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenUserRecord")
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPostCode = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel23 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblSignIn = New Infragistics.Win.Misc.UltraLabel()
        Me.lblCounty = New Infragistics.Win.Misc.UltraLabel()
        Me.lblDisplayName = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel21 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTown = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFirstName = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel19 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblAddressLine2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLastName = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel17 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblAddressLine1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPhoneNo = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel15 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMobile = New Infragistics.Win.Misc.UltraLabel()
        Me.UserAccess_Fill_Panel = New System.Windows.Forms.Panel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblContactEmail = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxZendevio = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me._UserAccess_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbUserAccess = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._UserAccess_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._UserAccess_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._UserAccess_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UserAccess_Fill_Panel.SuspendLayout()
        CType(Me.gbxZendevio, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxZendevio.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        CType(Me.tbUserAccess, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel6)
        Me.UltraTabPageControl1.Controls.Add(Me.lblPostCode)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel23)
        Me.UltraTabPageControl1.Controls.Add(Me.lblSignIn)
        Me.UltraTabPageControl1.Controls.Add(Me.lblCounty)
        Me.UltraTabPageControl1.Controls.Add(Me.lblDisplayName)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel21)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel7)
        Me.UltraTabPageControl1.Controls.Add(Me.lblTown)
        Me.UltraTabPageControl1.Controls.Add(Me.lblFirstName)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel19)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel9)
        Me.UltraTabPageControl1.Controls.Add(Me.lblAddressLine2)
        Me.UltraTabPageControl1.Controls.Add(Me.lblLastName)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel17)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl1.Controls.Add(Me.lblAddressLine1)
        Me.UltraTabPageControl1.Controls.Add(Me.lblPhoneNo)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel15)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel13)
        Me.UltraTabPageControl1.Controls.Add(Me.lblMobile)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(616, 313)
        '
        'UltraLabel6
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.UltraLabel6.Appearance = Appearance1
        Me.UltraLabel6.Location = New System.Drawing.Point(2, 11)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel6.TabIndex = 0
        Me.UltraLabel6.Text = "Zendevio Sign In:"
        '
        'lblPostCode
        '
        Me.lblPostCode.Location = New System.Drawing.Point(108, 281)
        Me.lblPostCode.Name = "lblPostCode"
        Me.lblPostCode.Size = New System.Drawing.Size(331, 23)
        Me.lblPostCode.TabIndex = 21
        '
        'UltraLabel5
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.UltraLabel5.Appearance = Appearance2
        Me.UltraLabel5.Location = New System.Drawing.Point(19, 38)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(83, 23)
        Me.UltraLabel5.TabIndex = 1
        Me.UltraLabel5.Text = "Display Name:"
        '
        'UltraLabel23
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.UltraLabel23.Appearance = Appearance3
        Me.UltraLabel23.Location = New System.Drawing.Point(19, 281)
        Me.UltraLabel23.Name = "UltraLabel23"
        Me.UltraLabel23.Size = New System.Drawing.Size(83, 23)
        Me.UltraLabel23.TabIndex = 20
        Me.UltraLabel23.Text = "Post Code:"
        '
        'lblSignIn
        '
        Me.lblSignIn.Location = New System.Drawing.Point(108, 11)
        Me.lblSignIn.Name = "lblSignIn"
        Me.lblSignIn.Size = New System.Drawing.Size(330, 23)
        Me.lblSignIn.TabIndex = 2
        '
        'lblCounty
        '
        Me.lblCounty.Location = New System.Drawing.Point(108, 254)
        Me.lblCounty.Name = "lblCounty"
        Me.lblCounty.Size = New System.Drawing.Size(331, 23)
        Me.lblCounty.TabIndex = 19
        '
        'lblDisplayName
        '
        Me.lblDisplayName.Location = New System.Drawing.Point(108, 38)
        Me.lblDisplayName.Name = "lblDisplayName"
        Me.lblDisplayName.Size = New System.Drawing.Size(331, 23)
        Me.lblDisplayName.TabIndex = 3
        '
        'UltraLabel21
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.UltraLabel21.Appearance = Appearance4
        Me.UltraLabel21.Location = New System.Drawing.Point(19, 254)
        Me.UltraLabel21.Name = "UltraLabel21"
        Me.UltraLabel21.Size = New System.Drawing.Size(83, 23)
        Me.UltraLabel21.TabIndex = 18
        Me.UltraLabel21.Text = "County:"
        '
        'UltraLabel7
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.UltraLabel7.Appearance = Appearance5
        Me.UltraLabel7.Location = New System.Drawing.Point(19, 65)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(83, 23)
        Me.UltraLabel7.TabIndex = 4
        Me.UltraLabel7.Text = "First Name:"
        '
        'lblTown
        '
        Me.lblTown.Location = New System.Drawing.Point(108, 227)
        Me.lblTown.Name = "lblTown"
        Me.lblTown.Size = New System.Drawing.Size(331, 23)
        Me.lblTown.TabIndex = 17
        '
        'lblFirstName
        '
        Me.lblFirstName.Location = New System.Drawing.Point(108, 65)
        Me.lblFirstName.Name = "lblFirstName"
        Me.lblFirstName.Size = New System.Drawing.Size(331, 23)
        Me.lblFirstName.TabIndex = 5
        '
        'UltraLabel19
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.UltraLabel19.Appearance = Appearance9
        Me.UltraLabel19.Location = New System.Drawing.Point(19, 227)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(83, 23)
        Me.UltraLabel19.TabIndex = 16
        Me.UltraLabel19.Text = "Town:"
        '
        'UltraLabel9
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.UltraLabel9.Appearance = Appearance7
        Me.UltraLabel9.Location = New System.Drawing.Point(19, 92)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(83, 23)
        Me.UltraLabel9.TabIndex = 6
        Me.UltraLabel9.Text = "Last Name:"
        '
        'lblAddressLine2
        '
        Me.lblAddressLine2.Location = New System.Drawing.Point(108, 200)
        Me.lblAddressLine2.Name = "lblAddressLine2"
        Me.lblAddressLine2.Size = New System.Drawing.Size(331, 23)
        Me.lblAddressLine2.TabIndex = 15
        '
        'lblLastName
        '
        Me.lblLastName.Location = New System.Drawing.Point(108, 92)
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.Size = New System.Drawing.Size(331, 23)
        Me.lblLastName.TabIndex = 7
        '
        'UltraLabel17
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.UltraLabel17.Appearance = Appearance10
        Me.UltraLabel17.Location = New System.Drawing.Point(19, 200)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(83, 23)
        Me.UltraLabel17.TabIndex = 14
        Me.UltraLabel17.Text = "Address Line2:"
        '
        'UltraLabel11
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.UltraLabel11.Appearance = Appearance8
        Me.UltraLabel11.Location = New System.Drawing.Point(19, 119)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(83, 23)
        Me.UltraLabel11.TabIndex = 8
        Me.UltraLabel11.Text = "Phone No:"
        '
        'lblAddressLine1
        '
        Me.lblAddressLine1.Location = New System.Drawing.Point(108, 173)
        Me.lblAddressLine1.Name = "lblAddressLine1"
        Me.lblAddressLine1.Size = New System.Drawing.Size(331, 23)
        Me.lblAddressLine1.TabIndex = 13
        '
        'lblPhoneNo
        '
        Me.lblPhoneNo.Location = New System.Drawing.Point(108, 119)
        Me.lblPhoneNo.Name = "lblPhoneNo"
        Me.lblPhoneNo.Size = New System.Drawing.Size(331, 23)
        Me.lblPhoneNo.TabIndex = 9
        '
        'UltraLabel15
        '
        Appearance11.TextHAlignAsString = "Right"
        Me.UltraLabel15.Appearance = Appearance11
        Me.UltraLabel15.Location = New System.Drawing.Point(19, 173)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(83, 23)
        Me.UltraLabel15.TabIndex = 12
        Me.UltraLabel15.Text = "Address Line1:"
        '
        'UltraLabel13
        '
        Appearance12.TextHAlignAsString = "Right"
        Me.UltraLabel13.Appearance = Appearance12
        Me.UltraLabel13.Location = New System.Drawing.Point(19, 146)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(83, 23)
        Me.UltraLabel13.TabIndex = 10
        Me.UltraLabel13.Text = "Mobile:"
        '
        'lblMobile
        '
        Me.lblMobile.Location = New System.Drawing.Point(108, 146)
        Me.lblMobile.Name = "lblMobile"
        Me.lblMobile.Size = New System.Drawing.Size(331, 23)
        Me.lblMobile.TabIndex = 11
        '
        'UserAccess_Fill_Panel
        '
        Me.UserAccess_Fill_Panel.Controls.Add(Me.UltraLabel2)
        Me.UserAccess_Fill_Panel.Controls.Add(Me.lblContactEmail)
        Me.UserAccess_Fill_Panel.Controls.Add(Me.gbxZendevio)
        Me.UserAccess_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.UserAccess_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserAccess_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.UserAccess_Fill_Panel.Name = "UserAccess_Fill_Panel"
        Me.UserAccess_Fill_Panel.Size = New System.Drawing.Size(847, 453)
        Me.UserAccess_Fill_Panel.TabIndex = 0
        '
        'UltraLabel2
        '
        Appearance15.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance15
        Me.UltraLabel2.Location = New System.Drawing.Point(25, 10)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(87, 23)
        Me.UltraLabel2.TabIndex = 110
        Me.UltraLabel2.Text = "Contact Email:"
        '
        'lblContactEmail
        '
        Me.lblContactEmail.Location = New System.Drawing.Point(117, 10)
        Me.lblContactEmail.Name = "lblContactEmail"
        Me.lblContactEmail.Size = New System.Drawing.Size(331, 23)
        Me.lblContactEmail.TabIndex = 111
        '
        'gbxZendevio
        '
        Me.gbxZendevio.Controls.Add(Me.UltraTabControl1)
        Me.gbxZendevio.Location = New System.Drawing.Point(3, 35)
        Me.gbxZendevio.Name = "gbxZendevio"
        Me.gbxZendevio.Size = New System.Drawing.Size(632, 395)
        Me.gbxZendevio.TabIndex = 109
        Me.gbxZendevio.Text = "Zendevio Account"
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Location = New System.Drawing.Point(6, 19)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(620, 339)
        Me.UltraTabControl1.TabIndex = 22
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Details"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(616, 313)
        '
        '_UserAccess_Toolbars_Dock_Area_Left
        '
        Me._UserAccess_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._UserAccess_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._UserAccess_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._UserAccess_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._UserAccess_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._UserAccess_Toolbars_Dock_Area_Left.Name = "_UserAccess_Toolbars_Dock_Area_Left"
        Me._UserAccess_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 453)
        Me._UserAccess_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbUserAccess
        '
        'tbUserAccess
        '
        Me.tbUserAccess.DesignerFlags = 1
        Me.tbUserAccess.DockWithinContainer = Me
        Me.tbUserAccess.Office2007UICompatibility = False
        UserAccess_Ribbon_Tab.Caption = "User Access"
        UserAccess_Ribbon_Group1.Caption = "Live Access"
        UserAccess_EnableDisableWebAccess.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        UserAccess_Ribbon_Group1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {UserAccess_EnableDisableWebAccess})
        UserAccess_Ribbon_Tab.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {UserAccess_Ribbon_Group1})
        Me.tbUserAccess.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {UserAccess_Ribbon_Tab})
        Me.tbUserAccess.Ribbon.Visible = True
        Me.tbUserAccess.ShowFullMenusDelay = 500
        Appearance26.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        UserAccess_OfficeAccess.SharedPropsInternal.AppearancesLarge.Appearance = Appearance26
        UserAccess_OfficeAccess.SharedPropsInternal.Caption = "Enable Office Access"
        Appearance27.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        UserAccess_WebAccess.SharedPropsInternal.AppearancesLarge.Appearance = Appearance27
        UserAccess_WebAccess.SharedPropsInternal.Caption = "Enable Web Access"
        Appearance28.Image = My.Resources.Resources.Email32
        UserAccess_MailDetails.SharedPropsInternal.AppearancesLarge.Appearance = Appearance28
        UserAccess_MailDetails.SharedPropsInternal.Caption = "Resend Live Access Email"
        Appearance29.Image = My.Resources.Resources.ResetPassword32
        UserAccess_ResetPassword.SharedPropsInternal.AppearancesLarge.Appearance = Appearance29
        Appearance30.Image = My.Resources.Resources.ResetPassword16
        UserAccess_ResetPassword.SharedPropsInternal.AppearancesSmall.Appearance = Appearance30
        UserAccess_ResetPassword.SharedPropsInternal.Caption = "Reset Password"
        Appearance31.Image = My.Resources.Resources.LiveAccess32
        UserAccess_ToggleLiveAccess.SharedPropsInternal.AppearancesLarge.Appearance = Appearance31
        Appearance32.Image = My.Resources.Resources.LiveAccess16
        UserAccess_ToggleLiveAccess.SharedPropsInternal.AppearancesSmall.Appearance = Appearance32
        UserAccess_ToggleLiveAccess.SharedPropsInternal.Caption = "Remove Zendevio A/C"
        Appearance33.Image = My.Resources.Resources.BackOfficeAccess32
        UserAccess_ToggleBackOfficeAccess.SharedPropsInternal.AppearancesLarge.Appearance = Appearance33
        Appearance34.Image = My.Resources.Resources.BackOfficeAccess16
        UserAccess_ToggleBackOfficeAccess.SharedPropsInternal.AppearancesSmall.Appearance = Appearance34
        UserAccess_ToggleBackOfficeAccess.SharedPropsInternal.Caption = "Disable Back Office Access"
        Appearance35.Image = My.Resources.Resources.Teacher32
        UserAccess_OpenUserRecord.SharedPropsInternal.AppearancesLarge.Appearance = Appearance35
        UserAccess_OpenUserRecord.SharedPropsInternal.Caption = "Open User Record"
        Me.tbUserAccess.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {UserAccess_OfficeAccess, UserAccess_WebAccess, UserAccess_MailDetails, UserAccess_ResetPassword, UserAccess_ToggleLiveAccess, UserAccess_ToggleBackOfficeAccess, UserAccess_OpenUserRecord})
        '
        '_UserAccess_Toolbars_Dock_Area_Right
        '
        Me._UserAccess_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._UserAccess_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._UserAccess_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._UserAccess_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._UserAccess_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(847, 162)
        Me._UserAccess_Toolbars_Dock_Area_Right.Name = "_UserAccess_Toolbars_Dock_Area_Right"
        Me._UserAccess_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 453)
        Me._UserAccess_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbUserAccess
        '
        '_UserAccess_Toolbars_Dock_Area_Top
        '
        Me._UserAccess_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._UserAccess_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._UserAccess_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._UserAccess_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._UserAccess_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._UserAccess_Toolbars_Dock_Area_Top.Name = "_UserAccess_Toolbars_Dock_Area_Top"
        Me._UserAccess_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(847, 162)
        Me._UserAccess_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbUserAccess
        '
        '_UserAccess_Toolbars_Dock_Area_Bottom
        '
        Me._UserAccess_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._UserAccess_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._UserAccess_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._UserAccess_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._UserAccess_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 615)
        Me._UserAccess_Toolbars_Dock_Area_Bottom.Name = "_UserAccess_Toolbars_Dock_Area_Bottom"
        Me._UserAccess_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(847, 0)
        Me._UserAccess_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbUserAccess
        '
        'TortenixUserAccess
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.UserAccess_Fill_Panel)
        Me.Controls.Add(Me._UserAccess_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._UserAccess_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._UserAccess_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._UserAccess_Toolbars_Dock_Area_Top)
        Me.Name = "TortenixUserAccess"
        Me.Size = New System.Drawing.Size(847, 615)
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UserAccess_Fill_Panel.ResumeLayout(False)
        CType(Me.gbxZendevio, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxZendevio.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        CType(Me.tbUserAccess, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tbUserAccess As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents UserAccess_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _UserAccess_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _UserAccess_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _UserAccess_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _UserAccess_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents gbxZendevio As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPostCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel23 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSignIn As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCounty As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDisplayName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel21 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTown As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblFirstName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel19 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAddressLine2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLastName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel17 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAddressLine1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPhoneNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel15 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMobile As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblContactEmail As Infragistics.Win.Misc.UltraLabel
End Class
