<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixContactPublishProfile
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblContactPublishProfile", -1)
        Dim ContactPublishProfile As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactPublishProfile")
        Dim ContactID As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactID")
        Dim DocumentKey As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DocumentKey")
        Dim PublishMethod As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PublishMethod", -1, 40664173)
        Dim TextNotification As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TextNotification")
        Dim tblContact As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim ChangeTracker As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim PublishMethodDsc As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PublishMethodDsc", 0)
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
        Dim ilPublishMethods As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(40664173)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ilPublishMethodsNoPortal As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(274545676)
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ListViewSubItemColumn1 As Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn = New Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn("SupportsPortal")
        Me.dgAllocatedDocuments = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.lvAvailableDocs = New Infragistics.Win.UltraWinListView.UltraListView()
        Me.btnAddAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemoveAll = New Infragistics.Win.Misc.UltraButton()
        Me.btnRemove = New Infragistics.Win.Misc.UltraButton()
        Me.btnAdd = New Infragistics.Win.Misc.UltraButton()
        Me.gbDocumentTypes = New Infragistics.Win.Misc.UltraGroupBox()
        Me.gbAllocatedDocumentTypes = New Infragistics.Win.Misc.UltraGroupBox()
        Me.bsContactPublishProfile = New System.Windows.Forms.BindingSource()
        CType(Me.dgAllocatedDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lvAvailableDocs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbDocumentTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDocumentTypes.SuspendLayout()
        CType(Me.gbAllocatedDocumentTypes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbAllocatedDocumentTypes.SuspendLayout()
        CType(Me.bsContactPublishProfile, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgAllocatedDocuments
        '
        Me.dgAllocatedDocuments.DataSource = Me.bsContactPublishProfile
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgAllocatedDocuments.DisplayLayout.Appearance = Appearance1
        Me.dgAllocatedDocuments.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        ContactPublishProfile.Header.VisiblePosition = 0
        ContactPublishProfile.Hidden = True
        ContactID.Header.VisiblePosition = 1
        ContactID.Hidden = True
        DocumentKey.Header.Caption = "Document Key"
        DocumentKey.Header.VisiblePosition = 2
        DocumentKey.Width = 229
        PublishMethod.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.Edit
        PublishMethod.Header.Caption = "Publish Method"
        PublishMethod.Header.VisiblePosition = 3
        PublishMethod.Hidden = True
        PublishMethod.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        PublishMethod.Width = 89
        TextNotification.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        TextNotification.Header.Caption = "Text Notification"
        TextNotification.Header.VisiblePosition = 5
        TextNotification.Width = 97
        tblContact.Header.VisiblePosition = 6
        tblContact.Hidden = True
        ChangeTracker.Header.VisiblePosition = 7
        ChangeTracker.Hidden = True
        PublishMethodDsc.Header.Caption = "Publish Method"
        PublishMethodDsc.Header.VisiblePosition = 4
        PublishMethodDsc.Style = Infragistics.Win.UltraWinGrid.ColumnStyle.DropDownList
        UltraGridBand1.Columns.AddRange(New Object() {ContactPublishProfile, ContactID, DocumentKey, PublishMethod, TextNotification, tblContact, ChangeTracker, PublishMethodDsc})
        Me.dgAllocatedDocuments.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgAllocatedDocuments.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgAllocatedDocuments.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.dgAllocatedDocuments.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgAllocatedDocuments.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.dgAllocatedDocuments.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgAllocatedDocuments.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.dgAllocatedDocuments.DisplayLayout.MaxColScrollRegions = 1
        Me.dgAllocatedDocuments.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgAllocatedDocuments.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgAllocatedDocuments.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.dgAllocatedDocuments.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgAllocatedDocuments.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.dgAllocatedDocuments.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgAllocatedDocuments.DisplayLayout.Override.CellAppearance = Appearance8
        Me.dgAllocatedDocuments.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgAllocatedDocuments.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.dgAllocatedDocuments.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.dgAllocatedDocuments.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.dgAllocatedDocuments.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.dgAllocatedDocuments.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.dgAllocatedDocuments.DisplayLayout.Override.RowAppearance = Appearance11
        Me.dgAllocatedDocuments.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgAllocatedDocuments.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.dgAllocatedDocuments.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgAllocatedDocuments.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        ilPublishMethods.Key = "ilPublishMethods"
        ValueListItem1.DataValue = "Print"
        ValueListItem1.DisplayText = "Print"
        ValueListItem2.DataValue = "Email"
        ValueListItem2.DisplayText = "Email"
        ValueListItem3.DataValue = "Portal"
        ValueListItem3.DisplayText = "Portal"
        ilPublishMethods.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        ilPublishMethodsNoPortal.Key = "ilPublishMethodsNoPortal"
        ValueListItem4.DataValue = "Print"
        ValueListItem4.DisplayText = "Print"
        ValueListItem5.DataValue = "Email"
        ValueListItem5.DisplayText = "Email"
        ilPublishMethodsNoPortal.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5})
        Me.dgAllocatedDocuments.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ilPublishMethods, ilPublishMethodsNoPortal})
        Me.dgAllocatedDocuments.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgAllocatedDocuments.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgAllocatedDocuments.Location = New System.Drawing.Point(3, 16)
        Me.dgAllocatedDocuments.Name = "dgAllocatedDocuments"
        Me.dgAllocatedDocuments.Size = New System.Drawing.Size(345, 369)
        Me.dgAllocatedDocuments.TabIndex = 0
        '
        'lvAvailableDocs
        '
        Me.lvAvailableDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvAvailableDocs.ItemSettings.AllowEdit = Infragistics.Win.DefaultableBoolean.[False]
        Me.lvAvailableDocs.ItemSettings.DefaultImage = Global.Tortenix.Dashboard.My.Resources.Resources.Print16
        Me.lvAvailableDocs.Location = New System.Drawing.Point(3, 16)
        Me.lvAvailableDocs.MainColumn.Sorting = Infragistics.Win.UltraWinListView.Sorting.Ascending
        Me.lvAvailableDocs.MainColumn.Text = "Document"
        Me.lvAvailableDocs.MainColumn.Width = 250
        Me.lvAvailableDocs.Name = "lvAvailableDocs"
        Me.lvAvailableDocs.Size = New System.Drawing.Size(272, 369)
        ListViewSubItemColumn1.Key = "SupportsPortal"
        ListViewSubItemColumn1.Text = "Portal"
        ListViewSubItemColumn1.VisibleInDetailsView = Infragistics.Win.DefaultableBoolean.[False]
        Me.lvAvailableDocs.SubItemColumns.AddRange(New Infragistics.Win.UltraWinListView.UltraListViewSubItemColumn() {ListViewSubItemColumn1})
        Me.lvAvailableDocs.TabIndex = 1
        Me.lvAvailableDocs.Text = "lvAvailableDocs"
        Me.lvAvailableDocs.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        '
        'btnAddAll
        '
        Me.btnAddAll.Location = New System.Drawing.Point(288, 48)
        Me.btnAddAll.Name = "btnAddAll"
        Me.btnAddAll.Size = New System.Drawing.Size(103, 23)
        Me.btnAddAll.TabIndex = 20
        Me.btnAddAll.Text = "Add All >>"
        '
        'btnRemoveAll
        '
        Me.btnRemoveAll.Location = New System.Drawing.Point(288, 135)
        Me.btnRemoveAll.Name = "btnRemoveAll"
        Me.btnRemoveAll.Size = New System.Drawing.Size(103, 23)
        Me.btnRemoveAll.TabIndex = 21
        Me.btnRemoveAll.Text = "<< Remove All"
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(288, 106)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(103, 23)
        Me.btnRemove.TabIndex = 22
        Me.btnRemove.Text = "< Remove"
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(288, 77)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(103, 23)
        Me.btnAdd.TabIndex = 23
        Me.btnAdd.Text = "Add >"
        '
        'gbDocumentTypes
        '
        Me.gbDocumentTypes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.gbDocumentTypes.Controls.Add(Me.lvAvailableDocs)
        Me.gbDocumentTypes.Location = New System.Drawing.Point(4, 3)
        Me.gbDocumentTypes.Name = "gbDocumentTypes"
        Me.gbDocumentTypes.Size = New System.Drawing.Size(278, 388)
        Me.gbDocumentTypes.TabIndex = 24
        Me.gbDocumentTypes.Text = "Available Document Types"
        '
        'gbAllocatedDocumentTypes
        '
        Me.gbAllocatedDocumentTypes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbAllocatedDocumentTypes.Controls.Add(Me.dgAllocatedDocuments)
        Me.gbAllocatedDocumentTypes.Location = New System.Drawing.Point(397, 3)
        Me.gbAllocatedDocumentTypes.Name = "gbAllocatedDocumentTypes"
        Me.gbAllocatedDocumentTypes.Size = New System.Drawing.Size(351, 388)
        Me.gbAllocatedDocumentTypes.TabIndex = 25
        Me.gbAllocatedDocumentTypes.Text = "Allocated Document Types"
        '
        'bsContactPublishProfile
        '
        Me.bsContactPublishProfile.DataSource = GetType(Tortenix.DataObject.Models.tblContactPublishProfile)
        '
        'TortenixContactPublishProfile
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.gbAllocatedDocumentTypes)
        Me.Controls.Add(Me.gbDocumentTypes)
        Me.Controls.Add(Me.btnAddAll)
        Me.Controls.Add(Me.btnRemoveAll)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnAdd)
        Me.Name = "TortenixContactPublishProfile"
        Me.Size = New System.Drawing.Size(767, 394)
        CType(Me.dgAllocatedDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lvAvailableDocs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbDocumentTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDocumentTypes.ResumeLayout(False)
        CType(Me.gbAllocatedDocumentTypes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbAllocatedDocumentTypes.ResumeLayout(False)
        CType(Me.bsContactPublishProfile, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgAllocatedDocuments As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents lvAvailableDocs As Infragistics.Win.UltraWinListView.UltraListView
    Friend WithEvents btnAddAll As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemoveAll As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnRemove As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnAdd As Infragistics.Win.Misc.UltraButton
    Friend WithEvents gbDocumentTypes As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbAllocatedDocumentTypes As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents bsContactPublishProfile As System.Windows.Forms.BindingSource

End Class
