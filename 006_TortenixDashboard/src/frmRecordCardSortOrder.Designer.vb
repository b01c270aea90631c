<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRecordCardSortOrder
    Inherits Tortenix.Dashboard.frmEditBase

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
        Me.components = New System.ComponentModel.Container
        Dim Tab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Position")
        Dim Group1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Move")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Up")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Down")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Up")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Down")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ISortableLookup", -1)
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Position", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordDsc")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecordID")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.tbMain = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixProspectus_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._TortenixProspectus_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me._TortenixProspectus_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
        Me.frmBase_Fill_Panel_Fill_Panel = New System.Windows.Forms.Panel
        Me.dgSortableLookup = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.bsSortableLookup = New System.Windows.Forms.BindingSource(Me.components)
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmBase_Fill_Panel_Fill_Panel.SuspendLayout()
        CType(Me.dgSortableLookup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsSortableLookup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.frmBase_Fill_Panel_Fill_Panel)
        Me.frmBase_Fill_Panel.Controls.Add(Me._TortenixProspectus_Toolbars_Dock_Area_Left)
        Me.frmBase_Fill_Panel.Controls.Add(Me._TortenixProspectus_Toolbars_Dock_Area_Right)
        Me.frmBase_Fill_Panel.Controls.Add(Me._TortenixProspectus_Toolbars_Dock_Area_Bottom)
        Me.frmBase_Fill_Panel.Controls.Add(Me._TortenixProspectus_Toolbars_Dock_Area_Top)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(792, 351)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'tbMain
        '
        Me.tbMain.DesignerFlags = 1
        Me.tbMain.DockWithinContainer = Me.frmBase_Fill_Panel
        Me.tbMain.Office2007UICompatibility = False
        Tab1.Caption = "Position"
        Group1.Caption = "Position"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        Group1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        Tab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {Group1})
        Me.tbMain.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {Tab1})
        Me.tbMain.Ribbon.Visible = True
        Me.tbMain.ShowFullMenusDelay = 500
        Appearance1.Image = Global.Tortenix.Dashboard.My.Resources.Resources.ArrowUp32
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1
        ButtonTool3.SharedPropsInternal.Caption = " Up "
        Appearance13.Image = Global.Tortenix.Dashboard.My.Resources.Resources.ArrowDown32
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance13
        ButtonTool4.SharedPropsInternal.Caption = "Down"
        Me.tbMain.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        '
        '_TortenixProspectus_Toolbars_Dock_Area_Top
        '
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.Name = "_TortenixProspectus_Toolbars_Dock_Area_Top"
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(792, 162)
        Me._TortenixProspectus_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbMain
        '
        '_TortenixProspectus_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 351)
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.Name = "_TortenixProspectus_Toolbars_Dock_Area_Bottom"
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(792, 0)
        Me._TortenixProspectus_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbMain
        '
        '_TortenixProspectus_Toolbars_Dock_Area_Left
        '
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.Name = "_TortenixProspectus_Toolbars_Dock_Area_Left"
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 189)
        Me._TortenixProspectus_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbMain
        '
        '_TortenixProspectus_Toolbars_Dock_Area_Right
        '
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(792, 162)
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.Name = "_TortenixProspectus_Toolbars_Dock_Area_Right"
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 189)
        Me._TortenixProspectus_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbMain
        '
        'frmBase_Fill_Panel_Fill_Panel
        '
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.dgSortableLookup)
        Me.frmBase_Fill_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.frmBase_Fill_Panel_Fill_Panel.Name = "frmBase_Fill_Panel_Fill_Panel"
        Me.frmBase_Fill_Panel_Fill_Panel.Size = New System.Drawing.Size(792, 189)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel_Fill_Panel.TabIndex = 0
        '
        'dgSortableLookup
        '
        Me.dgSortableLookup.AllowDrop = True
        Me.dgSortableLookup.DataSource = Me.bsSortableLookup
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgSortableLookup.DisplayLayout.Appearance = Appearance2
        UltraGridColumn4.Header.VisiblePosition = 2
        UltraGridColumn4.Width = 60
        UltraGridColumn1.Header.Caption = "Record"
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 484
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn4, UltraGridColumn1, UltraGridColumn2})
        Me.dgSortableLookup.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgSortableLookup.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgSortableLookup.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.dgSortableLookup.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSortableLookup.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Me.dgSortableLookup.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance5.BackColor2 = System.Drawing.SystemColors.Control
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSortableLookup.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.dgSortableLookup.DisplayLayout.MaxBandDepth = 1
        Me.dgSortableLookup.DisplayLayout.MaxColScrollRegions = 1
        Me.dgSortableLookup.DisplayLayout.MaxRowScrollRegions = 1
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgSortableLookup.DisplayLayout.Override.ActiveCellAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgSortableLookup.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.dgSortableLookup.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgSortableLookup.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgSortableLookup.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgSortableLookup.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.dgSortableLookup.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Appearance10.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgSortableLookup.DisplayLayout.Override.CellAppearance = Appearance10
        Me.dgSortableLookup.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgSortableLookup.DisplayLayout.Override.CellPadding = 0
        Appearance11.BackColor = System.Drawing.SystemColors.Control
        Appearance11.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance11.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance11.BorderColor = System.Drawing.SystemColors.Window
        Me.dgSortableLookup.DisplayLayout.Override.GroupByRowAppearance = Appearance11
        Appearance12.TextHAlignAsString = "Left"
        Me.dgSortableLookup.DisplayLayout.Override.HeaderAppearance = Appearance12
        Me.dgSortableLookup.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgSortableLookup.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.BorderColor = System.Drawing.Color.Silver
        Me.dgSortableLookup.DisplayLayout.Override.RowAppearance = Appearance16
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgSortableLookup.DisplayLayout.Override.TemplateAddRowAppearance = Appearance14
        Me.dgSortableLookup.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgSortableLookup.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgSortableLookup.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgSortableLookup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgSortableLookup.Location = New System.Drawing.Point(0, 0)
        Me.dgSortableLookup.Name = "dgSortableLookup"
        Me.dgSortableLookup.Size = New System.Drawing.Size(792, 189)
        Me.dgSortableLookup.SyncWithCurrencyManager = False
        Me.dgSortableLookup.TabIndex = 1
        '
        'bsSortableLookup
        '
        Me.bsSortableLookup.DataSource = GetType(Tortenix.DataObject.ISortableLookup)
        '
        'frmRecordCardSortOrder
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 538)
        Me.Name = "frmRecordCardSortOrder"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Record Card Sort Order"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmBase_Fill_Panel_Fill_Panel.ResumeLayout(False)
        CType(Me.dgSortableLookup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsSortableLookup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents frmBase_Fill_Panel_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _TortenixProspectus_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tbMain As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _TortenixProspectus_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixProspectus_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixProspectus_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents dgSortableLookup As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsSortableLookup As System.Windows.Forms.BindingSource
End Class
