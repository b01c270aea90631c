<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResourceType
    Inherits Tortenix.Dashboard.frmRecordCardBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents txtResourceTypeDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblResourceType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblResourceTypeGroup As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxResourceGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dgResource As Infragistics.Win.UltraWinGrid.UltraGrid

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the Resource Group this type is within", Infragistics.Win.ToolTipImage.Default, "Resource Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter a name for this Resource Type", Infragistics.Win.ToolTipImage.Default, "Resource Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter a name for this Resource Type", Infragistics.Win.ToolTipImage.Default, "Resource Type", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the Resource Group this type is within", Infragistics.Win.ToolTipImage.Default, "Resource Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("dtoResourceLookup", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceTypeDsc")
        Dim UltraGridColumn19 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("RefID")
        Dim UltraGridColumn20 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SerialNo", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceStatus")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceStatusText")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Make")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Model")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceType")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DisposedOfReason")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceLocationDsc")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("HireContactName")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SchoolPupilHirePupilName")
        Dim ValueList1 As Infragistics.Win.ValueList = New Infragistics.Win.ValueList(27951667)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Resources within this type", Infragistics.Win.ToolTipImage.Default, "Resources", Infragistics.Win.DefaultableBoolean.[Default])
        Me.cbxResourceGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtResourceTypeDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle()
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn()
        Me.lblResourceType = New Infragistics.Win.Misc.UltraLabel()
        Me.lblResourceTypeGroup = New Infragistics.Win.Misc.UltraLabel()
        Me.dgResource = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsResources = New System.Windows.Forms.BindingSource(Me.components)
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtResourceTypeDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgResource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsResources, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtResourceTypeDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxResourceGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblResourceType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblResourceTypeGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgResource)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(735, 320)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxResourceGroup
        '
        Me.cbxResourceGroup.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxResourceGroup.LimitToList = True
        Me.cbxResourceGroup.Location = New System.Drawing.Point(84, 39)
        Me.cbxResourceGroup.Name = "cbxResourceGroup"
        Me.cbxResourceGroup.Size = New System.Drawing.Size(200, 22)
        Me.cbxResourceGroup.TabIndex = 10
        UltraToolTipInfo1.ToolTipText = "Select the Resource Group this type is within"
        UltraToolTipInfo1.ToolTipTitle = "Resource Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxResourceGroup, UltraToolTipInfo1)
        '
        'txtResourceTypeDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtResourceTypeDsc, Tortenix.CoreV4.EnableType.Never)
        Me.txtResourceTypeDsc.Location = New System.Drawing.Point(84, 9)
        Me.txtResourceTypeDsc.MaxLength = 30
        Me.txtResourceTypeDsc.Name = "txtResourceTypeDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtResourceTypeDsc, 2)
        Me.txtResourceTypeDsc.Size = New System.Drawing.Size(200, 21)
        Me.txtResourceTypeDsc.TabIndex = 5
        UltraToolTipInfo2.ToolTipText = "Enter a name for this Resource Type"
        UltraToolTipInfo2.ToolTipTitle = "Resource Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtResourceTypeDsc, UltraToolTipInfo2)
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Nothing
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.Format = ""
        Me.DataGridTextBoxColumn1.FormatInfo = Nothing
        Me.DataGridTextBoxColumn1.Width = -1
        '
        'lblResourceType
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblResourceType.Appearance = Appearance1
        Me.lblResourceType.Location = New System.Drawing.Point(17, 13)
        Me.lblResourceType.Name = "lblResourceType"
        Me.lblResourceType.Size = New System.Drawing.Size(61, 23)
        Me.lblResourceType.TabIndex = 0
        Me.lblResourceType.Text = "Type:"
        UltraToolTipInfo3.ToolTipText = "Enter a name for this Resource Type"
        UltraToolTipInfo3.ToolTipTitle = "Resource Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblResourceType, UltraToolTipInfo3)
        '
        'lblResourceTypeGroup
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.lblResourceTypeGroup.Appearance = Appearance2
        Me.lblResourceTypeGroup.Location = New System.Drawing.Point(36, 41)
        Me.lblResourceTypeGroup.Name = "lblResourceTypeGroup"
        Me.lblResourceTypeGroup.Size = New System.Drawing.Size(42, 23)
        Me.lblResourceTypeGroup.TabIndex = 0
        Me.lblResourceTypeGroup.Text = "Group:"
        UltraToolTipInfo4.ToolTipText = "Select the Resource Group this type is within"
        UltraToolTipInfo4.ToolTipTitle = "Resource Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblResourceTypeGroup, UltraToolTipInfo4)
        '
        'dgResource
        '
        Me.dgResource.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgResource.DataSource = Me.bsResources
        Me.dgResource.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Hidden = True
        UltraGridColumn19.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn19.Header.VisiblePosition = 2
        UltraGridColumn19.Width = 80
        UltraGridColumn20.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn20.Header.VisiblePosition = 3
        UltraGridColumn20.Width = 88
        UltraGridColumn3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn3.Header.VisiblePosition = 8
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn4.Header.VisiblePosition = 5
        UltraGridColumn5.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn5.Width = 137
        UltraGridColumn6.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn6.Header.VisiblePosition = 6
        UltraGridColumn6.Width = 164
        UltraGridColumn7.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn7.Header.VisiblePosition = 9
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn8.Header.VisiblePosition = 10
        UltraGridColumn9.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn9.Header.Caption = "ResourceLocation"
        UltraGridColumn9.Header.VisiblePosition = 7
        UltraGridColumn10.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn10.Header.VisiblePosition = 11
        UltraGridColumn11.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn11.Header.VisiblePosition = 12
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn19, UltraGridColumn20, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11})
        UltraGridBand1.Expandable = False
        UltraGridBand1.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgResource.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgResource.DisplayLayout.MaxBandDepth = 1
        Me.dgResource.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.dgResource.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgResource.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgResource.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgResource.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortSingle
        Me.dgResource.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        ValueList1.Key = "vlInstrumentStatus"
        ValueListItem1.DataValue = 0
        ValueListItem1.DisplayText = "Available"
        ValueListItem2.DataValue = 1
        ValueListItem2.DisplayText = "In Repair"
        ValueListItem3.DataValue = 2
        ValueListItem3.DisplayText = "Disposed"
        ValueListItem4.DataValue = 3
        ValueListItem4.DisplayText = "On Hire To Pupil"
        ValueListItem5.DataValue = 4
        ValueListItem5.DisplayText = "On Hire To Pupil By School"
        ValueListItem6.DataValue = 5
        ValueListItem6.DisplayText = "On Hire To School"
        ValueListItem7.DataValue = 6
        ValueListItem7.DisplayText = "On Hire To Centre"
        ValueListItem8.DataValue = 7
        ValueListItem8.DisplayText = "On Hire To Group"
        ValueListItem9.DataValue = 8
        ValueListItem9.DisplayText = "On Hire To Teacher"
        ValueList1.ValueListItems.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7, ValueListItem8, ValueListItem9})
        Me.dgResource.DisplayLayout.ValueLists.AddRange(New Infragistics.Win.ValueList() {ValueList1})
        Me.dgResource.Location = New System.Drawing.Point(12, 69)
        Me.dgResource.Name = "dgResource"
        Me.dgResource.Size = New System.Drawing.Size(711, 225)
        Me.dgResource.TabIndex = 0
        Me.dgResource.TabStop = False
        UltraToolTipInfo5.ToolTipText = "Resources within this type"
        UltraToolTipInfo5.ToolTipTitle = "Resources"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dgResource, UltraToolTipInfo5)
        '
        'bsResources
        '
        Me.bsResources.DataSource = GetType(Tortenix.DataObject.dtoResourceLookup)
        '
        'frmResourceType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(735, 509)
        Me.Name = "frmResourceType"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Resource Types"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtResourceTypeDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgResource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsResources, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bsResources As System.Windows.Forms.BindingSource
End Class
