<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImageCapture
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
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveandClose")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Capture")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ScreenRectangle")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SaveandClose")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ScreenRectangle")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim tab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.frmImageCapture_Fill_Panel = New System.Windows.Forms.Panel()
        Me.UltraTabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me._frmImageCapture_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmImageCapture_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmImageCapture_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.MouseHook = New Tortenix.CoreV4.WindowsHookLib.MouseHook()
        Me.RibbonExtender = New Tortenix.CoreV4.RibbonExtender(Me.components)
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmImageCapture_Fill_Panel.SuspendLayout()
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(808, 333)
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "File"
        ButtonTool7.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool7.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7, ButtonTool1})
        RibbonGroup2.Caption = "Capture"
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Appearance3.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Close32
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance3
        ButtonTool5.SharedPropsInternal.Caption = "Quit"
        Appearance4.Image = Global.Tortenix.Dashboard.My.Resources.Resources.SaveAndClose32
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance4
        ButtonTool3.SharedPropsInternal.Caption = "Save and Close"
        Appearance5.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Selection32
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance5
        Appearance6.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Selection16
        ButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
        ButtonTool4.SharedPropsInternal.Caption = "Screen Rectangle"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool3, ButtonTool4})
        '
        'frmImageCapture_Fill_Panel
        '
        Me.frmImageCapture_Fill_Panel.Controls.Add(Me.UltraTabControl1)
        Me.frmImageCapture_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmImageCapture_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmImageCapture_Fill_Panel.Location = New System.Drawing.Point(4, 158)
        Me.frmImageCapture_Fill_Panel.Name = "frmImageCapture_Fill_Panel"
        Me.frmImageCapture_Fill_Panel.Size = New System.Drawing.Size(808, 333)
        Me.frmImageCapture_Fill_Panel.TabIndex = 0
        '
        'UltraTabControl1
        '
        Me.UltraTabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.UltraTabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.UltraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UltraTabControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabControl1.Name = "UltraTabControl1"
        Me.UltraTabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.UltraTabControl1.Size = New System.Drawing.Size(808, 333)
        Me.UltraTabControl1.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Office2007Ribbon
        Me.UltraTabControl1.TabIndex = 0
        tab1.TabPage = Me.UltraTabPageControl1
        tab1.Text = "tab1"
        Me.UltraTabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {tab1})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(808, 333)
        '
        '_frmImageCapture_Toolbars_Dock_Area_Left
        '
        Me._frmImageCapture_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmImageCapture_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmImageCapture_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmImageCapture_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmImageCapture_Toolbars_Dock_Area_Left.InitialResizeAreaExtent = 4
        Me._frmImageCapture_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 158)
        Me._frmImageCapture_Toolbars_Dock_Area_Left.Name = "_frmImageCapture_Toolbars_Dock_Area_Left"
        Me._frmImageCapture_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(4, 333)
        Me._frmImageCapture_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        '_frmImageCapture_Toolbars_Dock_Area_Right
        '
        Me._frmImageCapture_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmImageCapture_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmImageCapture_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmImageCapture_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmImageCapture_Toolbars_Dock_Area_Right.InitialResizeAreaExtent = 4
        Me._frmImageCapture_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(812, 158)
        Me._frmImageCapture_Toolbars_Dock_Area_Right.Name = "_frmImageCapture_Toolbars_Dock_Area_Right"
        Me._frmImageCapture_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(4, 333)
        Me._frmImageCapture_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_frmImageCapture_Toolbars_Dock_Area_Top
        '
        Me._frmImageCapture_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmImageCapture_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmImageCapture_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmImageCapture_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmImageCapture_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmImageCapture_Toolbars_Dock_Area_Top.Name = "_frmImageCapture_Toolbars_Dock_Area_Top"
        Me._frmImageCapture_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(816, 158)
        Me._frmImageCapture_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmImageCapture_Toolbars_Dock_Area_Bottom
        '
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.InitialResizeAreaExtent = 4
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 491)
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.Name = "_frmImageCapture_Toolbars_Dock_Area_Bottom"
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(816, 4)
        Me._frmImageCapture_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'RibbonExtender
        '
        Me.RibbonExtender.ExtendCoreHelp = False
        Me.RibbonExtender.ExtendHelp = True
        Me.RibbonExtender.ExtendSupportTickets = False
        Me.RibbonExtender.ParentToolbarManager = Me.tbManager
        '
        'frmImageCapture
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(816, 495)
        Me.Controls.Add(Me.frmImageCapture_Fill_Panel)
        Me.Controls.Add(Me._frmImageCapture_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmImageCapture_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmImageCapture_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmImageCapture_Toolbars_Dock_Area_Top)
        Me.Name = "frmImageCapture"
        Me.Text = "Image Capture"
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmImageCapture_Fill_Panel.ResumeLayout(False)
        CType(Me.UltraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmImageCapture_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmImageCapture_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmImageCapture_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmImageCapture_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmImageCapture_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraTabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents MouseHook As Tortenix.CoreV4.WindowsHookLib.MouseHook
    Friend WithEvents RibbonExtender As Tortenix.CoreV4.RibbonExtender
End Class
