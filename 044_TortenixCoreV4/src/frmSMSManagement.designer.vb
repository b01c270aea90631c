<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSMSManagement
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
        Dim UltraGridBand7 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("ddSMSLog", -1)
        Dim UltraGridColumn47 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("MessageID")
        Dim UltraGridColumn48 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SentDateTime", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Descending, False)
        Dim UltraGridColumn49 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TelNo")
        Dim UltraGridColumn50 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Message")
        Dim UltraGridColumn51 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserID")
        Dim UltraGridColumn52 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim UltraGridColumn53 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SentTo")
        Dim UltraGridColumn54 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SentBy")
        Dim UltraGridColumn55 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SentStatus")
        Dim UltraGridColumn56 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DeliveryNotificationDate")
        Dim UltraGridColumn57 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DeliveryStatus", -1, 443119592)
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(443119592)
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Tab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim ButtonTool27 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim ButtonTool28 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayHelp")
        Dim ButtonTool29 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim ButtonTool30 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Purchase")
        Dim RibbonTab5 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup5 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool31 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim RibbonGroup14 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("SMSLog")
        Dim ControlContainerTool6 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("From")
        Dim ControlContainerTool7 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("To")
        Dim ButtonTool32 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Load")
        Dim ButtonTool33 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Group")
        Dim ButtonTool34 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Filter")
        Dim ButtonTool35 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Purchase")
        Dim ButtonTool36 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewLog")
        Dim RibbonTab6 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Help")
        Dim RibbonGroup15 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim ButtonTool37 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayHelp")
        Dim ButtonTool38 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AboutTortenix")
        Dim ButtonTool39 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TortenixOnTheWeb")
        Dim RibbonGroup16 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup2")
        Dim ButtonTool40 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CaptureAndEmail")
        Dim ButtonTool41 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CaptureAndPrint")
        Dim ButtonTool42 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CaptureAndSave")
        Dim ButtonTool43 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayHelp")
        Dim ButtonTool44 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSMSManagement))
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool45 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CaptureAndPrint")
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool46 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CaptureAndSave")
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool47 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CaptureAndEmail")
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool48 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayHelp")
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool49 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TortenixOnTheWeb")
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool50 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AboutTortenix")
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool51 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Refresh")
        Dim PopupMenuTool5 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Capture")
        Dim ButtonTool52 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CaptureAndEmail")
        Dim ButtonTool53 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CaptureAndPrint")
        Dim ButtonTool54 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CaptureAndSave")
        Dim PopupMenuTool6 As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("Help")
        Dim ButtonTool55 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("DisplayHelp")
        Dim ButtonTool56 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("TortenixOnTheWeb")
        Dim ButtonTool57 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AboutTortenix")
        Dim ButtonTool58 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Purchase")
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ControlContainerTool8 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("From")
        Dim ControlContainerTool9 As Infragistics.Win.UltraWinToolbars.ControlContainerTool = New Infragistics.Win.UltraWinToolbars.ControlContainerTool("To")
        Dim ButtonTool59 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Load")
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool60 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Group")
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool61 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Filter")
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool62 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ViewLog")
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.tabSMSUsageLog = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgSMSLog = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.BSSMSLog = New System.Windows.Forms.BindingSource(Me.components)
        Me.tabSMSPurchase = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblNoOfMessages = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPurchaseOrder = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblPurchaseOrder = New Infragistics.Win.Misc.UltraLabel()
        Me.btnBuyNow = New Infragistics.Win.Misc.UltraButton()
        Me.optMessages = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.dgPurchaseLog = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.browserPaypal = New System.Windows.Forms.WebBrowser()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnPaypalCancel = New System.Windows.Forms.Button()
        Me.btnPaypalOk = New System.Windows.Forms.Button()
        Me.frmSMSManagement_Fill_Panel = New System.Windows.Forms.Panel()
        Me.tcDisplay = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me._frmSMSManagement_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmSMSManagement_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmSMSManagement_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmSMSManagement_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.dtpFrom = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpTo = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSMSUsageLog.SuspendLayout()
        CType(Me.dgSMSLog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BSSMSLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSMSPurchase.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.txtPurchaseOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optMessages, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgPurchaseLog, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.frmSMSManagement_Fill_Panel.SuspendLayout()
        CType(Me.tcDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcDisplay.SuspendLayout()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tabSMSUsageLog
        '
        Me.tabSMSUsageLog.Controls.Add(Me.dgSMSLog)
        Me.tabSMSUsageLog.Location = New System.Drawing.Point(0, 0)
        Me.tabSMSUsageLog.Name = "tabSMSUsageLog"
        Me.tabSMSUsageLog.Size = New System.Drawing.Size(926, 382)
        '
        'dgSMSLog
        '
        Me.dgSMSLog.DataSource = Me.BSSMSLog
        Me.dgSMSLog.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn47.Header.VisiblePosition = 0
        UltraGridColumn47.Hidden = True
        UltraGridColumn48.Format = "dd-MM-yyyy HH:mm"
        UltraGridColumn48.Header.Caption = "Sent Date"
        UltraGridColumn48.Header.VisiblePosition = 1
        UltraGridColumn49.Header.Caption = "Te lNo"
        UltraGridColumn49.Header.VisiblePosition = 2
        UltraGridColumn50.Header.VisiblePosition = 3
        UltraGridColumn51.Header.VisiblePosition = 4
        UltraGridColumn51.Hidden = True
        UltraGridColumn52.Header.VisiblePosition = 5
        UltraGridColumn52.Hidden = True
        UltraGridColumn53.Header.Caption = "Sent To"
        UltraGridColumn53.Header.VisiblePosition = 6
        UltraGridColumn54.Header.Caption = "Sent By"
        UltraGridColumn54.Header.VisiblePosition = 7
        UltraGridColumn55.Header.Caption = "Sent Ok"
        UltraGridColumn55.Header.VisiblePosition = 8
        UltraGridColumn56.Format = "dd-MM-yyyy HH:mm"
        UltraGridColumn56.Header.Caption = "Delivery Notification"
        UltraGridColumn56.Header.VisiblePosition = 9
        UltraGridColumn57.Header.Caption = "Delivery Status"
        UltraGridColumn57.Header.VisiblePosition = 10
        UltraGridBand7.Columns.AddRange(New Object() {UltraGridColumn47, UltraGridColumn48, UltraGridColumn49, UltraGridColumn50, UltraGridColumn51, UltraGridColumn52, UltraGridColumn53, UltraGridColumn54, UltraGridColumn55, UltraGridColumn56, UltraGridColumn57})
        Me.dgSMSLog.DisplayLayout.BandsSerializer.Add(UltraGridBand7)
        Me.dgSMSLog.DisplayLayout.MaxBandDepth = 2
        Me.dgSMSLog.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.dgSMSLog.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False
        Me.dgSMSLog.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.False
        Me.dgSMSLog.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False
        Me.dgSMSLog.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        ValueList2.Key = "vlDeliveryStatus"
        ValueListItem6.DataValue = "D"
        ValueListItem6.DisplayText = "Delivered"
        ValueListItem7.DataValue = "U"
        ValueListItem7.DisplayText = "Unknown"
        ValueListItem8.DataValue = "I"
        ValueListItem8.DisplayText = "Invalid"
        ValueListItem9.DataValue = "W"
        ValueListItem9.DisplayText = "Waiting For Update"
        ValueList2.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9})
        Me.dgSMSLog.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList2})
        Me.dgSMSLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgSMSLog.Location = New System.Drawing.Point(0, 0)
        Me.dgSMSLog.Name = "dgSMSLog"
        Me.dgSMSLog.Size = New System.Drawing.Size(926, 382)
        Me.dgSMSLog.TabIndex = 0
        '
        'BSSMSLog
        '
        Me.BSSMSLog.AllowNew = False
        Me.BSSMSLog.DataSource = GetType(ddSMSLog)
        '
        'tabSMSPurchase
        '
        Me.tabSMSPurchase.Controls.Add(Me.Panel1)
        Me.tabSMSPurchase.Controls.Add(Me.txtPurchaseOrder)
        Me.tabSMSPurchase.Controls.Add(Me.lblPurchaseOrder)
        Me.tabSMSPurchase.Controls.Add(Me.btnBuyNow)
        Me.tabSMSPurchase.Controls.Add(Me.optMessages)
        Me.tabSMSPurchase.Controls.Add(Me.dgPurchaseLog)
        Me.tabSMSPurchase.Location = New System.Drawing.Point(-10000, -10000)
        Me.tabSMSPurchase.Name = "tabSMSPurchase"
        Me.tabSMSPurchase.Size = New System.Drawing.Size(926, 382)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblNoOfMessages)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(926, 42)
        Me.InboxControlStyler1.SetStyleSettings(Me.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Panel1.TabIndex = 5
        '
        'lblNoOfMessages
        '
        Me.lblNoOfMessages.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNoOfMessages.Location = New System.Drawing.Point(17, 14)
        Me.lblNoOfMessages.Name = "lblNoOfMessages"
        Me.lblNoOfMessages.Size = New System.Drawing.Size(588, 35)
        Me.lblNoOfMessages.TabIndex = 0
        Me.lblNoOfMessages.Text = "A connection to Tortenix is not currently available."
        '
        'txtPurchaseOrder
        '
        Me.txtPurchaseOrder.Location = New System.Drawing.Point(696, 286)
        Me.txtPurchaseOrder.Name = "txtPurchaseOrder"
        Me.txtPurchaseOrder.Size = New System.Drawing.Size(185, 21)
        Me.txtPurchaseOrder.TabIndex = 4
        '
        'lblPurchaseOrder
        '
        Me.lblPurchaseOrder.Location = New System.Drawing.Point(579, 286)
        Me.lblPurchaseOrder.Name = "lblPurchaseOrder"
        Me.lblPurchaseOrder.Size = New System.Drawing.Size(110, 23)
        Me.lblPurchaseOrder.TabIndex = 3
        Me.lblPurchaseOrder.Text = "Purchase Order No:"
        '
        'btnBuyNow
        '
        Me.btnBuyNow.Location = New System.Drawing.Point(806, 324)
        Me.btnBuyNow.Name = "btnBuyNow"
        Me.btnBuyNow.Size = New System.Drawing.Size(75, 23)
        Me.btnBuyNow.TabIndex = 2
        Me.btnBuyNow.Text = "Buy Now"
        '
        'optMessages
        '
        Me.optMessages.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optMessages.ItemSpacingVertical = 20
        Me.optMessages.Location = New System.Drawing.Point(579, 48)
        Me.optMessages.Name = "optMessages"
        Me.optMessages.Size = New System.Drawing.Size(302, 232)
        Me.optMessages.TabIndex = 1
        '
        'dgPurchaseLog
        '
        Me.dgPurchaseLog.Location = New System.Drawing.Point(17, 48)
        Me.dgPurchaseLog.Name = "dgPurchaseLog"
        Me.dgPurchaseLog.Size = New System.Drawing.Size(515, 315)
        Me.dgPurchaseLog.TabIndex = 0
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.SplitContainer1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(926, 382)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.browserPaypal)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnPaypalCancel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.btnPaypalOk)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.Size = New System.Drawing.Size(926, 382)
        Me.SplitContainer1.SplitterDistance = 339
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.TabIndex = 0
        '
        'browserPaypal
        '
        Me.browserPaypal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.browserPaypal.Location = New System.Drawing.Point(0, 0)
        Me.browserPaypal.MinimumSize = New System.Drawing.Size(20, 20)
        Me.browserPaypal.Name = "browserPaypal"
        Me.browserPaypal.Size = New System.Drawing.Size(926, 339)
        Me.InboxControlStyler1.SetStyleSettings(Me.browserPaypal, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.browserPaypal.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(682, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.Label1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Please complete the payment and click 'OK'. In most cases your credits will be up" &
    "dated instantly."
        '
        'btnPaypalCancel
        '
        Me.btnPaypalCancel.Location = New System.Drawing.Point(748, 6)
        Me.btnPaypalCancel.Name = "btnPaypalCancel"
        Me.btnPaypalCancel.Size = New System.Drawing.Size(75, 23)
        Me.InboxControlStyler1.SetStyleSettings(Me.btnPaypalCancel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.btnPaypalCancel.TabIndex = 1
        Me.btnPaypalCancel.Text = "Cancel"
        Me.btnPaypalCancel.UseVisualStyleBackColor = True
        '
        'btnPaypalOk
        '
        Me.btnPaypalOk.Location = New System.Drawing.Point(829, 6)
        Me.btnPaypalOk.Name = "btnPaypalOk"
        Me.btnPaypalOk.Size = New System.Drawing.Size(75, 23)
        Me.InboxControlStyler1.SetStyleSettings(Me.btnPaypalOk, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.btnPaypalOk.TabIndex = 0
        Me.btnPaypalOk.Text = "Ok"
        Me.btnPaypalOk.UseVisualStyleBackColor = True
        '
        'frmSMSManagement_Fill_Panel
        '
        Me.frmSMSManagement_Fill_Panel.Controls.Add(Me.tcDisplay)
        Me.frmSMSManagement_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmSMSManagement_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmSMSManagement_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.frmSMSManagement_Fill_Panel.Name = "frmSMSManagement_Fill_Panel"
        Me.frmSMSManagement_Fill_Panel.Size = New System.Drawing.Size(926, 382)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmSMSManagement_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmSMSManagement_Fill_Panel.TabIndex = 0
        '
        'tcDisplay
        '
        Me.tcDisplay.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcDisplay.Controls.Add(Me.tabSMSUsageLog)
        Me.tcDisplay.Controls.Add(Me.tabSMSPurchase)
        Me.tcDisplay.Controls.Add(Me.UltraTabPageControl1)
        Me.tcDisplay.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcDisplay.Location = New System.Drawing.Point(0, 0)
        Me.tcDisplay.Name = "tcDisplay"
        Me.tcDisplay.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcDisplay.Size = New System.Drawing.Size(926, 382)
        Me.tcDisplay.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Wizard
        Me.tcDisplay.TabIndex = 0
        Tab1.Key = "UsageLogTab"
        Tab1.TabPage = Me.tabSMSUsageLog
        Tab1.Text = "tab1"
        Tab2.Key = "PurchaseTab"
        Tab2.TabPage = Me.tabSMSPurchase
        Tab2.Text = "tab2"
        Tab3.Key = "PaypalTab"
        Tab3.TabPage = Me.UltraTabPageControl1
        Tab3.Text = "tab3"
        Me.tcDisplay.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab1, Tab2, Tab3})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(926, 382)
        '
        '_frmSMSManagement_Toolbars_Dock_Area_Left
        '
        Me._frmSMSManagement_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmSMSManagement_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmSMSManagement_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmSMSManagement_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmSMSManagement_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmSMSManagement_Toolbars_Dock_Area_Left.Name = "_frmSMSManagement_Toolbars_Dock_Area_Left"
        Me._frmSMSManagement_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 382)
        Me._frmSMSManagement_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.tbManager.FormDisplayStyle = Infragistics.Win.UltraWinToolbars.FormDisplayStyle.RoundedSizable
        Me.tbManager.IsGlassSupported = False
        Me.tbManager.Ribbon.ApplicationMenu.FooterToolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool27})
        Me.tbManager.Ribbon.ApplicationMenu.ToolAreaLeft.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool28, ButtonTool29})
        Me.tbManager.Ribbon.ApplicationMenu.ToolAreaRight.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool30})
        Me.tbManager.Ribbon.ApplicationMenu.ToolAreaRight.Settings.LabelDisplayStyle = Infragistics.Win.UltraWinToolbars.LabelMenuDisplayStyle.IfToolHasItems
        Me.tbManager.Ribbon.Caption = ""
        RibbonTab5.Caption = "Home"
        RibbonGroup5.Caption = "File"
        ButtonTool31.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup5.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool31})
        RibbonGroup14.Caption = " SMS Usage Log"
        ControlContainerTool6.ControlName = "dtpFrom"
        ControlContainerTool6.InstanceProps.ButtonGroup = "DateRange"
        ControlContainerTool6.InstanceProps.Width = 144
        ControlContainerTool7.ControlName = "dtpTo"
        ControlContainerTool7.InstanceProps.ButtonGroup = "To"
        ControlContainerTool7.InstanceProps.Width = 143
        ButtonTool32.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool33.InstanceProps.IsFirstInGroup = True
        ButtonTool33.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool34.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool35.InstanceProps.IsFirstInGroup = True
        ButtonTool35.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool36.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup14.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ControlContainerTool6, ControlContainerTool7, ButtonTool32, ButtonTool33, ButtonTool34, ButtonTool35, ButtonTool36})
        RibbonTab5.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup5, RibbonGroup14})
        RibbonTab6.Caption = "Help"
        RibbonGroup15.Caption = ""
        ButtonTool37.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup15.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool37, ButtonTool38, ButtonTool39})
        RibbonGroup16.Caption = ""
        ButtonTool40.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool41.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool42.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup16.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool40, ButtonTool41, ButtonTool42})
        RibbonTab6.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup15, RibbonGroup16})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab5, RibbonTab6})
        Me.tbManager.Ribbon.TabItemToolbar.NonInheritedTools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool43})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.RuntimeCustomizationOptions = Infragistics.Win.UltraWinToolbars.RuntimeCustomizationOptions.None
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance43.Image = CType(resources.GetObject("Appearance1.Image"), Object)
        ButtonTool44.SharedPropsInternal.AppearancesLarge.Appearance = Appearance43
        Appearance44.Image = CType(resources.GetObject("Appearance2.Image"), Object)
        ButtonTool44.SharedPropsInternal.AppearancesSmall.Appearance = Appearance44
        ButtonTool44.SharedPropsInternal.Caption = "Close Record"
        ButtonTool44.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.TextOnlyAlways
        Appearance45.Image = CType(resources.GetObject("Appearance3.Image"), Object)
        ButtonTool45.SharedPropsInternal.AppearancesLarge.Appearance = Appearance45
        Appearance46.Image = CType(resources.GetObject("Appearance4.Image"), Object)
        ButtonTool45.SharedPropsInternal.AppearancesSmall.Appearance = Appearance46
        ButtonTool45.SharedPropsInternal.Caption = "Capture and Print"
        Appearance47.Image = CType(resources.GetObject("Appearance5.Image"), Object)
        ButtonTool46.SharedPropsInternal.AppearancesLarge.Appearance = Appearance47
        Appearance48.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        ButtonTool46.SharedPropsInternal.AppearancesSmall.Appearance = Appearance48
        ButtonTool46.SharedPropsInternal.Caption = "Capture and Save"
        Appearance49.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        ButtonTool47.SharedPropsInternal.AppearancesLarge.Appearance = Appearance49
        Appearance50.Image = CType(resources.GetObject("Appearance8.Image"), Object)
        ButtonTool47.SharedPropsInternal.AppearancesSmall.Appearance = Appearance50
        ButtonTool47.SharedPropsInternal.Caption = "Capture and Email"
        Appearance51.Image = CType(resources.GetObject("Appearance9.Image"), Object)
        ButtonTool48.SharedPropsInternal.AppearancesLarge.Appearance = Appearance51
        Appearance52.Image = CType(resources.GetObject("Appearance10.Image"), Object)
        ButtonTool48.SharedPropsInternal.AppearancesSmall.Appearance = Appearance52
        ButtonTool48.SharedPropsInternal.Caption = "Display Help"
        Appearance53.Image = CType(resources.GetObject("Appearance11.Image"), Object)
        ButtonTool49.SharedPropsInternal.AppearancesLarge.Appearance = Appearance53
        Appearance54.Image = CType(resources.GetObject("Appearance12.Image"), Object)
        ButtonTool49.SharedPropsInternal.AppearancesSmall.Appearance = Appearance54
        ButtonTool49.SharedPropsInternal.Caption = "Tortenix on the Web"
        Appearance55.Image = CType(resources.GetObject("Appearance13.Image"), Object)
        ButtonTool50.SharedPropsInternal.AppearancesLarge.Appearance = Appearance55
        Appearance56.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        ButtonTool50.SharedPropsInternal.AppearancesSmall.Appearance = Appearance56
        ButtonTool50.SharedPropsInternal.Caption = "About Tortenix"
        ButtonTool51.SharedPropsInternal.Caption = "Refresh"
        PopupMenuTool5.DropDownArrowStyle = Infragistics.Win.UltraWinToolbars.DropDownArrowStyle.None
        PopupMenuTool5.SharedPropsInternal.Caption = "Capture"
        PopupMenuTool5.SharedPropsInternal.DisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        PopupMenuTool5.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool52, ButtonTool53, ButtonTool54})
        PopupMenuTool6.DropDownArrowStyle = Infragistics.Win.UltraWinToolbars.DropDownArrowStyle.None
        PopupMenuTool6.Settings.ToolDisplayStyle = Infragistics.Win.UltraWinToolbars.ToolDisplayStyle.ImageAndText
        PopupMenuTool6.SharedPropsInternal.Caption = "Help"
        PopupMenuTool6.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool55, ButtonTool56, ButtonTool57})
        Appearance57.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        ButtonTool58.SharedPropsInternal.AppearancesLarge.Appearance = Appearance57
        Appearance58.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        ButtonTool58.SharedPropsInternal.AppearancesSmall.Appearance = Appearance58
        ButtonTool58.SharedPropsInternal.Caption = "Purchase"
        ButtonTool58.SharedPropsInternal.DescriptionOnMenu = "Click to to display the SMS Purchase page.&edsp;&edsp;This displays a log of purch" &
    "ases to date, the current SMS Text message prices and allows yo to buy new messa" &
    "ges.<br/><br/>"
        ControlContainerTool8.ControlName = "dtpFrom"
        ControlContainerTool8.SharedPropsInternal.Caption = "From"
        ControlContainerTool8.SharedPropsInternal.Width = 144
        ControlContainerTool9.ControlName = "dtpTo"
        ControlContainerTool9.SharedPropsInternal.Caption = "    To"
        ControlContainerTool9.SharedPropsInternal.Width = 143
        Appearance59.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        ButtonTool59.SharedPropsInternal.AppearancesLarge.Appearance = Appearance59
        Appearance60.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        ButtonTool59.SharedPropsInternal.AppearancesSmall.Appearance = Appearance60
        ButtonTool59.SharedPropsInternal.Caption = "Load"
        Appearance61.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        ButtonTool60.SharedPropsInternal.AppearancesLarge.Appearance = Appearance61
        Appearance62.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        ButtonTool60.SharedPropsInternal.AppearancesSmall.Appearance = Appearance62
        ButtonTool60.SharedPropsInternal.Caption = "Group"
        Appearance63.Image = CType(resources.GetObject("Appearance21.Image"), Object)
        ButtonTool61.SharedPropsInternal.AppearancesLarge.Appearance = Appearance63
        Appearance64.Image = CType(resources.GetObject("Appearance22.Image"), Object)
        ButtonTool61.SharedPropsInternal.AppearancesSmall.Appearance = Appearance64
        ButtonTool61.SharedPropsInternal.Caption = "Filter"
        Appearance65.Image = CType(resources.GetObject("Appearance23.Image"), Object)
        ButtonTool62.SharedPropsInternal.AppearancesLarge.Appearance = Appearance65
        ButtonTool62.SharedPropsInternal.Caption = "View Log"
        ButtonTool62.SharedPropsInternal.Visible = False
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool44, ButtonTool45, ButtonTool46, ButtonTool47, ButtonTool48, ButtonTool49, ButtonTool50, ButtonTool51, PopupMenuTool5, PopupMenuTool6, ButtonTool58, ControlContainerTool8, ControlContainerTool9, ButtonTool59, ButtonTool60, ButtonTool61, ButtonTool62})
        '
        '_frmSMSManagement_Toolbars_Dock_Area_Right
        '
        Me._frmSMSManagement_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmSMSManagement_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmSMSManagement_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmSMSManagement_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmSMSManagement_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(926, 162)
        Me._frmSMSManagement_Toolbars_Dock_Area_Right.Name = "_frmSMSManagement_Toolbars_Dock_Area_Right"
        Me._frmSMSManagement_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 382)
        Me._frmSMSManagement_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_frmSMSManagement_Toolbars_Dock_Area_Top
        '
        Me._frmSMSManagement_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmSMSManagement_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmSMSManagement_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmSMSManagement_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmSMSManagement_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmSMSManagement_Toolbars_Dock_Area_Top.Name = "_frmSMSManagement_Toolbars_Dock_Area_Top"
        Me._frmSMSManagement_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(926, 162)
        Me._frmSMSManagement_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmSMSManagement_Toolbars_Dock_Area_Bottom
        '
        Me._frmSMSManagement_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmSMSManagement_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmSMSManagement_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmSMSManagement_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmSMSManagement_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 544)
        Me._frmSMSManagement_Toolbars_Dock_Area_Bottom.Name = "_frmSMSManagement_Toolbars_Dock_Area_Bottom"
        Me._frmSMSManagement_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(926, 0)
        Me._frmSMSManagement_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'dtpFrom
        '
        Me.dtpFrom.Location = New System.Drawing.Point(771, 74)
        Me.dtpFrom.Name = "dtpFrom"
        Me.dtpFrom.Size = New System.Drawing.Size(106, 21)
        Me.dtpFrom.TabIndex = 0
        '
        'dtpTo
        '
        Me.dtpTo.Location = New System.Drawing.Point(769, 101)
        Me.dtpTo.Name = "dtpTo"
        Me.dtpTo.Size = New System.Drawing.Size(106, 21)
        Me.dtpTo.TabIndex = 1
        '
        'frmSMSManagement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(926, 544)
        Me.Controls.Add(Me.dtpTo)
        Me.Controls.Add(Me.frmSMSManagement_Fill_Panel)
        Me.Controls.Add(Me.dtpFrom)
        Me.Controls.Add(Me._frmSMSManagement_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmSMSManagement_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmSMSManagement_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmSMSManagement_Toolbars_Dock_Area_Top)
        Me.Name = "frmSMSManagement"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "frmSMSManagement"
        Me.Controls.SetChildIndex(Me._frmSMSManagement_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me._frmSMSManagement_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmSMSManagement_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmSMSManagement_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.dtpFrom, 0)
        Me.Controls.SetChildIndex(Me.frmSMSManagement_Fill_Panel, 0)
        Me.Controls.SetChildIndex(Me.dtpTo, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSMSUsageLog.ResumeLayout(False)
        CType(Me.dgSMSLog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BSSMSLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSMSPurchase.ResumeLayout(False)
        Me.tabSMSPurchase.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.txtPurchaseOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optMessages, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgPurchaseLog, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.frmSMSManagement_Fill_Panel.ResumeLayout(False)
        CType(Me.tcDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcDisplay.ResumeLayout(False)
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpTo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmSMSManagement_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmSMSManagement_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmSMSManagement_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmSMSManagement_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmSMSManagement_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents dtpTo As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpFrom As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents tcDisplay As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents tabSMSUsageLog As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents dgSMSLog As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents tabSMSPurchase As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents dgPurchaseLog As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents txtPurchaseOrder As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblPurchaseOrder As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents btnBuyNow As Infragistics.Win.Misc.UltraButton
    Friend WithEvents optMessages As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblNoOfMessages As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents browserPaypal As System.Windows.Forms.WebBrowser
    Friend WithEvents btnPaypalCancel As System.Windows.Forms.Button
    Friend WithEvents btnPaypalOk As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BSSMSLog As System.Windows.Forms.BindingSource
End Class
