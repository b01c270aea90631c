Imports Tortenix.CoreV4

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExternalPupilLookup
    Inherits frmReadOnlyBase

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
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click to create new pupil with details entered", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the date of birth to search for", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the first name to search for", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click to search for pupils with matching criteria", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the last name to search for", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click to create new pupil with details entered", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Click to search for pupils with matching criteria", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the unique pupil identifier to search for", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Pupils found in the External Source", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem18 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem19 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select whether to search by name and date of birth, or the unique pupil identifier", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Pupils found in the Ensemble Database", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnNew1 = New Infragistics.Win.Misc.UltraButton()
        Me.dtpDOB = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.txtFirstName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnSearch = New Infragistics.Win.Misc.UltraButton()
        Me.lblDob = New Infragistics.Win.Misc.UltraLabel()
        Me.lblFirstName = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLastName = New Infragistics.Win.Misc.UltraLabel()
        Me.txtLastName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.btnNew2 = New Infragistics.Win.Misc.UltraButton()
        Me.btnSearchUPID = New Infragistics.Win.Misc.UltraButton()
        Me.txtUPID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblUPID = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxPupil = New Infragistics.Win.Misc.UltraGroupBox()
        Me.tcSearchType = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.dgPupilsExternal = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.optSearchType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.gbxSearchType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.splitMain = New System.Windows.Forms.SplitContainer()
        Me.splitProperties = New System.Windows.Forms.SplitContainer()
        Me.splitResults = New System.Windows.Forms.SplitContainer()
        Me.dgPupilsInternal = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.pgPupils = New System.Windows.Forms.PropertyGrid()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.dtpDOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFirstName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLastName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.txtUPID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxPupil, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPupil.SuspendLayout()
        CType(Me.tcSearchType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcSearchType.SuspendLayout()
        CType(Me.dgPupilsExternal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSearchType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxSearchType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxSearchType.SuspendLayout()
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitMain.Panel1.SuspendLayout()
        Me.splitMain.Panel2.SuspendLayout()
        Me.splitMain.SuspendLayout()
        CType(Me.splitProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitProperties.Panel1.SuspendLayout()
        Me.splitProperties.Panel2.SuspendLayout()
        Me.splitProperties.SuspendLayout()
        CType(Me.splitResults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitResults.Panel1.SuspendLayout()
        Me.splitResults.Panel2.SuspendLayout()
        Me.splitResults.SuspendLayout()
        CType(Me.dgPupilsInternal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.splitMain)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(752, 389)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.btnNew1)
        Me.UltraTabPageControl1.Controls.Add(Me.dtpDOB)
        Me.UltraTabPageControl1.Controls.Add(Me.txtFirstName)
        Me.UltraTabPageControl1.Controls.Add(Me.btnSearch)
        Me.UltraTabPageControl1.Controls.Add(Me.lblDob)
        Me.UltraTabPageControl1.Controls.Add(Me.lblFirstName)
        Me.UltraTabPageControl1.Controls.Add(Me.lblLastName)
        Me.UltraTabPageControl1.Controls.Add(Me.txtLastName)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(556, 56)
        '
        'btnNew1
        '
        Me.btnNew1.Location = New System.Drawing.Point(453, 30)
        Me.btnNew1.Name = "btnNew1"
        Me.btnNew1.Size = New System.Drawing.Size(93, 23)
        Me.btnNew1.TabIndex = 6
        Me.btnNew1.Text = "New..."
        UltraToolTipInfo4.ToolTipText = "Click to create new pupil with details entered"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnNew1, UltraToolTipInfo4)
        Me.btnNew1.Visible = False
        '
        'dtpDOB
        '
        Me.dtpDOB.Location = New System.Drawing.Point(81, 27)
        Me.dtpDOB.Name = "dtpDOB"
        Me.dtpDOB.Size = New System.Drawing.Size(95, 21)
        Me.dtpDOB.TabIndex = 3
        UltraToolTipInfo3.ToolTipText = "Enter the date of birth to search for"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpDOB, UltraToolTipInfo3)
        Me.dtpDOB.Visible = False
        '
        'txtFirstName
        '
        Me.txtFirstName.Location = New System.Drawing.Point(81, 2)
        Me.txtFirstName.Name = "txtFirstName"
        Me.txtFirstName.Size = New System.Drawing.Size(197, 21)
        Me.txtFirstName.TabIndex = 1
        UltraToolTipInfo2.ToolTipText = "Enter the first name to search for"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtFirstName, UltraToolTipInfo2)
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(354, 30)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(93, 23)
        Me.btnSearch.TabIndex = 4
        Me.btnSearch.Text = "Search"
        UltraToolTipInfo1.ToolTipText = "Click to search for pupils with matching criteria"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnSearch, UltraToolTipInfo1)
        '
        'lblDob
        '
        Appearance16.TextHAlignAsString = "Right"
        Me.lblDob.Appearance = Appearance16
        Me.lblDob.Location = New System.Drawing.Point(3, 31)
        Me.lblDob.Name = "lblDob"
        Me.lblDob.Size = New System.Drawing.Size(72, 17)
        Me.lblDob.TabIndex = 5
        Me.lblDob.Text = "DOB"
        Me.lblDob.Visible = False
        '
        'lblFirstName
        '
        Appearance17.TextHAlignAsString = "Right"
        Me.lblFirstName.Appearance = Appearance17
        Me.lblFirstName.Location = New System.Drawing.Point(3, 6)
        Me.lblFirstName.Name = "lblFirstName"
        Me.lblFirstName.Size = New System.Drawing.Size(72, 17)
        Me.lblFirstName.TabIndex = 0
        Me.lblFirstName.Text = "First Name"
        '
        'lblLastName
        '
        Appearance18.TextHAlignAsString = "Right"
        Me.lblLastName.Appearance = Appearance18
        Me.lblLastName.Location = New System.Drawing.Point(284, 6)
        Me.lblLastName.Name = "lblLastName"
        Me.lblLastName.Size = New System.Drawing.Size(64, 17)
        Me.lblLastName.TabIndex = 1
        Me.lblLastName.Text = "Last Name"
        '
        'txtLastName
        '
        Me.txtLastName.Location = New System.Drawing.Point(354, 2)
        Me.txtLastName.Name = "txtLastName"
        Me.txtLastName.Size = New System.Drawing.Size(197, 21)
        Me.txtLastName.TabIndex = 2
        UltraToolTipInfo5.ToolTipText = "Enter the last name to search for"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtLastName, UltraToolTipInfo5)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.btnNew2)
        Me.UltraTabPageControl2.Controls.Add(Me.btnSearchUPID)
        Me.UltraTabPageControl2.Controls.Add(Me.txtUPID)
        Me.UltraTabPageControl2.Controls.Add(Me.lblUPID)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(556, 56)
        '
        'btnNew2
        '
        Me.btnNew2.Location = New System.Drawing.Point(453, 30)
        Me.btnNew2.Name = "btnNew2"
        Me.btnNew2.Size = New System.Drawing.Size(93, 23)
        Me.btnNew2.TabIndex = 7
        Me.btnNew2.Text = "New..."
        UltraToolTipInfo16.ToolTipText = "Click to create new pupil with details entered"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnNew2, UltraToolTipInfo16)
        Me.btnNew2.Visible = False
        '
        'btnSearchUPID
        '
        Me.btnSearchUPID.Location = New System.Drawing.Point(354, 30)
        Me.btnSearchUPID.Name = "btnSearchUPID"
        Me.btnSearchUPID.Size = New System.Drawing.Size(93, 23)
        Me.btnSearchUPID.TabIndex = 5
        Me.btnSearchUPID.Text = "Search"
        UltraToolTipInfo20.ToolTipText = "Click to search for pupils with matching criteria"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnSearchUPID, UltraToolTipInfo20)
        '
        'txtUPID
        '
        Me.txtUPID.Location = New System.Drawing.Point(81, 2)
        Me.txtUPID.Name = "txtUPID"
        Me.txtUPID.Size = New System.Drawing.Size(197, 21)
        Me.txtUPID.TabIndex = 3
        UltraToolTipInfo19.ToolTipText = "Enter the unique pupil identifier to search for"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtUPID, UltraToolTipInfo19)
        '
        'lblUPID
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblUPID.Appearance = Appearance2
        Me.lblUPID.Location = New System.Drawing.Point(28, 6)
        Me.lblUPID.Name = "lblUPID"
        Me.lblUPID.Size = New System.Drawing.Size(47, 17)
        Me.lblUPID.TabIndex = 2
        Me.lblUPID.Text = "UPID"
        '
        'gbxPupil
        '
        Me.gbxPupil.Controls.Add(Me.tcSearchType)
        Me.gbxPupil.Location = New System.Drawing.Point(123, 3)
        Me.gbxPupil.Name = "gbxPupil"
        Me.gbxPupil.Size = New System.Drawing.Size(568, 86)
        Me.gbxPupil.TabIndex = 1
        Me.gbxPupil.Text = "Pupil"
        '
        'tcSearchType
        '
        Appearance1.BackColor = System.Drawing.Color.Transparent
        Me.tcSearchType.Appearance = Appearance1
        Me.tcSearchType.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcSearchType.Controls.Add(Me.UltraTabPageControl1)
        Me.tcSearchType.Controls.Add(Me.UltraTabPageControl2)
        Me.tcSearchType.Location = New System.Drawing.Point(6, 21)
        Me.tcSearchType.Name = "tcSearchType"
        Me.tcSearchType.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcSearchType.Size = New System.Drawing.Size(556, 56)
        Me.tcSearchType.Style = CType(8, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
        Me.tcSearchType.TabIndex = 7
        UltraTab2.Key = "DOB"
        UltraTab2.TabPage = Me.UltraTabPageControl1
        UltraTab2.Text = "tab1"
        UltraTab1.Key = "UPID"
        UltraTab1.TabPage = Me.UltraTabPageControl2
        UltraTab1.Text = "tab2"
        Me.tcSearchType.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2, UltraTab1})
        Me.tcSearchType.UseAppStyling = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(556, 56)
        '
        'dgPupilsExternal
        '
        Me.dgPupilsExternal.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.dgPupilsExternal.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgPupilsExternal.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgPupilsExternal.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgPupilsExternal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgPupilsExternal.Location = New System.Drawing.Point(0, 0)
        Me.dgPupilsExternal.Name = "dgPupilsExternal"
        Me.dgPupilsExternal.Size = New System.Drawing.Size(752, 144)
        Me.dgPupilsExternal.TabIndex = 2
        Me.dgPupilsExternal.Text = "External Source - To select a pupil double click the pupil's row"
        UltraToolTipInfo18.ToolTipText = "Pupils found in the External Source"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dgPupilsExternal, UltraToolTipInfo18)
        '
        'optSearchType
        '
        Me.optSearchType.BorderStyle = CType(1, Infragistics.Win.UIElementBorderStyle)
        Me.optSearchType.CheckedIndex = 0
        ValueListItem18.DataValue = "D"c
        ValueListItem18.DisplayText = "Name & DOB"
        ValueListItem19.DataValue = "U"c
        ValueListItem19.DisplayText = "UPID"
        Me.optSearchType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem18, ValueListItem19})
        Me.optSearchType.ItemSpacingVertical = 8
        Me.optSearchType.Location = New System.Drawing.Point(12, 23)
        Me.optSearchType.Name = "optSearchType"
        Me.optSearchType.Size = New System.Drawing.Size(96, 43)
        Me.optSearchType.TabIndex = 5
        Me.optSearchType.Text = "Name & DOB"
        UltraToolTipInfo15.ToolTipText = "Select whether to search by name and date of birth, or the unique pupil identifie" & _
    "r"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optSearchType, UltraToolTipInfo15)
        '
        'gbxSearchType
        '
        Me.gbxSearchType.Controls.Add(Me.optSearchType)
        Me.gbxSearchType.Location = New System.Drawing.Point(3, 3)
        Me.gbxSearchType.Name = "gbxSearchType"
        Me.gbxSearchType.Size = New System.Drawing.Size(114, 86)
        Me.gbxSearchType.TabIndex = 6
        Me.gbxSearchType.Text = "Search by"
        '
        'splitMain
        '
        Me.splitMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.splitMain.Location = New System.Drawing.Point(0, 0)
        Me.splitMain.Name = "splitMain"
        Me.splitMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitMain.Panel1
        '
        Me.splitMain.Panel1.Controls.Add(Me.gbxSearchType)
        Me.splitMain.Panel1.Controls.Add(Me.gbxPupil)
        Me.InboxControlStyler1.SetStyleSettings(Me.splitMain.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'splitMain.Panel2
        '
        Me.splitMain.Panel2.Controls.Add(Me.splitProperties)
        Me.InboxControlStyler1.SetStyleSettings(Me.splitMain.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.splitMain.Size = New System.Drawing.Size(752, 389)
        Me.splitMain.SplitterDistance = 92
        Me.InboxControlStyler1.SetStyleSettings(Me.splitMain, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.splitMain.TabIndex = 7
        '
        'splitProperties
        '
        Me.splitProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitProperties.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.splitProperties.Location = New System.Drawing.Point(0, 0)
        Me.splitProperties.Name = "splitProperties"
        '
        'splitProperties.Panel1
        '
        Me.splitProperties.Panel1.Controls.Add(Me.splitResults)
        '
        'splitProperties.Panel2
        '
        Me.splitProperties.Panel2.Controls.Add(Me.pgPupils)
        Me.InboxControlStyler1.SetStyleSettings(Me.splitProperties.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.splitProperties.Panel2Collapsed = True
        Me.splitProperties.Size = New System.Drawing.Size(752, 293)
        Me.splitProperties.SplitterDistance = 502
        Me.InboxControlStyler1.SetStyleSettings(Me.splitProperties, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.splitProperties.TabIndex = 3
        '
        'splitResults
        '
        Me.splitResults.Dock = System.Windows.Forms.DockStyle.Fill
        Me.splitResults.Location = New System.Drawing.Point(0, 0)
        Me.splitResults.Name = "splitResults"
        Me.splitResults.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'splitResults.Panel1
        '
        Me.splitResults.Panel1.Controls.Add(Me.dgPupilsInternal)
        Me.InboxControlStyler1.SetStyleSettings(Me.splitResults.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'splitResults.Panel2
        '
        Me.splitResults.Panel2.Controls.Add(Me.dgPupilsExternal)
        Me.InboxControlStyler1.SetStyleSettings(Me.splitResults.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.splitResults.Size = New System.Drawing.Size(752, 293)
        Me.splitResults.SplitterDistance = 145
        Me.InboxControlStyler1.SetStyleSettings(Me.splitResults, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.splitResults.TabIndex = 3
        '
        'dgPupilsInternal
        '
        Me.dgPupilsInternal.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.dgPupilsInternal.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgPupilsInternal.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgPupilsInternal.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgPupilsInternal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgPupilsInternal.Location = New System.Drawing.Point(0, 0)
        Me.dgPupilsInternal.Name = "dgPupilsInternal"
        Me.dgPupilsInternal.Size = New System.Drawing.Size(752, 145)
        Me.dgPupilsInternal.TabIndex = 3
        Me.dgPupilsInternal.Text = "Ensemble Database - To select a pupil double click the pupil's row"
        UltraToolTipInfo17.ToolTipText = "Pupils found in the Ensemble Database"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dgPupilsInternal, UltraToolTipInfo17)
        '
        'pgPupils
        '
        Me.pgPupils.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pgPupils.Location = New System.Drawing.Point(0, 0)
        Me.pgPupils.Name = "pgPupils"
        Me.pgPupils.Size = New System.Drawing.Size(96, 100)
        Me.InboxControlStyler1.SetStyleSettings(Me.pgPupils, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pgPupils.TabIndex = 0
        '
        'frmExternalPupilLookup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(752, 571)
        Me.Name = "frmExternalPupilLookup"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "External Pupil Lookup"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.dtpDOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFirstName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLastName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.txtUPID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxPupil, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPupil.ResumeLayout(False)
        CType(Me.tcSearchType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcSearchType.ResumeLayout(False)
        CType(Me.dgPupilsExternal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSearchType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxSearchType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxSearchType.ResumeLayout(False)
        Me.splitMain.Panel1.ResumeLayout(False)
        Me.splitMain.Panel2.ResumeLayout(False)
        CType(Me.splitMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitMain.ResumeLayout(False)
        Me.splitProperties.Panel1.ResumeLayout(False)
        Me.splitProperties.Panel2.ResumeLayout(False)
        CType(Me.splitProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitProperties.ResumeLayout(False)
        Me.splitResults.Panel1.ResumeLayout(False)
        Me.splitResults.Panel2.ResumeLayout(False)
        CType(Me.splitResults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitResults.ResumeLayout(False)
        CType(Me.dgPupilsInternal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbxPupil As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents txtLastName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblLastName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblFirstName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dgPupilsExternal As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnSearch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents txtFirstName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents dtpDOB As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblDob As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optSearchType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents gbxSearchType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents tcSearchType As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtUPID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblUPID As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnSearchUPID As Infragistics.Win.Misc.UltraButton
    Friend WithEvents splitMain As System.Windows.Forms.SplitContainer
    Friend WithEvents splitProperties As System.Windows.Forms.SplitContainer
    Friend WithEvents pgPupils As System.Windows.Forms.PropertyGrid
    Friend WithEvents splitResults As System.Windows.Forms.SplitContainer
    Friend WithEvents dgPupilsInternal As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnNew1 As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnNew2 As Infragistics.Win.Misc.UltraButton
End Class
