<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSupportTicketAttachment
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("dtoSupportTicketAttachment", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AttachmentID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TicketEventId")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AttachmentName", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Descending, False)
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Attachment")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("ribbonHome")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AcceptChanges")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup2")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AttachNewItem")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAttachment")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AttachClipboard")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowAttachment")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AcceptChanges")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AttachNewItem")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAttachment")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowAttachment")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AttachClipboard")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Me.frmSupportTicketAttachment_Fill_Panel = New System.Windows.Forms.Panel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.dgSupportTicketAttachments = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbMain = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.StatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me.SupportTicketAttachmentBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmSupportTicketAttachment_Fill_Panel.SuspendLayout()
        CType(Me.dgSupportTicketAttachments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupportTicketAttachmentBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmSupportTicketAttachment_Fill_Panel
        '
        Me.frmSupportTicketAttachment_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmSupportTicketAttachment_Fill_Panel.Controls.Add(Me.dgSupportTicketAttachments)
        Me.frmSupportTicketAttachment_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmSupportTicketAttachment_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.InboxControlStyler1.SetStyleSettings(Me.frmSupportTicketAttachment_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmSupportTicketAttachment_Fill_Panel.Location = New System.Drawing.Point(0, 158)
        Me.frmSupportTicketAttachment_Fill_Panel.Name = "frmSupportTicketAttachment_Fill_Panel"
        Me.frmSupportTicketAttachment_Fill_Panel.Size = New System.Drawing.Size(821, 378)
        Me.frmSupportTicketAttachment_Fill_Panel.TabIndex = 0
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Appearance1.ForeColor = System.Drawing.Color.Blue
        Appearance1.TextHAlignAsString = "Left"
        Me.UltraLabel1.Appearance = Appearance1
        Me.UltraLabel1.Location = New System.Drawing.Point(3, 340)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(524, 32)
        Me.UltraLabel1.TabIndex = 30
        Me.UltraLabel1.Text = "Did you know that you can attach a screen shot by simply hitting the ATTACH FROM " & _
    "CLIPBOARD button rather than saving them to Word and then attaching the word doc" & _
    "ument!"
        '
        'dgSupportTicketAttachments
        '
        Me.dgSupportTicketAttachments.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgSupportTicketAttachments.DataSource = Me.SupportTicketAttachmentBindingSource
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgSupportTicketAttachments.DisplayLayout.Appearance = Appearance2
        Me.dgSupportTicketAttachments.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Header.VisiblePosition = 1
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.VisiblePosition = 3
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Header.Caption = "Attachment Name"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn4.Header.VisiblePosition = 0
        UltraGridColumn4.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4})
        Me.dgSupportTicketAttachments.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgSupportTicketAttachments.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgSupportTicketAttachments.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.dgSupportTicketAttachments.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSupportTicketAttachments.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Me.dgSupportTicketAttachments.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance5.BackColor2 = System.Drawing.SystemColors.Control
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSupportTicketAttachments.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.dgSupportTicketAttachments.DisplayLayout.MaxColScrollRegions = 1
        Me.dgSupportTicketAttachments.DisplayLayout.MaxRowScrollRegions = 1
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgSupportTicketAttachments.DisplayLayout.Override.ActiveCellAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgSupportTicketAttachments.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.dgSupportTicketAttachments.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgSupportTicketAttachments.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.dgSupportTicketAttachments.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgSupportTicketAttachments.DisplayLayout.Override.CellAppearance = Appearance9
        Me.dgSupportTicketAttachments.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgSupportTicketAttachments.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.dgSupportTicketAttachments.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Appearance11.TextHAlignAsString = "Left"
        Me.dgSupportTicketAttachments.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.dgSupportTicketAttachments.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgSupportTicketAttachments.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.dgSupportTicketAttachments.DisplayLayout.Override.RowAppearance = Appearance12
        Me.dgSupportTicketAttachments.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgSupportTicketAttachments.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
        Me.dgSupportTicketAttachments.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgSupportTicketAttachments.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgSupportTicketAttachments.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgSupportTicketAttachments.Location = New System.Drawing.Point(0, 0)
        Me.dgSupportTicketAttachments.Name = "dgSupportTicketAttachments"
        Me.dgSupportTicketAttachments.Size = New System.Drawing.Size(821, 334)
        Me.dgSupportTicketAttachments.TabIndex = 1
        Me.dgSupportTicketAttachments.Text = "UltraGrid1"
        '
        '_frmSupportTicketAttachment_Toolbars_Dock_Area_Left
        '
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 158)
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Left.Name = "_frmSupportTicketAttachment_Toolbars_Dock_Area_Left"
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 378)
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbMain
        '
        'tbMain
        '
        Me.tbMain.DesignerFlags = 1
        Me.tbMain.DockWithinContainer = Me
        Me.tbMain.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.tbMain.IsGlassSupported = False
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = ""
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonGroup2.Caption = ""
        ButtonTool3.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        Me.tbMain.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbMain.Ribbon.Visible = True
        Appearance14.Image = My.Resources.Resources.Close32
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance14
        ButtonTool7.SharedPropsInternal.Caption = "Close"
        Appearance15.Image = My.Resources.Resources.SaveAndClose32
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance15
        ButtonTool8.SharedPropsInternal.Caption = "Save and Close"
        Appearance16.Image = My.Resources.Resources.AttachmentAdd32
        ButtonTool9.SharedPropsInternal.AppearancesLarge.Appearance = Appearance16
        ButtonTool9.SharedPropsInternal.Caption = "Attach New Item"
        Appearance17.Image = My.Resources.Resources.AttachmentDelete32
        ButtonTool10.SharedPropsInternal.AppearancesLarge.Appearance = Appearance17
        ButtonTool10.SharedPropsInternal.Caption = "Remove Attachment"
        Appearance18.Image = My.Resources.Resources.AttachmentShow32
        ButtonTool11.SharedPropsInternal.AppearancesLarge.Appearance = Appearance18
        ButtonTool11.SharedPropsInternal.Caption = "Show Attachment"
        Appearance19.Image = My.Resources.Resources.AttachmentAddClipboard32
        ButtonTool12.SharedPropsInternal.AppearancesLarge.Appearance = Appearance19
        ButtonTool12.SharedPropsInternal.Caption = "Attach From Clipboard"
        Me.tbMain.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7, ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12})
        '
        '_frmSupportTicketAttachment_Toolbars_Dock_Area_Right
        '
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(821, 158)
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Right.Name = "_frmSupportTicketAttachment_Toolbars_Dock_Area_Right"
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 378)
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbMain
        '
        '_frmSupportTicketAttachment_Toolbars_Dock_Area_Top
        '
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Top.Name = "_frmSupportTicketAttachment_Toolbars_Dock_Area_Top"
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(821, 158)
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbMain
        '
        '_frmSupportTicketAttachment_Toolbars_Dock_Area_Bottom
        '
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 536)
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Bottom.Name = "_frmSupportTicketAttachment_Toolbars_Dock_Area_Bottom"
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(821, 0)
        Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbMain
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 536)
        Me.StatusBar.Name = "StatusBar"
        UltraStatusPanel1.Text = "Status"
        UltraStatusPanel1.Width = 200
        UltraStatusPanel2.ProgressBarInfo.ShowLabel = False
        UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Fixed
        UltraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ProgressBar
        UltraStatusPanel2.Width = 300
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2})
        Me.StatusBar.Size = New System.Drawing.Size(821, 20)
        Me.StatusBar.TabIndex = 11
        Me.StatusBar.Text = "StatusBar"
        Me.StatusBar.ViewStyle = Infragistics.Win.UltraWinStatusBar.ViewStyle.Office2007
        '
        'SupportTicketAttachmentBindingSource
        '
        Me.SupportTicketAttachmentBindingSource.DataSource = GetType(Tortenix.Manager.DataObject.dtoSupportTicketAttachment)
        '
        'frmSupportTicketAttachment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(821, 556)
        Me.Controls.Add(Me.frmSupportTicketAttachment_Fill_Panel)
        Me.Controls.Add(Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.StatusBar)
        Me.Controls.Add(Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Top)
        Me.Name = "frmSupportTicketAttachment"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Support Ticket Attachment"
        Me.Controls.SetChildIndex(Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me.StatusBar, 0)
        Me.Controls.SetChildIndex(Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmSupportTicketAttachment_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmSupportTicketAttachment_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmSupportTicketAttachment_Fill_Panel.ResumeLayout(False)
        CType(Me.dgSupportTicketAttachments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupportTicketAttachmentBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbMain As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmSupportTicketAttachment_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmSupportTicketAttachment_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmSupportTicketAttachment_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmSupportTicketAttachment_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmSupportTicketAttachment_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents dgSupportTicketAttachments As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents SupportTicketAttachmentBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Private WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
End Class
