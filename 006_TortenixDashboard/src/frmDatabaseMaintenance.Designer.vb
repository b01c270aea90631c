Imports Infragistics.Win.Misc
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabaseMaintenance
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatabaseMaintenance))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim StatusBarPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim StatusBarPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim StatusBarPanel3 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim OptimizationManager As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OptimizationManager")
        Dim PerformanceManager As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PerformanceManager")
        Dim DataManager As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DataManager")
        Dim Home As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim File As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim Exit1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim CompressPictures As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CompressPictures")
        Dim ConfigureDatabase As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ConfigureDatabase")
        Dim DisplayHelp As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayHelp")
        Dim Exit2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Exit")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ExportDatabase As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExportDatabase")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DataManager1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DataManager")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PerformanceManager1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PerformanceManager")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Network As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Network")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim SQLServer As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SQLServer")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PC As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("PC")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Database As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Database")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OptimizationManager1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OptimizationManager")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim DisplayHelp1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayHelp")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConfigureDatabase1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ConfigureDatabase")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Backup As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Backup")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim CleanDatabase As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CleanDatabase")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim CompressPictures1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CompressPictures")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pnlTortenix = New System.Windows.Forms.Panel()
        Me.UltraLabel32 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel34 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraPictureBox13 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraPictureBox5 = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel28 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblCompressPicturesProgress = New Infragistics.Win.Misc.UltraLabel()
        Me.btnCompressPictures = New Infragistics.Win.Misc.UltraButton()
        Me.UltraLabel23 = New Infragistics.Win.Misc.UltraLabel()
        Me.LoadingCircle = New Tortenix.CoreV4.LoadingCircle()
        Me.frmBase_Fill_Panel = New System.Windows.Forms.Panel()
        Me.tabControl = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.StatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me._frmBase_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager()
        Me._frmBase_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.BackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.Timer = New System.Windows.Forms.Timer()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        Me.pnlTortenix.SuspendLayout()
        Me.UltraTabPageControl7.SuspendLayout()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.tabControl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabControl.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBar.SuspendLayout()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.pnlTortenix)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraPictureBox5)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel28)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(846, 398)
        '
        'pnlTortenix
        '
        Me.pnlTortenix.BackColor = System.Drawing.Color.Transparent
        Me.pnlTortenix.Controls.Add(Me.UltraLabel32)
        Me.pnlTortenix.Controls.Add(Me.UltraLabel34)
        Me.pnlTortenix.Controls.Add(Me.UltraPictureBox13)
        Me.pnlTortenix.Location = New System.Drawing.Point(441, 75)
        Me.pnlTortenix.Name = "pnlTortenix"
        Me.pnlTortenix.Size = New System.Drawing.Size(363, 81)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlTortenix, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlTortenix.TabIndex = 44
        '
        'UltraLabel32
        '
        Appearance1.TextHAlignAsString = "Left"
        Me.UltraLabel32.Appearance = Appearance1
        Me.UltraLabel32.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel32.Location = New System.Drawing.Point(69, 3)
        Me.UltraLabel32.Name = "UltraLabel32"
        Me.UltraLabel32.Size = New System.Drawing.Size(223, 21)
        Me.UltraLabel32.TabIndex = 39
        Me.UltraLabel32.Text = "Configure Database"
        '
        'UltraLabel34
        '
        Appearance2.TextHAlignAsString = "Left"
        Me.UltraLabel34.Appearance = Appearance2
        Me.UltraLabel34.Location = New System.Drawing.Point(69, 30)
        Me.UltraLabel34.Name = "UltraLabel34"
        Me.UltraLabel34.Size = New System.Drawing.Size(290, 46)
        Me.UltraLabel34.TabIndex = 38
        Me.UltraLabel34.Text = "Redefine all Database Procedures, Indexes and Functions"
        '
        'UltraPictureBox13
        '
        Me.UltraPictureBox13.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox13.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox13.Image = CType(resources.GetObject("UltraPictureBox13.Image"), Object)
        Me.UltraPictureBox13.Location = New System.Drawing.Point(3, 3)
        Me.UltraPictureBox13.Name = "UltraPictureBox13"
        Me.UltraPictureBox13.Size = New System.Drawing.Size(47, 41)
        Me.UltraPictureBox13.TabIndex = 40
        '
        'UltraPictureBox5
        '
        Me.UltraPictureBox5.BackColor = System.Drawing.Color.Transparent
        Me.UltraPictureBox5.BorderShadowColor = System.Drawing.Color.Empty
        Me.UltraPictureBox5.Image = CType(resources.GetObject("UltraPictureBox5.Image"), Object)
        Me.UltraPictureBox5.Location = New System.Drawing.Point(39, 75)
        Me.UltraPictureBox5.Name = "UltraPictureBox5"
        Me.UltraPictureBox5.Size = New System.Drawing.Size(47, 41)
        Me.UltraPictureBox5.TabIndex = 43
        '
        'UltraLabel1
        '
        Appearance3.TextHAlignAsString = "Left"
        Me.UltraLabel1.Appearance = Appearance3
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(105, 75)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(223, 21)
        Me.UltraLabel1.TabIndex = 42
        Me.UltraLabel1.Text = "Compress Pictures"
        '
        'UltraLabel2
        '
        Appearance4.TextHAlignAsString = "Left"
        Me.UltraLabel2.Appearance = Appearance4
        Me.UltraLabel2.Location = New System.Drawing.Point(105, 102)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(290, 46)
        Me.UltraLabel2.TabIndex = 41
        Me.UltraLabel2.Text = "Reduce the size of your pictures and increase performance"
        '
        'UltraLabel28
        '
        Appearance5.TextHAlignAsString = "Left"
        Me.UltraLabel28.Appearance = Appearance5
        Me.UltraLabel28.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel28.Location = New System.Drawing.Point(37, 20)
        Me.UltraLabel28.Name = "UltraLabel28"
        Me.UltraLabel28.Size = New System.Drawing.Size(567, 49)
        Me.UltraLabel28.TabIndex = 22
        Me.UltraLabel28.Text = "The Data Manager provides access to Database management tools"
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.lblCompressPicturesProgress)
        Me.UltraTabPageControl7.Controls.Add(Me.btnCompressPictures)
        Me.UltraTabPageControl7.Controls.Add(Me.UltraLabel23)
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(854, 402)
        '
        'lblCompressPicturesProgress
        '
        Me.lblCompressPicturesProgress.Location = New System.Drawing.Point(29, 158)
        Me.lblCompressPicturesProgress.Name = "lblCompressPicturesProgress"
        Me.lblCompressPicturesProgress.Size = New System.Drawing.Size(760, 83)
        Me.lblCompressPicturesProgress.TabIndex = 41
        Me.lblCompressPicturesProgress.Text = "Progress"
        '
        'btnCompressPictures
        '
        Me.btnCompressPictures.Location = New System.Drawing.Point(28, 102)
        Me.btnCompressPictures.Name = "btnCompressPictures"
        Me.btnCompressPictures.Size = New System.Drawing.Size(75, 23)
        Me.btnCompressPictures.TabIndex = 40
        Me.btnCompressPictures.Text = "Start"
        '
        'UltraLabel23
        '
        Appearance6.TextHAlignAsString = "Left"
        Me.UltraLabel23.Appearance = Appearance6
        Me.UltraLabel23.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel23.Location = New System.Drawing.Point(28, 34)
        Me.UltraLabel23.Name = "UltraLabel23"
        Me.UltraLabel23.Size = New System.Drawing.Size(498, 62)
        Me.UltraLabel23.TabIndex = 39
        Me.UltraLabel23.Text = "This process will reduce the pictures you hold of Teachers and Pupils down the th" & _
    "e minimum size required.  This will reduce the time the system takes to read and" & _
    " save these types of records."
        '
        'LoadingCircle
        '
        Me.LoadingCircle.Active = False
        Me.LoadingCircle.BackColor = System.Drawing.Color.Transparent
        Me.LoadingCircle.Color = System.Drawing.Color.Green
        Me.LoadingCircle.InnerCircleRadius = 4
        Me.LoadingCircle.Location = New System.Drawing.Point(1, 3)
        Me.LoadingCircle.Name = "LoadingCircle"
        Me.LoadingCircle.NumberSpoke = 10
        Me.LoadingCircle.OuterCircleRadius = 8
        Me.LoadingCircle.RotationSpeed = 100
        Me.LoadingCircle.Size = New System.Drawing.Size(28, 21)
        Me.LoadingCircle.SpokeThickness = 2
        Me.LoadingCircle.StylePreset = Tortenix.CoreV4.LoadingCircle.StylePresets.MacOSX
        Me.InboxControlStyler1.SetStyleSettings(Me.LoadingCircle, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.LoadingCircle.TabIndex = 9
        Me.LoadingCircle.Text = "LoadingCircle1"
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.tabControl)
        Me.frmBase_Fill_Panel.Controls.Add(Me.StatusBar)
        Me.frmBase_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(4, 158)
        Me.frmBase_Fill_Panel.Name = "frmBase_Fill_Panel"
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(846, 423)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel.TabIndex = 0
        '
        'tabControl
        '
        Me.tabControl.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tabControl.Controls.Add(Me.UltraTabPageControl1)
        Me.tabControl.Controls.Add(Me.UltraTabPageControl7)
        Me.tabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabControl.Location = New System.Drawing.Point(0, 0)
        Me.tabControl.Name = "tabControl"
        Me.tabControl.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tabControl.Size = New System.Drawing.Size(846, 398)
        Me.tabControl.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Wizard
        Me.tabControl.TabIndex = 9
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "tab1"
        UltraTab2.TabPage = Me.UltraTabPageControl7
        UltraTab2.Text = "tab7"
        Me.tabControl.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(846, 398)
        '
        'StatusBar
        '
        Me.StatusBar.Controls.Add(Me.LoadingCircle)
        Me.StatusBar.Location = New System.Drawing.Point(0, 398)
        Me.StatusBar.Name = "StatusBar"
        StatusBarPanel1.Control = Me.LoadingCircle
        StatusBarPanel1.Key = "Animation"
        StatusBarPanel1.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ControlContainer
        StatusBarPanel1.Width = 30
        StatusBarPanel2.Key = "Text"
        StatusBarPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        StatusBarPanel3.Key = "Progress"
        StatusBarPanel3.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Adjustable
        StatusBarPanel3.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Progress
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {StatusBarPanel1, StatusBarPanel2, StatusBarPanel3})
        Me.StatusBar.Size = New System.Drawing.Size(846, 25)
        Me.StatusBar.TabIndex = 0
        Me.StatusBar.Text = "UltraStatusBar1"
        '
        '_frmBase_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 4
        Me._frmBase_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 158)
        Me._frmBase_Toolbars_Dock_Area_Left.Name = "_frmBase_Toolbars_Dock_Area_Left"
        Me._frmBase_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(4, 423)
        Me._frmBase_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(Tortenix.CoreV4.frmBase)
        Me.tbManager.IsGlassSupported = False
        Me.tbManager.Ribbon.ApplicationMenu.ToolAreaLeft.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {OptimizationManager, PerformanceManager, DataManager})
        Home.Caption = "Home"
        File.Caption = "File"
        Exit1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        CompressPictures.InstanceProps.IsFirstInGroup = True
        CompressPictures.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ConfigureDatabase.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        File.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Exit1, CompressPictures, ConfigureDatabase})
        Home.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {File})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {Home})
        Me.tbManager.Ribbon.TabItemToolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {DisplayHelp})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        Exit2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance7
        Exit2.SharedPropsInternal.Caption = "Exit"
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        ExportDatabase.SharedPropsInternal.AppearancesLarge.Appearance = Appearance8
        ExportDatabase.SharedPropsInternal.Caption = "Export Database"
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        DataManager1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance9
        DataManager1.SharedPropsInternal.Caption = "Data Manager"
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        PerformanceManager1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance10
        PerformanceManager1.SharedPropsInternal.Caption = "Performance Manager"
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        Network.SharedPropsInternal.AppearancesLarge.Appearance = Appearance11
        Network.SharedPropsInternal.Caption = "Network"
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        SQLServer.SharedPropsInternal.AppearancesLarge.Appearance = Appearance12
        SQLServer.SharedPropsInternal.Caption = "SQL Server"
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        PC.SharedPropsInternal.AppearancesLarge.Appearance = Appearance13
        PC.SharedPropsInternal.Caption = "PC"
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        Database.SharedPropsInternal.AppearancesLarge.Appearance = Appearance14
        Database.SharedPropsInternal.Caption = "Database"
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        OptimizationManager1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance15
        OptimizationManager1.SharedPropsInternal.Caption = "Optimization Manager"
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        DisplayHelp1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance16
        DisplayHelp1.SharedPropsInternal.Caption = "DisplayHelp"
        Appearance17.Image = My.Resources.Resources.Cogs32
        ConfigureDatabase1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance17
        ConfigureDatabase1.SharedPropsInternal.Caption = "Configure Database"
        Appearance18.Image = My.Resources.Resources.Backup32
        Backup.SharedPropsInternal.AppearancesLarge.Appearance = Appearance18
        Backup.SharedPropsInternal.Caption = "Backup Database"
        Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        CleanDatabase.SharedPropsInternal.AppearancesLarge.Appearance = Appearance19
        CleanDatabase.SharedPropsInternal.Caption = "Clean Database"
        Appearance20.Image = My.Resources.Resources.ResizeImage
        CompressPictures1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance20
        CompressPictures1.SharedPropsInternal.Caption = "Compress Pictures"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {Exit2, ExportDatabase, DataManager1, PerformanceManager1, Network, SQLServer, PC, Database, OptimizationManager1, DisplayHelp1, ConfigureDatabase1, Backup, CleanDatabase, CompressPictures1})
        '
        '_frmBase_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 4
        Me._frmBase_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(850, 158)
        Me._frmBase_Toolbars_Dock_Area_Right.Name = "_frmBase_Toolbars_Dock_Area_Right"
        Me._frmBase_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(4, 423)
        Me._frmBase_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_frmBase_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Toolbars_Dock_Area_Top.Name = "_frmBase_Toolbars_Dock_Area_Top"
        Me._frmBase_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(854, 158)
        Me._frmBase_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmBase_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 4
        Me._frmBase_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 581)
        Me._frmBase_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(854, 4)
        Me._frmBase_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'BackgroundWorker
        '
        Me.BackgroundWorker.WorkerReportsProgress = True
        Me.BackgroundWorker.WorkerSupportsCancellation = True
        '
        'Timer
        '
        Me.Timer.Interval = 1000
        '
        'frmDatabaseMaintenance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(854, 585)
        Me.Controls.Add(Me.frmBase_Fill_Panel)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Top)
        Me.Name = "frmDatabaseMaintenance"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Database Maintenance"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.pnlTortenix.ResumeLayout(False)
        Me.UltraTabPageControl7.ResumeLayout(False)
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.tabControl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabControl.ResumeLayout(False)
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBar.ResumeLayout(False)
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmBase_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents BackgroundWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents Timer As System.Windows.Forms.Timer
    Friend WithEvents LoadingCircle As Tortenix.CoreV4.LoadingCircle
    Friend WithEvents tabControl As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel28 As UltraLabel
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents UltraPictureBox13 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraLabel32 As UltraLabel
    Friend WithEvents UltraLabel34 As UltraLabel
    Friend WithEvents UltraPictureBox5 As Infragistics.Win.UltraWinEditors.UltraPictureBox
    Friend WithEvents UltraLabel1 As UltraLabel
    Friend WithEvents UltraLabel2 As UltraLabel
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents lblCompressPicturesProgress As UltraLabel
    Friend WithEvents btnCompressPictures As UltraButton
    Friend WithEvents UltraLabel23 As UltraLabel
    Friend WithEvents pnlTortenix As System.Windows.Forms.Panel
End Class
