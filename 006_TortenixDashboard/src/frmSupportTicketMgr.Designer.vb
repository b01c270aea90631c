<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSupportTicketMgr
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("dtoSupportTicket", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TicketId")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustomerName")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Ticket", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Descending, False)
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TicketDateTime")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ClosedDate", -1, 368176650)
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CustomerNo")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Product")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ProductVariation")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RaisedBy")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TicketStatus", -1, 20848770)
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IssueSummary")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Priority", -1, 20910827)
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastUpdateDateTime")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RequiresDev")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TicketClassification")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FeatureRequest")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AllocatedTo")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TotalDuration", 0)
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TicketIcon", 1)
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(20848770)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(20910827)
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueList3 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(368176650)
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewTicket")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewTicket")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayTicket")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowAllTickets")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowCurrentTickets")
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Refresh")
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("ribbonHome")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup2")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewTicket")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewRequest")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayTicket")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowAllTickets")
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowCurrentTickets")
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowNotViewed")
        Dim PopupMenuTool2 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Refresh")
        Dim ButtonTool14 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Group")
        Dim ButtonTool15 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Filter")
        Dim ButtonTool16 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Find")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup3")
        Dim ButtonTool17 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SupportUsage")
        Dim ButtonTool18 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TicketsByMonth")
        Dim UltraToolbar1 As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbMain")
        Dim ButtonTool19 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim ButtonTool20 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewTicket")
        Dim ButtonTool21 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowAllTickets")
        Dim ButtonTool22 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowCurrentTickets")
        Dim PopupMenuTool3 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Refresh")
        Dim ButtonTool23 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayTicket")
        Dim ButtonTool24 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Close")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSupportTicketMgr))
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool25 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewTicket")
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool26 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowCurrentTickets")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowAllTickets")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayTicket")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowTickets")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowStats")
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TicketsByMonth")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("SupportUsage")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Print")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Group")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Filter")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewRequest")
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowNotViewed")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool4 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Refresh")
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RefreshAll")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RefreshAll")
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Find")
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel3 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Me.dgSupportTickets = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.SupportTicketBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.frmSupportTicketMgr_Fill_Panel = New System.Windows.Forms.Panel()
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbMain = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.TimerWebService = New System.Windows.Forms.Timer(Me.components)
        Me.bwWebService = New System.ComponentModel.BackgroundWorker()
        Me.TimerRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.sbMain = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgSupportTickets, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SupportTicketBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmSupportTicketMgr_Fill_Panel.SuspendLayout()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgSupportTickets
        '
        Me.dgSupportTickets.DataSource = Me.SupportTicketBindingSource
        Me.dgSupportTickets.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Header.VisiblePosition = 16
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.Caption = "Customer Name"
        UltraGridColumn2.Header.VisiblePosition = 2
        UltraGridColumn2.Hidden = True
        UltraGridColumn2.Width = 125
        UltraGridColumn3.Header.VisiblePosition = 1
        UltraGridColumn3.Width = 48
        UltraGridColumn4.Header.Caption = "Opened"
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Width = 72
        UltraGridColumn5.Format = "d"
        UltraGridColumn5.Header.Caption = "Closed"
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn5.Width = 71
        UltraGridColumn6.Header.VisiblePosition = 11
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.Header.VisiblePosition = 13
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.VisiblePosition = 14
        UltraGridColumn8.Hidden = True
        UltraGridColumn9.Header.Caption = "Raised By"
        UltraGridColumn9.Header.VisiblePosition = 7
        UltraGridColumn9.Width = 95
        UltraGridColumn10.Header.Caption = "Status"
        UltraGridColumn10.Header.VisiblePosition = 6
        UltraGridColumn10.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        UltraGridColumn10.Width = 82
        UltraGridColumn11.Header.Caption = "Issue Summary"
        UltraGridColumn11.Header.VisiblePosition = 9
        UltraGridColumn11.Width = 213
        UltraGridColumn12.Header.VisiblePosition = 8
        UltraGridColumn13.Header.Caption = "Last Updated"
        UltraGridColumn13.Header.VisiblePosition = 5
        UltraGridColumn14.Header.VisiblePosition = 12
        UltraGridColumn14.Hidden = True
        UltraGridColumn15.Header.VisiblePosition = 15
        UltraGridColumn15.Hidden = True
        UltraGridColumn16.Header.VisiblePosition = 10
        UltraGridColumn16.Hidden = True
        UltraGridColumn17.Header.VisiblePosition = 17
        UltraGridColumn18.DataType = GetType(Integer)
        UltraGridColumn18.Header.Caption = "Total Duration"
        UltraGridColumn18.Header.VisiblePosition = 18
        UltraGridColumn18.Hidden = True
        UltraGridColumn19.DataType = GetType(System.Drawing.Bitmap)
        UltraGridColumn19.Header.Caption = ""
        UltraGridColumn19.Header.VisiblePosition = 0
        UltraGridColumn19.Width = 25
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18, UltraGridColumn19})
        UltraGridBand1.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgSupportTickets.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgSupportTickets.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgSupportTickets.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgSupportTickets.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgSupportTickets.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        ValueList1.Key = "vlStatus"
        ValueListItem1.DataValue = "U"
        ValueListItem1.DisplayText = "With User"
        ValueListItem2.DataValue = "S"
        ValueListItem2.DisplayText = "With Support"
        ValueListItem3.DataValue = "C"
        ValueListItem3.DisplayText = "Closed"
        ValueListItem4.DataValue = "A"
        ValueListItem4.DisplayText = "Awaiting Release"
        ValueListItem5.DataValue = "P"
        ValueListItem5.DisplayText = "In Progress"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5})
        ValueList2.Key = "vlPriority"
        ValueListItem6.DataValue = CType(0, Byte)
        ValueListItem6.DisplayText = "Low"
        ValueListItem7.DataValue = CType(1, Byte)
        ValueListItem7.DisplayText = "Medium"
        ValueListItem8.DataValue = CType(2, Byte)
        ValueListItem8.DisplayText = "High"
        ValueList2.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem6, ValueListItem7, ValueListItem8})
        ValueList3.Key = "vlClosed"
        ValueListItem9.DataValue = New Date(CType(0, Long))
        ValueListItem9.DisplayText = " "
        ValueList3.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem9})
        Me.dgSupportTickets.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList1, ValueList2, ValueList3})
        Me.dgSupportTickets.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgSupportTickets.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgSupportTickets.Location = New System.Drawing.Point(0, 0)
        Me.dgSupportTickets.Name = "dgSupportTickets"
        Me.dgSupportTickets.Size = New System.Drawing.Size(1005, 344)
        Me.dgSupportTickets.TabIndex = 0
        '
        'SupportTicketBindingSource
        '
        Me.SupportTicketBindingSource.DataSource = GetType(Tortenix.Manager.DataObject.dtoSupportTicket)
        '
        'frmSupportTicketMgr_Fill_Panel
        '
        Me.frmSupportTicketMgr_Fill_Panel.Controls.Add(Me.dgSupportTickets)
        Me.frmSupportTicketMgr_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmSupportTicketMgr_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmSupportTicketMgr_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.frmSupportTicketMgr_Fill_Panel.Name = "frmSupportTicketMgr_Fill_Panel"
        Me.frmSupportTicketMgr_Fill_Panel.Size = New System.Drawing.Size(1005, 344)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmSupportTicketMgr_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmSupportTicketMgr_Fill_Panel.TabIndex = 0
        '
        '_frmSupportTicketMgr_Toolbars_Dock_Area_Left
        '
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Left.Name = "_frmSupportTicketMgr_Toolbars_Dock_Area_Left"
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 344)
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbMain
        '
        'tbMain
        '
        Me.tbMain.DesignerFlags = 1
        Me.tbMain.DockWithinContainer = Me
        Me.tbMain.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.tbMain.IsGlassSupported = False
        ButtonTool2.InstanceProps.IsFirstInGroup = True
        Me.tbMain.Ribbon.ApplicationMenu.ToolAreaLeft.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        ButtonTool5.InstanceProps.IsFirstInGroup = True
        Me.tbMain.Ribbon.ApplicationMenu.ToolAreaRight.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, PopupMenuTool1})
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "File"
        ButtonTool7.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7})
        RibbonGroup2.Caption = "Tickets"
        ButtonTool8.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool8.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool9.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool10.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool11.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool12.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool13.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        PopupMenuTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool14.InstanceProps.IsFirstInGroup = True
        ButtonTool14.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool15.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool16.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool9, ButtonTool10, ButtonTool11, ButtonTool12, ButtonTool13, PopupMenuTool2, ButtonTool14, ButtonTool15, ButtonTool16})
        RibbonGroup3.Caption = "Statistics"
        ButtonTool17.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool18.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool17, ButtonTool18})
        RibbonGroup3.Visible = False
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2, RibbonGroup3})
        Me.tbMain.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbMain.Ribbon.Visible = True
        Me.tbMain.ShowFullMenusDelay = 500
        UltraToolbar1.DockedColumn = 0
        UltraToolbar1.DockedRow = 0
        ButtonTool20.InstanceProps.IsFirstInGroup = True
        ButtonTool21.InstanceProps.IsFirstInGroup = True
        PopupMenuTool3.InstanceProps.IsFirstInGroup = True
        ButtonTool23.InstanceProps.IsFirstInGroup = True
        UltraToolbar1.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool19, ButtonTool20, ButtonTool21, ButtonTool22, PopupMenuTool3, ButtonTool23})
        UltraToolbar1.Text = "tbMain"
        Me.tbMain.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {UltraToolbar1})
        Appearance1.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        ButtonTool24.SharedPropsInternal.AppearancesLarge.Appearance = Appearance1
        Appearance2.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        ButtonTool24.SharedPropsInternal.AppearancesSmall.Appearance = Appearance2
        ButtonTool24.SharedPropsInternal.Caption = "Close"
        Appearance3.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        ButtonTool25.SharedPropsInternal.AppearancesLarge.Appearance = Appearance3
        Appearance4.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        ButtonTool25.SharedPropsInternal.AppearancesSmall.Appearance = Appearance4
        ButtonTool25.SharedPropsInternal.Caption = "New Ticket"
        ButtonTool25.SharedPropsInternal.DescriptionOnMenu = "Create a new support ticket"
        Appearance5.Image = My.Resources.SupportTicketsCurrent32
        ButtonTool26.SharedPropsInternal.AppearancesLarge.Appearance = Appearance5
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        ButtonTool26.SharedPropsInternal.AppearancesSmall.Appearance = Appearance6
        ButtonTool26.SharedPropsInternal.Caption = "Show Current Tickets"
        ButtonTool26.SharedPropsInternal.DescriptionOnMenu = "List just the current live Support Tickets"
        Appearance7.Image = My.Resources.SupportTickets32
        ButtonTool27.SharedPropsInternal.AppearancesLarge.Appearance = Appearance7
        Appearance8.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        ButtonTool27.SharedPropsInternal.AppearancesSmall.Appearance = Appearance8
        ButtonTool27.SharedPropsInternal.Caption = "Show All Tickets"
        ButtonTool27.SharedPropsInternal.DescriptionOnMenu = "List all your Support Tickets including those that have been closed."
        Appearance9.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        ButtonTool28.SharedPropsInternal.AppearancesLarge.Appearance = Appearance9
        Appearance10.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        ButtonTool28.SharedPropsInternal.AppearancesSmall.Appearance = Appearance10
        ButtonTool28.SharedPropsInternal.Caption = "Display Ticket"
        ButtonTool28.SharedPropsInternal.DescriptionOnMenu = "Display the list of events associated with this Support Ticket<br/>"
        Appearance11.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        ButtonTool29.SharedPropsInternal.AppearancesLarge.Appearance = Appearance11
        ButtonTool29.SharedPropsInternal.Caption = "Show Tickets"
        Appearance12.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        ButtonTool30.SharedPropsInternal.AppearancesLarge.Appearance = Appearance12
        Appearance13.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        ButtonTool30.SharedPropsInternal.AppearancesSmall.Appearance = Appearance13
        ButtonTool30.SharedPropsInternal.Caption = "Show Stats"
        Appearance14.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        ButtonTool31.SharedPropsInternal.AppearancesLarge.Appearance = Appearance14
        Appearance15.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        ButtonTool31.SharedPropsInternal.AppearancesSmall.Appearance = Appearance15
        ButtonTool31.SharedPropsInternal.Caption = "Tickets By Month"
        Appearance16.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        ButtonTool32.SharedPropsInternal.AppearancesLarge.Appearance = Appearance16
        Appearance17.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        ButtonTool32.SharedPropsInternal.AppearancesSmall.Appearance = Appearance17
        ButtonTool32.SharedPropsInternal.Caption = "Support Usage"
        ButtonTool33.SharedPropsInternal.Caption = "Print"
        Appearance18.Image = My.Resources.GroupData32
        ButtonTool34.SharedPropsInternal.AppearancesLarge.Appearance = Appearance18
        ButtonTool34.SharedPropsInternal.Caption = "Group"
        Appearance19.Image = My.Resources.Filter32
        ButtonTool35.SharedPropsInternal.AppearancesLarge.Appearance = Appearance19
        ButtonTool35.SharedPropsInternal.Caption = "Filter"
        Appearance20.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        ButtonTool36.SharedPropsInternal.AppearancesLarge.Appearance = Appearance20
        ButtonTool36.SharedPropsInternal.Caption = "New Feature Request"
        Appearance21.Image = My.Resources.SupportTicketsChanges32
        ButtonTool37.SharedPropsInternal.AppearancesLarge.Appearance = Appearance21
        ButtonTool37.SharedPropsInternal.Caption = "Show Not Viewed"
        Appearance22.Image = CType(resources.GetObject("Appearance22.Image"), Object)
        PopupMenuTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance22
        Appearance23.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        PopupMenuTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance23
        PopupMenuTool4.SharedPropsInternal.Caption = "Refresh"
        PopupMenuTool4.SharedPropsInternal.DescriptionOnMenu = "Refresh the current Support Ticket list"
        PopupMenuTool4.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool38})
        Appearance24.Image = My.Resources.Restore16
        ButtonTool39.SharedPropsInternal.AppearancesSmall.Appearance = Appearance24
        ButtonTool39.SharedPropsInternal.Caption = "Refresh All"
        Appearance25.Image = My.Resources.Find32
        ButtonTool40.SharedPropsInternal.AppearancesLarge.Appearance = Appearance25
        ButtonTool40.SharedPropsInternal.Caption = "Find"
        Me.tbMain.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool24, ButtonTool25, ButtonTool26, ButtonTool27, ButtonTool28, ButtonTool29, ButtonTool30, ButtonTool31, ButtonTool32, ButtonTool33, ButtonTool34, ButtonTool35, ButtonTool36, ButtonTool37, PopupMenuTool4, ButtonTool39, ButtonTool40})
        '
        '_frmSupportTicketMgr_Toolbars_Dock_Area_Right
        '
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1005, 162)
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Right.Name = "_frmSupportTicketMgr_Toolbars_Dock_Area_Right"
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 344)
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbMain
        '
        '_frmSupportTicketMgr_Toolbars_Dock_Area_Top
        '
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Top.Name = "_frmSupportTicketMgr_Toolbars_Dock_Area_Top"
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1005, 162)
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbMain
        '
        '_frmSupportTicketMgr_Toolbars_Dock_Area_Bottom
        '
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 506)
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Bottom.Name = "_frmSupportTicketMgr_Toolbars_Dock_Area_Bottom"
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1005, 0)
        Me._frmSupportTicketMgr_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbMain
        '
        'bwWebService
        '
        Me.bwWebService.WorkerSupportsCancellation = True
        '
        'TimerRefresh
        '
        Me.TimerRefresh.Enabled = True
        Me.TimerRefresh.Interval = 120000
        '
        'sbMain
        '
        Me.sbMain.Location = New System.Drawing.Point(0, 506)
        Me.sbMain.Name = "sbMain"
        UltraStatusPanel1.Key = "StatusText"
        UltraStatusPanel1.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        UltraStatusPanel1.Text = "Status"
        UltraStatusPanel1.Width = 200
        UltraStatusPanel2.Key = "Progress"
        UltraStatusPanel2.ProgressBarInfo.ShowLabel = False
        UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        UltraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ProgressBar
        UltraStatusPanel2.Width = 300
        UltraStatusPanel3.Key = "Connection"
        Me.sbMain.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2, UltraStatusPanel3})
        Me.sbMain.Size = New System.Drawing.Size(1005, 20)
        Me.sbMain.TabIndex = 11
        Me.sbMain.Text = "StatusBar"
        Me.sbMain.ViewStyle = Infragistics.Win.UltraWinStatusBar.ViewStyle.Office2007
        '
        'frmSupportTicketMgr
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1005, 526)
        Me.Controls.Add(Me.frmSupportTicketMgr_Fill_Panel)
        Me.Controls.Add(Me._frmSupportTicketMgr_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmSupportTicketMgr_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmSupportTicketMgr_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me.sbMain)
        Me.Controls.Add(Me._frmSupportTicketMgr_Toolbars_Dock_Area_Top)
        Me.Name = "frmSupportTicketMgr"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Support Ticket Manager"
        Me.Controls.SetChildIndex(Me._frmSupportTicketMgr_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me.sbMain, 0)
        Me.Controls.SetChildIndex(Me._frmSupportTicketMgr_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmSupportTicketMgr_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmSupportTicketMgr_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmSupportTicketMgr_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgSupportTickets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SupportTicketBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmSupportTicketMgr_Fill_Panel.ResumeLayout(False)
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbMain As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmSupportTicketMgr_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmSupportTicketMgr_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmSupportTicketMgr_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmSupportTicketMgr_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmSupportTicketMgr_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents dgSupportTickets As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents TimerWebService As System.Windows.Forms.Timer
    Friend WithEvents bwWebService As System.ComponentModel.BackgroundWorker
    Friend WithEvents TimerRefresh As System.Windows.Forms.Timer
    Friend WithEvents SupportTicketBindingSource As System.Windows.Forms.BindingSource
    Private WithEvents sbMain As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
End Class
