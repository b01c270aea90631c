Partial Class frmConsole
    Inherits Tortenix.CoreV4.frmBase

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
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmConsole))
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraExplorerBarGroup5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarGroup6 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem6 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem7 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem8 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem9 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup7 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem10 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem11 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup8 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim UltraExplorerBarItem12 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem13 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarItem14 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraExplorerBarGroup9 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel3 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel4 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel5 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel6 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TortenixToday")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MyDetails")
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup2")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TortenixToday")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MyDetails")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Tasks")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Favorites")
        Dim RibbonGroup9 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup6")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim RibbonTab2 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Records")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim ButtonTool56 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TortenixToday")
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewItem")
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("LookupItem")
        Dim ButtonTool57 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Display")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup2")
        Dim ButtonTool58 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ListItems")
        Dim ButtonTool59 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowGroups")
        Dim ButtonTool60 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Archive")
        Dim ButtonTool61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim ButtonTool62 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SortOrder")
        Dim RibbonTab4 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Help")
        Dim RibbonGroup20 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TortenixToday")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TortenixToday")
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ListItems")
        Dim ButtonTool55 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowGroups")
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Favorites")
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TortenixToday")
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool47 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowGroups")
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool48 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Archive")
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool49 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool50 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Tasks")
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool51 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TipOfTheDay")
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool3 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("LookupItem")
        Dim ButtonTool52 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Display")
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool53 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Go")
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool54 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ListItems")
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool63 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewItem")
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim LabelTool3 As Infragistics.Win.UltraWinToolbars.LabelTool = New Infragistics.Win.UltraWinToolbars.LabelTool("Address")
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool64 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Preferences")
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool65 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("MyDetails")
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool66 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowDiagnostics")
        Dim ButtonTool67 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SortOrder")
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.tabPageWelcome = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ElementHost = New System.Windows.Forms.Integration.ElementHost()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cboRecordList = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dgList = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.pnlConsoleSearch = New System.Windows.Forms.Panel()
        Me.cboSearch = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cboSearchColumn = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblSearchDesc = New Infragistics.Win.Misc.UltraLabel()
        Me.cmdGoSearch = New Infragistics.Win.Misc.UltraButton()
        Me.TxtSearch = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pnlActiveBar = New System.Windows.Forms.Panel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.tlpActiveBar = New System.Windows.Forms.TableLayoutPanel()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.ElementHost1 = New System.Windows.Forms.Integration.ElementHost()
        Me.TortenixDashboardConnection1 = New TortenixDashboardConnection()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.pnlMaster = New System.Windows.Forms.Panel()
        Me.SplitTaskBar = New System.Windows.Forms.SplitContainer()
        Me.tcDisplay = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.TortenixTaskPanel = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.ActiveBar = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
        Me.cboWebAddress = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.EnsembleHelp = New System.Windows.Forms.HelpProvider()
        Me.frmConsole_Fill_Panel = New System.Windows.Forms.Panel()
        Me.tcMaster = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.StatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.ilFunctionsSmall = New System.Windows.Forms.ImageList(Me.components)
        Me.ilFunctionsBig = New System.Windows.Forms.ImageList(Me.components)
        Me._frmConsole_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.MenuDockingManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmConsole_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmConsole_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmConsole_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.bwUpdate = New System.ComponentModel.BackgroundWorker()
        Me.RibbonExtender = New Tortenix.CoreV4.RibbonExtender(Me.components)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPageWelcome.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.cboRecordList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlConsoleSearch.SuspendLayout()
        CType(Me.cboSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSearchColumn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TxtSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.pnlActiveBar.SuspendLayout()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.pnlMaster.SuspendLayout()
        CType(Me.SplitTaskBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitTaskBar.Panel1.SuspendLayout()
        Me.SplitTaskBar.Panel2.SuspendLayout()
        Me.SplitTaskBar.SuspendLayout()
        CType(Me.tcDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcDisplay.SuspendLayout()
        CType(Me.TortenixTaskPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ActiveBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboWebAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmConsole_Fill_Panel.SuspendLayout()
        CType(Me.tcMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcMaster.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MenuDockingManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabPageWelcome
        '
        Me.tabPageWelcome.Controls.Add(Me.ElementHost)
        Me.tabPageWelcome.Location = New System.Drawing.Point(0, 0)
        Me.tabPageWelcome.Name = "tabPageWelcome"
        Me.tabPageWelcome.Size = New System.Drawing.Size(844, 510)
        '
        'ElementHost
        '
        Me.ElementHost.BackColor = System.Drawing.Color.White
        Me.ElementHost.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementHost.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost.Name = "ElementHost"
        Me.ElementHost.Size = New System.Drawing.Size(844, 510)
        Me.InboxControlStyler1.SetStyleSettings(Me.ElementHost, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.ElementHost.TabIndex = 0
        Me.ElementHost.Child = Nothing
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.cboRecordList)
        Me.UltraTabPageControl2.Controls.Add(Me.dgList)
        Me.UltraTabPageControl2.Controls.Add(Me.pnlConsoleSearch)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(844, 510)
        '
        'cboRecordList
        '
        Appearance1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance1.BackColor2 = System.Drawing.Color.White
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Me.cboRecordList.DisplayLayout.Appearance = Appearance1
        Me.cboRecordList.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Appearance2.AlphaLevel = CType(16, Short)
        Appearance2.BackColor = System.Drawing.Color.White
        Appearance2.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance2.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.ForegroundAlpha = Infragistics.Win.Alpha.Opaque
        Me.cboRecordList.DisplayLayout.CaptionAppearance = Appearance2
        Me.cboRecordList.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.Color.White
        Appearance3.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.BackwardDiagonal
        Me.cboRecordList.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance4.BorderAlpha = Infragistics.Win.Alpha.Transparent
        Me.cboRecordList.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Appearance5.BackColorAlpha = Infragistics.Win.Alpha.Transparent
        Me.cboRecordList.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.Color.Cornsilk
        Appearance6.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(158, Byte), Integer), CType(CType(35, Byte), Integer))
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance6.ForeColor = System.Drawing.Color.Navy
        Me.cboRecordList.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cboRecordList.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.cboRecordList.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.cboRecordList.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cboRecordList.DisplayLayout.Override.CellAppearance = Appearance13
        Me.cboRecordList.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Appearance14.BackColor = System.Drawing.SystemColors.Highlight
        Me.cboRecordList.DisplayLayout.Override.GroupByColumnAppearance = Appearance14
        Me.cboRecordList.DisplayLayout.Override.GroupByColumnsHidden = Infragistics.Win.DefaultableBoolean.[True]
        Appearance15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance15.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance15.BackColorDisabled = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(173, Byte), Integer), CType(CType(231, Byte), Integer))
        Appearance15.BackColorDisabled2 = System.Drawing.Color.White
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Rectangular
        Appearance15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cboRecordList.DisplayLayout.Override.HeaderAppearance = Appearance15
        Appearance16.BackColor = System.Drawing.Color.AliceBlue
        Me.cboRecordList.DisplayLayout.Override.RowAlternateAppearance = Appearance16
        Appearance29.BackColor = System.Drawing.Color.MintCream
        Me.cboRecordList.DisplayLayout.Override.RowAppearance = Appearance29
        Appearance30.BackColor = System.Drawing.Color.AliceBlue
        Me.cboRecordList.DisplayLayout.Override.RowSelectorAppearance = Appearance30
        Me.cboRecordList.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.cboRecordList.DisplayLayout.Override.SelectTypeRow = Infragistics.Win.UltraWinGrid.SelectType.Single
        Me.cboRecordList.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.cboRecordList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Horizontal
        Me.cboRecordList.LimitToList = True
        Me.cboRecordList.Location = New System.Drawing.Point(9, 74)
        Me.cboRecordList.Name = "cboRecordList"
        Me.cboRecordList.Size = New System.Drawing.Size(200, 22)
        Me.cboRecordList.SyncWithCurrencyManager = True
        Me.cboRecordList.TabIndex = 54
        Me.cboRecordList.Text = "Item List"
        Me.cboRecordList.Visible = False
        '
        'dgList
        '
        Me.dgList.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.dgList.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgList.DisplayLayout.MaxBandDepth = 1
        Me.dgList.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgList.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.dgList.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgList.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgList.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.dgList.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgList.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgList.Location = New System.Drawing.Point(0, 29)
        Me.dgList.Name = "dgList"
        Me.dgList.Size = New System.Drawing.Size(844, 481)
        Me.dgList.TabIndex = 51
        '
        'pnlConsoleSearch
        '
        Me.pnlConsoleSearch.BackColor = System.Drawing.Color.Transparent
        Me.pnlConsoleSearch.Controls.Add(Me.cboSearch)
        Me.pnlConsoleSearch.Controls.Add(Me.cboSearchColumn)
        Me.pnlConsoleSearch.Controls.Add(Me.lblSearchDesc)
        Me.pnlConsoleSearch.Controls.Add(Me.cmdGoSearch)
        Me.pnlConsoleSearch.Controls.Add(Me.TxtSearch)
        Me.pnlConsoleSearch.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlConsoleSearch.ForeColor = System.Drawing.Color.White
        Me.pnlConsoleSearch.Location = New System.Drawing.Point(0, 0)
        Me.pnlConsoleSearch.Name = "pnlConsoleSearch"
        Me.pnlConsoleSearch.Size = New System.Drawing.Size(844, 29)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlConsoleSearch, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlConsoleSearch.TabIndex = 47
        Me.pnlConsoleSearch.Visible = False
        '
        'cboSearch
        '
        Me.cboSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSearch.AutoSize = False
        Appearance31.BackColor = System.Drawing.Color.White
        Appearance31.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Me.cboSearch.DisplayLayout.Appearance = Appearance31
        UltraGridBand1.ColHeadersVisible = False
        Me.cboSearch.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.cboSearch.DisplayLayout.InterBandSpacing = 10
        Appearance32.BackColor = System.Drawing.Color.Transparent
        Me.cboSearch.DisplayLayout.Override.CardAreaAppearance = Appearance32
        Appearance33.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance33.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Appearance33.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance33.ForeColor = System.Drawing.Color.White
        Appearance33.TextHAlignAsString = "Left"
        Appearance33.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.cboSearch.DisplayLayout.Override.HeaderAppearance = Appearance33
        Appearance34.BorderColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.cboSearch.DisplayLayout.Override.RowAppearance = Appearance34
        Appearance35.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance35.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Appearance35.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.cboSearch.DisplayLayout.Override.RowSelectorAppearance = Appearance35
        Me.cboSearch.DisplayLayout.Override.RowSelectorWidth = 12
        Me.cboSearch.DisplayLayout.Override.RowSpacingBefore = 2
        Appearance36.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Appearance36.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance36.ForeColor = System.Drawing.Color.Black
        Me.cboSearch.DisplayLayout.Override.SelectedRowAppearance = Appearance36
        Me.cboSearch.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.cboSearch.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.cboSearch.LimitToList = True
        Me.cboSearch.Location = New System.Drawing.Point(583, 5)
        Me.cboSearch.Name = "cboSearch"
        Me.cboSearch.Size = New System.Drawing.Size(221, 22)
        Me.cboSearch.TabIndex = 9
        Me.cboSearch.Visible = False
        '
        'cboSearchColumn
        '
        Me.cboSearchColumn.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cboSearchColumn.AutoSize = False
        Appearance37.BackColor = System.Drawing.Color.White
        Appearance37.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance37.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Me.cboSearchColumn.DisplayLayout.Appearance = Appearance37
        UltraGridBand2.ColHeadersVisible = False
        Me.cboSearchColumn.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.cboSearchColumn.DisplayLayout.InterBandSpacing = 10
        Appearance38.BackColor = System.Drawing.Color.Transparent
        Me.cboSearchColumn.DisplayLayout.Override.CardAreaAppearance = Appearance38
        Appearance39.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance39.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Appearance39.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance39.ForeColor = System.Drawing.Color.White
        Appearance39.TextHAlignAsString = "Left"
        Appearance39.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.cboSearchColumn.DisplayLayout.Override.HeaderAppearance = Appearance39
        Appearance40.BorderColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.cboSearchColumn.DisplayLayout.Override.RowAppearance = Appearance40
        Appearance41.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance41.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.cboSearchColumn.DisplayLayout.Override.RowSelectorAppearance = Appearance41
        Me.cboSearchColumn.DisplayLayout.Override.RowSelectorWidth = 12
        Me.cboSearchColumn.DisplayLayout.Override.RowSpacingBefore = 2
        Appearance42.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Appearance42.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance42.ForeColor = System.Drawing.Color.Black
        Me.cboSearchColumn.DisplayLayout.Override.SelectedRowAppearance = Appearance42
        Me.cboSearchColumn.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.cboSearchColumn.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.cboSearchColumn.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cboSearchColumn.LimitToList = True
        Me.cboSearchColumn.Location = New System.Drawing.Point(465, 5)
        Me.cboSearchColumn.Name = "cboSearchColumn"
        Me.cboSearchColumn.Size = New System.Drawing.Size(112, 22)
        Me.cboSearchColumn.TabIndex = 68
        '
        'lblSearchDesc
        '
        Me.lblSearchDesc.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearchDesc.Location = New System.Drawing.Point(0, 0)
        Me.lblSearchDesc.Name = "lblSearchDesc"
        Me.lblSearchDesc.Size = New System.Drawing.Size(188, 29)
        Me.lblSearchDesc.TabIndex = 67
        Me.lblSearchDesc.Text = "UltraLabel1"
        '
        'cmdGoSearch
        '
        Me.cmdGoSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance43.ForeColor = System.Drawing.Color.Navy
        Appearance43.Image = CType(resources.GetObject("Appearance25.Image"), Object)
        Me.cmdGoSearch.Appearance = Appearance43
        Me.cmdGoSearch.Location = New System.Drawing.Point(807, 5)
        Me.cmdGoSearch.Name = "cmdGoSearch"
        Me.cmdGoSearch.Size = New System.Drawing.Size(28, 22)
        Me.cmdGoSearch.TabIndex = 11
        '
        'TxtSearch
        '
        Me.TxtSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtSearch.Location = New System.Drawing.Point(583, 5)
        Me.TxtSearch.Name = "TxtSearch"
        Me.TxtSearch.Size = New System.Drawing.Size(220, 21)
        Me.TxtSearch.TabIndex = 5
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.pnlActiveBar)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(844, 510)
        '
        'pnlActiveBar
        '
        Me.pnlActiveBar.BackColor = System.Drawing.Color.Transparent
        Me.pnlActiveBar.Controls.Add(Me.UltraLabel2)
        Me.pnlActiveBar.Controls.Add(Me.tlpActiveBar)
        Me.pnlActiveBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlActiveBar.Location = New System.Drawing.Point(0, 0)
        Me.pnlActiveBar.Name = "pnlActiveBar"
        Me.pnlActiveBar.Size = New System.Drawing.Size(844, 510)
        Me.pnlActiveBar.TabIndex = 0
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(26, 27)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(235, 36)
        Me.UltraLabel2.TabIndex = 3
        Me.UltraLabel2.Text = "Common Tasks"
        '
        'tlpActiveBar
        '
        Me.tlpActiveBar.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tlpActiveBar.AutoScroll = True
        Me.tlpActiveBar.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.tlpActiveBar.ColumnCount = 3
        Me.tlpActiveBar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 40.0!))
        Me.tlpActiveBar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpActiveBar.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle())
        Me.tlpActiveBar.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.tlpActiveBar.Location = New System.Drawing.Point(26, 69)
        Me.tlpActiveBar.Name = "tlpActiveBar"
        Me.tlpActiveBar.RowCount = 1
        Me.tlpActiveBar.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 592.0!))
        Me.tlpActiveBar.Size = New System.Drawing.Size(844, 510)
        Me.tlpActiveBar.TabIndex = 2
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.ElementHost1)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(1028, 510)
        '
        'ElementHost1
        '
        Me.ElementHost1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ElementHost1.Location = New System.Drawing.Point(0, 0)
        Me.ElementHost1.Name = "ElementHost1"
        Me.ElementHost1.Size = New System.Drawing.Size(1028, 510)
        Me.ElementHost1.TabIndex = 0
        Me.ElementHost1.Text = "ElementHost1"
        Me.ElementHost1.Child = Me.TortenixDashboardConnection1
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Controls.Add(Me.pnlMaster)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(1028, 510)
        '
        'pnlMaster
        '
        Me.pnlMaster.BackColor = System.Drawing.Color.Transparent
        Me.pnlMaster.Controls.Add(Me.SplitTaskBar)
        Me.pnlMaster.Controls.Add(Me.ActiveBar)
        Me.pnlMaster.Cursor = System.Windows.Forms.Cursors.Default
        Me.pnlMaster.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMaster.Location = New System.Drawing.Point(0, 0)
        Me.pnlMaster.Name = "pnlMaster"
        Me.pnlMaster.Size = New System.Drawing.Size(1028, 510)
        Me.pnlMaster.TabIndex = 0
        '
        'SplitTaskBar
        '
        Me.SplitTaskBar.BackColor = System.Drawing.Color.Transparent
        Me.SplitTaskBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitTaskBar.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitTaskBar.IsSplitterFixed = True
        Me.SplitTaskBar.Location = New System.Drawing.Point(155, 0)
        Me.SplitTaskBar.Name = "SplitTaskBar"
        '
        'SplitTaskBar.Panel1
        '
        Me.SplitTaskBar.Panel1.Controls.Add(Me.tcDisplay)
        '
        'SplitTaskBar.Panel2
        '
        Me.SplitTaskBar.Panel2.Controls.Add(Me.TortenixTaskPanel)
        Me.SplitTaskBar.Size = New System.Drawing.Size(873, 510)
        Me.SplitTaskBar.SplitterDistance = 844
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitTaskBar, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitTaskBar.TabIndex = 61
        '
        'tcDisplay
        '
        Me.tcDisplay.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tcDisplay.Controls.Add(Me.UltraTabPageControl2)
        Me.tcDisplay.Controls.Add(Me.UltraTabPageControl3)
        Me.tcDisplay.Controls.Add(Me.tabPageWelcome)
        Me.tcDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcDisplay.Location = New System.Drawing.Point(0, 0)
        Me.tcDisplay.Name = "tcDisplay"
        Me.tcDisplay.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tcDisplay.Size = New System.Drawing.Size(844, 510)
        Me.tcDisplay.Style = CType(8, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
        Me.tcDisplay.TabIndex = 53
        Appearance44.BackColor = System.Drawing.Color.White
        Appearance44.StyleResourceName = "TodayPage"
        UltraTab1.Appearance = Appearance44
        UltraTab1.Key = "TodayPage"
        UltraTab1.TabPage = Me.tabPageWelcome
        UltraTab1.Text = "TodayPage"
        UltraTab2.Key = "ItemList"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Items"
        UltraTab3.Key = "ActiveBar"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "ActiveBar"
        Me.tcDisplay.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3})
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(844, 510)
        '
        'TortenixTaskPanel
        '
        Me.TortenixTaskPanel.AnimationSpeed = CType(2, Infragistics.Win.UltraWinExplorerBar.AnimationSpeed)
        Me.TortenixTaskPanel.Dock = System.Windows.Forms.DockStyle.Fill
        UltraExplorerBarGroup5.Key = "Favorites"
        UltraExplorerBarGroup5.Settings.HotTracking = Infragistics.Win.DefaultableBoolean.[True]
        UltraExplorerBarGroup5.Text = "Favourites"
        UltraExplorerBarItem6.Key = "DisplayHelp"
        Appearance45.Image = CType(resources.GetObject("Appearance27.Image"), Object)
        UltraExplorerBarItem6.Settings.AppearancesLarge.Appearance = Appearance45
        Appearance46.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        UltraExplorerBarItem6.Settings.AppearancesSmall.Appearance = Appearance46
        UltraExplorerBarItem6.Text = "Help"
        UltraExplorerBarItem6.ToolTipText = "Show Help "
        UltraExplorerBarItem7.Key = "TipOfTheDay"
        Appearance47.Image = "TipoftheDay16.png"
        UltraExplorerBarItem7.Settings.AppearancesLarge.Appearance = Appearance47
        Appearance48.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        UltraExplorerBarItem7.Settings.AppearancesSmall.Appearance = Appearance48
        UltraExplorerBarItem7.Text = "Tip of the Day"
        UltraExplorerBarItem7.ToolTipText = "Show tip of the day"
        UltraExplorerBarItem8.Key = "TortenixOnTheWeb"
        Appearance49.Image = "WebAccess"
        UltraExplorerBarItem8.Settings.AppearancesLarge.Appearance = Appearance49
        Appearance50.Image = CType(resources.GetObject("Appearance32.Image"), Object)
        UltraExplorerBarItem8.Settings.AppearancesSmall.Appearance = Appearance50
        UltraExplorerBarItem8.Text = "Tortenix Web Site"
        UltraExplorerBarItem8.ToolTipText = "Open Tortenix Web Site"
        UltraExplorerBarItem9.Key = "AboutTortenix"
        Appearance51.Image = CType(resources.GetObject("Appearance33.Image"), Object)
        UltraExplorerBarItem9.Settings.AppearancesLarge.Appearance = Appearance51
        Appearance52.Image = CType(resources.GetObject("Appearance34.Image"), Object)
        UltraExplorerBarItem9.Settings.AppearancesSmall.Appearance = Appearance52
        UltraExplorerBarItem9.Text = "About"
        UltraExplorerBarItem9.ToolTipText = "Show About Window"
        UltraExplorerBarGroup6.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem6, UltraExplorerBarItem7, UltraExplorerBarItem8, UltraExplorerBarItem9})
        UltraExplorerBarGroup6.Key = "Help"
        UltraExplorerBarGroup6.Settings.HotTracking = Infragistics.Win.DefaultableBoolean.[True]
        UltraExplorerBarGroup6.Text = "Help"
        UltraExplorerBarGroup7.Expanded = False
        UltraExplorerBarItem10.Key = "Preferences"
        Appearance53.Image = CType(resources.GetObject("Appearance35.Image"), Object)
        UltraExplorerBarItem10.Settings.AppearancesLarge.Appearance = Appearance53
        Appearance54.Image = CType(resources.GetObject("Appearance36.Image"), Object)
        UltraExplorerBarItem10.Settings.AppearancesSmall.Appearance = Appearance54
        UltraExplorerBarItem10.Text = "Preferences"
        UltraExplorerBarItem10.ToolTipText = "Change User Preferences"
        UltraExplorerBarItem11.Key = "Widgets"
        Appearance55.Image = CType(resources.GetObject("Appearance37.Image"), Object)
        UltraExplorerBarItem11.Settings.AppearancesLarge.Appearance = Appearance55
        Appearance56.Image = CType(resources.GetObject("Appearance38.Image"), Object)
        UltraExplorerBarItem11.Settings.AppearancesSmall.Appearance = Appearance56
        UltraExplorerBarItem11.Text = "Widgets"
        UltraExplorerBarItem11.ToolTipText = "Select the Widgets to display on the Dashboarrd"
        UltraExplorerBarGroup7.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem10, UltraExplorerBarItem11})
        UltraExplorerBarGroup7.Key = "Settings"
        UltraExplorerBarGroup7.Text = "Settings"
        UltraExplorerBarItem12.Key = "SendEmail"
        Appearance57.Image = CType(resources.GetObject("Appearance39.Image"), Object)
        UltraExplorerBarItem12.Settings.AppearancesSmall.Appearance = Appearance57
        UltraExplorerBarItem12.Text = "Send Email"
        UltraExplorerBarItem13.Key = "SendTextMessage"
        Appearance58.Image = CType(resources.GetObject("Appearance40.Image"), Object)
        UltraExplorerBarItem13.Settings.AppearancesSmall.Appearance = Appearance58
        UltraExplorerBarItem13.Text = "Send Text Message"
        UltraExplorerBarItem14.Key = "PhoneCall"
        Appearance59.Image = CType(resources.GetObject("Appearance41.Image"), Object)
        UltraExplorerBarItem14.Settings.AppearancesSmall.Appearance = Appearance59
        UltraExplorerBarItem14.Text = "Call"
        UltraExplorerBarGroup8.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem12, UltraExplorerBarItem13, UltraExplorerBarItem14})
        UltraExplorerBarGroup8.Key = "Communications"
        UltraExplorerBarGroup8.Text = "Communications"
        UltraExplorerBarGroup9.Key = "Users"
        UltraExplorerBarGroup9.Text = "Users"
        Me.TortenixTaskPanel.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup5, UltraExplorerBarGroup6, UltraExplorerBarGroup7, UltraExplorerBarGroup8, UltraExplorerBarGroup9})
        Appearance60.BackColorAlpha = Infragistics.Win.Alpha.Transparent
        Me.TortenixTaskPanel.ItemSettings.AppearancesLarge.Appearance = Appearance60
        Appearance61.BackColorAlpha = Infragistics.Win.Alpha.Transparent
        Me.TortenixTaskPanel.ItemSettings.AppearancesSmall.Appearance = Appearance61
        Me.TortenixTaskPanel.ItemSettings.HotTrackStyle = CType(3, Infragistics.Win.UltraWinExplorerBar.ItemHotTrackStyle)
        Me.TortenixTaskPanel.Location = New System.Drawing.Point(0, 0)
        Me.TortenixTaskPanel.Name = "TortenixTaskPanel"
        Appearance62.Cursor = System.Windows.Forms.Cursors.Hand
        Me.TortenixTaskPanel.NavigationOverflowButtonAreaAppearance = Appearance62
        Me.TortenixTaskPanel.ShowDefaultContextMenu = False
        Me.TortenixTaskPanel.Size = New System.Drawing.Size(25, 510)
        Me.TortenixTaskPanel.TabIndex = 60
        Me.TortenixTaskPanel.ViewStyle = CType(2, Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarViewStyle)
        '
        'ActiveBar
        '
        Me.ActiveBar.AnimationSpeed = CType(2, Infragistics.Win.UltraWinExplorerBar.AnimationSpeed)
        Me.ActiveBar.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.ActiveBar.Dock = System.Windows.Forms.DockStyle.Left
        Me.ActiveBar.GroupSettings.AllowDrag = Infragistics.Win.DefaultableBoolean.[False]
        Me.ActiveBar.GroupSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        Me.ActiveBar.GroupSettings.AllowItemDrop = Infragistics.Win.DefaultableBoolean.[False]
        Me.ActiveBar.GroupSettings.AllowItemUncheck = Infragistics.Win.DefaultableBoolean.[False]
        Me.ActiveBar.ItemSettings.AllowDragCopy = CType(1, Infragistics.Win.UltraWinExplorerBar.ItemDragStyle)
        Me.ActiveBar.ItemSettings.AllowDragMove = CType(1, Infragistics.Win.UltraWinExplorerBar.ItemDragStyle)
        Me.ActiveBar.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        Me.ActiveBar.Location = New System.Drawing.Point(0, 0)
        Me.ActiveBar.Name = "ActiveBar"
        Me.ActiveBar.ShowDefaultContextMenu = False
        Me.ActiveBar.Size = New System.Drawing.Size(155, 510)
        Me.ActiveBar.Style = CType(1, Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle)
        Me.ActiveBar.TabIndex = 53
        Me.ActiveBar.ViewStyle = CType(4, Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarViewStyle)
        '
        'cboWebAddress
        '
        Appearance63.BackColor = System.Drawing.Color.White
        Appearance63.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance63.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Me.cboWebAddress.DisplayLayout.Appearance = Appearance63
        Me.cboWebAddress.DisplayLayout.InterBandSpacing = 10
        Appearance64.BackColor = System.Drawing.Color.Transparent
        Me.cboWebAddress.DisplayLayout.Override.CardAreaAppearance = Appearance64
        Appearance65.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance65.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Appearance65.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance65.ForeColor = System.Drawing.Color.White
        Appearance65.TextHAlignAsString = "Left"
        Appearance65.ThemedElementAlpha = Infragistics.Win.Alpha.Transparent
        Me.cboWebAddress.DisplayLayout.Override.HeaderAppearance = Appearance65
        Appearance66.BorderColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.cboWebAddress.DisplayLayout.Override.RowAppearance = Appearance66
        Appearance67.BackColor = System.Drawing.Color.FromArgb(CType(CType(61, Byte), Integer), CType(CType(149, Byte), Integer), CType(CType(255, Byte), Integer))
        Appearance67.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Appearance67.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Me.cboWebAddress.DisplayLayout.Override.RowSelectorAppearance = Appearance67
        Me.cboWebAddress.DisplayLayout.Override.RowSelectorWidth = 12
        Me.cboWebAddress.DisplayLayout.Override.RowSpacingBefore = 2
        Appearance68.BackColor = System.Drawing.Color.FromArgb(CType(CType(129, Byte), Integer), CType(CType(169, Byte), Integer), CType(CType(226, Byte), Integer))
        Appearance68.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(254, Byte), Integer))
        Appearance68.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance68.ForeColor = System.Drawing.Color.Black
        Me.cboWebAddress.DisplayLayout.Override.SelectedRowAppearance = Appearance68
        Me.cboWebAddress.DisplayLayout.RowConnectorColor = System.Drawing.Color.FromArgb(CType(CType(1, Byte), Integer), CType(CType(68, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.cboWebAddress.DisplayLayout.RowConnectorStyle = Infragistics.Win.UltraWinGrid.RowConnectorStyle.Solid
        Me.cboWebAddress.Location = New System.Drawing.Point(164, 2)
        Me.cboWebAddress.Name = "cboWebAddress"
        Me.cboWebAddress.Size = New System.Drawing.Size(360, 22)
        Me.cboWebAddress.TabIndex = 0
        '
        'frmConsole_Fill_Panel
        '
        Me.frmConsole_Fill_Panel.BackColor = System.Drawing.Color.Transparent
        Me.frmConsole_Fill_Panel.Controls.Add(Me.tcMaster)
        Me.frmConsole_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmConsole_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmConsole_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmConsole_Fill_Panel.Name = "frmConsole_Fill_Panel"
        Me.frmConsole_Fill_Panel.Size = New System.Drawing.Size(1028, 510)
        Me.frmConsole_Fill_Panel.TabIndex = 0
        '
        'tcMaster
        '
        Me.tcMaster.Controls.Add(Me.UltraTabSharedControlsPage3)
        Me.tcMaster.Controls.Add(Me.UltraTabPageControl4)
        Me.tcMaster.Controls.Add(Me.UltraTabPageControl5)
        Me.tcMaster.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMaster.Location = New System.Drawing.Point(0, 0)
        Me.tcMaster.Name = "tcMaster"
        Me.tcMaster.SharedControlsPage = Me.UltraTabSharedControlsPage3
        Me.tcMaster.Size = New System.Drawing.Size(1028, 510)
        Me.tcMaster.Style = CType(8, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
        Me.tcMaster.TabIndex = 1
        UltraTab4.Key = "Database"
        UltraTab4.TabPage = Me.UltraTabPageControl4
        UltraTab4.Text = "Select Database"
        UltraTab5.Key = "Display"
        UltraTab5.TabPage = Me.UltraTabPageControl5
        UltraTab5.Text = "Display"
        Me.tcMaster.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab4, UltraTab5})
        '
        'UltraTabSharedControlsPage3
        '
        Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
        Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(1028, 510)
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 674)
        Me.StatusBar.Name = "StatusBar"
        UltraStatusPanel1.Width = 120
        UltraStatusPanel2.Width = 200
        UltraStatusPanel3.Width = 120
        UltraStatusPanel4.Width = 400
        UltraStatusPanel5.Width = 120
        UltraStatusPanel6.SizingMode = CType(3, Infragistics.Win.UltraWinStatusBar.PanelSizingMode)
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2, UltraStatusPanel3, UltraStatusPanel4, UltraStatusPanel5, UltraStatusPanel6})
        Me.StatusBar.Size = New System.Drawing.Size(1028, 25)
        Me.StatusBar.TabIndex = 5
        Me.StatusBar.Text = "StatusBar1"
        '
        'ilFunctionsSmall
        '
        Me.ilFunctionsSmall.ImageStream = CType(resources.GetObject("ilFunctionsSmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilFunctionsSmall.TransparentColor = System.Drawing.Color.Transparent
        Me.ilFunctionsSmall.Images.SetKeyName(0, "Folder")
        Me.ilFunctionsSmall.Images.SetKeyName(1, "WebFavorite")
        Me.ilFunctionsSmall.Images.SetKeyName(2, "ShowArchive")
        Me.ilFunctionsSmall.Images.SetKeyName(3, "HideArchive")
        Me.ilFunctionsSmall.Images.SetKeyName(4, "Label")
        Me.ilFunctionsSmall.Images.SetKeyName(5, "Report")
        Me.ilFunctionsSmall.Images.SetKeyName(6, "Menu")
        Me.ilFunctionsSmall.Images.SetKeyName(7, "Query")
        Me.ilFunctionsSmall.Images.SetKeyName(8, "Letter")
        '
        'ilFunctionsBig
        '
        Me.ilFunctionsBig.ImageStream = CType(resources.GetObject("ilFunctionsBig.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ilFunctionsBig.TransparentColor = System.Drawing.Color.Transparent
        Me.ilFunctionsBig.Images.SetKeyName(0, "Folder")
        Me.ilFunctionsBig.Images.SetKeyName(1, "WebFavorite")
        Me.ilFunctionsBig.Images.SetKeyName(2, "ShowArchive")
        Me.ilFunctionsBig.Images.SetKeyName(3, "HideArchive")
        Me.ilFunctionsBig.Images.SetKeyName(4, "Label")
        Me.ilFunctionsBig.Images.SetKeyName(5, "Report")
        Me.ilFunctionsBig.Images.SetKeyName(6, "Menu")
        Me.ilFunctionsBig.Images.SetKeyName(7, "Query")
        Me.ilFunctionsBig.Images.SetKeyName(8, "Letter")
        '
        '_frmConsole_Toolbars_Dock_Area_Left
        '
        Me._frmConsole_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmConsole_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmConsole_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmConsole_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me._frmConsole_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 164)
        Me._frmConsole_Toolbars_Dock_Area_Left.Name = "_frmConsole_Toolbars_Dock_Area_Left"
        Me._frmConsole_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 510)
        Me._frmConsole_Toolbars_Dock_Area_Left.ToolbarsManager = Me.MenuDockingManager
        '
        'MenuDockingManager
        '
        Me.MenuDockingManager.DesignerFlags = 1
        Me.MenuDockingManager.DockWithinContainer = Me
        Me.MenuDockingManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.MenuDockingManager.IsGlassSupported = False
        Me.MenuDockingManager.Ribbon.ApplicationMenu.FooterToolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1})
        Me.MenuDockingManager.Ribbon.ApplicationMenu.ToolAreaLeft.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2, ButtonTool5})
        Me.MenuDockingManager.Ribbon.ApplicationMenuButtonImage = CType(resources.GetObject("MenuDockingManager.Ribbon.ApplicationMenuButtonImage"), System.Drawing.Image)
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "Show"
        ButtonTool17.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool19.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool29.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        PopupMenuTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool17, ButtonTool19, ButtonTool29, PopupMenuTool1})
        RibbonGroup9.Caption = "Quit"
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup9.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup9})
        RibbonTab2.Caption = "Records"
        RibbonGroup2.Caption = "Select"
        ButtonTool56.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool31.InstanceProps.IsFirstInGroup = True
        ButtonTool31.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ControlContainerTool2.ControlName = "cboRecordList"
        ControlContainerTool2.InstanceProps.ButtonGroup = "List"
        ControlContainerTool2.InstanceProps.Width = 200
        ButtonTool57.InstanceProps.ButtonGroup = "List"
        ButtonTool57.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool56, ButtonTool31, ControlContainerTool2, ButtonTool57})
        RibbonGroup3.Caption = "Display"
        ButtonTool58.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool59.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool60.InstanceProps.IsFirstInGroup = True
        ButtonTool60.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool61.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool62.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool58, ButtonTool59, ButtonTool60, ButtonTool61, ButtonTool62})
        RibbonTab2.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup2, RibbonGroup3})
        RibbonTab2.Visible = False
        RibbonTab4.Caption = "Help"
        RibbonGroup20.Caption = "Options"
        ButtonTool34.InstanceProps.IsFirstInGroup = True
        ButtonTool34.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup20.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool34})
        RibbonTab4.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup20})
        Me.MenuDockingManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1, RibbonTab2, RibbonTab4})
        Me.MenuDockingManager.Ribbon.QuickAccessToolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool24, ButtonTool43, ButtonTool55})
        Me.MenuDockingManager.Ribbon.Visible = True
        Me.MenuDockingManager.RuntimeCustomizationOptions = CType(15, Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions)
        Me.MenuDockingManager.SaveSettingsFormat = Infragistics.Win.SaveSettingsFormat.Xml
        Me.MenuDockingManager.SettingsKey = "frmConsole.MenuDockingManager"
        Me.MenuDockingManager.ShowFullMenusDelay = 500
        Appearance69.Image = CType(resources.GetObject("Appearance51.Image"), Object)
        PopupMenuTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance69
        Appearance70.Image = CType(resources.GetObject("Appearance52.Image"), Object)
        PopupMenuTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance70
        PopupMenuTool4.SharedPropsInternal.Caption = "Favourites"
        Appearance71.Image = CType(resources.GetObject("Appearance53.Image"), Object)
        ButtonTool45.SharedPropsInternal.AppearancesLarge.Appearance = Appearance71
        Appearance72.Image = CType(resources.GetObject("Appearance54.Image"), Object)
        ButtonTool45.SharedPropsInternal.AppearancesSmall.Appearance = Appearance72
        ButtonTool45.SharedPropsInternal.Caption = "Quit"
        Appearance73.Image = CType(resources.GetObject("Appearance55.Image"), Object)
        ButtonTool46.SharedPropsInternal.AppearancesLarge.Appearance = Appearance73
        Appearance74.Image = CType(resources.GetObject("Appearance56.Image"), Object)
        ButtonTool46.SharedPropsInternal.AppearancesSmall.Appearance = Appearance74
        ButtonTool46.SharedPropsInternal.Caption = "Tortenix Today"
        ButtonTool46.SharedPropsInternal.DisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        Appearance75.Image = CType(resources.GetObject("Appearance57.Image"), Object)
        ButtonTool47.SharedPropsInternal.AppearancesLarge.Appearance = Appearance75
        Appearance76.Image = CType(resources.GetObject("Appearance58.Image"), Object)
        ButtonTool47.SharedPropsInternal.AppearancesSmall.Appearance = Appearance76
        ButtonTool47.SharedPropsInternal.Caption = "Show Groups"
        Appearance77.Image = CType(resources.GetObject("Appearance59.Image"), Object)
        ButtonTool48.SharedPropsInternal.AppearancesLarge.Appearance = Appearance77
        Appearance78.Image = CType(resources.GetObject("Appearance60.Image"), Object)
        ButtonTool48.SharedPropsInternal.AppearancesSmall.Appearance = Appearance78
        ButtonTool48.SharedPropsInternal.Caption = "Show Archive"
        Appearance79.Image = CType(resources.GetObject("Appearance61.Image"), Object)
        ButtonTool49.SharedPropsInternal.AppearancesLarge.Appearance = Appearance79
        Appearance80.Image = CType(resources.GetObject("Appearance62.Image"), Object)
        ButtonTool49.SharedPropsInternal.AppearancesSmall.Appearance = Appearance80
        ButtonTool49.SharedPropsInternal.Caption = "Refresh"
        Appearance81.Image = CType(resources.GetObject("Appearance63.Image"), Object)
        ButtonTool50.SharedPropsInternal.AppearancesLarge.Appearance = Appearance81
        Appearance82.Image = CType(resources.GetObject("Appearance64.Image"), Object)
        ButtonTool50.SharedPropsInternal.AppearancesSmall.Appearance = Appearance82
        ButtonTool50.SharedPropsInternal.Caption = "Tasks"
        Appearance83.Image = CType(resources.GetObject("Appearance65.Image"), Object)
        ButtonTool51.SharedPropsInternal.AppearancesLarge.Appearance = Appearance83
        Appearance84.Image = CType(resources.GetObject("Appearance66.Image"), Object)
        ButtonTool51.SharedPropsInternal.AppearancesSmall.Appearance = Appearance84
        ButtonTool51.SharedPropsInternal.Caption = "Tip Of The Day"
        ControlContainerTool3.ControlName = "cboRecordList"
        ControlContainerTool3.SharedPropsInternal.Width = 200
        Appearance85.Image = CType(resources.GetObject("Appearance67.Image"), Object)
        ButtonTool52.SharedPropsInternal.AppearancesLarge.Appearance = Appearance85
        Appearance86.Image = CType(resources.GetObject("Appearance68.Image"), Object)
        ButtonTool52.SharedPropsInternal.AppearancesSmall.Appearance = Appearance86
        ButtonTool52.SharedPropsInternal.Caption = "Display"
        ButtonTool52.SharedPropsInternal.DisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        Appearance87.Image = CType(resources.GetObject("Appearance69.Image"), Object)
        ButtonTool53.SharedPropsInternal.AppearancesSmall.Appearance = Appearance87
        ButtonTool53.SharedPropsInternal.Caption = "Go"
        ButtonTool53.SharedPropsInternal.DisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        Appearance88.Image = CType(resources.GetObject("Appearance70.Image"), Object)
        ButtonTool54.SharedPropsInternal.AppearancesLarge.Appearance = Appearance88
        Appearance89.Image = CType(resources.GetObject("Appearance71.Image"), Object)
        ButtonTool54.SharedPropsInternal.AppearancesSmall.Appearance = Appearance89
        ButtonTool54.SharedPropsInternal.Caption = "List Items"
        Appearance90.Image = CType(resources.GetObject("Appearance72.Image"), Object)
        ButtonTool63.SharedPropsInternal.AppearancesLarge.Appearance = Appearance90
        Appearance91.Image = CType(resources.GetObject("Appearance73.Image"), Object)
        ButtonTool63.SharedPropsInternal.AppearancesSmall.Appearance = Appearance91
        ButtonTool63.SharedPropsInternal.Caption = "New Item"
        ButtonTool63.SharedPropsInternal.MinWidth = 16
        Appearance92.Image = CType(resources.GetObject("Appearance74.Image"), Object)
        LabelTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance92
        Appearance93.Image = "Area16.png"
        LabelTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance93
        LabelTool3.SharedPropsInternal.Caption = "Address"
        LabelTool3.SharedPropsInternal.DisplayStyle = CType(4, Infragistics.Win.UltraWinToolbars.ToolDisplayStyle)
        Appearance94.Image = CType(resources.GetObject("Appearance76.Image"), Object)
        ButtonTool64.SharedPropsInternal.AppearancesLarge.Appearance = Appearance94
        Appearance95.Image = CType(resources.GetObject("Appearance77.Image"), Object)
        ButtonTool64.SharedPropsInternal.AppearancesSmall.Appearance = Appearance95
        ButtonTool64.SharedPropsInternal.Caption = "Preferences"
        Appearance96.Image = CType(resources.GetObject("Appearance78.Image"), Object)
        ButtonTool65.SharedPropsInternal.AppearancesLarge.Appearance = Appearance96
        Appearance97.Image = CType(resources.GetObject("Appearance79.Image"), Object)
        ButtonTool65.SharedPropsInternal.AppearancesSmall.Appearance = Appearance97
        ButtonTool65.SharedPropsInternal.Caption = "My Details"
        ButtonTool66.SharedPropsInternal.Caption = "ShowDiagnostics"
        Appearance98.Image = My.Resources.Resources.ArrowDown32
        ButtonTool67.SharedPropsInternal.AppearancesLarge.Appearance = Appearance98
        ButtonTool67.SharedPropsInternal.Caption = "Sort Order"
        Me.MenuDockingManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {PopupMenuTool4, ButtonTool45, ButtonTool46, ButtonTool47, ButtonTool48, ButtonTool49, ButtonTool50, ButtonTool51, ControlContainerTool3, ButtonTool52, ButtonTool53, ButtonTool54, ButtonTool63, LabelTool3, ButtonTool64, ButtonTool65, ButtonTool66, ButtonTool67})
        '
        '_frmConsole_Toolbars_Dock_Area_Right
        '
        Me._frmConsole_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmConsole_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmConsole_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmConsole_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me._frmConsole_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1028, 164)
        Me._frmConsole_Toolbars_Dock_Area_Right.Name = "_frmConsole_Toolbars_Dock_Area_Right"
        Me._frmConsole_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 510)
        Me._frmConsole_Toolbars_Dock_Area_Right.ToolbarsManager = Me.MenuDockingManager
        '
        '_frmConsole_Toolbars_Dock_Area_Top
        '
        Me._frmConsole_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmConsole_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmConsole_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmConsole_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me._frmConsole_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmConsole_Toolbars_Dock_Area_Top.Name = "_frmConsole_Toolbars_Dock_Area_Top"
        Me._frmConsole_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1028, 164)
        Me._frmConsole_Toolbars_Dock_Area_Top.ToolbarsManager = Me.MenuDockingManager
        '
        '_frmConsole_Toolbars_Dock_Area_Bottom
        '
        Me._frmConsole_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmConsole_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmConsole_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmConsole_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me._frmConsole_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 674)
        Me._frmConsole_Toolbars_Dock_Area_Bottom.Name = "_frmConsole_Toolbars_Dock_Area_Bottom"
        Me._frmConsole_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1028, 0)
        Me._frmConsole_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.MenuDockingManager
        '
        'bwUpdate
        '
        Me.bwUpdate.WorkerReportsProgress = True
        Me.bwUpdate.WorkerSupportsCancellation = True
        '
        'RibbonExtender
        '
        Me.RibbonExtender.ExtendCoreHelp = True
        Me.RibbonExtender.ExtendHelp = False
        Me.RibbonExtender.ExtendSupportTickets = True
        Me.RibbonExtender.ParentToolbarManager = Me.MenuDockingManager
        '
        'frmConsole
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(227, Byte), Integer), CType(CType(235, Byte), Integer), CType(CType(244, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1028, 699)
        Me.Controls.Add(Me.frmConsole_Fill_Panel)
        Me.Controls.Add(Me._frmConsole_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmConsole_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmConsole_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me._frmConsole_Toolbars_Dock_Area_Top)
        Me.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmConsole"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Ensemble Enterprise"
        Me.Controls.SetChildIndex(Me._frmConsole_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me.StatusBar, 0)
        Me.Controls.SetChildIndex(Me._frmConsole_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmConsole_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmConsole_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmConsole_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPageWelcome.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.cboRecordList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlConsoleSearch.ResumeLayout(False)
        Me.pnlConsoleSearch.PerformLayout()
        CType(Me.cboSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSearchColumn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TxtSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.pnlActiveBar.ResumeLayout(False)
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.pnlMaster.ResumeLayout(False)
        Me.SplitTaskBar.Panel1.ResumeLayout(False)
        Me.SplitTaskBar.Panel2.ResumeLayout(False)
        CType(Me.SplitTaskBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitTaskBar.ResumeLayout(False)
        CType(Me.tcDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcDisplay.ResumeLayout(False)
        CType(Me.TortenixTaskPanel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ActiveBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboWebAddress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmConsole_Fill_Panel.ResumeLayout(False)
        CType(Me.tcMaster, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcMaster.ResumeLayout(False)
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MenuDockingManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
