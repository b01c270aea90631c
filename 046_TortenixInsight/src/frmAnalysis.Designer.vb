Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAnalysis
    Inherits frmBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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

    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager


    Friend WithEvents frmAnalysis_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmAnalysis_Toolbars_Dock_Area_Left As UltraToolbarsDockArea
    Friend WithEvents _frmAnalysis_Toolbars_Dock_Area_Right As UltraToolbarsDockArea
    Friend WithEvents _frmAnalysis_Toolbars_Dock_Area_Top As UltraToolbarsDockArea
    Friend WithEvents _frmAnalysis_Toolbars_Dock_Area_Bottom As UltraToolbarsDockArea
    Friend WithEvents tcAnalysis As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents RibbonExtender As Tortenix.CoreV4.RibbonExtender
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents tabPageWelcome As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents txtRename As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents LoadingCircle As Tortenix.CoreV4.LoadingCircle
    Friend WithEvents MnuSelectPages As mnuSelectPages

    Private LocalMousePosition As Point

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.frmAnalysis_Fill_Panel = New System.Windows.Forms.Panel()
        Me._frmAnalysis_Toolbars_Dock_Area_Left = New UltraToolbarsDockArea()
        Me._frmAnalysis_Toolbars_Dock_Area_Right = New UltraToolbarsDockArea()
        Me._frmAnalysis_Toolbars_Dock_Area_Top = New UltraToolbarsDockArea()
        Me._frmAnalysis_Toolbars_Dock_Area_Bottom = New UltraToolbarsDockArea()
        Me.tcAnalysis = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.tabPageWelcome = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.RibbonExtender = New Tortenix.CoreV4.RibbonExtender(Me.components)
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.StatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.txtRename = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.LoadingCircle = New Tortenix.CoreV4.LoadingCircle()
        Me.MnuSelectPages = New mnuSelectPages()
        Me.SuspendLayout()
        '
        'tbManager: the ribbon's tabs and groups, and every tool the menu handlers look up by key
        '
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Dim ToolDefinitions As String(,) = {
            {"NewWorkspace", "ButtonTool", "New Workspace"},
            {"OpenWorkspace", "ButtonTool", "Open Workspace"},
            {"SaveWorkspace", "ButtonTool", "Save Workspace"},
            {"SaveWorkspaceAs", "ButtonTool", "Save Workspace As"},
            {"DefQueryMenu", "PopupMenuTool", "Def Query Menu"},
            {"Quit", "ButtonTool", "Quit"},
            {"OpenReportDefinition", "ButtonTool", "Open Report Definition"},
            {"OpenFormDefinition", "ButtonTool", "Open Form Definition"},
            {"OpenLetterDefinition", "ButtonTool", "Open Letter Definition"},
            {"OpenLabelDefinition", "ButtonTool", "Open Label Definition"},
            {"NewForm", "ButtonTool", "New Form"},
            {"TemplateCreate", "ButtonTool", "Template Create"},
            {"TemplateEdit", "ButtonTool", "Template Edit"},
            {"DefDocumentMenu", "PopupMenuTool", "Def Document Menu"},
            {"SMTPSettings", "ButtonTool", "SMTPSettings"},
            {"Register", "ButtonTool", "Register"},
            {"AboutTortenix", "ButtonTool", "About Tortenix"},
            {"Refresh", "ButtonTool", "Refresh"},
            {"ChangeDatasource", "ButtonTool", "Change Datasource"},
            {"ShowHideSQL", "ButtonTool", "Show Hide SQL"},
            {"Filter", "ButtonTool", "Filter"},
            {"Group", "ButtonTool", "Group"},
            {"ClearGroup", "ButtonTool", "Clear Group"},
            {"ResetDataset", "ButtonTool", "Reset Dataset"},
            {"SelectColumns", "ButtonTool", "Select Columns"},
            {"CreateSummaryDataset", "ButtonTool", "Create Summary Dataset"},
            {"CreateNewDataset", "ButtonTool", "Create New Dataset"},
            {"CrossReferenceDataset", "ButtonTool", "Cross Reference Dataset"},
            {"PivotDataset", "ButtonTool", "Pivot Dataset"},
            {"Excel", "ButtonTool", "Excel"},
            {"OpenWithExcel", "ButtonTool", "Open With Excel"},
            {"SaveAsXML", "ButtonTool", "Save As XML"},
            {"MergeWithMSWord", "ButtonTool", "Merge With MSWord"},
            {"ProduceReport", "ButtonTool", "Produce Report"},
            {"ProduceLetters", "ButtonTool", "Produce Letters"},
            {"ProduceLabels", "ButtonTool", "Produce Labels"},
            {"NewChart", "ButtonTool", "New Chart"},
            {"Email", "ButtonTool", "Email"},
            {"SMS", "ButtonTool", "SMS"},
            {"PageSetup", "ButtonTool", "Page Setup"},
            {"PrintPreview", "ButtonTool", "Print Preview"},
            {"PrintSection", "ButtonTool", "Print Section"},
            {"PrintAllSections", "ButtonTool", "Print All Sections"},
            {"PublishDocument", "ButtonTool", "Publish Document"},
            {"EmailSection", "ButtonTool", "Email Section"},
            {"EmailAllSections", "ButtonTool", "Email All Sections"},
            {"FirstPage", "ButtonTool", "First Page"},
            {"PreviousPage", "ButtonTool", "Previous Page"},
            {"PageNo", "MaskedEditTool", "Page No"},
            {"NextPage", "ButtonTool", "Next Page"},
            {"LastPage", "ButtonTool", "Last Page"},
            {"MultiPages", "PopupControlContainerTool", "Multi Pages"},
            {"ZoomPercentage", "ComboBoxTool", "Zoom Percentage"},
            {"ZoomBigger", "ButtonTool", "Zoom Bigger"},
            {"ZoomSmall", "ButtonTool", "Zoom Small"},
            {"FirstSection", "ButtonTool", "First Section"},
            {"PreviousSection", "ButtonTool", "Previous Section"},
            {"NextSection", "ButtonTool", "Next Section"},
            {"LastSection", "ButtonTool", "Last Section"},
            {"ShowNavigationBar", "ButtonTool", "Show Navigation Bar"},
            {"SaveSection", "ButtonTool", "Save Section"},
            {"SaveAllSections", "ButtonTool", "Save All Sections"},
            {"EditDesign", "ButtonTool", "Edit Design"},
            {"RefreshDocument", "ButtonTool", "Refresh Document"},
            {"SaveDocumentDefinition", "ButtonTool", "Save Document Definition"},
            {"SaveDocumentDefinitionAs", "ButtonTool", "Save Document Definition As"},
            {"ZoomIn", "StateButtonTool", "Zoom In"},
            {"ZoomOut", "StateButtonTool", "Zoom Out"},
            {"HandTool", "StateButtonTool", "Hand Tool"},
            {"PageCapture", "StateButtonTool", "Page Capture"},
            {"ZoomDynamic", "StateButtonTool", "Zoom Dynamic"},
            {"PageWidth", "StateButtonTool", "Page Width"},
            {"WholePage", "StateButtonTool", "Whole Page"},
            {"MarginWidth", "StateButtonTool", "Margin Width"},
            {"Continuous", "StateButtonTool", "Continuous"},
            {"RangeofPages", "StateButtonTool", "Rangeof Pages"},
            {"Cut", "ButtonTool", "Cut"},
            {"Copy", "ButtonTool", "Copy"},
            {"Paste", "ButtonTool", "Paste"},
            {"FormatPaste", "ButtonTool", "Format Paste"},
            {"Undo", "ButtonTool", "Undo"},
            {"Redo", "ButtonTool", "Redo"},
            {"PageSize", "PopupMenuTool", "Page Size"},
            {"Portrait", "ButtonTool", "Portrait"},
            {"Landscape", "ButtonTool", "Landscape"},
            {"TopMargin", "ButtonTool", "Top Margin"},
            {"BottomMargin", "ButtonTool", "Bottom Margin"},
            {"LeftMargin", "ButtonTool", "Left Margin"},
            {"RightMargin", "ButtonTool", "Right Margin"},
            {"PageBorderNone", "ButtonTool", "Page Border None"},
            {"PageBorderFine", "ButtonTool", "Page Border Fine"},
            {"PageBorderThin", "ButtonTool", "Page Border Thin"},
            {"PageBorderMedium", "ButtonTool", "Page Border Medium"},
            {"PageBorderThick", "ButtonTool", "Page Border Thick"},
            {"PageBorderColour", "ButtonTool", "Page Border Colour"},
            {"PageColour", "ButtonTool", "Page Colour"},
            {"GroupWizard", "ButtonTool", "Group Wizard"},
            {"OrderBy", "ButtonTool", "Order By"},
            {"AddSummary", "ButtonTool", "Add Summary"},
            {"AddSubReport", "ButtonTool", "Add Sub Report"},
            {"FieldPopup", "PopupMenuTool", "Field Popup"},
            {"LocalFieldsPopup", "PopupMenuTool", "Local Fields Popup"},
            {"FormulaFieldsPopup", "PopupMenuTool", "Formula Fields Popup"},
            {"NewLocalField", "ButtonTool", "New Local Field"},
            {"NewFormulaField", "ButtonTool", "New Formula Field"},
            {"EditLocalField", "ButtonTool", "Edit Local Field"},
            {"EditFormulaField", "ButtonTool", "Edit Formula Field"},
            {"RenameLocalField", "ButtonTool", "Rename Local Field"},
            {"RenameFormulaField", "ButtonTool", "Rename Formula Field"},
            {"DeleteLocalField", "ButtonTool", "Delete Local Field"},
            {"DeleteFormulaField", "ButtonTool", "Delete Formula Field"},
            {"ConverttoLocalField", "ButtonTool", "Convertto Local Field"},
            {"Sample", "ButtonTool", "Sample"},
            {"Confidential", "ButtonTool", "Confidential"},
            {"Draft", "ButtonTool", "Draft"},
            {"DoNotCopy", "ButtonTool", "Do Not Copy"},
            {"RemoveWatermark", "ButtonTool", "Remove Watermark"},
            {"ToolBox", "ButtonTool", "Tool Box"},
            {"FieldExplorer", "ButtonTool", "Field Explorer"},
            {"ReportExplorer", "ButtonTool", "Report Explorer"},
            {"Properties", "ButtonTool", "Properties"},
            {"ViewDocument", "ButtonTool", "View Document"},
            {"FontList", "FontListTool", "Font List"},
            {"FontSize", "ComboBoxTool", "Font Size"},
            {"GrowFont", "ButtonTool", "Grow Font"},
            {"ShrinkFont", "ButtonTool", "Shrink Font"},
            {"Bold", "StateButtonTool", "Bold"},
            {"Italic", "StateButtonTool", "Italic"},
            {"Oblique", "StateButtonTool", "Oblique"},
            {"Underline", "StateButtonTool", "Underline"},
            {"Strikethrough", "StateButtonTool", "Strikethrough"},
            {"AlignLeft", "StateButtonTool", "Align Left"},
            {"AlignCentre", "StateButtonTool", "Align Centre"},
            {"AlignRight", "StateButtonTool", "Align Right"},
            {"AlignJustified", "StateButtonTool", "Align Justified"},
            {"ForeColor", "ButtonTool", "Fore Color"},
            {"Background", "ButtonTool", "Background"},
            {"ClearFormat", "ButtonTool", "Clear Format"},
            {"EditText", "ButtonTool", "Edit Text"},
            {"InsertText", "ButtonTool", "Insert Text"},
            {"TopBorder", "StateButtonTool", "Top Border"},
            {"BottomBorder", "StateButtonTool", "Bottom Border"},
            {"LeftBorder", "StateButtonTool", "Left Border"},
            {"RightBorder", "StateButtonTool", "Right Border"},
            {"OutsideBorder", "StateButtonTool", "Outside Border"},
            {"DoubleTopBorder", "StateButtonTool", "Double Top Border"},
            {"DoubleBottomBorder", "StateButtonTool", "Double Bottom Border"},
            {"DoubleLeftBorder", "StateButtonTool", "Double Left Border"},
            {"DoubleRightBorder", "StateButtonTool", "Double Right Border"},
            {"DoubleOutsideBorder", "StateButtonTool", "Double Outside Border"},
            {"ClearBorder", "ButtonTool", "Clear Border"},
            {"BorderColor", "ButtonTool", "Border Color"},
            {"BorderThickness", "ComboBoxTool", "Border Thickness"},
            {"Opacity", "ComboBoxTool", "Opacity"},
            {"ImagePopup", "PopupMenuTool", "Image Popup"},
            {"ImageAdd", "ButtonTool", "Image Add"},
            {"ImageDelete", "ButtonTool", "Image Delete"},
            {"ImageRename", "ButtonTool", "Image Rename"},
            {"SaveImage", "ButtonTool", "Save Image"},
            {"SizeImagetoFit", "ButtonTool", "Size Imageto Fit"},
            {"Align", "ButtonTool", "Align"},
            {"AlignObjectsLeft", "ButtonTool", "Align Objects Left"},
            {"AlignObjectsRight", "ButtonTool", "Align Objects Right"},
            {"AlignObjectsTop", "ButtonTool", "Align Objects Top"},
            {"AlignObjectsBottom", "ButtonTool", "Align Objects Bottom"},
            {"AlignHorizCentre", "ButtonTool", "Align Horiz Centre"},
            {"AlignVertCentre", "ButtonTool", "Align Vert Centre"},
            {"HorizCentre", "ButtonTool", "Horiz Centre"},
            {"VertCentre", "ButtonTool", "Vert Centre"},
            {"Centre", "ButtonTool", "Centre"},
            {"Size", "ButtonTool", "Size"},
            {"MakeSameWidth", "ButtonTool", "Make Same Width"},
            {"MakeSameHeight", "ButtonTool", "Make Same Height"},
            {"MakeSameSize", "ButtonTool", "Make Same Size"},
            {"SizeToFit", "ButtonTool", "Size To Fit"},
            {"Nudge", "ButtonTool", "Nudge"},
            {"NudgeLeft", "ButtonTool", "Nudge Left"},
            {"NudgeRight", "ButtonTool", "Nudge Right"},
            {"NudgeUp", "ButtonTool", "Nudge Up"},
            {"NudgeDown", "ButtonTool", "Nudge Down"},
            {"NudgeDownAndExtend", "ButtonTool", "Nudge Down And Extend"},
            {"NudgeUpAndReduce", "ButtonTool", "Nudge Up And Reduce"},
            {"Touch", "ButtonTool", "Touch"},
            {"Visible", "StateButtonTool", "Visible"},
            {"SubAreaPopup", "PopupMenuTool", "Sub Area Popup"},
            {"SubAreaAdd", "ButtonTool", "Sub Area Add"},
            {"SubAreaRemove", "ButtonTool", "Sub Area Remove"},
            {"DeleteObject", "ButtonTool", "Delete Object"},
            {"SelectAllInArea", "ButtonTool", "Select All In Area"},
            {"ChartPopupGallery", "PopupGalleryTool", "Chart Popup Gallery"},
            {"cmReport", "PopupMenuTool", "cm Report"},
            {"RenameTab", "ButtonTool", "Rename Tab"},
            {"DeleteTab", "ButtonTool", "Delete Tab"}}
        For i As Integer = 0 To ToolDefinitions.GetLength(0) - 1
            Dim Tool As ToolBase
            Select Case ToolDefinitions(i, 1)
                Case "StateButtonTool" : Tool = New StateButtonTool(ToolDefinitions(i, 0))
                Case "ComboBoxTool" : Tool = New ComboBoxTool(ToolDefinitions(i, 0))
                Case "PopupMenuTool" : Tool = New PopupMenuTool(ToolDefinitions(i, 0))
                Case "MaskedEditTool" : Tool = New MaskedEditTool(ToolDefinitions(i, 0))
                Case "PopupControlContainerTool" : Tool = New PopupControlContainerTool(ToolDefinitions(i, 0))
                Case "FontListTool" : Tool = New FontListTool(ToolDefinitions(i, 0))
                Case "PopupGalleryTool" : Tool = New PopupGalleryTool(ToolDefinitions(i, 0))
                Case Else : Tool = New ButtonTool(ToolDefinitions(i, 0))
            End Select
            Tool.SharedProps.Caption = ToolDefinitions(i, 2)
            Me.tbManager.Tools.Add(Tool)
        Next
        CType(Me.tbManager.Tools("MultiPages"), PopupControlContainerTool).Control = Me.MnuSelectPages
        CType(Me.tbManager.Tools("cmReport"), PopupMenuTool).Tools.AddToolRange(New String() {"RenameTab", "DeleteTab"})
        Me.tbManager.Tools("ShowHideSQL").SharedProps.Caption = "Hide SQL"
        Me.tbManager.Tools("ShowNavigationBar").SharedProps.Caption = "Show Navigation Bar"

        Dim RibbonLayout As String(,) = {
            {"Home", "Home", "File", "File", "NewWorkspace OpenWorkspace SaveWorkspace SaveWorkspaceAs DefQueryMenu Quit"},
            {"Home", "Home", "Documents", "Documents", "OpenReportDefinition OpenFormDefinition OpenLetterDefinition OpenLabelDefinition NewForm TemplateCreate TemplateEdit DefDocumentMenu"},
            {"Home", "Home", "Settings", "Settings", "SMTPSettings Register AboutTortenix"},
            {"Data", "Data", "Datasource", "Data Source", "Refresh ChangeDatasource ShowHideSQL"},
            {"Data", "Data", "List", "List", "Filter Group ClearGroup ResetDataset SelectColumns"},
            {"Data", "Data", "Datasets", "Datasets", "CreateSummaryDataset CreateNewDataset CrossReferenceDataset PivotDataset"},
            {"Data", "Data", "Export", "Export", "Excel OpenWithExcel SaveAsXML MergeWithMSWord"},
            {"Data", "Data", "Produce", "Produce", "ProduceReport ProduceLetters ProduceLabels NewChart Email SMS"},
            {"Document", "Document", "Print", "Print", "PageSetup PrintPreview PrintSection PrintAllSections PublishDocument EmailSection EmailAllSections"},
            {"Document", "Document", "Pages", "Pages", "FirstPage PreviousPage PageNo NextPage LastPage MultiPages ZoomPercentage ZoomBigger ZoomSmall"},
            {"Document", "Document", "Sections", "Sections", "FirstSection PreviousSection NextSection LastSection ShowNavigationBar SaveSection SaveAllSections"},
            {"Document", "Document", "Definition", "Definition", "EditDesign RefreshDocument SaveDocumentDefinition SaveDocumentDefinitionAs"},
            {"View", "View", "MouseAction", "Mouse", "ZoomIn ZoomOut HandTool PageCapture ZoomDynamic"},
            {"View", "View", "Zoom", "Zoom", "PageWidth WholePage MarginWidth"},
            {"View", "View", "PageDisplay", "Page Display", "Continuous RangeofPages"},
            {"ReportDesign", "Report Design", "Clipboard", "Clipboard", "Cut Copy Paste FormatPaste Undo Redo"},
            {"ReportDesign", "Report Design", "PageSetup", "Page Setup", "PageSize Portrait Landscape TopMargin BottomMargin LeftMargin RightMargin PageBorderNone PageBorderFine PageBorderThin PageBorderMedium PageBorderThick PageBorderColour PageColour"},
            {"ReportDesign", "Report Design", "Groups", "Groups", "GroupWizard OrderBy AddSummary AddSubReport"},
            {"ReportDesign", "Report Design", "Fields", "Fields", "FieldPopup LocalFieldsPopup FormulaFieldsPopup NewLocalField NewFormulaField EditLocalField EditFormulaField RenameLocalField RenameFormulaField DeleteLocalField DeleteFormulaField ConverttoLocalField"},
            {"ReportDesign", "Report Design", "Watermark", "Watermark", "Sample Confidential Draft DoNotCopy RemoveWatermark"},
            {"ReportDesign", "Report Design", "Panels", "Panels", "ToolBox FieldExplorer ReportExplorer Properties ViewDocument"},
            {"ObjectDesign", "Object Design", "Text", "Text", "FontList FontSize GrowFont ShrinkFont Bold Italic Oblique Underline Strikethrough AlignLeft AlignCentre AlignRight AlignJustified ForeColor Background ClearFormat EditText InsertText"},
            {"ObjectDesign", "Object Design", "Borders", "Borders", "TopBorder BottomBorder LeftBorder RightBorder OutsideBorder DoubleTopBorder DoubleBottomBorder DoubleLeftBorder DoubleRightBorder DoubleOutsideBorder ClearBorder BorderColor BorderThickness"},
            {"ObjectDesign", "Object Design", "Shapes", "Shapes", "Opacity"},
            {"ObjectDesign", "Object Design", "Images", "Images", "ImagePopup ImageAdd ImageDelete ImageRename SaveImage SizeImagetoFit"},
            {"ObjectDesign", "Object Design", "Position", "Position", "Align AlignObjectsLeft AlignObjectsRight AlignObjectsTop AlignObjectsBottom AlignHorizCentre AlignVertCentre HorizCentre VertCentre Centre Size MakeSameWidth MakeSameHeight MakeSameSize SizeToFit Nudge NudgeLeft NudgeRight NudgeUp NudgeDown NudgeDownAndExtend NudgeUpAndReduce Touch Visible SubAreaPopup SubAreaAdd SubAreaRemove DeleteObject SelectAllInArea"},
            {"Chart", "Chart", "Chart", "Chart", "ChartPopupGallery"}}
        For i As Integer = 0 To RibbonLayout.GetLength(0) - 1
            Dim Tab As RibbonTab
            If Me.tbManager.Ribbon.Tabs.Exists(RibbonLayout(i, 0)) Then
                Tab = Me.tbManager.Ribbon.Tabs(RibbonLayout(i, 0))
            Else
                Tab = Me.tbManager.Ribbon.Tabs.Add(RibbonLayout(i, 0), RibbonLayout(i, 1))
            End If
            Dim Group As RibbonGroup = Tab.Groups.Add(RibbonLayout(i, 2), RibbonLayout(i, 3))
            Group.Tools.AddToolRange(RibbonLayout(i, 4).Split(" "c))
        Next
        Me.tbManager.Ribbon.Visible = True
        '
        'tcAnalysis: the welcome page, then a tab per workspace or template
        '
        Me.tcAnalysis.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcAnalysis.Controls.Add(Me.tabPageWelcome)
        Me.tcAnalysis.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcAnalysis.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcAnalysis.Name = "tcAnalysis"
        Dim WelcomeTab As New Infragistics.Win.UltraWinTabControl.UltraTab("Welcome")
        WelcomeTab.Text = "Welcome"
        WelcomeTab.TabPage = Me.tabPageWelcome
        Me.tcAnalysis.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {WelcomeTab})
        Me.tabPageWelcome.Name = "tabPageWelcome"
        '
        'txtRename: edits a tab's caption in place; shown only while renaming
        '
        Me.txtRename.Name = "txtRename"
        Me.txtRename.Visible = False
        Me.txtRename.Size = New System.Drawing.Size(150, 21)
        '
        'SplitContainer
        '
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.Name = "SplitContainer"
        Me.SplitContainer.Panel1Collapsed = True
        Me.SplitContainer.Panel2.Controls.Add(Me.tcAnalysis)
        Me.SplitContainer.Panel2.Controls.Add(Me.txtRename)
        '
        'frmAnalysis_Fill_Panel
        '
        Me.frmAnalysis_Fill_Panel.Controls.Add(Me.SplitContainer)
        Me.frmAnalysis_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmAnalysis_Fill_Panel.Name = "frmAnalysis_Fill_Panel"
        '
        'Toolbar dock areas
        '
        Me._frmAnalysis_Toolbars_Dock_Area_Left.Dock = System.Windows.Forms.DockStyle.Left
        Me._frmAnalysis_Toolbars_Dock_Area_Right.Dock = System.Windows.Forms.DockStyle.Right
        Me._frmAnalysis_Toolbars_Dock_Area_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me._frmAnalysis_Toolbars_Dock_Area_Bottom.Dock = System.Windows.Forms.DockStyle.Bottom
        '
        'StatusBar: Process text, a progress bar and an Info text
        '
        Me.StatusBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusBar.Name = "StatusBar"
        Me.StatusBar.Panels.Add("Process").SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        Me.StatusBar.Panels.Add("ProgressBar").Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.Progress
        Me.StatusBar.Panels.Add("Info").SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        '
        'LoadingCircle
        '
        Me.LoadingCircle.Name = "LoadingCircle"
        Me.LoadingCircle.Size = New System.Drawing.Size(20, 20)
        Me.LoadingCircle.Active = False
        '
        'RibbonExtender
        '
        Me.RibbonExtender.ParentToolbarManager = Me.tbManager
        '
        'frmAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.frmAnalysis_Fill_Panel)
        Me.Controls.Add(Me._frmAnalysis_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmAnalysis_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmAnalysis_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me._frmAnalysis_Toolbars_Dock_Area_Top)
        Me.Name = "frmAnalysis"
        Me.Text = "Tortenix Insight"
        Me.ResumeLayout(False)

    End Sub

    Public Event Progress As ProgressEventHandler
    Public Event ProcessReportObject As ProcessReportObjectEventHandler
    Public Event InsightGetPublishData As InsightGetPublishDataEventHandler
End Class
