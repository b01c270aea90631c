<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixContactActivity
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
        Dim UserName As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserName")
        Dim RecipientName As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RecipientName")
        Dim ContactName As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactName")
        Dim ContactActivityID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactActivityID")
        Dim UserID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UserID")
        Dim DateStamp As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DateStamp", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Descending, False)
        Dim ScheduledTime As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ScheduledTime")
        Dim Completed As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Completed")
        Dim Subject As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Subject")
        Dim Notes As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Notes")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ContactID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim Annotation As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Annotation")
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ContactActivityType As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactActivityType", -1, 4249641)
        Dim Attachment As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Attachment")
        Dim Recipient As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Recipient")
        Dim Email As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Email")
        Dim CCMail As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CCMail")
        Dim BCCMail As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BCCMail")
        Dim SMSNo As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SMSNo")
        Dim DeliveryStatus As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DeliveryStatus")
        Dim ErrorMessage As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ErrorMessage")
        Dim SMSMessageID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SMSMessageID")
        Dim HTML As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HTML")
        Dim Updated As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Updated")
        Dim tblContactActivityAttachments As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactActivityAttachments")
        Dim tblContactByContactID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactByContactID")
        Dim tblContactByRecipient As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContactByRecipient")
        Dim tblUser As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblUser")
        Dim ChangeTracker As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim Display As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Display", 0)
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Icon As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Icon", 1)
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
        Dim ValueListItem11 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem12 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueList2 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(119416847)
        Dim ValueListItem13 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem14 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("ContactActivity")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ContactActivity")
        Dim NewNote As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewNote")
        Dim Group As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Group")
        Dim Expand As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Expand")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Attachments")
        Dim AttachClipboard As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AttachClipboard")
        Dim AttachFile As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AttachFile")
        Dim RemoveAttachment As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAttachment")
        Dim ShowAttachment As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowAttachment")
        Dim OpenAttachment As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenAttachment")
        Dim tbNotes As Infragistics.Win.UltraWinToolbars.UltraToolbar = New Infragistics.Win.UltraWinToolbars.UltraToolbar("tbNotes")
        Dim NewNote1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewNote")
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Group1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Group")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim PopupMenuContactActivity As Infragistics.Win.UltraWinToolbars.PopupMenuTool = New Infragistics.Win.UltraWinToolbars.PopupMenuTool("PopupMenuContactActivity")
        Dim NewNote2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("NewNote")
        Dim Group2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Group")
        Dim AttachFile1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AttachFile")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ShowAttachment1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ShowAttachment")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim AttachClipboard1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("AttachClipboard")
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim OpenAttachment1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("OpenAttachment")
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim RemoveAttachment1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("RemoveAttachment")
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Expand1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Expand")
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.TortenixContactActivity_Fill_Panel = New System.Windows.Forms.Panel()
        Me.SplitContainer = New System.Windows.Forms.SplitContainer()
        Me.dgContactActivity = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.lvAttachments = New Infragistics.Win.UltraWinListView.UltraListView()
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.bsContactActivity = New System.Windows.Forms.BindingSource(Me.components)
        Me.TortenixContactActivity_Fill_Panel.SuspendLayout()
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer.Panel1.SuspendLayout()
        Me.SplitContainer.Panel2.SuspendLayout()
        Me.SplitContainer.SuspendLayout()
        CType(Me.dgContactActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvAttachments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsContactActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TortenixContactActivity_Fill_Panel
        '
        Me.TortenixContactActivity_Fill_Panel.Controls.Add(Me.SplitContainer)
        Me.TortenixContactActivity_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.TortenixContactActivity_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixContactActivity_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.TortenixContactActivity_Fill_Panel.Name = "TortenixContactActivity_Fill_Panel"
        Me.TortenixContactActivity_Fill_Panel.Size = New System.Drawing.Size(742, 289)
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
        Me.SplitContainer.Size = New System.Drawing.Size(742, 289)
        Me.SplitContainer.SplitterDistance = 185
        Me.SplitContainer.TabIndex = 1
        '
        'dgContactActivity
        '
        Me.dgContactActivity.DataSource = Me.bsContactActivity
        '
        'dgContactActivity.DisplayLayout
        '
        Me.dgContactActivity.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UserName.Header.Caption = "User"
        UserName.Header.VisiblePosition = 6
        RecipientName.Header.Caption = "Recipient"
        RecipientName.Header.VisiblePosition = 14
        RecipientName.Width = 105
        ContactName.Header.Caption = "Originating Contact"
        ContactName.Header.VisiblePosition = 13
        ContactName.Width = 120
        ContactActivityID.Header.VisiblePosition = 1
        ContactActivityID.Hidden = True
        UserID.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UserID.Header.VisiblePosition = 7
        UserID.Hidden = True
        DateStamp.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        DateStamp.Format = "dd-MMM-yy hh:mm tt"
        DateStamp.Header.Caption = "Date Stamp"
        DateStamp.Header.VisiblePosition = 2
        DateStamp.Width = 121
        ScheduledTime.Header.Caption = "Scheduled Time"
        ScheduledTime.Header.VisiblePosition = 3
        ScheduledTime.Hidden = True
        Completed.Header.VisiblePosition = 8
        Completed.Hidden = True
        Subject.Header.VisiblePosition = 10
        Subject.Hidden = True
        Notes.AutoSizeEdit = Infragistics.Win.DefaultableBoolean.[True]
        Notes.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        Appearance1.Image = My.Resources.Resources.Applications16
        Notes.CellButtonAppearance = Appearance1
        Notes.CellMultiLine = Infragistics.Win.DefaultableBoolean.[True]
        Notes.Header.VisiblePosition = 11
        Notes.Hidden = True
        Notes.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        Notes.Width = 144
        ContactID.Header.VisiblePosition = 5
        ContactID.Hidden = True
        Annotation.AutoSizeEdit = Infragistics.Win.DefaultableBoolean.[True]
        Annotation.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        Annotation.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance2.Image = My.Resources.Resources.RichText16
        Annotation.CellButtonAppearance = Appearance2
        Annotation.CellMultiLine = Infragistics.Win.DefaultableBoolean.[True]
        Annotation.Header.VisiblePosition = 16
        Annotation.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        ContactActivityType.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        ContactActivityType.Header.Caption = "Activity"
        ContactActivityType.Header.VisiblePosition = 4
        Attachment.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Attachment.Header.Caption = "Has Attachments"
        Attachment.Header.VisiblePosition = 9
        Attachment.Hidden = True
        Recipient.Header.VisiblePosition = 12
        Recipient.Hidden = True
        Email.Header.VisiblePosition = 17
        Email.Hidden = True
        CCMail.Header.VisiblePosition = 18
        CCMail.Hidden = True
        BCCMail.Header.VisiblePosition = 21
        BCCMail.Hidden = True
        SMSNo.Header.VisiblePosition = 27
        SMSNo.Hidden = True
        DeliveryStatus.Header.VisiblePosition = 19
        DeliveryStatus.Hidden = True
        ErrorMessage.Header.VisiblePosition = 22
        ErrorMessage.Hidden = True
        SMSMessageID.Header.VisiblePosition = 24
        SMSMessageID.Hidden = True
        HTML.Header.VisiblePosition = 23
        Updated.Header.VisiblePosition = 25
        tblContactActivityAttachments.Header.VisiblePosition = 30
        tblContactByContactID.Header.VisiblePosition = 20
        tblContactByContactID.Hidden = True
        tblContactByRecipient.Header.VisiblePosition = 26
        tblContactByRecipient.Hidden = True
        tblUser.Header.VisiblePosition = 29
        tblUser.Hidden = True
        ChangeTracker.Header.VisiblePosition = 28
        ChangeTracker.Hidden = True
        Display.AutoSizeEdit = Infragistics.Win.DefaultableBoolean.[True]
        Display.ButtonDisplayStyle = Infragistics.Win.UltraWinGrid.ButtonDisplayStyle.Always
        Display.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        Appearance3.Image = My.Resources.Resources.Edit16
        Display.CellButtonAppearance = Appearance3
        Display.Header.Caption = "Activity Note(s)"
        Display.Header.VisiblePosition = 15
        Display.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.EditButton
        Display.Width = 514
        Icon.DataType = GetType(System.Drawing.Bitmap)
        Icon.Header.Caption = ""
        Icon.Header.VisiblePosition = 0
        Icon.Style = CType(27, Infragistics.Win.UltraWinGrid.ColumnStyle)
        Icon.Width = 19
        UltraGridBand1.Columns.AddRange(New Object() {UserName, RecipientName, ContactName, ContactActivityID, UserID, DateStamp, ScheduledTime, Completed, Subject, Notes, ContactID, Annotation, ContactActivityType, Attachment, Recipient, Email, CCMail, BCCMail, SMSNo, DeliveryStatus, ErrorMessage, SMSMessageID, HTML, Updated, tblContactActivityAttachments, tblContactByContactID, tblContactByRecipient, tblUser, ChangeTracker, Display, Icon})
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
        ValueListItem11.DataValue = "10"
        ValueListItem11.DisplayText = "Email Received"
        ValueListItem12.DataValue = "11"
        ValueListItem12.DisplayText = "Email Received"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9, ValueListItem10, ValueListItem11, ValueListItem12})
        ValueList2.Key = "Attachments"
        ValueListItem13.DataValue = False
        ValueListItem13.DisplayText = "None"
        ValueListItem14.DataValue = True
        ValueListItem14.DisplayText = "Attachment(s)"
        ValueList2.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem13, ValueListItem14})
        Me.dgContactActivity.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList1, ValueList2})
        Me.dgContactActivity.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgContactActivity.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgContactActivity.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgContactActivity.Location = New System.Drawing.Point(0, 0)
        Me.dgContactActivity.Name = "dgContactActivity"
        Me.dgContactActivity.Size = New System.Drawing.Size(742, 185)
        Me.dgContactActivity.TabIndex = 0
        '
        'lvAttachments
        '
        Me.lvAttachments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvAttachments.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[True]
        Me.lvAttachments.Location = New System.Drawing.Point(0, 0)
        Me.lvAttachments.Name = "lvAttachments"
        Me.lvAttachments.Size = New System.Drawing.Size(742, 100)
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
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 289)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.Office2007UICompatibility = False
        RibbonTab1.Caption = "Contact Activity"
        RibbonGroup1.Caption = "Contact Activity"
        NewNote.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        NewNote.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        Group.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        Group.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        Expand.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {NewNote, Group, Expand})
        RibbonGroup2.Caption = "Attachments"
        AttachClipboard.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        AttachClipboard.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        AttachFile.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        AttachFile.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RemoveAttachment.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ShowAttachment.InstanceProps.IsFirstInGroup = True
        ShowAttachment.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        OpenAttachment.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {AttachClipboard, AttachFile, RemoveAttachment, ShowAttachment, OpenAttachment})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        tbNotes.DockedColumn = 0
        tbNotes.DockedRow = 0
        tbNotes.Text = "tbNotes"
        tbNotes.Visible = False
        Me.tbManager.Toolbars.AddRange(New Infragistics.Win.UltraWinToolbars.UltraToolbar() {tbNotes})
        Appearance4.Image = My.Resources.Resources.AddProvision32
        NewNote1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance4
        NewNote1.SharedPropsInternal.Caption = "New Note"
        Appearance5.Image = My.Resources.Resources.GroupData32
        Group1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance5
        Group1.SharedPropsInternal.Caption = "Group"
        PopupMenuContactActivity.SharedPropsInternal.Caption = "PopupMenuContactActivity"
        PopupMenuContactActivity.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {NewNote2, Group2})
        Appearance6.Image = My.Resources.Resources.AttachmentAdd32
        AttachFile1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance6
        AttachFile1.SharedPropsInternal.Caption = "Attach File"
        Appearance7.Image = My.Resources.Resources.AttachmentShow32
        ShowAttachment1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance7
        ShowAttachment1.SharedPropsInternal.Caption = "Hide Attachment(s)"
        Appearance8.Image = My.Resources.Resources.AttachmentAddClipboard32
        AttachClipboard1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance8
        AttachClipboard1.SharedPropsInternal.Caption = "Attach Clipboard"
        Appearance9.Image = My.Resources.Resources.Attachment32
        OpenAttachment1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance9
        OpenAttachment1.SharedPropsInternal.Caption = "Open Attachment"
        Appearance10.Image = My.Resources.Resources.AttachmentDelete32
        RemoveAttachment1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance10
        RemoveAttachment1.SharedPropsInternal.Caption = "Remove Attachment"
        Appearance11.Image = My.Resources.Resources.Collapse32
        Expand1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance11
        Expand1.SharedPropsInternal.Caption = "Collapse Detail"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {NewNote1, Group1, PopupMenuContactActivity, AttachFile1, ShowAttachment1, AttachClipboard1, OpenAttachment1, RemoveAttachment1, Expand1})
        '
        '_TortenixContactActivity_Toolbars_Dock_Area_Right
        '
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(742, 162)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.Name = "_TortenixContactActivity_Toolbars_Dock_Area_Right"
        Me._TortenixContactActivity_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 289)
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
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(742, 162)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_TortenixContactActivity_Toolbars_Dock_Area_Bottom
        '
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 451)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.Name = "_TortenixContactActivity_Toolbars_Dock_Area_Bottom"
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(742, 0)
        Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'bsContactActivity
        '
        Me.bsContactActivity.DataSource = GetType(Tortenix.DataObject.Models.tblContactActivity)
        '
        'TortenixContactActivity
        '
        Me.Controls.Add(Me.TortenixContactActivity_Fill_Panel)
        Me.Controls.Add(Me._TortenixContactActivity_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._TortenixContactActivity_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._TortenixContactActivity_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._TortenixContactActivity_Toolbars_Dock_Area_Top)
        Me.Name = "TortenixContactActivity"
        Me.Size = New System.Drawing.Size(742, 451)
        Me.TortenixContactActivity_Fill_Panel.ResumeLayout(False)
        Me.SplitContainer.Panel1.ResumeLayout(False)
        Me.SplitContainer.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer.ResumeLayout(False)
        CType(Me.dgContactActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvAttachments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsContactActivity, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents bsContactActivity As BindingSource
End Class
