<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixContactActivityTask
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
    Friend WithEvents dgContactActivity As Infragistics.Win.UltraWinGrid.UltraGrid

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblContactActivity", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserName")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactActivityID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserID")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DateStamp", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Descending, False)
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ScheduledTime")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Completed")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subject")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Annotation")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactActivityType", -1, 4249641)
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Attachment")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblUser")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactActivityAttachments")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(4249641)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem10 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(119416847)
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("ContactActivity")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ContactActivity")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewNote")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Group")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Expand")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Attachments")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AttachClipboard")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AttachFile")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAttachment")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowAttachment")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenAttachment")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbNotes")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewNote")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Group")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuContactActivity")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewNote")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Group")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AttachFile")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowAttachment")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AttachClipboard")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenAttachment")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAttachment")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Expand")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.TortenixContactActivity_Fill_Panel = New System.Windows.Forms.Panel()
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.dgContactActivity = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsContactActivity = New System.Windows.Forms.BindingSource(Me.components)
        Me.lvAttachments = New Infragistics.Win.UltraWinListView.UltraListView()
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.TortenixContactActivity_Fill_Panel.SuspendLayout()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        CType(Me.dgContactActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsContactActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvAttachments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TortenixContactActivity_Fill_Panel
        '
        Me.TortenixContactActivity_Fill_Panel.Controls.Add(Me.SplitContainer)
        Me.TortenixContactActivity_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TortenixContactActivity_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixContactActivity_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.TortenixContactActivity_Fill_Panel.Name = "TortenixContactActivity_Fill_Panel"
        Me.TortenixContactActivity_Fill_Panel.Size = New System.Drawing.Size(923, 273)
        Me.TortenixContactActivity_Fill_Panel.TabIndex = 0
        '
        'SplitContainer
        '
        Me.SplitContainer.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer.Name = "SplitContainer"
        Me.SplitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer.Panel1
        '
        Me.SplitContainer.Panel1.Controls.Add(Me.dgContactActivity)
        '
        'SplitContainer.Panel2
        '
        Me.SplitContainer.Panel2.Controls.Add(Me.lvAttachments)
        Me.SplitContainer.Panel2Collapsed = True
        Me.SplitContainer.Size = New System.Drawing.Size(923, 273)
        Me.SplitContainer.SplitterDistance = 144
        Me.SplitContainer.TabIndex = 1
        '
        'dgContactActivity
        '
        Me.dgContactActivity.DataSource = Me.bsContactActivity
        Me.dgContactActivity.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Header.Caption = "User Name"
        UltraGridColumn1.Header.VisiblePosition = 5
        UltraGridColumn2.Header.VisiblePosition = 0
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn3.Header.VisiblePosition = 6
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn4.Format = "dd-MMM-yy hh:mm tt"
        UltraGridColumn4.Header.Caption = "Date Stamp"
        UltraGridColumn4.Header.VisiblePosition = 1
        UltraGridColumn4.Width = 121
        UltraGridColumn5.Header.Caption = "Scheduled Time"
        UltraGridColumn5.Header.VisiblePosition = 2
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.VisiblePosition = 8
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.Header.VisiblePosition = 7
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.AutoSizeEdit = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridColumn8.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        Appearance2.Image = My.Resources.Resources.Applications16
        UltraGridColumn8.CellButtonAppearance = Appearance2
        UltraGridColumn8.CellMultiLine = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridColumn8.Header.VisiblePosition = 11
        UltraGridColumn8.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        UltraGridColumn8.Width = 144
        UltraGridColumn9.Header.VisiblePosition = 4
        UltraGridColumn9.Hidden = True
        UltraGridColumn10.AutoSizeEdit = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridColumn10.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        UltraGridColumn10.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance1.Image = My.Resources.Resources.RichText16
        UltraGridColumn10.CellButtonAppearance = Appearance1
        UltraGridColumn10.CellMultiLine = Infragistics.Win.DefaultableBoolean.[True]
        UltraGridColumn10.Header.VisiblePosition = 9
        UltraGridColumn10.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        UltraGridColumn11.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn11.Header.Caption = "Contact Type"
        UltraGridColumn11.Header.VisiblePosition = 3
        UltraGridColumn12.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn12.Header.Caption = "Has Attachments"
        UltraGridColumn12.Header.VisiblePosition = 10
        UltraGridColumn13.Header.VisiblePosition = 12
        UltraGridColumn13.Hidden = True
        UltraGridColumn14.Header.VisiblePosition = 14
        UltraGridColumn14.Hidden = True
        UltraGridColumn15.Header.VisiblePosition = 15
        UltraGridColumn16.Header.VisiblePosition = 13
        UltraGridColumn16.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16})
        Me.dgContactActivity.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgContactActivity.DisplayLayout.MaxBandDepth = 1
        Me.dgContactActivity.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.Yes
        Me.dgContactActivity.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.Free
        Me.dgContactActivity.DisplayLayout.Override.RowSizingArea = Infragistics.Win.UltraWinGrid.RowSizingArea.EntireRow
        ValueList1.Key = "NoteType"
        ValueListItem1.DataValue = CType(0, Byte)
        ValueListItem1.DisplayText = "User"
        ValueListItem2.DataValue = CType(1, Byte)
        ValueListItem2.DisplayText = "Note"
        ValueListItem3.DataValue = CType(2, Byte)
        ValueListItem3.DisplayText = "Phone Call"
        ValueListItem4.DataValue = CType(3, Byte)
        ValueListItem4.DisplayText = "Phone Call Received"
        ValueListItem5.DataValue = CType(4, Byte)
        ValueListItem5.DisplayText = "Email"
        ValueListItem6.DataValue = CType(5, Byte)
        ValueListItem6.DisplayText = "Email Received"
        ValueListItem7.DataValue = CType(6, Byte)
        ValueListItem7.DisplayText = "SMS"
        ValueListItem8.DataValue = CType(7, Byte)
        ValueListItem8.DisplayText = "SMS Received"
        ValueListItem9.DataValue = CType(8, Byte)
        ValueListItem9.DisplayText = "Letter"
        ValueListItem10.DataValue = CType(9, Byte)
        ValueListItem10.DisplayText = "Letter Received"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10})
        ValueList2.Key = "Attachments"
        ValueListItem11.DataValue = False
        ValueListItem11.DisplayText = "None"
        ValueListItem12.DataValue = True
        ValueListItem12.DisplayText = "Attachment(s)"
        ValueList2.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem11, ValueListItem12})
        Me.dgContactActivity.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList1, ValueList2})
        Me.dgContactActivity.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgContactActivity.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.Horizontal
        Me.dgContactActivity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgContactActivity.Location = New System.Drawing.Point(0, 0)
        Me.dgContactActivity.Name = "dgContactActivity"
        Me.dgContactActivity.Size = New System.Drawing.Size(923, 273)
        Me.dgContactActivity.TabIndex = 0
        '
        'bsContactActivity
        '
        Me.bsContactActivity.DataSource = GetType(Tortenix.DataObject.Models.tblContactActivity)
        '
        'lvAttachments
        '
        Me.lvAttachments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvAttachments.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[True]
        Me.lvAttachments.Location = New System.Drawing.Point(0, 0)
        Me.lvAttachments.Name = "lvAttachments"
        Me.lvAttachments.Size = New System.Drawing.Size(150, 46)
        Me.lvAttachments.TabIndex = 1
        Me.lvAttachments.Text = "UltraListView1"
        '
        '_TortenixContactActivity_Toolbars_Dock_Area_Left
        '
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.Name = "_TortenixContactActivity_Toolbars_Dock_Area_Left"
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 273)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.Office2007UICompatibility = False
        RibbonTab1.Caption = "Contact Activity"
        RibbonGroup1.Caption = "Contact Activity"
        ButtonTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool3.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3})
        RibbonGroup2.Caption = "Attachments"
        ButtonTool4.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool7.InstanceProps.IsFirstInGroup = True
        ButtonTool7.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool8.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        UltraToolbar1.Text = "tbNotes"
        UltraToolbar1.Visible = False
        Me.tbManager.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance9.Image = My.Resources.Resources.AddProvision32
        ButtonTool9.SharedPropsInternal.AppearancesLarge.Appearance = Appearance9
        ButtonTool9.SharedPropsInternal.Caption = "New Note"
        Appearance10.Image = My.Resources.Resources.GroupData32
        ButtonTool10.SharedPropsInternal.AppearancesLarge.Appearance = Appearance10
        ButtonTool10.SharedPropsInternal.Caption = "Group"
        PopupMenuTool1.SharedPropsInternal.Caption = "PopupMenuContactActivity"
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool11, ButtonTool12})
        Appearance12.Image = My.Resources.Resources.AttachmentAdd32
        ButtonTool13.SharedPropsInternal.AppearancesLarge.Appearance = Appearance12
        ButtonTool13.SharedPropsInternal.Caption = "Attach File"
        Appearance13.Image = My.Resources.Resources.AttachmentShow32
        ButtonTool14.SharedPropsInternal.AppearancesLarge.Appearance = Appearance13
        ButtonTool14.SharedPropsInternal.Caption = "Show Attachment(s)"
        Appearance14.Image = My.Resources.Resources.AttachmentAddClipboard32
        ButtonTool15.SharedPropsInternal.AppearancesLarge.Appearance = Appearance14
        ButtonTool15.SharedPropsInternal.Caption = "Attach Clipboard"
        Appearance15.Image = My.Resources.Resources.Attachment32
        ButtonTool16.SharedPropsInternal.AppearancesLarge.Appearance = Appearance15
        ButtonTool16.SharedPropsInternal.Caption = "Open Attachment"
        Appearance16.Image = My.Resources.Resources.AttachmentDelete32
        ButtonTool17.SharedPropsInternal.AppearancesLarge.Appearance = Appearance16
        ButtonTool17.SharedPropsInternal.Caption = "Remove Attachment"
        Appearance17.Image = My.Resources.Resources.Collapse32
        ButtonTool18.SharedPropsInternal.AppearancesLarge.Appearance = Appearance17
        ButtonTool18.SharedPropsInternal.Caption = "Collapse Detail"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool9, ButtonTool10, PopupMenuTool1, ButtonTool13, ButtonTool14, ButtonTool15, ButtonTool16, ButtonTool17, ButtonTool18})
        '
        '_TortenixContactActivity_Toolbars_Dock_Area_Right
        '
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(923, 162)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.Name = "_TortenixContactActivity_Toolbars_Dock_Area_Right"
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 273)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_TortenixContactActivity_Toolbars_Dock_Area_Top
        '
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.Name = "_TortenixContactActivity_Toolbars_Dock_Area_Top"
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(923, 162)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_TortenixContactActivity_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 435)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.Name = "_TortenixContactActivity_Toolbars_Dock_Area_Bottom"
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(923, 0)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'TortenixContactActivityTask
        '
        Me.Controls.Add(Me.TortenixContactActivity_Fill_Panel)
        Me.Controls.Add(Me._TortenixContactActivity_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixContactActivity_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TortenixContactActivity_Toolbars_Dock_Area_Top)
        Me.Name = "TortenixContactActivityTask"
        Me.Size = New System.Drawing.Size(923, 435)
        Me.TortenixContactActivity_Fill_Panel.ResumeLayout(False)
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        CType(Me.dgContactActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsContactActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvAttachments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents TortenixContactActivity_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _TortenixContactActivity_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixContactActivity_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixContactActivity_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _TortenixContactActivity_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents SplitContainer As System.Windows.Forms.SplitContainer
    Friend WithEvents lvAttachments As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents bsContactActivity As System.Windows.Forms.BindingSource

End Class
