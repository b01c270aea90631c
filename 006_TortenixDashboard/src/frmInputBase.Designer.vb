<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInputBase
    Inherits CoreV4.frmBase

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

    Friend WithEvents _frmBase_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Public WithEvents frmBase_Fill_Panel As System.Windows.Forms.Panel
    Private WithEvents tbInputBase As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents RibbonExtender As Tortenix.CoreV4.RibbonExtender
    Private WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("New")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveAndClose")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayHelp")
        Dim RibbonTab2 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("New")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveAndNew")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveAndClose")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Undo")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveAndClose")
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Undo")
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayHelp")
        Dim UltraToolbar6 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("Home")
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("New")
        Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveAndNew")
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveAndClose")
        Dim ButtonTool47 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Undo")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Capture")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim UltraToolbar7 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("File")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("File")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Capture")
        Dim PopupMenuTool7 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim ButtonTool48 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("New")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInputBase))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool49 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool50 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveAndNew")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool51 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveAndClose")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool52 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool53 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Undo")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool54 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CaptureAndPrint")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool55 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CaptureAndSave")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool56 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CaptureAndEmail")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool57 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayHelp")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool58 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TortenixOnTheWeb")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool59 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AboutTortenix")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool9 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("File")
        Dim ButtonTool60 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("New")
        Dim ButtonTool61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
        Dim ButtonTool62 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveAndNew")
        Dim ButtonTool63 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveAndClose")
        Dim ButtonTool64 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim PopupMenuTool10 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Edit")
        Dim ButtonTool65 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Undo")
        Dim PopupMenuTool11 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Capture")
        Dim ButtonTool66 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CaptureAndEmail")
        Dim ButtonTool67 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CaptureAndPrint")
        Dim ButtonTool68 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CaptureAndSave")
        Dim PopupMenuTool12 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim ButtonTool69 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayHelp")
        Dim ButtonTool70 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TortenixOnTheWeb")
        Dim ButtonTool71 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AboutTortenix")
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Me._frmBase_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbInputBase = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmBase_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.frmBase_Fill_Panel = New System.Windows.Forms.Panel()
        Me.RibbonExtender = New Tortenix.CoreV4.RibbonExtender(Me.components)
        Me.StatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbInputBase, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '_frmBase_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 164)
        Me._frmBase_Toolbars_Dock_Area_Left.Name = "_frmBase_Toolbars_Dock_Area_Left"
        Me._frmBase_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 242)
        Me._frmBase_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbInputBase
        '
        'tbInputBase
        '
        Me.tbInputBase.DesignerFlags = 1
        Me.tbInputBase.DockWithinContainer = Me
        Me.tbInputBase.DockWithinContainerBaseType = GetType(Tortenix.CoreV4.frmBase)
        Me.tbInputBase.IsGlassSupported = False
        Me.tbInputBase.Ribbon.ApplicationMenu.ToolAreaLeft.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool12, ButtonTool13, ButtonTool14})
        RibbonTab2.Caption = "Home"
        RibbonGroup3.Caption = "File"
        ButtonTool36.InstanceProps.IsFirstInGroup = True
        ButtonTool36.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool37.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool38.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool39.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool40.InstanceProps.IsFirstInGroup = True
        ButtonTool40.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool36, ButtonTool37, ButtonTool38, ButtonTool39, ButtonTool40})
        RibbonTab2.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup3})
        Me.tbInputBase.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab2})
        Me.tbInputBase.Ribbon.QuickAccessToolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool41, ButtonTool42})
        Me.tbInputBase.Ribbon.TabItemToolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool43})
        Me.tbInputBase.Ribbon.Visible = True
        Me.tbInputBase.RuntimeCustomizationOptions = Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions.None
        Me.tbInputBase.SaveSettingsFormat = Infragistics.Win.SaveSettingsFormat.Xml
        Me.tbInputBase.SettingsKey = "frmInputBase.Ribbon"
        Me.tbInputBase.ShowFullMenusDelay = 500
        Me.tbInputBase.Style = Infragistics.Win.UltraWinToolbars.ToolbarStyle.Office2007
        UltraToolbar6.DockedColumn = 0
        UltraToolbar6.DockedRow = 1
        UltraToolbar6.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool26, ButtonTool44, ButtonTool45, ButtonTool46, ButtonTool47, PopupMenuTool1, PopupMenuTool3})
        UltraToolbar6.Text = "Home"
        UltraToolbar7.DockedColumn = 0
        UltraToolbar7.DockedRow = 0
        UltraToolbar7.FloatingLocation = New System.Drawing.Point(310, 257)
        UltraToolbar7.FloatingSize = New System.Drawing.Size(142, 40)
        UltraToolbar7.IsMainMenuBar = True
        UltraToolbar7.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool4, PopupMenuTool5, PopupMenuTool6, PopupMenuTool7})
        UltraToolbar7.Text = "File"
        Me.tbInputBase.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar6, UltraToolbar7})
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        ButtonTool48.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        ButtonTool48.SharedPropsInternal.AppearancesSmall.Appearance = Appearance2
        ButtonTool48.SharedPropsInternal.Caption = "New"
        ButtonTool48.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        ButtonTool48.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        ButtonTool49.SharedPropsInternal.AppearancesSmall.Appearance = Appearance3
        ButtonTool49.SharedPropsInternal.Caption = "Save"
        ButtonTool49.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        ButtonTool50.SharedPropsInternal.AppearancesLarge.Appearance = Appearance4
        Appearance5.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        ButtonTool50.SharedPropsInternal.AppearancesSmall.Appearance = Appearance5
        ButtonTool50.SharedPropsInternal.Caption = "Save and New"
        ButtonTool50.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        ButtonTool51.SharedPropsInternal.AppearancesLarge.Appearance = Appearance6
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        ButtonTool51.SharedPropsInternal.AppearancesSmall.Appearance = Appearance7
        ButtonTool51.SharedPropsInternal.Caption = "Save and Close"
        ButtonTool51.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        ButtonTool52.SharedPropsInternal.AppearancesLarge.Appearance = Appearance8
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        ButtonTool52.SharedPropsInternal.AppearancesSmall.Appearance = Appearance9
        ButtonTool52.SharedPropsInternal.Caption = "Close Record"
        ButtonTool52.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.CtrlW
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        ButtonTool53.SharedPropsInternal.AppearancesLarge.Appearance = Appearance10
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        ButtonTool53.SharedPropsInternal.AppearancesSmall.Appearance = Appearance11
        ButtonTool53.SharedPropsInternal.Caption = "Undo"
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        ButtonTool54.SharedPropsInternal.AppearancesLarge.Appearance = Appearance12
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        ButtonTool54.SharedPropsInternal.AppearancesSmall.Appearance = Appearance13
        ButtonTool54.SharedPropsInternal.Caption = "Capture and Print"
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        ButtonTool55.SharedPropsInternal.AppearancesLarge.Appearance = Appearance14
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        ButtonTool55.SharedPropsInternal.AppearancesSmall.Appearance = Appearance15
        ButtonTool55.SharedPropsInternal.Caption = "Capture and Save"
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        ButtonTool56.SharedPropsInternal.AppearancesLarge.Appearance = Appearance16
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        ButtonTool56.SharedPropsInternal.AppearancesSmall.Appearance = Appearance17
        ButtonTool56.SharedPropsInternal.Caption = "Capture and Email"
        Appearance18.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        ButtonTool57.SharedPropsInternal.AppearancesLarge.Appearance = Appearance18
        Appearance19.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        ButtonTool57.SharedPropsInternal.AppearancesSmall.Appearance = Appearance19
        ButtonTool57.SharedPropsInternal.Caption = "Display Help"
        ButtonTool57.SharedPropsInternal.Shortcut = System.Windows.Forms.Shortcut.F1
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        ButtonTool58.SharedPropsInternal.AppearancesSmall.Appearance = Appearance20
        ButtonTool58.SharedPropsInternal.Caption = "Tortenix on the Web"
        Appearance21.Image = CType(resources.GetObject("Appearance21.Image"), Object)
        ButtonTool59.SharedPropsInternal.AppearancesSmall.Appearance = Appearance21
        ButtonTool59.SharedPropsInternal.Caption = "About Tortenix"
        PopupMenuTool9.SharedPropsInternal.Caption = "File"
        PopupMenuTool9.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool60, ButtonTool61, ButtonTool62, ButtonTool63, ButtonTool64})
        PopupMenuTool10.SharedPropsInternal.Caption = "Edit"
        PopupMenuTool10.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool65})
        PopupMenuTool11.SharedPropsInternal.Caption = "Capture"
        PopupMenuTool11.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool66, ButtonTool67, ButtonTool68})
        PopupMenuTool12.SharedPropsInternal.Caption = "Help"
        PopupMenuTool12.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool69, ButtonTool70, ButtonTool71})
        Me.tbInputBase.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool48, ButtonTool49, ButtonTool50, ButtonTool51, ButtonTool52, ButtonTool53, ButtonTool54, ButtonTool55, ButtonTool56, ButtonTool57, ButtonTool58, ButtonTool59, PopupMenuTool9, PopupMenuTool10, PopupMenuTool11, PopupMenuTool12})
        '
        '_frmBase_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(742, 164)
        Me._frmBase_Toolbars_Dock_Area_Right.Name = "_frmBase_Toolbars_Dock_Area_Right"
        Me._frmBase_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 242)
        Me._frmBase_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbInputBase
        '
        '_frmBase_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Toolbars_Dock_Area_Top.Name = "_frmBase_Toolbars_Dock_Area_Top"
        Me._frmBase_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(742, 164)
        Me._frmBase_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbInputBase
        '
        '_frmBase_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 406)
        Me._frmBase_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(742, 0)
        Me._frmBase_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbInputBase
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.BackColor = System.Drawing.Color.Transparent
        Me.frmBase_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Name = "frmBase_Fill_Panel"
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(742, 242)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel.TabIndex = 4
        '
        'RibbonExtender
        '
        Me.RibbonExtender.ExtendCoreHelp = False
        Me.RibbonExtender.ExtendHelp = True
        Me.RibbonExtender.ExtendSupportTickets = False
        Me.RibbonExtender.ParentToolbarManager = Me.tbInputBase
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 406)
        Me.StatusBar.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.StatusBar.Name = "StatusBar"
        UltraStatusPanel1.Text = "Progress"
        UltraStatusPanel1.Width = 200
        UltraStatusPanel2.ProgressBarInfo.ShowLabel = False
        UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Fixed
        UltraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ProgressBar
        UltraStatusPanel2.Width = 300
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2})
        Me.StatusBar.Size = New System.Drawing.Size(742, 25)
        Me.StatusBar.TabIndex = 9
        Me.StatusBar.Text = "UltraStatusBar1"
        Me.StatusBar.ViewStyle = Infragistics.Win.UltraWinStatusBar.ViewStyle.StackedWideAlignment
        '
        'frmInputBase
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(742, 431)
        Me.Controls.Add(Me.frmBase_Fill_Panel)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Top)
        Me.Name = "frmInputBase"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "frmInputBase"
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me.StatusBar, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmBase_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmBase_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbInputBase, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
