Partial Public Class ReportDesigner
  Inherits System.Windows.Forms.UserControl

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim UltraExplorerBarGroup1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
    Dim UltraExplorerBarItem1 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
    Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportDesigner))
    Dim UltraExplorerBarItem2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
    Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraExplorerBarItem3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
    Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraExplorerBarItem4 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
    Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraExplorerBarItem5 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
    Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraExplorerBarGroup2 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
    Dim UltraExplorerBarGroup3 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup()
    Dim UltraExplorerBarItem6 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
    Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraExplorerBarItem7 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
    Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraExplorerBarItem8 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
    Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraExplorerBarItem9 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
    Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraExplorerBarItem10 As Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem()
    Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim DockAreaPane4 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane(Infragistics.Win.UltraWinDock.DockedLocation.DockedRight, New System.Guid("a7425d1f-89d7-4afe-9e0a-fab721e7a0f2"))
    Dim DockableControlPane3 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("9f6d69f2-c3dd-4584-b63b-8596b7255709"), New System.Guid("00000000-0000-0000-0000-000000000000"), -1, New System.Guid("a7425d1f-89d7-4afe-9e0a-fab721e7a0f2"), -1)
    Dim DockableControlPane4 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("7621356e-c617-4035-ac07-06d277615409"), New System.Guid("00000000-0000-0000-0000-000000000000"), -1, New System.Guid("a7425d1f-89d7-4afe-9e0a-fab721e7a0f2"), -1)
    Dim DockAreaPane5 As Infragistics.Win.UltraWinDock.DockAreaPane = New Infragistics.Win.UltraWinDock.DockAreaPane(Infragistics.Win.UltraWinDock.DockedLocation.DockedLeft, New System.Guid("db9d6d8d-d7ee-4457-af98-db5c9b304225"))
    Dim DockableControlPane5 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("26934015-7a55-4d04-a92a-bb4300210a47"), New System.Guid("00000000-0000-0000-0000-000000000000"), -1, New System.Guid("db9d6d8d-d7ee-4457-af98-db5c9b304225"), -1)
    Dim DockableControlPane6 As Infragistics.Win.UltraWinDock.DockableControlPane = New Infragistics.Win.UltraWinDock.DockableControlPane(New System.Guid("95d38b8f-03d1-4d4c-88f5-d98db8dbf8a6"), New System.Guid("00000000-0000-0000-0000-000000000000"), -1, New System.Guid("db9d6d8d-d7ee-4457-af98-db5c9b304225"), -1)
    Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
    Me.pnlExplorer = New System.Windows.Forms.Panel()
    Me.pnlProperties = New System.Windows.Forms.Panel()
    Me.barToolBox = New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBar()
    Me.tvFieldExplorer = New Infragistics.Win.UltraWinTree.UltraTree()
    Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
    Me.pnlHostContainer = New System.Windows.Forms.Panel()
    Me.txtReceiveDesignFocus = New System.Windows.Forms.TextBox()
    Me.DockManager = New Infragistics.Win.UltraWinDock.UltraDockManager(Me.components)
    Me._ReportDesignerUnpinnedTabAreaLeft = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
    Me._ReportDesignerUnpinnedTabAreaRight = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
    Me._ReportDesignerUnpinnedTabAreaTop = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
    Me._ReportDesignerUnpinnedTabAreaBottom = New Infragistics.Win.UltraWinDock.UnpinnedTabArea()
    Me._ReportDesignerAutoHideControl = New Infragistics.Win.UltraWinDock.AutoHideControl()
    Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
    Me.WindowDockingArea1 = New Infragistics.Win.UltraWinDock.WindowDockingArea()
    Me.DockableWindow1 = New Infragistics.Win.UltraWinDock.DockableWindow()
    Me.DockableWindow2 = New Infragistics.Win.UltraWinDock.DockableWindow()
    Me.DockableWindow3 = New Infragistics.Win.UltraWinDock.DockableWindow()
    Me.DockableWindow4 = New Infragistics.Win.UltraWinDock.DockableWindow()
    Me.WindowDockingArea2 = New Infragistics.Win.UltraWinDock.WindowDockingArea()
    Me.tabControl = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
    Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
    Me.UiElementExplorer = New Tortenix.Insight.DesignUIElementExplorer()
    Me.UIElementPropertyGrid = New Tortenix.Insight.DesignUIElementPropertyGrid()
    Me.pnlExplorer.SuspendLayout()
    Me.pnlProperties.SuspendLayout()
    CType(Me.barToolBox, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.tvFieldExplorer, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.UltraTabPageControl1.SuspendLayout()
    CType(Me.DockManager, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.WindowDockingArea1.SuspendLayout()
    Me.DockableWindow1.SuspendLayout()
    Me.DockableWindow2.SuspendLayout()
    Me.DockableWindow3.SuspendLayout()
    Me.DockableWindow4.SuspendLayout()
    Me.WindowDockingArea2.SuspendLayout()
    CType(Me.tabControl, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tabControl.SuspendLayout()
    Me.UltraTabSharedControlsPage1.SuspendLayout()
    Me.SuspendLayout()
    '
    'pnlExplorer
    '
    Me.pnlExplorer.BackColor = System.Drawing.SystemColors.ActiveCaption
    Me.pnlExplorer.Controls.Add(Me.UiElementExplorer)
    Me.pnlExplorer.Location = New System.Drawing.Point(0, 18)
    Me.pnlExplorer.Name = "pnlExplorer"
    Me.pnlExplorer.Size = New System.Drawing.Size(145, 239)
    Me.InboxControlStyler1.SetStyleSettings(Me.pnlExplorer, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
    Me.pnlExplorer.TabIndex = 7
    '
    'pnlProperties
    '
    Me.pnlProperties.BackColor = System.Drawing.Color.RosyBrown
    Me.pnlProperties.Controls.Add(Me.UIElementPropertyGrid)
    Me.pnlProperties.Location = New System.Drawing.Point(0, 18)
    Me.pnlProperties.Name = "pnlProperties"
    Me.pnlProperties.Size = New System.Drawing.Size(145, 248)
    Me.InboxControlStyler1.SetStyleSettings(Me.pnlProperties, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
    Me.pnlProperties.TabIndex = 9
    '
    'barToolBox
    '
    UltraExplorerBarGroup1.Expanded = False
    UltraExplorerBarItem1.Key = "ShapeRectangle"
    Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
    UltraExplorerBarItem1.Settings.AppearancesSmall.Appearance = Appearance1
    UltraExplorerBarItem1.Text = "Rectangle"
    UltraExplorerBarItem2.Checked = True
    UltraExplorerBarItem2.Key = "ShapeLine"
    Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
    UltraExplorerBarItem2.Settings.AppearancesSmall.Appearance = Appearance2
    UltraExplorerBarItem2.Text = "Line"
    UltraExplorerBarItem3.Key = "ShapeVerticalLine"
    Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
    UltraExplorerBarItem3.Settings.AppearancesSmall.Appearance = Appearance3
    UltraExplorerBarItem3.Text = "Vertical Line"
    UltraExplorerBarItem4.Key = "ShapeHorizontalLine"
    Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
    UltraExplorerBarItem4.Settings.AppearancesSmall.Appearance = Appearance4
    UltraExplorerBarItem4.Text = "Horizontal Line"
    UltraExplorerBarItem5.Key = "ShapeChart"
    Appearance5.Image = My.Resources.Resources.ChartOptions16
    UltraExplorerBarItem5.Settings.AppearancesSmall.Appearance = Appearance5
    UltraExplorerBarItem5.Text = "Chart"
    UltraExplorerBarGroup1.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem1, UltraExplorerBarItem2, UltraExplorerBarItem3, UltraExplorerBarItem4, UltraExplorerBarItem5})
    UltraExplorerBarGroup1.Text = "Shapes"
    UltraExplorerBarGroup2.Expanded = False
    UltraExplorerBarGroup2.Key = "Images"
    UltraExplorerBarGroup2.Text = "Images"
    UltraExplorerBarItem6.Key = "TextBoxFormControl"
    Appearance6.Image = My.Resources.Resources.TextBox16
    UltraExplorerBarItem6.Settings.AppearancesSmall.Appearance = Appearance6
    UltraExplorerBarItem6.Text = "TextBox"
    UltraExplorerBarItem7.Key = "LabelFormControl"
    Appearance7.Image = My.Resources.Resources.TextLable16
    UltraExplorerBarItem7.Settings.AppearancesSmall.Appearance = Appearance7
    UltraExplorerBarItem7.Text = "Label"
    UltraExplorerBarItem8.Key = "CheckBoxFormControl"
    Appearance8.Image = My.Resources.Resources.CheckBox16
    UltraExplorerBarItem8.Settings.AppearancesSmall.Appearance = Appearance8
    UltraExplorerBarItem8.Text = "Check Box"
    UltraExplorerBarItem9.Key = "RadioButtonFormControl"
    Appearance9.Image = My.Resources.Resources.RadioButton16
    UltraExplorerBarItem9.Settings.AppearancesSmall.Appearance = Appearance9
    UltraExplorerBarItem9.Text = "Radio Button"
    UltraExplorerBarItem10.Key = "DropDownFormControl"
    Appearance10.Image = My.Resources.Resources.ComboBox16
    UltraExplorerBarItem10.Settings.AppearancesSmall.Appearance = Appearance10
    UltraExplorerBarItem10.Text = "Drop Down"
    UltraExplorerBarGroup3.Items.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarItem() {UltraExplorerBarItem6, UltraExplorerBarItem7, UltraExplorerBarItem8, UltraExplorerBarItem9, UltraExplorerBarItem10})
    UltraExplorerBarGroup3.Key = "FormControls"
    UltraExplorerBarGroup3.Text = "Form Controls"
    Me.barToolBox.Groups.AddRange(New Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarGroup() {UltraExplorerBarGroup1, UltraExplorerBarGroup2, UltraExplorerBarGroup3})
    Me.barToolBox.Location = New System.Drawing.Point(0, 18)
    Me.barToolBox.Name = "barToolBox"
    Me.barToolBox.ShowDefaultContextMenu = False
    Me.barToolBox.Size = New System.Drawing.Size(139, 488)
    Me.barToolBox.Style = Infragistics.Win.UltraWinExplorerBar.UltraExplorerBarStyle.Toolbox
    Me.barToolBox.TabIndex = 5
    '
    'tvFieldExplorer
    '
    Me.tvFieldExplorer.Location = New System.Drawing.Point(0, 18)
    Me.tvFieldExplorer.Name = "tvFieldExplorer"
    Me.tvFieldExplorer.Size = New System.Drawing.Size(145, 297)
    Me.tvFieldExplorer.TabIndex = 0
    '
    'UltraTabPageControl1
    '
    Me.UltraTabPageControl1.Controls.Add(Me.pnlHostContainer)
    Me.UltraTabPageControl1.Controls.Add(Me.txtReceiveDesignFocus)
    Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
    Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
    Me.UltraTabPageControl1.Size = New System.Drawing.Size(333, 502)
    '
    'pnlHostContainer
    '
    Me.pnlHostContainer.AutoScroll = True
    Me.pnlHostContainer.BackColor = System.Drawing.Color.White
    Me.pnlHostContainer.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnlHostContainer.Location = New System.Drawing.Point(0, 0)
    Me.pnlHostContainer.Name = "pnlHostContainer"
    Me.pnlHostContainer.Size = New System.Drawing.Size(333, 502)
    Me.InboxControlStyler1.SetStyleSettings(Me.pnlHostContainer, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[False]))
    Me.pnlHostContainer.TabIndex = 14
    '
    'txtReceiveDesignFocus
    '
    Me.txtReceiveDesignFocus.Location = New System.Drawing.Point(5, 3)
    Me.txtReceiveDesignFocus.Name = "txtReceiveDesignFocus"
    Me.txtReceiveDesignFocus.Size = New System.Drawing.Size(61, 20)
    Me.InboxControlStyler1.SetStyleSettings(Me.txtReceiveDesignFocus, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
    Me.txtReceiveDesignFocus.TabIndex = 17
    '
    'DockManager
    '
    DockAreaPane4.DockedBefore = New System.Guid("db9d6d8d-d7ee-4457-af98-db5c9b304225")
    DockableControlPane3.Control = Me.pnlExplorer
    DockableControlPane3.OriginalControlBounds = New System.Drawing.Rectangle(225, 18, 200, 100)
    DockableControlPane3.Size = New System.Drawing.Size(100, 98)
    DockableControlPane3.Text = "Document Explorer"
    DockableControlPane4.Control = Me.pnlProperties
    DockableControlPane4.OriginalControlBounds = New System.Drawing.Rectangle(195, 146, 200, 100)
    DockableControlPane4.Size = New System.Drawing.Size(100, 102)
    DockableControlPane4.Text = "Element Properties"
    DockAreaPane4.Panes.AddRange(New Infragistics.Win.UltraWinDock.DockablePaneBase() {DockableControlPane3, DockableControlPane4})
    DockAreaPane4.Size = New System.Drawing.Size(145, 528)
    DockAreaPane5.ChildPaneStyle = Infragistics.Win.UltraWinDock.ChildPaneStyle.TabGroup
    DockableControlPane5.Control = Me.barToolBox
    DockableControlPane5.OriginalControlBounds = New System.Drawing.Rectangle(121, 198, 175, 230)
    DockableControlPane5.Size = New System.Drawing.Size(100, 100)
    DockableControlPane5.Text = "ToolBox"
    DockableControlPane6.Control = Me.tvFieldExplorer
    DockableControlPane6.OriginalControlBounds = New System.Drawing.Rectangle(32, 43, 121, 97)
    DockableControlPane6.Size = New System.Drawing.Size(100, 100)
    DockableControlPane6.Text = "Field Explorer"
    DockAreaPane5.Panes.AddRange(New Infragistics.Win.UltraWinDock.DockablePaneBase() {DockableControlPane5, DockableControlPane6})
    DockAreaPane5.Size = New System.Drawing.Size(139, 528)
    Me.DockManager.DockAreas.AddRange(New Infragistics.Win.UltraWinDock.DockAreaPane() {DockAreaPane4, DockAreaPane5})
    Me.DockManager.HostControl = Me
    '
    '_ReportDesignerUnpinnedTabAreaLeft
    '
    Me._ReportDesignerUnpinnedTabAreaLeft.Dock = System.Windows.Forms.DockStyle.Left
    Me._ReportDesignerUnpinnedTabAreaLeft.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._ReportDesignerUnpinnedTabAreaLeft.Location = New System.Drawing.Point(0, 0)
    Me._ReportDesignerUnpinnedTabAreaLeft.Name = "_ReportDesignerUnpinnedTabAreaLeft"
    Me._ReportDesignerUnpinnedTabAreaLeft.Owner = Me.DockManager
    Me._ReportDesignerUnpinnedTabAreaLeft.Size = New System.Drawing.Size(0, 528)
    Me.InboxControlStyler1.SetStyleSettings(Me._ReportDesignerUnpinnedTabAreaLeft, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
    Me._ReportDesignerUnpinnedTabAreaLeft.TabIndex = 0
    '
    '_ReportDesignerUnpinnedTabAreaRight
    '
    Me._ReportDesignerUnpinnedTabAreaRight.Dock = System.Windows.Forms.DockStyle.Right
    Me._ReportDesignerUnpinnedTabAreaRight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._ReportDesignerUnpinnedTabAreaRight.Location = New System.Drawing.Point(631, 0)
    Me._ReportDesignerUnpinnedTabAreaRight.Name = "_ReportDesignerUnpinnedTabAreaRight"
    Me._ReportDesignerUnpinnedTabAreaRight.Owner = Me.DockManager
    Me._ReportDesignerUnpinnedTabAreaRight.Size = New System.Drawing.Size(0, 528)
    Me.InboxControlStyler1.SetStyleSettings(Me._ReportDesignerUnpinnedTabAreaRight, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
    Me._ReportDesignerUnpinnedTabAreaRight.TabIndex = 1
    '
    '_ReportDesignerUnpinnedTabAreaTop
    '
    Me._ReportDesignerUnpinnedTabAreaTop.Dock = System.Windows.Forms.DockStyle.Top
    Me._ReportDesignerUnpinnedTabAreaTop.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._ReportDesignerUnpinnedTabAreaTop.Location = New System.Drawing.Point(0, 0)
    Me._ReportDesignerUnpinnedTabAreaTop.Name = "_ReportDesignerUnpinnedTabAreaTop"
    Me._ReportDesignerUnpinnedTabAreaTop.Owner = Me.DockManager
    Me._ReportDesignerUnpinnedTabAreaTop.Size = New System.Drawing.Size(631, 0)
    Me.InboxControlStyler1.SetStyleSettings(Me._ReportDesignerUnpinnedTabAreaTop, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
    Me._ReportDesignerUnpinnedTabAreaTop.TabIndex = 2
    '
    '_ReportDesignerUnpinnedTabAreaBottom
    '
    Me._ReportDesignerUnpinnedTabAreaBottom.Dock = System.Windows.Forms.DockStyle.Bottom
    Me._ReportDesignerUnpinnedTabAreaBottom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._ReportDesignerUnpinnedTabAreaBottom.Location = New System.Drawing.Point(0, 528)
    Me._ReportDesignerUnpinnedTabAreaBottom.Name = "_ReportDesignerUnpinnedTabAreaBottom"
    Me._ReportDesignerUnpinnedTabAreaBottom.Owner = Me.DockManager
    Me._ReportDesignerUnpinnedTabAreaBottom.Size = New System.Drawing.Size(631, 0)
    Me.InboxControlStyler1.SetStyleSettings(Me._ReportDesignerUnpinnedTabAreaBottom, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
    Me._ReportDesignerUnpinnedTabAreaBottom.TabIndex = 3
    '
    '_ReportDesignerAutoHideControl
    '
    Me._ReportDesignerAutoHideControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me._ReportDesignerAutoHideControl.Location = New System.Drawing.Point(0, 0)
    Me._ReportDesignerAutoHideControl.Name = "_ReportDesignerAutoHideControl"
    Me._ReportDesignerAutoHideControl.Owner = Me.DockManager
    Me._ReportDesignerAutoHideControl.Size = New System.Drawing.Size(0, 0)
    Me.InboxControlStyler1.SetStyleSettings(Me._ReportDesignerAutoHideControl, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
    Me._ReportDesignerAutoHideControl.TabIndex = 4
    '
    'WindowDockingArea1
    '
    Me.WindowDockingArea1.Controls.Add(Me.DockableWindow4)
    Me.WindowDockingArea1.Controls.Add(Me.DockableWindow3)
    Me.WindowDockingArea1.Dock = System.Windows.Forms.DockStyle.Right
    Me.WindowDockingArea1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.WindowDockingArea1.Location = New System.Drawing.Point(481, 0)
    Me.WindowDockingArea1.Name = "WindowDockingArea1"
    Me.WindowDockingArea1.Owner = Me.DockManager
    Me.WindowDockingArea1.Size = New System.Drawing.Size(150, 528)
    Me.InboxControlStyler1.SetStyleSettings(Me.WindowDockingArea1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
    Me.WindowDockingArea1.TabIndex = 12
    '
    'DockableWindow1
    '
    Me.DockableWindow1.Controls.Add(Me.tvFieldExplorer)
    Me.DockableWindow1.Location = New System.Drawing.Point(-10000, 0)
    Me.DockableWindow1.Name = "DockableWindow1"
    Me.DockableWindow1.Owner = Me.DockManager
    Me.DockableWindow1.Size = New System.Drawing.Size(145, 317)
    Me.InboxControlStyler1.SetStyleSettings(Me.DockableWindow1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
    Me.DockableWindow1.TabIndex = 19
    '
    'DockableWindow2
    '
    Me.DockableWindow2.Controls.Add(Me.barToolBox)
    Me.DockableWindow2.Location = New System.Drawing.Point(0, 0)
    Me.DockableWindow2.Name = "DockableWindow2"
    Me.DockableWindow2.Owner = Me.DockManager
    Me.DockableWindow2.Size = New System.Drawing.Size(139, 508)
    Me.InboxControlStyler1.SetStyleSettings(Me.DockableWindow2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
    Me.DockableWindow2.TabIndex = 18
    '
    'DockableWindow3
    '
    Me.DockableWindow3.Controls.Add(Me.pnlProperties)
    Me.DockableWindow3.Location = New System.Drawing.Point(5, 262)
    Me.DockableWindow3.Name = "DockableWindow3"
    Me.DockableWindow3.Owner = Me.DockManager
    Me.DockableWindow3.Size = New System.Drawing.Size(145, 266)
    Me.InboxControlStyler1.SetStyleSettings(Me.DockableWindow3, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
    Me.DockableWindow3.TabIndex = 17
    '
    'DockableWindow4
    '
    Me.DockableWindow4.Controls.Add(Me.pnlExplorer)
    Me.DockableWindow4.Location = New System.Drawing.Point(5, 0)
    Me.DockableWindow4.Name = "DockableWindow4"
    Me.DockableWindow4.Owner = Me.DockManager
    Me.DockableWindow4.Size = New System.Drawing.Size(145, 257)
    Me.InboxControlStyler1.SetStyleSettings(Me.DockableWindow4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
    Me.DockableWindow4.TabIndex = 16
    '
    'WindowDockingArea2
    '
    Me.WindowDockingArea2.Controls.Add(Me.DockableWindow2)
    Me.WindowDockingArea2.Controls.Add(Me.DockableWindow1)
    Me.WindowDockingArea2.Dock = System.Windows.Forms.DockStyle.Left
    Me.WindowDockingArea2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.WindowDockingArea2.Location = New System.Drawing.Point(0, 0)
    Me.WindowDockingArea2.Name = "WindowDockingArea2"
    Me.WindowDockingArea2.Owner = Me.DockManager
    Me.WindowDockingArea2.Size = New System.Drawing.Size(144, 528)
    Me.InboxControlStyler1.SetStyleSettings(Me.WindowDockingArea2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
    Me.WindowDockingArea2.TabIndex = 10
    '
    'tabControl
    '
    Me.tabControl.Controls.Add(Me.UltraTabSharedControlsPage1)
    Me.tabControl.Controls.Add(Me.UltraTabPageControl1)
    Me.tabControl.Dock = System.Windows.Forms.DockStyle.Fill
    Me.tabControl.Location = New System.Drawing.Point(144, 0)
    Me.tabControl.Name = "tabControl"
    Me.tabControl.SharedControls.AddRange(New System.Windows.Forms.Control() {Me.txtReceiveDesignFocus})
    Me.tabControl.SharedControlsPage = Me.UltraTabSharedControlsPage1
    Me.tabControl.Size = New System.Drawing.Size(337, 528)
    Me.tabControl.TabIndex = 15
    UltraTab1.Key = "Design"
    UltraTab1.TabPage = Me.UltraTabPageControl1
    UltraTab1.Text = "Design"
    Me.tabControl.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1})
    '
    'UltraTabSharedControlsPage1
    '
    Me.UltraTabSharedControlsPage1.Controls.Add(Me.txtReceiveDesignFocus)
    Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
    Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
    Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(333, 502)
    '
    'UiElementExplorer
    '
    Me.UiElementExplorer.Dock = System.Windows.Forms.DockStyle.Fill
    Me.UiElementExplorer.Location = New System.Drawing.Point(0, 0)
    Me.UiElementExplorer.Margin = New System.Windows.Forms.Padding(4)
    Me.UiElementExplorer.Name = "UiElementExplorer"
    Me.UiElementExplorer.Size = New System.Drawing.Size(145, 239)
    Me.UiElementExplorer.TabIndex = 0
    '
    'UIElementPropertyGrid
    '
    Me.UIElementPropertyGrid.Dock = System.Windows.Forms.DockStyle.Fill
    Me.UIElementPropertyGrid.Location = New System.Drawing.Point(0, 0)
    Me.UIElementPropertyGrid.Name = "UIElementPropertyGrid"
    Me.UIElementPropertyGrid.Size = New System.Drawing.Size(145, 248)
    Me.UIElementPropertyGrid.TabIndex = 0
    '
    'ReportDesigner
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.Controls.Add(Me._ReportDesignerAutoHideControl)
    Me.Controls.Add(Me.tabControl)
    Me.Controls.Add(Me.WindowDockingArea2)
    Me.Controls.Add(Me.WindowDockingArea1)
    Me.Controls.Add(Me._ReportDesignerUnpinnedTabAreaTop)
    Me.Controls.Add(Me._ReportDesignerUnpinnedTabAreaBottom)
    Me.Controls.Add(Me._ReportDesignerUnpinnedTabAreaLeft)
    Me.Controls.Add(Me._ReportDesignerUnpinnedTabAreaRight)
    Me.Name = "ReportDesigner"
    Me.Size = New System.Drawing.Size(631, 528)
    Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
    Me.pnlExplorer.ResumeLayout(False)
    Me.pnlProperties.ResumeLayout(False)
    CType(Me.barToolBox, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.tvFieldExplorer, System.ComponentModel.ISupportInitialize).EndInit()
    Me.UltraTabPageControl1.ResumeLayout(False)
    Me.UltraTabPageControl1.PerformLayout()
    CType(Me.DockManager, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.WindowDockingArea1.ResumeLayout(False)
    Me.DockableWindow1.ResumeLayout(False)
    Me.DockableWindow2.ResumeLayout(False)
    Me.DockableWindow3.ResumeLayout(False)
    Me.DockableWindow4.ResumeLayout(False)
    Me.WindowDockingArea2.ResumeLayout(False)
    CType(Me.tabControl, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tabControl.ResumeLayout(False)
    Me.UltraTabSharedControlsPage1.ResumeLayout(False)
    Me.UltraTabSharedControlsPage1.PerformLayout()
    Me.ResumeLayout(False)

  End Sub

End Class
