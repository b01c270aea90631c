<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUser
    Inherits frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents txtUserLogonID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtJobTitle As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents gbxAvailableGroups As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbxAllocatedGroups As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents btnAddAll As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemove As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemoveAll As Infragistics.Win.Misc.UltraButton
    Friend WithEvents lvAllocatedGroups As System.Windows.Forms.ListView
    Friend WithEvents GroupName As System.Windows.Forms.ColumnHeader
    Friend WithEvents allocGroupName As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvAvailableGroups As System.Windows.Forms.ListView
    Friend WithEvents GroupImageList As System.Windows.Forms.ImageList
    Friend WithEvents Label4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLogin As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblJobTitle As Infragistics.Win.Misc.UltraLabel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Users Windows Login name", Infragistics.Win.ToolTipImage.Default, "Windows Login", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Users Windows Login name", Infragistics.Win.ToolTipImage.Default, "Windows Login", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "DBS Check Reference Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "DBS Check Reference Number", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Disclosure and Barring Service Check Completed", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Disclosure and Barring Service Check Submitted", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Disclosure and Barring Service Check Completed", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo24 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Disclosure and Barring Service Check Submitted", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the users Job Title", Infragistics.Win.ToolTipImage.Default, "Job Title", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Users Windows Login name", Infragistics.Win.ToolTipImage.Default, "Windows Login", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Users Windows Login name", Infragistics.Win.ToolTipImage.Default, "Windows Login", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the users Job Title", Infragistics.Win.ToolTipImage.Default, "Job Title", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("This is the users Profile Picture", Infragistics.Win.ToolTipImage.Default, "Profile Picture", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click here to allocate the user to all user groups", Infragistics.Win.ToolTipImage.Default, "Add All User Groups", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("These are the User Groups allocated to the user", Infragistics.Win.ToolTipImage.Default, "Allocated User Groups", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUser))
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("These are the User Groups that can be added to the user", Infragistics.Win.ToolTipImage.Default, "Available User Groups", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click here to remove the user from all User Groups", Infragistics.Win.ToolTipImage.Default, "Remove All User Groups", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click here to remove the user from a User Group.", Infragistics.Win.ToolTipImage.Default, "Remove User Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click here to allocate a user group to the user", Infragistics.Win.ToolTipImage.Default, "Add User Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo29 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the users Email address", Infragistics.Win.ToolTipImage.Default, "Email Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo25 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the users Email address", Infragistics.Win.ToolTipImage.Default, "Email Address", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click here to select a Profile Picture", Infragistics.Win.ToolTipImage.Default, "Select Profile Pic", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click here to delete the users current Profile Picture", Infragistics.Win.ToolTipImage.Default, "Delete Profile Picture", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Users Name", Infragistics.Win.ToolTipImage.Default, "User Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the Users Name", Infragistics.Win.ToolTipImage.Default, "User Name", Infragistics.Win.DefaultableBoolean.[Default])
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl1_Fill_Panel = New System.Windows.Forms.Panel()
        Me.pnlDetails = New System.Windows.Forms.Panel()
        Me.txtUserTelephone = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtDBSCheckRef = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpDBSCheckSubmitted = New Tortenix.Dashboard.TortenixDatePicker()
        Me.dtpDBSCheck = New Tortenix.Dashboard.TortenixDatePicker()
        Me.lblPoliceCheckSubmit = New Infragistics.Win.Misc.UltraLabel()
        Me.txtJobTitle = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtUserLogonID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblLogin = New Infragistics.Win.Misc.UltraLabel()
        Me.pbxPhoto = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.lblJobTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.pnlUserGroups = New System.Windows.Forms.Panel()
        Me.btnAddAll = New Infragistics.Win.Misc.UltraButton()
        Me.gbxAllocatedGroups = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lvAllocatedGroups = New System.Windows.Forms.ListView()
        Me.allocGroupName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.gbxAvailableGroups = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lvAvailableGroups = New System.Windows.Forms.ListView()
        Me.GroupName = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btnRemoveAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemove = New Infragistics.Win.Misc.UltraButton()
        Me.btnAdd = New Infragistics.Win.Misc.UltraButton()
        Me.txtEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label5 = New Infragistics.Win.Misc.UltraLabel()
        Me.btnPhoto = New Infragistics.Win.Misc.UltraButton()
        Me.btnDeletePhoto = New Infragistics.Win.Misc.UltraButton()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixHTML1 = New Tortenix.CoreV4.TortenixHTML()
        Me.Label4 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.txtUserName = New Tortenix.CoreV4.TortenixName()
        Me.frmBase_Fill_Panel_Fill_Panel = New System.Windows.Forms.Panel()
        Me.tbUser = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixProspectus_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixProspectus_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixProspectus_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.UltraTabPageControl1_Fill_Panel.SuspendLayout()
        Me.pnlDetails.SuspendLayout()
        CType(Me.txtUserTelephone, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDBSCheckRef, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtJobTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUserLogonID, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlUserGroups.SuspendLayout()
        CType(Me.gbxAllocatedGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxAllocatedGroups.SuspendLayout()
        CType(Me.gbxAvailableGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxAvailableGroups.SuspendLayout()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.frmBase_Fill_Panel_Fill_Panel.SuspendLayout()
        CType(Me.tbUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.frmBase_Fill_Panel_Fill_Panel)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 307)
        Me.frmBase_Fill_Panel.Margin = New System.Windows.Forms.Padding(12)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1652, 878)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.UltraTabPageControl1_Fill_Panel)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 34)
        Me.UltraTabPageControl1.Margin = New System.Windows.Forms.Padding(6)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(1604, 723)
        '
        'UltraTabPageControl1_Fill_Panel
        '
        Me.UltraTabPageControl1_Fill_Panel.Controls.Add(Me.pnlDetails)
        Me.UltraTabPageControl1_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.UltraTabPageControl1_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabPageControl1_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1_Fill_Panel.Margin = New System.Windows.Forms.Padding(6)
        Me.UltraTabPageControl1_Fill_Panel.Name = "UltraTabPageControl1_Fill_Panel"
        Me.UltraTabPageControl1_Fill_Panel.Size = New System.Drawing.Size(1604, 723)
        Me.InboxControlStyler1.SetStyleSettings(Me.UltraTabPageControl1_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.UltraTabPageControl1_Fill_Panel.TabIndex = 0
        '
        'pnlDetails
        '
        Me.pnlDetails.Controls.Add(Me.txtUserTelephone)
        Me.pnlDetails.Controls.Add(Me.UltraLabel3)
        Me.pnlDetails.Controls.Add(Me.txtDBSCheckRef)
        Me.pnlDetails.Controls.Add(Me.UltraLabel1)
        Me.pnlDetails.Controls.Add(Me.Label1)
        Me.pnlDetails.Controls.Add(Me.dtpDBSCheckSubmitted)
        Me.pnlDetails.Controls.Add(Me.dtpDBSCheck)
        Me.pnlDetails.Controls.Add(Me.lblPoliceCheckSubmit)
        Me.pnlDetails.Controls.Add(Me.txtJobTitle)
        Me.pnlDetails.Controls.Add(Me.txtUserLogonID)
        Me.pnlDetails.Controls.Add(Me.lblLogin)
        Me.pnlDetails.Controls.Add(Me.pbxPhoto)
        Me.pnlDetails.Controls.Add(Me.lblJobTitle)
        Me.pnlDetails.Controls.Add(Me.UltraLabel2)
        Me.pnlDetails.Controls.Add(Me.pnlUserGroups)
        Me.pnlDetails.Controls.Add(Me.txtEmail)
        Me.pnlDetails.Controls.Add(Me.Label5)
        Me.pnlDetails.Controls.Add(Me.btnPhoto)
        Me.pnlDetails.Controls.Add(Me.btnDeletePhoto)
        Me.pnlDetails.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDetails.Location = New System.Drawing.Point(0, 0)
        Me.pnlDetails.Margin = New System.Windows.Forms.Padding(6)
        Me.pnlDetails.Name = "pnlDetails"
        Me.pnlDetails.Size = New System.Drawing.Size(1604, 723)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlDetails, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlDetails.TabIndex = 10
        '
        'txtUserTelephone
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtUserTelephone, Tortenix.CoreV4.EnableType.[Default])
        Me.txtUserTelephone.Location = New System.Drawing.Point(290, 227)
        Me.txtUserTelephone.Margin = New System.Windows.Forms.Padding(6)
        Me.txtUserTelephone.MaxLength = 50
        Me.txtUserTelephone.Name = "txtUserTelephone"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtUserTelephone, 2)
        Me.txtUserTelephone.Size = New System.Drawing.Size(596, 34)
        Me.txtUserTelephone.TabIndex = 103
        UltraToolTipInfo1.ToolTipText = "Enter the Users Windows Login name"
        UltraToolTipInfo1.ToolTipTitle = "Windows Login"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtUserTelephone, UltraToolTipInfo1)
        '
        'UltraLabel3
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance5
        Me.UltraLabel3.Location = New System.Drawing.Point(72, 233)
        Me.UltraLabel3.Margin = New System.Windows.Forms.Padding(6)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(200, 44)
        Me.UltraLabel3.TabIndex = 102
        Me.UltraLabel3.Text = "Telephone:"
        UltraToolTipInfo2.ToolTipText = "Enter the Users Windows Login name"
        UltraToolTipInfo2.ToolTipTitle = "Windows Login"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel3, UltraToolTipInfo2)
        '
        'txtDBSCheckRef
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtDBSCheckRef, Tortenix.CoreV4.EnableType.[Default])
        Me.txtDBSCheckRef.Location = New System.Drawing.Point(1258, 183)
        Me.txtDBSCheckRef.Margin = New System.Windows.Forms.Padding(6)
        Me.txtDBSCheckRef.MaxLength = 30
        Me.txtDBSCheckRef.Name = "txtDBSCheckRef"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtDBSCheckRef, 2)
        Me.txtDBSCheckRef.Size = New System.Drawing.Size(260, 34)
        Me.txtDBSCheckRef.TabIndex = 99
        UltraToolTipInfo12.ToolTipTextFormatted = "Enter the reference number that<br/>the DBS have assigned to this<br/>teacher's " & _
            "CRB check.<br/>"
        UltraToolTipInfo12.ToolTipTitle = "DBS Check Reference Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtDBSCheckRef, UltraToolTipInfo12)
        '
        'UltraLabel1
        '
        Appearance6.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance6
        Me.UltraLabel1.Location = New System.Drawing.Point(966, 192)
        Me.UltraLabel1.Margin = New System.Windows.Forms.Padding(6)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(278, 27)
        Me.UltraLabel1.TabIndex = 101
        Me.UltraLabel1.Text = "DBS Check Ref:"
        UltraToolTipInfo4.ToolTipTextFormatted = "Enter the reference number that<br/>the DBS have assigned to this<br/>teacher's " & _
            "CRB check.<br/>"
        UltraToolTipInfo4.ToolTipTitle = "DBS Check Reference Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel1, UltraToolTipInfo4)
        '
        'Label1
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.Label1.Appearance = Appearance10
        Me.Label1.Location = New System.Drawing.Point(966, 135)
        Me.Label1.Margin = New System.Windows.Forms.Padding(6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(278, 37)
        Me.Label1.TabIndex = 96
        Me.Label1.Text = "DBS Check Completed:"
        UltraToolTipInfo9.ToolTipTextFormatted = "Tick the box and enter the date on which<br/>this teacher's DBS check is returne" & _
            "d.<br/>"
        UltraToolTipInfo9.ToolTipTitle = "Disclosure and Barring Service Check Completed"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label1, UltraToolTipInfo9)
        '
        'dtpDBSCheckSubmitted
        '
        Me.dtpDBSCheckSubmitted.BackColor = System.Drawing.Color.Transparent
        Me.dtpDBSCheckSubmitted.Checked = True
        Me.dtpDBSCheckSubmitted.Location = New System.Drawing.Point(1256, 62)
        Me.dtpDBSCheckSubmitted.Margin = New System.Windows.Forms.Padding(12)
        Me.dtpDBSCheckSubmitted.Name = "dtpDBSCheckSubmitted"
        Me.dtpDBSCheckSubmitted.Size = New System.Drawing.Size(262, 54)
        Me.dtpDBSCheckSubmitted.TabIndex = 97
        UltraToolTipInfo22.ToolTipTextFormatted = "Tick the box and enter a date when you <br/>submit this teacher's DRS check form." & _
            "<br/>"
        UltraToolTipInfo22.ToolTipTitle = "Disclosure and Barring Service Check Submitted"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpDBSCheckSubmitted, UltraToolTipInfo22)
        Me.dtpDBSCheckSubmitted.Value = New Date(2010, 8, 3, 0, 0, 0, 0)
        '
        'dtpDBSCheck
        '
        Me.dtpDBSCheck.BackColor = System.Drawing.Color.Transparent
        Me.dtpDBSCheck.Checked = True
        Me.dtpDBSCheck.Location = New System.Drawing.Point(1256, 117)
        Me.dtpDBSCheck.Margin = New System.Windows.Forms.Padding(12)
        Me.dtpDBSCheck.Name = "dtpDBSCheck"
        Me.dtpDBSCheck.Size = New System.Drawing.Size(262, 54)
        Me.dtpDBSCheck.TabIndex = 98
        UltraToolTipInfo23.ToolTipTextFormatted = "Tick the box and enter the date on which<br/>this teacher's DBS check is returne" & _
            "d.<br/>"
        UltraToolTipInfo23.ToolTipTitle = "Disclosure and Barring Service Check Completed"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpDBSCheck, UltraToolTipInfo23)
        Me.dtpDBSCheck.Value = New Date(2010, 8, 3, 0, 0, 0, 0)
        '
        'lblPoliceCheckSubmit
        '
        Appearance18.TextHAlignAsString = "Right"
        Me.lblPoliceCheckSubmit.Appearance = Appearance18
        Me.lblPoliceCheckSubmit.Location = New System.Drawing.Point(986, 79)
        Me.lblPoliceCheckSubmit.Margin = New System.Windows.Forms.Padding(6)
        Me.lblPoliceCheckSubmit.Name = "lblPoliceCheckSubmit"
        Me.lblPoliceCheckSubmit.Size = New System.Drawing.Size(258, 37)
        Me.lblPoliceCheckSubmit.TabIndex = 100
        Me.lblPoliceCheckSubmit.Text = "DBS Check Submitted:"
        UltraToolTipInfo24.ToolTipTextFormatted = "Tick the box and enter a date when you <br/>submit this teacher's DBS check form." & _
            "<br/>"
        UltraToolTipInfo24.ToolTipTitle = "Disclosure and Barring Service Check Submitted"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblPoliceCheckSubmit, UltraToolTipInfo24)
        '
        'txtJobTitle
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtJobTitle, Tortenix.CoreV4.EnableType.[Default])
        Me.txtJobTitle.Location = New System.Drawing.Point(290, 71)
        Me.txtJobTitle.Margin = New System.Windows.Forms.Padding(6)
        Me.txtJobTitle.MaxLength = 60
        Me.txtJobTitle.Name = "txtJobTitle"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtJobTitle, 2)
        Me.txtJobTitle.Size = New System.Drawing.Size(596, 34)
        Me.txtJobTitle.TabIndex = 15
        UltraToolTipInfo26.ToolTipText = "Enter the users Job Title"
        UltraToolTipInfo26.ToolTipTitle = "Job Title"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtJobTitle, UltraToolTipInfo26)
        '
        'txtUserLogonID
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtUserLogonID, Tortenix.CoreV4.EnableType.[Default])
        Me.txtUserLogonID.Location = New System.Drawing.Point(290, 175)
        Me.txtUserLogonID.Margin = New System.Windows.Forms.Padding(6)
        Me.txtUserLogonID.MaxLength = 50
        Me.txtUserLogonID.Name = "txtUserLogonID"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtUserLogonID, 2)
        Me.txtUserLogonID.Size = New System.Drawing.Size(596, 34)
        Me.txtUserLogonID.TabIndex = 25
        UltraToolTipInfo6.ToolTipText = "Enter the Users Windows Login name"
        UltraToolTipInfo6.ToolTipTitle = "Windows Login"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtUserLogonID, UltraToolTipInfo6)
        '
        'lblLogin
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.lblLogin.Appearance = Appearance7
        Me.lblLogin.Location = New System.Drawing.Point(72, 181)
        Me.lblLogin.Margin = New System.Windows.Forms.Padding(6)
        Me.lblLogin.Name = "lblLogin"
        Me.lblLogin.Size = New System.Drawing.Size(200, 44)
        Me.lblLogin.TabIndex = 23
        Me.lblLogin.Text = "Windows Login:"
        UltraToolTipInfo7.ToolTipText = "Enter the Users Windows Login name"
        UltraToolTipInfo7.ToolTipTitle = "Windows Login"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLogin, UltraToolTipInfo7)
        '
        'pbxPhoto
        '
        Me.pbxPhoto.BackColor = System.Drawing.Color.White
        Me.pbxPhoto.BorderShadowColor = System.Drawing.Color.Empty
        Me.pbxPhoto.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.pbxPhoto.DrawBorderShadow = True
        Me.pbxPhoto.Location = New System.Drawing.Point(1256, 267)
        Me.pbxPhoto.MaintainAspectRatio = False
        Me.pbxPhoto.Margin = New System.Windows.Forms.Padding(6)
        Me.pbxPhoto.Name = "pbxPhoto"
        Me.pbxPhoto.Size = New System.Drawing.Size(258, 250)
        Me.pbxPhoto.TabIndex = 52
        '
        'lblJobTitle
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.lblJobTitle.Appearance = Appearance9
        Me.lblJobTitle.Location = New System.Drawing.Point(166, 79)
        Me.lblJobTitle.Margin = New System.Windows.Forms.Padding(6)
        Me.lblJobTitle.Name = "lblJobTitle"
        Me.lblJobTitle.Size = New System.Drawing.Size(112, 44)
        Me.lblJobTitle.TabIndex = 21
        Me.lblJobTitle.Text = "Job Title:"
        UltraToolTipInfo10.ToolTipText = "Enter the users Job Title"
        UltraToolTipInfo10.ToolTipTitle = "Job Title"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblJobTitle, UltraToolTipInfo10)
        '
        'UltraLabel2
        '
        Appearance12.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance12
        Me.UltraLabel2.Location = New System.Drawing.Point(1146, 263)
        Me.UltraLabel2.Margin = New System.Windows.Forms.Padding(6)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(98, 44)
        Me.UltraLabel2.TabIndex = 95
        Me.UltraLabel2.Text = "Photo:"
        UltraToolTipInfo20.ToolTipText = "This is the users Profile Picture"
        UltraToolTipInfo20.ToolTipTitle = "Profile Picture"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel2, UltraToolTipInfo20)
        '
        'pnlUserGroups
        '
        Me.pnlUserGroups.Controls.Add(Me.btnAddAll)
        Me.pnlUserGroups.Controls.Add(Me.gbxAllocatedGroups)
        Me.pnlUserGroups.Controls.Add(Me.gbxAvailableGroups)
        Me.pnlUserGroups.Controls.Add(Me.btnRemoveAll)
        Me.pnlUserGroups.Controls.Add(Me.btnRemove)
        Me.pnlUserGroups.Controls.Add(Me.btnAdd)
        Me.pnlUserGroups.Location = New System.Drawing.Point(78, 310)
        Me.pnlUserGroups.Margin = New System.Windows.Forms.Padding(6)
        Me.pnlUserGroups.Name = "pnlUserGroups"
        Me.pnlUserGroups.Size = New System.Drawing.Size(1042, 421)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlUserGroups, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlUserGroups.TabIndex = 55
        '
        'btnAddAll
        '
        Me.btnAddAll.Location = New System.Drawing.Point(418, 123)
        Me.btnAddAll.Margin = New System.Windows.Forms.Padding(6)
        Me.btnAddAll.Name = "btnAddAll"
        Me.btnAddAll.Size = New System.Drawing.Size(206, 44)
        Me.btnAddAll.TabIndex = 60
        Me.btnAddAll.Text = "Add All >>"
        UltraToolTipInfo17.ToolTipText = "Click here to allocate the user to all user groups"
        UltraToolTipInfo17.ToolTipTitle = "Add All User Groups"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnAddAll, UltraToolTipInfo17)
        '
        'gbxAllocatedGroups
        '
        Me.gbxAllocatedGroups.Controls.Add(Me.lvAllocatedGroups)
        Me.gbxAllocatedGroups.Location = New System.Drawing.Point(636, 12)
        Me.gbxAllocatedGroups.Margin = New System.Windows.Forms.Padding(6)
        Me.gbxAllocatedGroups.Name = "gbxAllocatedGroups"
        Me.gbxAllocatedGroups.Size = New System.Drawing.Size(400, 398)
        Me.gbxAllocatedGroups.TabIndex = 28
        Me.gbxAllocatedGroups.Text = "Allocated Groups"
        '
        'lvAllocatedGroups
        '
        Me.lvAllocatedGroups.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.allocGroupName})
        Me.lvAllocatedGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvAllocatedGroups.HideSelection = False
        Me.lvAllocatedGroups.Location = New System.Drawing.Point(3, 29)
        Me.lvAllocatedGroups.Margin = New System.Windows.Forms.Padding(6)
        Me.lvAllocatedGroups.Name = "lvAllocatedGroups"
        Me.lvAllocatedGroups.Size = New System.Drawing.Size(394, 366)
        Me.lvAllocatedGroups.SmallImageList = Me.GroupImageList
        Me.InboxControlStyler1.SetStyleSettings(Me.lvAllocatedGroups, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.lvAllocatedGroups.TabIndex = 0
        Me.lvAllocatedGroups.TabStop = False
        UltraToolTipInfo13.ToolTipText = "These are the User Groups allocated to the user"
        UltraToolTipInfo13.ToolTipTitle = "Allocated User Groups"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lvAllocatedGroups, UltraToolTipInfo13)
        Me.lvAllocatedGroups.UseCompatibleStateImageBehavior = False
        Me.lvAllocatedGroups.View = System.Windows.Forms.View.Details
        '
        'allocGroupName
        '
        Me.allocGroupName.Text = "Group Name"
        Me.allocGroupName.Width = 180
        '
        'GroupImageList
        '
        Me.GroupImageList.ImageStream = CType(resources.GetObject("GroupImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.GroupImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.GroupImageList.Images.SetKeyName(0, "RegisterKeys16.png")
        Me.GroupImageList.Images.SetKeyName(1, "RequiresAttention16.png")
        '
        'gbxAvailableGroups
        '
        Me.gbxAvailableGroups.Controls.Add(Me.lvAvailableGroups)
        Me.gbxAvailableGroups.Location = New System.Drawing.Point(6, 6)
        Me.gbxAvailableGroups.Margin = New System.Windows.Forms.Padding(6)
        Me.gbxAvailableGroups.Name = "gbxAvailableGroups"
        Me.gbxAvailableGroups.Size = New System.Drawing.Size(400, 404)
        Me.gbxAvailableGroups.TabIndex = 27
        Me.gbxAvailableGroups.Text = "Available Groups"
        '
        'lvAvailableGroups
        '
        Me.lvAvailableGroups.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GroupName})
        Me.lvAvailableGroups.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvAvailableGroups.HideSelection = False
        Me.lvAvailableGroups.Location = New System.Drawing.Point(3, 29)
        Me.lvAvailableGroups.Margin = New System.Windows.Forms.Padding(6)
        Me.lvAvailableGroups.Name = "lvAvailableGroups"
        Me.lvAvailableGroups.Size = New System.Drawing.Size(394, 372)
        Me.lvAvailableGroups.SmallImageList = Me.GroupImageList
        Me.InboxControlStyler1.SetStyleSettings(Me.lvAvailableGroups, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.lvAvailableGroups.TabIndex = 0
        Me.lvAvailableGroups.TabStop = False
        UltraToolTipInfo8.ToolTipText = "These are the User Groups that can be added to the user"
        UltraToolTipInfo8.ToolTipTitle = "Available User Groups"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lvAvailableGroups, UltraToolTipInfo8)
        Me.lvAvailableGroups.UseCompatibleStateImageBehavior = False
        Me.lvAvailableGroups.View = System.Windows.Forms.View.Details
        '
        'GroupName
        '
        Me.GroupName.Text = "Group Name"
        Me.GroupName.Width = 180
        '
        'btnRemoveAll
        '
        Me.btnRemoveAll.Location = New System.Drawing.Point(418, 290)
        Me.btnRemoveAll.Margin = New System.Windows.Forms.Padding(6)
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.Size = New System.Drawing.Size(206, 44)
        Me.btnRemoveAll.TabIndex = 75
        Me.btnRemoveAll.Text = "<< Remove All"
        UltraToolTipInfo18.ToolTipText = "Click here to remove the user from all User Groups"
        UltraToolTipInfo18.ToolTipTitle = "Remove All User Groups"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnRemoveAll, UltraToolTipInfo18)
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(418, 235)
        Me.btnRemove.Margin = New System.Windows.Forms.Padding(6)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(206, 44)
        Me.btnRemove.TabIndex = 70
        Me.btnRemove.Text = "< Remove"
        UltraToolTipInfo16.ToolTipText = "Click here to remove the user from a User Group."
        UltraToolTipInfo16.ToolTipTitle = "Remove User Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnRemove, UltraToolTipInfo16)
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(418, 179)
        Me.btnAdd.Margin = New System.Windows.Forms.Padding(6)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(206, 44)
        Me.btnAdd.TabIndex = 65
        Me.btnAdd.Text = "Add >"
        UltraToolTipInfo15.ToolTipText = "Click here to allocate a user group to the user"
        UltraToolTipInfo15.ToolTipTitle = "Add User Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnAdd, UltraToolTipInfo15)
        '
        'txtEmail
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtEmail, Tortenix.CoreV4.EnableType.[Default])
        Me.txtEmail.Location = New System.Drawing.Point(290, 123)
        Me.txtEmail.Margin = New System.Windows.Forms.Padding(6)
        Me.txtEmail.MaxLength = 128
        Me.txtEmail.Name = "txtEmail"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtEmail, 2)
        Me.txtEmail.Size = New System.Drawing.Size(596, 34)
        Me.txtEmail.TabIndex = 20
        UltraToolTipInfo29.ToolTipText = "Enter the users Email address"
        UltraToolTipInfo29.ToolTipTitle = "Email Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEmail, UltraToolTipInfo29)
        '
        'Label5
        '
        Appearance13.TextHAlignAsString = "Right"
        Me.Label5.Appearance = Appearance13
        Me.Label5.Location = New System.Drawing.Point(160, 131)
        Me.Label5.Margin = New System.Windows.Forms.Padding(6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 44)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "Email:"
        UltraToolTipInfo25.ToolTipText = "Enter the users Email address"
        UltraToolTipInfo25.ToolTipTitle = "Email Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label5, UltraToolTipInfo25)
        '
        'btnPhoto
        '
        Me.btnPhoto.Location = New System.Drawing.Point(1526, 265)
        Me.btnPhoto.Margin = New System.Windows.Forms.Padding(6)
        Me.btnPhoto.Name = "btnPhoto"
        Me.btnPhoto.Size = New System.Drawing.Size(58, 44)
        Me.btnPhoto.TabIndex = 80
        Me.btnPhoto.Text = "...."
        UltraToolTipInfo19.ToolTipText = "Click here to select a Profile Picture"
        UltraToolTipInfo19.ToolTipTitle = "Select Profile Pic"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnPhoto, UltraToolTipInfo19)
        '
        'btnDeletePhoto
        '
        Appearance14.ImageHAlign = Infragistics.Win.HAlign.Center
        Appearance14.ImageVAlign = Infragistics.Win.VAlign.Middle
        Me.btnDeletePhoto.Appearance = Appearance14
        Me.btnDeletePhoto.Location = New System.Drawing.Point(1526, 321)
        Me.btnDeletePhoto.Margin = New System.Windows.Forms.Padding(6)
        Me.btnDeletePhoto.Name = "btnDeletePhoto"
        Me.btnDeletePhoto.Size = New System.Drawing.Size(58, 44)
        Me.btnDeletePhoto.TabIndex = 85
        UltraToolTipInfo21.ToolTipText = "Click here to delete the users current Profile Picture"
        UltraToolTipInfo21.ToolTipTitle = "Delete Profile Picture"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnDeletePhoto, UltraToolTipInfo21)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.TortenixHTML1)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Margin = New System.Windows.Forms.Padding(6)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1604, 723)
        '
        'TortenixHTML1
        '
        Me.TortenixHTML1.BodyBackgroundColor = System.Drawing.Color.White
        Me.TortenixHTML1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixHTML1.EditorBackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TortenixHTML1.EditorForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.TortenixHTML1.FontName = Nothing
        Me.TortenixHTML1.Html = "<HTML></HTML>" & Global.Microsoft.VisualBasic.ChrW(0)
        Me.TortenixHTML1.HTMLFileLocation = ""
        Me.TortenixHTML1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixHTML1.Margin = New System.Windows.Forms.Padding(12)
        Me.TortenixHTML1.Name = "TortenixHTML1"
        Me.TortenixHTML1.ProcessInlineImages = Tortenix.CoreV4.ProcessInlineImages.[Default]
        Me.TortenixHTML1.ShowFieldOptions = False
        Me.TortenixHTML1.ShowTextLibrary = False
        Me.TortenixHTML1.Size = New System.Drawing.Size(1604, 723)
        Me.TortenixHTML1.TabIndex = 0
        '
        'Label4
        '
        Appearance16.TextHAlignAsString = "Right"
        Appearance16.TextVAlignAsString = "Middle"
        Me.Label4.Appearance = Appearance16
        Me.Label4.Location = New System.Drawing.Point(24, 19)
        Me.Label4.Margin = New System.Windows.Forms.Padding(6)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(200, 33)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "User Name:"
        UltraToolTipInfo3.ToolTipText = "Enter the Users Name"
        UltraToolTipInfo3.ToolTipTitle = "User Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label4, UltraToolTipInfo3)
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.UltraTabControl1.Location = New System.Drawing.Point(20, 63)
        Me.UltraTabControl1.Margin = New System.Windows.Forms.Padding(6)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(1608, 760)
        Me.UltraTabControl1.TabIndex = 8
        UltraTab2.Key = "Details"
        UltraTab2.TabPage = Me.UltraTabPageControl1
        UltraTab2.Text = "Details"
        UltraTab1.Key = "Signature"
        UltraTab1.TabPage = Me.UltraTabPageControl2
        UltraTab1.Text = "Signature"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2, UltraTab1})
        Me.UltraTabControl1.TabStop = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Margin = New System.Windows.Forms.Padding(6)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1604, 723)
        '
        'txtUserName
        '
        Me.txtUserName.AllowSwitch = False
        Me.txtUserName.BackColor = System.Drawing.Color.Transparent
        Me.PadlockExtender1.SetEnablePadlock(Me.txtUserName, Tortenix.CoreV4.EnableType.[Default])
        Me.txtUserName.FirstName = Nothing
        Me.txtUserName.LastName = Nothing
        Me.txtUserName.Location = New System.Drawing.Point(240, 15)
        Me.txtUserName.Margin = New System.Windows.Forms.Padding(6)
        Me.txtUserName.MiddleName = Nothing
        Me.txtUserName.Name = "txtUserName"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtUserName, 2)
        Me.txtUserName.PupilDOBRequiredForExternalLookup = False
        Me.txtUserName.Size = New System.Drawing.Size(250, 22)
        Me.txtUserName.TabIndex = 5
        Me.txtUserName.Title = Nothing
        UltraToolTipInfo11.ToolTipText = "Enter the Users Name"
        UltraToolTipInfo11.ToolTipTitle = "User Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtUserName, UltraToolTipInfo11)
        Me.txtUserName.UseExternalLookup = False
        Me.txtUserName.UseTitle = True
        '
        'frmBase_Fill_Panel_Fill_Panel
        '
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.txtUserName)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.Label4)
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.UltraTabControl1)
        Me.frmBase_Fill_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.frmBase_Fill_Panel_Fill_Panel.Margin = New System.Windows.Forms.Padding(6)
        Me.frmBase_Fill_Panel_Fill_Panel.Name = "frmBase_Fill_Panel_Fill_Panel"
        Me.frmBase_Fill_Panel_Fill_Panel.Size = New System.Drawing.Size(1652, 878)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel_Fill_Panel.TabIndex = 0
        '
        'tbUser
        '
        Me.tbUser.DesignerFlags = 1
        Me.tbUser.DockWithinContainer = Me.frmBase_Fill_Panel
        Me.tbUser.Office2007UICompatibility = False
        Me.tbUser.ShowFullMenusDelay = 500
        '
        '_TortenixProspectus_Toolbars_Dock_Area_Top
        '
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 264)
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.Margin = New System.Windows.Forms.Padding(6)
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.Name = "_TortenixProspectus_Toolbars_Dock_Area_Top"
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1652, 43)
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbUser
        '
        '_TortenixProspectus_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 1185)
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.Margin = New System.Windows.Forms.Padding(6)
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.Name = "_TortenixProspectus_Toolbars_Dock_Area_Bottom"
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1652, 0)
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbUser
        '
        '_TortenixProspectus_Toolbars_Dock_Area_Left
        '
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 307)
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.Margin = New System.Windows.Forms.Padding(6)
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.Name = "_TortenixProspectus_Toolbars_Dock_Area_Left"
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 878)
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbUser
        '
        '_TortenixProspectus_Toolbars_Dock_Area_Right
        '
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1652, 307)
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.Margin = New System.Windows.Forms.Padding(6)
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.Name = "_TortenixProspectus_Toolbars_Dock_Area_Right"
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 878)
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbUser
        '
        'frmUser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.ClientSize = New System.Drawing.Size(1652, 1233)
        Me.Controls.Add(Me._TortenixProspectus_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixProspectus_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixProspectus_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TortenixProspectus_Toolbars_Dock_Area_Top)
        Me.Margin = New System.Windows.Forms.Padding(24, 23, 24, 23)
        Me.Name = "frmUser"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Users"
        Me.Controls.SetChildIndex(Me._TortenixProspectus_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me._TortenixProspectus_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._TortenixProspectus_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._TortenixProspectus_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmBase_Fill_Panel, 0)
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1_Fill_Panel.ResumeLayout(False)
        Me.pnlDetails.ResumeLayout(False)
        Me.pnlDetails.PerformLayout()
        CType(Me.txtUserTelephone, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDBSCheckRef, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtJobTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUserLogonID, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlUserGroups.ResumeLayout(False)
        CType(Me.gbxAllocatedGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxAllocatedGroups.ResumeLayout(False)
        CType(Me.gbxAvailableGroups, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxAvailableGroups.ResumeLayout(False)
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.frmBase_Fill_Panel_Fill_Panel.ResumeLayout(False)
        CType(Me.tbUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnPhoto As Infragistics.Win.Misc.UltraButton
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents pbxPhoto As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents btnDeletePhoto As Infragistics.Win.Misc.UltraButton
    Friend WithEvents pnlUserGroups As System.Windows.Forms.Panel
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents pnlDetails As System.Windows.Forms.Panel
    Friend WithEvents txtUserName As Tortenix.CoreV4.TortenixName
    Friend WithEvents frmBase_Fill_Panel_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents UltraTabPageControl1_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents tbUser As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _TortenixProspectus_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixProspectus_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixProspectus_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixProspectus_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents TortenixHTML1 As Tortenix.CoreV4.TortenixHTML
    Friend WithEvents txtDBSCheckRef As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpDBSCheckSubmitted As Tortenix.Dashboard.TortenixDatePicker
    Friend WithEvents dtpDBSCheck As Tortenix.Dashboard.TortenixDatePicker
    Friend WithEvents lblPoliceCheckSubmit As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtUserTelephone As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
End Class
