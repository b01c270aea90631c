<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixContactListMembers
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblContactListMember", -1)
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FirstName")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastName")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressLine1")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressLine2")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Town")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("County")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Postcode")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LandLine1")
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactListMemberID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactListID")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactList")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("ContactList")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Home")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddContacts")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveContact")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AddContacts")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveContact")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.TortenixContactListMembers_Fill_Panel = New System.Windows.Forms.Panel()
        Me.dgContactListMembers = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.UltraControlContainerEditor1 = New Infragistics.Win.UltraWinEditors.UltraControlContainerEditor(Me.components)
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.bsContactListMember = New System.Windows.Forms.BindingSource(Me.components)
        Me.TortenixContactListMembers_Fill_Panel.SuspendLayout()
        CType(Me.dgContactListMembers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraControlContainerEditor1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsContactListMember, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TortenixContactListMembers_Fill_Panel
        '
        Me.TortenixContactListMembers_Fill_Panel.Controls.Add(Me.dgContactListMembers)
        Me.TortenixContactListMembers_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TortenixContactListMembers_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixContactListMembers_Fill_Panel.Location = New System.Drawing.Point(0, 158)
        Me.TortenixContactListMembers_Fill_Panel.Name = "TortenixContactListMembers_Fill_Panel"
        Me.TortenixContactListMembers_Fill_Panel.Size = New System.Drawing.Size(638, 201)
        Me.TortenixContactListMembers_Fill_Panel.TabIndex = 0
        '
        'dgContactListMembers
        '
        Me.dgContactListMembers.DataSource = Me.bsContactListMember
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgContactListMembers.DisplayLayout.Appearance = Appearance1
        UltraGridColumn8.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn8.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn8.Header.Caption = "First Name"
        UltraGridColumn8.Header.VisiblePosition = 6
        UltraGridColumn13.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn13.Header.Caption = "Last Name"
        UltraGridColumn13.Header.VisiblePosition = 7
        UltraGridColumn4.Header.Caption = "Address Line 1"
        UltraGridColumn4.Header.VisiblePosition = 9
        UltraGridColumn5.Header.Caption = "Address Line 2"
        UltraGridColumn5.Header.VisiblePosition = 10
        UltraGridColumn9.Header.VisiblePosition = 11
        UltraGridColumn10.Header.VisiblePosition = 12
        UltraGridColumn11.Header.VisiblePosition = 13
        UltraGridColumn2.Header.VisiblePosition = 8
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn3.Header.VisiblePosition = 1
        UltraGridColumn3.Hidden = True
        UltraGridColumn6.Header.VisiblePosition = 2
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.Header.VisiblePosition = 3
        UltraGridColumn7.Hidden = True
        UltraGridColumn12.Header.VisiblePosition = 4
        UltraGridColumn12.Hidden = True
        UltraGridColumn14.Header.VisiblePosition = 5
        UltraGridColumn14.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn8, UltraGridColumn13, UltraGridColumn4, UltraGridColumn5, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn2, UltraGridColumn1, UltraGridColumn3, UltraGridColumn6, UltraGridColumn7, UltraGridColumn12, UltraGridColumn14})
        UltraGridBand1.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgContactListMembers.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgContactListMembers.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgContactListMembers.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.dgContactListMembers.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgContactListMembers.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.dgContactListMembers.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgContactListMembers.DisplayLayout.GroupByBox.Hidden = True
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance5.BackColor2 = System.Drawing.SystemColors.Control
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgContactListMembers.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.dgContactListMembers.DisplayLayout.MaxBandDepth = 1
        Me.dgContactListMembers.DisplayLayout.MaxColScrollRegions = 1
        Me.dgContactListMembers.DisplayLayout.MaxRowScrollRegions = 1
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgContactListMembers.DisplayLayout.Override.ActiveCellAppearance = Appearance4
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgContactListMembers.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.dgContactListMembers.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgContactListMembers.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.dgContactListMembers.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgContactListMembers.DisplayLayout.Override.CellAppearance = Appearance9
        Me.dgContactListMembers.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.dgContactListMembers.DisplayLayout.Override.CellPadding = 0
        Appearance8.BackColor = System.Drawing.SystemColors.Control
        Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance8.BorderColor = System.Drawing.SystemColors.Window
        Me.dgContactListMembers.DisplayLayout.Override.GroupByRowAppearance = Appearance8
        Appearance10.TextHAlignAsString = "Left"
        Me.dgContactListMembers.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.dgContactListMembers.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgContactListMembers.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.dgContactListMembers.DisplayLayout.Override.RowAppearance = Appearance11
        Me.dgContactListMembers.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgContactListMembers.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.dgContactListMembers.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgContactListMembers.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgContactListMembers.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgContactListMembers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgContactListMembers.Location = New System.Drawing.Point(0, 0)
        Me.dgContactListMembers.Name = "dgContactListMembers"
        Me.dgContactListMembers.Size = New System.Drawing.Size(638, 201)
        Me.dgContactListMembers.TabIndex = 0
        Me.dgContactListMembers.Text = "Contact List Members"
        '
        '_TortenixContactListMembers_Toolbars_Dock_Area_Left
        '
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 158)
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Left.Name = "_TortenixContactListMembers_Toolbars_Dock_Area_Left"
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 201)
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        '_TortenixContactListMembers_Toolbars_Dock_Area_Right
        '
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(638, 158)
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Right.Name = "_TortenixContactListMembers_Toolbars_Dock_Area_Right"
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 201)
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_TortenixContactListMembers_Toolbars_Dock_Area_Top
        '
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Top.Name = "_TortenixContactListMembers_Toolbars_Dock_Area_Top"
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(638, 158)
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_TortenixContactListMembers_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 359)
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Bottom.Name = "_TortenixContactListMembers_Toolbars_Dock_Area_Bottom"
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(638, 0)
        Me._TortenixContactListMembers_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'UltraControlContainerEditor1
        '
        Me.UltraControlContainerEditor1.ContainingControl = Me
        Me.UltraControlContainerEditor1.Name = "UltraControlContainerEditor1"
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.Office2007UICompatibility = False
        RibbonTab1.Caption = "Contact List"
        RibbonGroup1.Caption = "Home"
        ButtonTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Appearance13.Image = My.Resources.Resources.AddPupil32
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance13
        ButtonTool3.SharedPropsInternal.Caption = "Add Contacts"
        Appearance14.Image = My.Resources.Resources.Delete32
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance14
        ButtonTool4.SharedPropsInternal.Caption = "Remove Contact"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4})
        '
        'bsContactListMember
        '
        Me.bsContactListMember.DataSource = GetType(Global.Tortenix.DataObject.Models.tblContactListMember)
        '
        'TortenixContactListMembers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TortenixContactListMembers_Fill_Panel)
        Me.Controls.Add(Me._TortenixContactListMembers_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixContactListMembers_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixContactListMembers_Toolbars_Dock_Area_Top)
        Me.Controls.Add(Me._TortenixContactListMembers_Toolbars_Dock_Area_Bottom)
        Me.Name = "TortenixContactListMembers"
        Me.Size = New System.Drawing.Size(638, 359)
        Me.TortenixContactListMembers_Fill_Panel.ResumeLayout(False)
        CType(Me.dgContactListMembers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraControlContainerEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsContactListMember, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents TortenixContactListMembers_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents dgContactListMembers As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents _TortenixContactListMembers_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixContactListMembers_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixContactListMembers_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixContactListMembers_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents bsContactListMember As BindingSource
    Friend WithEvents UltraControlContainerEditor1 As Infragistics.Win.UltraWinEditors.UltraControlContainerEditor
End Class
