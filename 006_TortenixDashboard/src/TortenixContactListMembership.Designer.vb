<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixContactListMembership
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblContactListMember", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FirstName")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastName")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressLine1")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressLine2")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Town")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("County")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Postcode")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LandLine1")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactListMemberID")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactListID", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, false)
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactList")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("ribbon1")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add to Contact List")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove from Contact List")
        Dim ControlContainerTool1 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContactListContainer")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Add to Contact List")
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ComboBoxTool2 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("cbxCustomList")
        Dim ValueList6 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Remove from Contact List")
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ComboBoxTool3 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("cbxContactList")
        Dim ValueList7 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ComboBoxTool4 As Infragistics.Win.UltraWinToolbars.ComboBoxTool = New Infragistics.Win.UltraWinToolbars.ComboBoxTool("cbxContactLists")
        Dim ValueList8 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(0)
        Dim ControlContainerTool2 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("ContactListContainer")
        Me.cbxContactListList = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.TortenixContactListMembership_Fill_Panel = New System.Windows.Forms.Panel()
        Me.dgContactList = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsContactListMembership = New System.Windows.Forms.BindingSource(Me.components)
        Me.dgContactLists = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        CType(Me.cbxContactListList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TortenixContactListMembership_Fill_Panel.SuspendLayout()
        CType(Me.dgContactList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsContactListMembership, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgContactLists, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cbxContactListList
        '
        Me.cbxContactListList.CheckedListSettings.CheckStateMember = ""
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxContactListList.DisplayLayout.Appearance = Appearance1
        Me.cbxContactListList.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxContactListList.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxContactListList.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxContactListList.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxContactListList.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxContactListList.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxContactListList.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxContactListList.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxContactListList.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxContactListList.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxContactListList.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxContactListList.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxContactListList.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxContactListList.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxContactListList.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxContactListList.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxContactListList.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cbxContactListList.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cbxContactListList.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxContactListList.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cbxContactListList.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cbxContactListList.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxContactListList.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cbxContactListList.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxContactListList.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxContactListList.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxContactListList.Location = New System.Drawing.Point(314, 7)
        Me.cbxContactListList.Name = "cbxContactListList"
        Me.cbxContactListList.Size = New System.Drawing.Size(107, 22)
        Me.cbxContactListList.TabIndex = 2
        '
        'TortenixContactListMembership_Fill_Panel
        '
        Me.TortenixContactListMembership_Fill_Panel.Controls.Add(Me.cbxContactListList)
        Me.TortenixContactListMembership_Fill_Panel.Controls.Add(Me.dgContactList)
        Me.TortenixContactListMembership_Fill_Panel.Controls.Add(Me.dgContactLists)
        Me.TortenixContactListMembership_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TortenixContactListMembership_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixContactListMembership_Fill_Panel.Location = New System.Drawing.Point(0, 158)
        Me.TortenixContactListMembership_Fill_Panel.Name = "TortenixContactListMembership_Fill_Panel"
        Me.TortenixContactListMembership_Fill_Panel.Size = New System.Drawing.Size(450, 166)
        Me.TortenixContactListMembership_Fill_Panel.TabIndex = 0
        '
        'dgContactList
        '
        Me.dgContactList.DataSource = Me.bsContactListMembership
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgContactList.DisplayLayout.Appearance = Appearance13
        Me.dgContactList.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.EditorComponent = Me.cbxContactListList
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = true
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Hidden = true
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn3.Hidden = true
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Hidden = true
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn5.Hidden = true
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.Hidden = true
        UltraGridColumn10.Header.VisiblePosition = 7
        UltraGridColumn10.Hidden = true
        UltraGridColumn11.Header.VisiblePosition = 9
        UltraGridColumn11.Hidden = true
        UltraGridColumn12.Header.VisiblePosition = 10
        UltraGridColumn12.Hidden = true
        UltraGridColumn16.EditorComponent = Me.cbxContactListList
        UltraGridColumn16.Header.Caption = "Contact List"
        UltraGridColumn16.Header.VisiblePosition = 8
        UltraGridColumn16.Width = 448
        UltraGridColumn17.Header.VisiblePosition = 11
        UltraGridColumn17.Hidden = true
        UltraGridColumn18.Header.VisiblePosition = 12
        UltraGridColumn18.Hidden = true
        UltraGridColumn19.Header.VisiblePosition = 13
        UltraGridColumn19.Hidden = true
        UltraGridColumn20.Header.VisiblePosition = 6
        UltraGridColumn20.Hidden = true
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19, UltraGridColumn20})
        UltraGridBand1.Expandable = false
        Me.dgContactList.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgContactList.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgContactList.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.dgContactList.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgContactList.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.dgContactList.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance17.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance17.BackColor2 = System.Drawing.SystemColors.Control
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgContactList.DisplayLayout.GroupByBox.PromptAppearance = Appearance17
        Me.dgContactList.DisplayLayout.MaxBandDepth = 1
        Me.dgContactList.DisplayLayout.MaxColScrollRegions = 1
        Me.dgContactList.DisplayLayout.MaxRowScrollRegions = 1
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgContactList.DisplayLayout.Override.ActiveCellAppearance = Appearance18
        Appearance19.BackColor = System.Drawing.SystemColors.Highlight
        Appearance19.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgContactList.DisplayLayout.Override.ActiveRowAppearance = Appearance19
        Me.dgContactList.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgContactList.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Me.dgContactList.DisplayLayout.Override.CardAreaAppearance = Appearance20
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Appearance21.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgContactList.DisplayLayout.Override.CellAppearance = Appearance21
        Me.dgContactList.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgContactList.DisplayLayout.Override.CellPadding = 0
        Appearance22.BackColor = System.Drawing.SystemColors.Control
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.dgContactList.DisplayLayout.Override.GroupByRowAppearance = Appearance22
        Appearance23.TextHAlignAsString = "Left"
        Me.dgContactList.DisplayLayout.Override.HeaderAppearance = Appearance23
        Me.dgContactList.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgContactList.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BorderColor = System.Drawing.Color.Silver
        Me.dgContactList.DisplayLayout.Override.RowAppearance = Appearance24
        Me.dgContactList.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgContactList.DisplayLayout.Override.TemplateAddRowAppearance = Appearance25
        Me.dgContactList.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgContactList.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgContactList.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgContactList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgContactList.Location = New System.Drawing.Point(0, 0)
        Me.dgContactList.Name = "dgContactList"
        Me.dgContactList.Size = New System.Drawing.Size(450, 166)
        Me.dgContactList.TabIndex = 1
        '
        'bsContactListMembership
        '
        Me.bsContactListMembership.DataSource = GetType(Tortenix.DataObject.Models.tblContactListMember)
        '
        'dgContactLists
        '
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgContactLists.DisplayLayout.Appearance = Appearance26
        Me.dgContactLists.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgContactLists.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance27.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance27.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance27.BorderColor = System.Drawing.SystemColors.Window
        Me.dgContactLists.DisplayLayout.GroupByBox.Appearance = Appearance27
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgContactLists.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance28
        Me.dgContactLists.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance29.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance29.BackColor2 = System.Drawing.SystemColors.Control
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgContactLists.DisplayLayout.GroupByBox.PromptAppearance = Appearance29
        Me.dgContactLists.DisplayLayout.MaxColScrollRegions = 1
        Me.dgContactLists.DisplayLayout.MaxRowScrollRegions = 1
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgContactLists.DisplayLayout.Override.ActiveCellAppearance = Appearance30
        Appearance31.BackColor = System.Drawing.SystemColors.Highlight
        Appearance31.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgContactLists.DisplayLayout.Override.ActiveRowAppearance = Appearance31
        Me.dgContactLists.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgContactLists.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Me.dgContactLists.DisplayLayout.Override.CardAreaAppearance = Appearance32
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Appearance33.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgContactLists.DisplayLayout.Override.CellAppearance = Appearance33
        Me.dgContactLists.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgContactLists.DisplayLayout.Override.CellPadding = 0
        Appearance34.BackColor = System.Drawing.SystemColors.Control
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.dgContactLists.DisplayLayout.Override.GroupByRowAppearance = Appearance34
        Appearance35.TextHAlignAsString = "Left"
        Me.dgContactLists.DisplayLayout.Override.HeaderAppearance = Appearance35
        Me.dgContactLists.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgContactLists.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Me.dgContactLists.DisplayLayout.Override.RowAppearance = Appearance36
        Me.dgContactLists.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance37.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgContactLists.DisplayLayout.Override.TemplateAddRowAppearance = Appearance37
        Me.dgContactLists.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgContactLists.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgContactLists.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgContactLists.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgContactLists.Location = New System.Drawing.Point(0, 0)
        Me.dgContactLists.Name = "dgContactLists"
        Me.dgContactLists.Size = New System.Drawing.Size(450, 166)
        Me.dgContactLists.TabIndex = 0
        Me.dgContactLists.Text = "UltraGrid1"
        '
        '_TortenixContactListMembership_Toolbars_Dock_Area_Left
        '
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 158)
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Left.Name = "_TortenixContactListMembership_Toolbars_Dock_Area_Left"
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 166)
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.Office2007UICompatibility = false
        RibbonTab1.Caption = "Contact Lists"
        RibbonGroup1.Caption = "Contact Lists"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool12.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ControlContainerTool1.ControlName = "cbxContactListList"
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool12, ControlContainerTool1})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = true
        Appearance41.Image = My.Resources.Resources.AddContactList32
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance41
        Appearance42.Image = My.Resources.Resources.AddContactList16
        ButtonTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance42
        ButtonTool2.SharedPropsInternal.Caption = "Add to Contact List"
        ComboBoxTool2.ValueList = ValueList6
        Appearance43.Image = My.Resources.Resources.RemoveContactList32
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance43
        Appearance44.Image = My.Resources.Resources.RemoveContactList16
        ButtonTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance44
        ButtonTool3.SharedPropsInternal.Caption = "Remove from Contact List"
        ComboBoxTool3.SharedPropsInternal.Caption = "cbxContactList"
        ComboBoxTool3.ValueList = ValueList7
        ComboBoxTool4.ValueList = ValueList8
        ControlContainerTool2.ControlName = "cbxContactListList"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2, ComboBoxTool2, ButtonTool3, ComboBoxTool3, ComboBoxTool4, ControlContainerTool2})
        '
        '_TortenixContactListMembership_Toolbars_Dock_Area_Right
        '
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(450, 158)
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Right.Name = "_TortenixContactListMembership_Toolbars_Dock_Area_Right"
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 166)
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_TortenixContactListMembership_Toolbars_Dock_Area_Top
        '
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Top.Name = "_TortenixContactListMembership_Toolbars_Dock_Area_Top"
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(450, 158)
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_TortenixContactListMembership_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 324)
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Bottom.Name = "_TortenixContactListMembership_Toolbars_Dock_Area_Bottom"
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(450, 0)
        Me._TortenixContactListMembership_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'TortenixContactListMembership
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TortenixContactListMembership_Fill_Panel)
        Me.Controls.Add(Me._TortenixContactListMembership_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixContactListMembership_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixContactListMembership_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._TortenixContactListMembership_Toolbars_Dock_Area_Bottom)
        Me.Name = "TortenixContactListMembership"
        Me.Size = New System.Drawing.Size(450, 324)
        CType(Me.cbxContactListList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TortenixContactListMembership_Fill_Panel.ResumeLayout(false)
        Me.TortenixContactListMembership_Fill_Panel.PerformLayout
        CType(Me.dgContactList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsContactListMembership, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgContactLists, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents TortenixContactListMembership_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _TortenixContactListMembership_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixContactListMembership_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixContactListMembership_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixContactListMembership_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents dgContactLists As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents bsContactListMembership As System.Windows.Forms.BindingSource
    Friend WithEvents dgContactList As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents cbxContactListList As Infragistics.Win.UltraWinGrid.UltraCombo

End Class
