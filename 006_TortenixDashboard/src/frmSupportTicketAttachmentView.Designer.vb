<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSupportTicketAttachmentView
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
    Me.components = New System.ComponentModel.Container()
    Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
    Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
    Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
    Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
    Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
    Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("ribbonHome")
    Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
    Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
    Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
    Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbMain")
    Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
    Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
    Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
    Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSupportTicketAttachmentView))
    Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Save")
    Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
    Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
    Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
    Dim UltraStatusPanel3 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
    Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
    Me.pnlImage = New System.Windows.Forms.Panel()
    Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
    Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
    Me.txtAttachment = New System.Windows.Forms.TextBox()
    Me.frmBase_Fill_Panel = New System.Windows.Forms.Panel()
    Me.tcMain = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
    Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
    Me._frmBase_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
    Me.tbMain = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
    Me._frmBase_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
    Me._frmBase_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
    Me._frmBase_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
    Me.UltraSchedulePrintDocument1 = New Infragistics.Win.UltraWinSchedule.UltraSchedulePrintDocument(Me.components)
    Me.StatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
    Me.tbZoom = New Infragistics.Win.UltraWinEditors.UltraTrackBar()
    Me.PicImage = New Infragistics.Win.UltraWinEditors.UltraPictureBox()
    Me.UltraTabPageControl1.SuspendLayout()
    Me.pnlImage.SuspendLayout()
    Me.UltraPanel1.ClientArea.SuspendLayout()
    Me.UltraPanel1.SuspendLayout()
    Me.UltraTabPageControl2.SuspendLayout()
    Me.frmBase_Fill_Panel.SuspendLayout()
    CType(Me.tcMain, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tcMain.SuspendLayout()
    CType(Me.tbMain, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.StatusBar.SuspendLayout()
    CType(Me.tbZoom, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'UltraTabPageControl1
    '
    Me.UltraTabPageControl1.Controls.Add(Me.pnlImage)
    Me.UltraTabPageControl1.Location = New System.Drawing.Point(0, 0)
    Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
    Me.UltraTabPageControl1.Size = New System.Drawing.Size(872, 395)
    '
    'pnlImage
    '
    Me.pnlImage.AutoScroll = True
    Me.pnlImage.AutoSize = True
    Me.pnlImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.pnlImage.Controls.Add(Me.UltraPanel1)
    Me.pnlImage.Dock = System.Windows.Forms.DockStyle.Fill
    Me.pnlImage.Location = New System.Drawing.Point(0, 0)
    Me.pnlImage.Name = "pnlImage"
    Me.pnlImage.Size = New System.Drawing.Size(872, 395)
    Me.pnlImage.TabIndex = 1
    '
    'UltraPanel1
    '
    Me.UltraPanel1.AutoScroll = True
    '
    'UltraPanel1.ClientArea
    '
    Me.UltraPanel1.ClientArea.Controls.Add(Me.PicImage)
    Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
    Me.UltraPanel1.Name = "UltraPanel1"
    Me.UltraPanel1.Size = New System.Drawing.Size(872, 395)
    Me.UltraPanel1.TabIndex = 1
    '
    'UltraTabPageControl2
    '
    Me.UltraTabPageControl2.Controls.Add(Me.txtAttachment)
    Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
    Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
    Me.UltraTabPageControl2.Size = New System.Drawing.Size(872, 405)
    '
    'txtAttachment
    '
    Me.txtAttachment.Dock = System.Windows.Forms.DockStyle.Fill
    Me.txtAttachment.Location = New System.Drawing.Point(0, 0)
    Me.txtAttachment.Multiline = True
    Me.txtAttachment.Name = "txtAttachment"
    Me.txtAttachment.ScrollBars = System.Windows.Forms.ScrollBars.Both
    Me.txtAttachment.Size = New System.Drawing.Size(872, 405)
    Me.txtAttachment.TabIndex = 0
    '
    'frmBase_Fill_Panel
    '
    Me.frmBase_Fill_Panel.Controls.Add(Me.tcMain)
    Me.frmBase_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
    Me.frmBase_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
    Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 158)
    Me.frmBase_Fill_Panel.Name = "frmBase_Fill_Panel"
    Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(872, 395)
    Me.frmBase_Fill_Panel.TabIndex = 0
    '
    'tcMain
    '
    Me.tcMain.Controls.Add(Me.UltraTabSharedControlsPage1)
    Me.tcMain.Controls.Add(Me.UltraTabPageControl1)
    Me.tcMain.Controls.Add(Me.UltraTabPageControl2)
    Me.tcMain.Dock = System.Windows.Forms.DockStyle.Fill
    Me.tcMain.Location = New System.Drawing.Point(0, 0)
    Me.tcMain.Name = "tcMain"
    Me.tcMain.SharedControlsPage = Me.UltraTabSharedControlsPage1
    Me.tcMain.Size = New System.Drawing.Size(872, 395)
    Me.tcMain.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio
    Me.tcMain.TabIndex = 0
    UltraTab1.TabPage = Me.UltraTabPageControl1
    UltraTab1.Text = "tab1"
    UltraTab2.TabPage = Me.UltraTabPageControl2
    UltraTab2.Text = "tab2"
    Me.tcMain.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
    '
    'UltraTabSharedControlsPage1
    '
    Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
    Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
    Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(872, 395)
    '
    '_frmBase_Toolbars_Dock_Area_Left
    '
    Me._frmBase_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._frmBase_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
    Me._frmBase_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
    Me._frmBase_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
    Me._frmBase_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 158)
    Me._frmBase_Toolbars_Dock_Area_Left.Name = "_frmBase_Toolbars_Dock_Area_Left"
    Me._frmBase_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 395)
    Me._frmBase_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbMain
    '
    'tbMain
    '
    Me.tbMain.DesignerFlags = 1
    Me.tbMain.DockWithinContainer = Me
    Me.tbMain.DockWithinContainerBaseType = GetType(Tortenix.CoreV4.frmBase)
    Me.tbMain.IsGlassSupported = False
    ButtonTool2.InstanceProps.IsFirstInGroup = True
    Me.tbMain.Ribbon.ApplicationMenu.ToolAreaLeft.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
    Me.tbMain.Ribbon.ApplicationMenu.ToolAreaRight.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3})
    RibbonTab1.Caption = "Home"
    RibbonGroup1.Caption = ""
    ButtonTool4.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
    ButtonTool5.InstanceProps.IsFirstInGroup = True
    ButtonTool5.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
    RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool5})
    RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
    Me.tbMain.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
    Me.tbMain.Ribbon.Visible = True
    Me.tbMain.ShowFullMenusDelay = 500
    UltraToolbar1.DockedColumn = 0
    UltraToolbar1.DockedRow = 0
    UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool6, ButtonTool7})
    UltraToolbar1.Text = "tbMain"
    Me.tbMain.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
    Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
    ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1
    Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
    ButtonTool8.SharedPropsInternal.AppearancesSmall.Appearance = Appearance2
    ButtonTool8.SharedPropsInternal.Caption = " Close "
    Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
    ButtonTool9.SharedPropsInternal.AppearancesLarge.Appearance = Appearance3
    Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
    ButtonTool9.SharedPropsInternal.AppearancesSmall.Appearance = Appearance4
    ButtonTool9.SharedPropsInternal.Caption = " Save "
    ButtonTool9.SharedPropsInternal.DescriptionOnMenu = "Save a copy of the Attachment locally"
    Me.tbMain.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool9})
    '
    '_frmBase_Toolbars_Dock_Area_Right
    '
    Me._frmBase_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._frmBase_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
    Me._frmBase_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
    Me._frmBase_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
    Me._frmBase_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(872, 158)
    Me._frmBase_Toolbars_Dock_Area_Right.Name = "_frmBase_Toolbars_Dock_Area_Right"
    Me._frmBase_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 395)
    Me._frmBase_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbMain
    '
    '_frmBase_Toolbars_Dock_Area_Top
    '
    Me._frmBase_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._frmBase_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
    Me._frmBase_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
    Me._frmBase_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
    Me._frmBase_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
    Me._frmBase_Toolbars_Dock_Area_Top.Name = "_frmBase_Toolbars_Dock_Area_Top"
    Me._frmBase_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(872, 158)
    Me._frmBase_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbMain
    '
    '_frmBase_Toolbars_Dock_Area_Bottom
    '
    Me._frmBase_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
    Me._frmBase_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
    Me._frmBase_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
    Me._frmBase_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
    Me._frmBase_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 553)
    Me._frmBase_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Toolbars_Dock_Area_Bottom"
    Me._frmBase_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(872, 0)
    Me._frmBase_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbMain
    '
    'StatusBar
    '
    Me.StatusBar.Controls.Add(Me.tbZoom)
    Me.StatusBar.Location = New System.Drawing.Point(0, 553)
    Me.StatusBar.Name = "StatusBar"
    UltraStatusPanel1.Text = "Status"
    UltraStatusPanel1.Width = 200
    UltraStatusPanel2.ProgressBarInfo.ShowLabel = False
    UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
    UltraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ProgressBar
    UltraStatusPanel2.Width = 260
    UltraStatusPanel3.Control = Me.tbZoom
    UltraStatusPanel3.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Control
    Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2, UltraStatusPanel3})
    Me.StatusBar.Size = New System.Drawing.Size(872, 30)
    Me.StatusBar.TabIndex = 10
    Me.StatusBar.Text = "StatusBar"
    Me.StatusBar.ViewStyle = Infragistics.Win.UltraWinStatusBar.ViewStyle.Office2007
    '
    'tbZoom
    '
    Me.tbZoom.AutoSize = False
    Me.tbZoom.Location = New System.Drawing.Point(754, 4)
    Me.tbZoom.Name = "tbZoom"
    Me.tbZoom.Size = New System.Drawing.Size(98, 20)
    Me.tbZoom.TabIndex = 12
    '
    'PicImage
    '
    Me.PicImage.BorderShadowColor = System.Drawing.Color.Empty
    Me.PicImage.Location = New System.Drawing.Point(3, 0)
    Me.PicImage.Name = "PicImage"
    Me.PicImage.Size = New System.Drawing.Size(454, 330)
    Me.PicImage.TabIndex = 0
    '
    'frmSupportTicketAttachmentView
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(872, 583)
    Me.Controls.Add(Me.frmBase_Fill_Panel)
    Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Left)
    Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Right)
    Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Bottom)
    Me.Controls.Add(Me.StatusBar)
    Me.Controls.Add(Me._frmBase_Toolbars_Dock_Area_Top)
    Me.Name = "frmSupportTicketAttachmentView"
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
    Me.Text = "View Support Ticket Attachment"
    Me.UltraTabPageControl1.ResumeLayout(False)
    Me.UltraTabPageControl1.PerformLayout()
    Me.pnlImage.ResumeLayout(False)
    Me.UltraPanel1.ClientArea.ResumeLayout(False)
    Me.UltraPanel1.ResumeLayout(False)
    Me.UltraTabPageControl2.ResumeLayout(False)
    Me.UltraTabPageControl2.PerformLayout()
    Me.frmBase_Fill_Panel.ResumeLayout(False)
    CType(Me.tcMain, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tcMain.ResumeLayout(False)
    CType(Me.tbMain, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
    Me.StatusBar.ResumeLayout(False)
    CType(Me.tbZoom, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents tbMain As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
  Friend WithEvents frmBase_Fill_Panel As System.Windows.Forms.Panel
  Friend WithEvents _frmBase_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
  Friend WithEvents _frmBase_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
  Friend WithEvents _frmBase_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
  Friend WithEvents _frmBase_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
  Friend WithEvents UltraSchedulePrintDocument1 As Infragistics.Win.UltraWinSchedule.UltraSchedulePrintDocument
  Friend WithEvents tcMain As Infragistics.Win.UltraWinTabControl.UltraTabControl
  Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
  Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
  Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
  Friend WithEvents txtAttachment As System.Windows.Forms.TextBox
  Friend WithEvents pnlImage As System.Windows.Forms.Panel
  Private WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
  Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
  Friend WithEvents tbZoom As Infragistics.Win.UltraWinEditors.UltraTrackBar
  Friend WithEvents PicImage As Infragistics.Win.UltraWinEditors.UltraPictureBox
End Class
