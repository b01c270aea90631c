<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExternalSync
    Inherits Tortenix.CoreV4.frmReadOnlyBase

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExternalSync))
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblExternalSyncBatch", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Count")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BatchID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BatchDate")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BatchType", -1, CType(182631860, Object))
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BatchStatus", -1, CType(182898001, Object))
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BatchSubmitDate")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BatchNo", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblExternalSyncBatchItems")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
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
        Dim vlBatchType As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(182631860)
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
        Dim vlBatchStatus As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(182898001)
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ReportTab_File As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("File")
        Dim ReportGroup_Filter As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Filter")
        Dim tbIncludeConfirmed As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("IncludeConfirmed")
        Dim ReportGroup_BuildBatch As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("BuildBatch")
        Dim tbBuildRecordCardBatch As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BuildRecordCardBatch")
        Dim tbBuildUninvoicedParentalIncomeBatch As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BuildUninvoicedParentalIncomeBatch")
        Dim tbBuildParentalInvoiceBatches As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BuildParentalInvoiceBatches")
        Dim tbBuildSchoolInvoiceBatches As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BuildSchoolInvoiceBatches")
        Dim tbBuildParentalCreditBatch As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BuildParentalCreditBatch")
        Dim tbBuildSchoolCreditBatch As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BuildSchoolCreditBatch")
        Dim ReportGroup_SelectedBatch As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("SelectedBatch")
        Dim tbExportBatch As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExportBatch")
        Dim tbConfirmBatch As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ConfirmBatch")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("IncludeConfirmed")
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BuildRecordCardBatch")
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BuildUninvoicedParentalIncomeBatch")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BuildParentalInvoiceBatches")
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BuildSchoolInvoiceBatches")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BuildParentalCreditBatch")
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ConfirmBatch")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExportBatch")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuTool1 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("SelectedBatchPopup")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ConfirmBatch")
        Dim ButtonTool10 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ExportBatch")
        Dim ButtonTool11 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("BuildSchoolCreditBatch")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.dgExternalSync = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.BSExternalSync = New System.Windows.Forms.BindingSource(Me.components)
        Me.tbExternalSync = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgExternalSync, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BSExternalSync, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbExternalSync, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgExternalSync)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.frmBase_Fill_Panel.Margin = New System.Windows.Forms.Padding(12, 12, 12, 12)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1736, 540)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "RecordCard")
        Me.ImageList1.Images.SetKeyName(1, "Receipt")
        Me.ImageList1.Images.SetKeyName(2, "Invoice")
        Me.ImageList1.Images.SetKeyName(3, "Credit")
        Me.ImageList1.Images.SetKeyName(4, "Report")
        Me.ImageList1.Images.SetKeyName(5, "Process")
        '
        'dgExternalSync
        '
        Me.dgExternalSync.DataSource = Me.BSExternalSync
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgExternalSync.DisplayLayout.Appearance = Appearance1
        Me.dgExternalSync.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Header.Caption = "Items"
        UltraGridColumn1.Header.VisiblePosition = 6
        UltraGridColumn2.Header.VisiblePosition = 0
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Header.Caption = "Created"
        UltraGridColumn3.Header.VisiblePosition = 3
        UltraGridColumn4.Header.Caption = "Type"
        UltraGridColumn4.Header.VisiblePosition = 2
        UltraGridColumn4.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDown
        UltraGridColumn4.Width = 138
        UltraGridColumn5.Header.Caption = "Status"
        UltraGridColumn5.Header.VisiblePosition = 7
        UltraGridColumn5.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDown
        UltraGridColumn6.Header.Caption = "Last Export"
        UltraGridColumn6.Header.VisiblePosition = 4
        UltraGridColumn7.Header.Caption = "Batch No"
        UltraGridColumn7.Header.VisiblePosition = 1
        UltraGridColumn8.Header.VisiblePosition = 8
        UltraGridColumn9.Header.VisiblePosition = 5
        UltraGridColumn9.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9})
        Me.dgExternalSync.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgExternalSync.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgExternalSync.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.dgExternalSync.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgExternalSync.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.dgExternalSync.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgExternalSync.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.dgExternalSync.DisplayLayout.MaxBandDepth = 1
        Me.dgExternalSync.DisplayLayout.MaxColScrollRegions = 1
        Me.dgExternalSync.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgExternalSync.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgExternalSync.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.dgExternalSync.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgExternalSync.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgExternalSync.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgExternalSync.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.dgExternalSync.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgExternalSync.DisplayLayout.Override.CellAppearance = Appearance8
        Me.dgExternalSync.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgExternalSync.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.dgExternalSync.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.dgExternalSync.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.dgExternalSync.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgExternalSync.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.dgExternalSync.DisplayLayout.Override.RowAppearance = Appearance11
        Me.dgExternalSync.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgExternalSync.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.dgExternalSync.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgExternalSync.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        vlBatchType.Key = "vlBatchType"
        ValueListItem1.DataValue = CType(3, Byte)
        ValueListItem1.DisplayText = "Payer Invoices"
        ValueListItem2.DataValue = CType(4, Byte)
        ValueListItem2.DisplayText = "Payer Credits"
        ValueListItem3.DataValue = CType(5, Byte)
        ValueListItem3.DisplayText = "Uninvoiced Income"
        ValueListItem4.DataValue = CType(6, Byte)
        ValueListItem4.DisplayText = "School Invoices"
        ValueListItem5.DataValue = CType(10, Byte)
        ValueListItem5.DisplayText = "Teacher Modification"
        ValueListItem6.DataValue = CType(2, Byte)
        ValueListItem6.DisplayText = "Payers"
        ValueListItem7.DataValue = CType(1, Byte)
        ValueListItem7.DisplayText = "Pupils & Payers"
        ValueListItem8.DataValue = CType(8, Byte)
        ValueListItem8.DisplayText = "Journals"
        ValueListItem9.DataValue = CType(9, Byte)
        ValueListItem9.DisplayText = "Ledger Codes"
        ValueListItem10.DataValue = CType(12, Byte)
        ValueListItem10.DisplayText = "School Credits"
        vlBatchType.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10})
        vlBatchStatus.Key = "vlBatchStatus"
        ValueListItem11.DataValue = CType(2, Byte)
        ValueListItem11.DisplayText = "Exported"
        ValueListItem12.DataValue = CType(3, Byte)
        ValueListItem12.DisplayText = "Confirmed"
        ValueListItem13.DataValue = CType(0, Byte)
        ValueListItem13.DisplayText = "Exporting"
        ValueListItem14.DataValue = CType(1, Byte)
        ValueListItem14.DisplayText = "Confirming"
        vlBatchStatus.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem11, ValueListItem12, ValueListItem13, ValueListItem14})
        Me.dgExternalSync.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {vlBatchType, vlBatchStatus})
        Me.dgExternalSync.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgExternalSync.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgExternalSync.Location = New System.Drawing.Point(0, 263)
        Me.dgExternalSync.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.dgExternalSync.Name = "dgExternalSync"
        Me.dgExternalSync.Size = New System.Drawing.Size(1736, 277)
        Me.dgExternalSync.TabIndex = 0
        Me.dgExternalSync.Text = "UltraGrid1"
        '
        'BSExternalSync
        '
        Me.BSExternalSync.AllowNew = False
        Me.BSExternalSync.DataSource = GetType(Tortenix.DataObject.Models.tblExternalSyncBatch)
        '
        'tbExternalSync
        '
        Me.tbExternalSync.DesignerFlags = 1
        Me.tbExternalSync.DockWithinContainer = Me.frmBase_Fill_Panel
        Me.tbExternalSync.Office2007UICompatibility = False
        ReportTab_File.Caption = "File"
        ReportGroup_Filter.Caption = "Filter"
        tbIncludeConfirmed.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ReportGroup_Filter.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {tbIncludeConfirmed})
        ReportGroup_BuildBatch.Caption = "Build Batch"
        tbBuildRecordCardBatch.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        tbBuildUninvoicedParentalIncomeBatch.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        tbBuildParentalInvoiceBatches.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        tbBuildSchoolInvoiceBatches.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        tbBuildParentalCreditBatch.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        tbBuildSchoolCreditBatch.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ReportGroup_BuildBatch.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {tbBuildRecordCardBatch, tbBuildUninvoicedParentalIncomeBatch, tbBuildParentalInvoiceBatches, tbBuildSchoolInvoiceBatches, tbBuildParentalCreditBatch, tbBuildSchoolCreditBatch})
        ReportGroup_SelectedBatch.Caption = "Selected Batch"
        tbExportBatch.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        tbConfirmBatch.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ReportGroup_SelectedBatch.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {tbExportBatch, tbConfirmBatch})
        ReportTab_File.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {ReportGroup_Filter, ReportGroup_BuildBatch, ReportGroup_SelectedBatch})
        Me.tbExternalSync.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {ReportTab_File})
        Me.tbExternalSync.Ribbon.Visible = True
        Me.tbExternalSync.ShowFullMenusDelay = 500
        Appearance13.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Tick32
        ButtonTool1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance13
        ButtonTool1.SharedPropsInternal.Caption = "Include Confirmed"
        Appearance14.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Parents32
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance14
        ButtonTool2.SharedPropsInternal.Caption = "Build Record Card Batch"
        Appearance15.Image = Global.Tortenix.Dashboard.My.Resources.Resources.EnterReceipt32
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance15
        ButtonTool3.SharedPropsInternal.Caption = "Build Uninvoiced Income Batch"
        Appearance16.Image = Global.Tortenix.Dashboard.My.Resources.Resources.ExportDirectDebit32
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance16
        ButtonTool4.SharedPropsInternal.Caption = "Build Payer Invoice Batch"
        Appearance17.Image = Global.Tortenix.Dashboard.My.Resources.Resources.EnterManualInvoice32
        ButtonTool5.SharedPropsInternal.AppearancesLarge.Appearance = Appearance17
        ButtonTool5.SharedPropsInternal.Caption = "Build School Invoice Batch"
        Appearance18.Image = Global.Tortenix.Dashboard.My.Resources.Resources.EnterManualCredit32
        ButtonTool6.SharedPropsInternal.AppearancesLarge.Appearance = Appearance18
        ButtonTool6.SharedPropsInternal.Caption = "Build Payer Credit Batch"
        Appearance19.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Ok32
        ButtonTool7.SharedPropsInternal.AppearancesLarge.Appearance = Appearance19
        Appearance20.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Tick16
        ButtonTool7.SharedPropsInternal.AppearancesSmall.Appearance = Appearance20
        ButtonTool7.SharedPropsInternal.Caption = "Confirm Batch"
        Appearance21.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Forward32
        ButtonTool8.SharedPropsInternal.AppearancesLarge.Appearance = Appearance21
        Appearance22.Image = Global.Tortenix.Dashboard.My.Resources.Resources.NudgeRight16
        ButtonTool8.SharedPropsInternal.AppearancesSmall.Appearance = Appearance22
        ButtonTool8.SharedPropsInternal.Caption = "Export Batch"
        PopupMenuTool1.SharedPropsInternal.Caption = "Selected Batch Popup"
        PopupMenuTool1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool9, ButtonTool10})
        Appearance23.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Credit32
        ButtonTool11.SharedPropsInternal.AppearancesLarge.Appearance = Appearance23
        Appearance24.Image = Global.Tortenix.Dashboard.My.Resources.Resources.Credit16
        ButtonTool11.SharedPropsInternal.AppearancesSmall.Appearance = Appearance24
        ButtonTool11.SharedPropsInternal.Caption = "Build School Credit Batch"
        Me.tbExternalSync.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool3, ButtonTool4, ButtonTool5, ButtonTool6, ButtonTool7, ButtonTool8, PopupMenuTool1, ButtonTool11})
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 263)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 277)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbExternalSync
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1736, 263)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 277)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbExternalSync
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1736, 263)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbExternalSync
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 540)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1736, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbExternalSync
        '
        'frmExternalSync
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1736, 866)
        Me.Margin = New System.Windows.Forms.Padding(24, 23, 24, 23)
        Me.Name = "frmExternalSync"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "External Synchronisation Manager"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgExternalSync, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BSExternalSync, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbExternalSync, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents dgExternalSync As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents BSExternalSync As System.Windows.Forms.BindingSource
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tbExternalSync As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
End Class
