<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResourceCategory
    Inherits frmRecordCardBase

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
    Friend WithEvents lblCategory As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtCategory As Infragistics.Win.UltraWinEditors.UltraTextEditor
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Resource Category", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Resource Category Name", Infragistics.Win.ToolTipImage.[Default], "Resource Category", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick Relevant Resource", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("dtoResourceGroupLookup", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceGroupDsc", -1, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Descending, False)
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceCategoryDsc")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceCategory")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LedgerCodeID")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceCategoryType")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ResourceCategoryTypeDsc")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Archive")
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Relevant Resource Groups", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblCategory = New Infragistics.Win.Misc.UltraLabel()
        Me.txtCategory = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.optCategoryType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.dgResourceGroup = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsResourceGroup = New System.Windows.Forms.BindingSource(Me.components)
        Me.BindingSource1 = New System.Windows.Forms.BindingSource(Me.components)
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCategory, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optCategoryType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgResourceGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.optCategoryType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCategory)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtCategory)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(743, 241)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblCategory
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.lblCategory.Appearance = Appearance8
        Me.lblCategory.Location = New System.Drawing.Point(7, 21)
        Me.lblCategory.Name = "lblCategory"
        Me.lblCategory.Size = New System.Drawing.Size(108, 23)
        Me.lblCategory.TabIndex = 18
        Me.lblCategory.Text = "Resource Category:"
        UltraToolTipInfo5.ToolTipTextFormatted = "Type a name for this<br/>Resource Category.<br/>"
        UltraToolTipInfo5.ToolTipTitle = "Resource Category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblCategory, UltraToolTipInfo5)
        '
        'txtCategory
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtCategory, Tortenix.CoreV4.EnableType.None)
        Me.txtCategory.Location = New System.Drawing.Point(125, 17)
        Me.txtCategory.MaxLength = 30
        Me.txtCategory.Name = "txtCategory"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtCategory, 2)
        Me.txtCategory.Size = New System.Drawing.Size(200, 21)
        Me.txtCategory.TabIndex = 5
        UltraToolTipInfo1.ToolTipText = "Enter Resource Category Name"
        UltraToolTipInfo1.ToolTipTextFormatted = "Type a name for this<br/>Resource Category.<br/>"
        UltraToolTipInfo1.ToolTipTitle = "Resource Category"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtCategory, UltraToolTipInfo1)
        '
        'optCategoryType
        '
        Me.optCategoryType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optCategoryType.CheckedIndex = 0
        ValueListItem1.DataValue = "I"
        ValueListItem1.DisplayText = "Instruments"
        ValueListItem2.DataValue = "S"
        ValueListItem2.DisplayText = "Sheet Music"
        ValueListItem3.DataValue = "C"
        ValueListItem3.DisplayText = "Costumes"
        ValueListItem4.DataValue = "R"
        ValueListItem4.DisplayText = "Resource Packs"
        ValueListItem5.DataValue = "L"
        ValueListItem5.DisplayText = "Library"
        ValueListItem6.DataValue = "A"
        ValueListItem6.DisplayText = "Assets"
        ValueListItem7.DataValue = "G"
        ValueListItem7.DisplayText = "General Items"
        Me.optCategoryType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4, ValueListItem5, ValueListItem6, ValueListItem7})
        Me.optCategoryType.ItemSpacingVertical = 7
        Me.optCategoryType.Location = New System.Drawing.Point(130, 55)
        Me.optCategoryType.Name = "optCategoryType"
        Me.optCategoryType.Size = New System.Drawing.Size(123, 161)
        Me.optCategoryType.TabIndex = 10
        Me.optCategoryType.Text = "Instruments"
        UltraToolTipInfo2.ToolTipText = "Tick Relevant Resource"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optCategoryType, UltraToolTipInfo2)
        '
        'dgResourceGroup
        '
        Me.dgResourceGroup.DataSource = Me.bsResourceGroup
        Appearance10.BackColor = System.Drawing.SystemColors.Window
        Appearance10.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgResourceGroup.DisplayLayout.Appearance = Appearance10
        UltraGridColumn1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.[Disabled]
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.CellActivation = Infragistics.Win.UltraWinGrid.Activation.[Disabled]
        UltraGridColumn2.Header.Caption = "Resource Group"
        UltraGridColumn2.Header.VisiblePosition = 3
        UltraGridColumn2.Width = 250
        UltraGridColumn3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.[Disabled]
        UltraGridColumn3.Header.VisiblePosition = 1
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.CellActivation = Infragistics.Win.UltraWinGrid.Activation.[Disabled]
        UltraGridColumn4.Header.VisiblePosition = 4
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.CellActivation = Infragistics.Win.UltraWinGrid.Activation.[Disabled]
        UltraGridColumn5.Header.VisiblePosition = 5
        UltraGridColumn6.CellActivation = Infragistics.Win.UltraWinGrid.Activation.[Disabled]
        UltraGridColumn6.Header.VisiblePosition = 6
        UltraGridColumn7.CellActivation = Infragistics.Win.UltraWinGrid.Activation.[Disabled]
        UltraGridColumn7.Header.VisiblePosition = 2
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.CellActivation = Infragistics.Win.UltraWinGrid.Activation.[Disabled]
        UltraGridColumn8.Header.VisiblePosition = 7
        UltraGridColumn8.Hidden = True
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8})
        Me.dgResourceGroup.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgResourceGroup.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgResourceGroup.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance1.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance1.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance1.BorderColor = System.Drawing.SystemColors.Window
        Me.dgResourceGroup.DisplayLayout.GroupByBox.Appearance = Appearance1
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgResourceGroup.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance2
        Me.dgResourceGroup.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgResourceGroup.DisplayLayout.GroupByBox.Hidden = True
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance3.BackColor2 = System.Drawing.SystemColors.Control
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgResourceGroup.DisplayLayout.GroupByBox.PromptAppearance = Appearance3
        Me.dgResourceGroup.DisplayLayout.MaxColScrollRegions = 1
        Me.dgResourceGroup.DisplayLayout.MaxRowScrollRegions = 1
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgResourceGroup.DisplayLayout.Override.ActiveCellAppearance = Appearance4
        Appearance5.BackColor = System.Drawing.SystemColors.Highlight
        Appearance5.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgResourceGroup.DisplayLayout.Override.ActiveRowAppearance = Appearance5
        Me.dgResourceGroup.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgResourceGroup.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Me.dgResourceGroup.DisplayLayout.Override.CardAreaAppearance = Appearance9
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Appearance11.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgResourceGroup.DisplayLayout.Override.CellAppearance = Appearance11
        Me.dgResourceGroup.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.CellSelect
        Me.dgResourceGroup.DisplayLayout.Override.CellPadding = 0
        Appearance14.BackColor = System.Drawing.SystemColors.Control
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.dgResourceGroup.DisplayLayout.Override.GroupByRowAppearance = Appearance14
        Appearance15.TextHAlignAsString = "Left"
        Me.dgResourceGroup.DisplayLayout.Override.HeaderAppearance = Appearance15
        Me.dgResourceGroup.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgResourceGroup.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BorderColor = System.Drawing.Color.Silver
        Me.dgResourceGroup.DisplayLayout.Override.RowAppearance = Appearance6
        Me.dgResourceGroup.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance7.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgResourceGroup.DisplayLayout.Override.TemplateAddRowAppearance = Appearance7
        Me.dgResourceGroup.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToLastItem
        Me.dgResourceGroup.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgResourceGroup.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgResourceGroup.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dgResourceGroup.Location = New System.Drawing.Point(450, 55)
        Me.dgResourceGroup.Name = "dgResourceGroup"
        Me.dgResourceGroup.Size = New System.Drawing.Size(250, 161)
        Me.dgResourceGroup.TabIndex = 15
        UltraToolTipInfo3.ToolTipText = "Enter Relevant Resource Groups"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dgResourceGroup, UltraToolTipInfo3)
        '
        'bsResourceGroup
        '
        Me.bsResourceGroup.DataSource = GetType(Tortenix.DataObject.dtoResourceGroupLookup)
        '
        'frmResourceCategory
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(743, 430)
        Me.Name = "frmResourceCategory"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Resource Category"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCategory, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optCategoryType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BindingSource1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents optCategoryType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents bsResourceGroup As System.Windows.Forms.BindingSource
    Friend WithEvents dgResourceGroup As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents BindingSource1 As System.Windows.Forms.BindingSource
End Class
