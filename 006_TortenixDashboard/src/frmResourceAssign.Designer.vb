<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmResourceAssign
    Inherits Tortenix.Dashboard.frmSingleBase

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
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the method of searching the resources", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant resource group for the resource", Infragistics.Win.ToolTipImage.Default, "Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the text to search for", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Date Last Tested", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Date Last Tested", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Date Last Tested", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick the box to specify the date the resource was provided", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.optSearchType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cbxResourceGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtSearch = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.dgResources = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.dtpDateAssigned = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblLastTested = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpDateProvided = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkDateProvided = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optSearchType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgResources, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDateAssigned, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDateProvided, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDateProvided, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkDateProvided)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpDateProvided)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpDateAssigned)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLastTested)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraGroupBox1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dgResources)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(739, 318)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'optSearchType
        '
        Me.optSearchType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optSearchType.CheckedIndex = 0
        ValueListItem1.DataValue = "R"
        ValueListItem1.DisplayText = "RefID"
        ValueListItem2.DataValue = "S"
        ValueListItem2.DisplayText = "Serial No"
        ValueListItem3.DataValue = "G"
        ValueListItem3.DisplayText = "Resource Group"
        Me.optSearchType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optSearchType.ItemSpacingHorizontal = 250
        Me.optSearchType.ItemSpacingVertical = 4
        Me.optSearchType.Location = New System.Drawing.Point(15, 26)
        Me.optSearchType.Name = "optSearchType"
        Me.optSearchType.Size = New System.Drawing.Size(373, 62)
        Me.optSearchType.TabIndex = 0
        Me.optSearchType.Text = "RefID"
        UltraToolTipInfo2.ToolTipText = "Select the method of searching the resources"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optSearchType, UltraToolTipInfo2)
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.cbxResourceGroup)
        Me.UltraGroupBox1.Controls.Add(Me.txtSearch)
        Me.UltraGroupBox1.Controls.Add(Me.optSearchType)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(6, 11)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(394, 92)
        Me.UltraGroupBox1.TabIndex = 1
        Me.UltraGroupBox1.Text = "Search By"
        '
        'cbxResourceGroup
        '
        Me.cbxResourceGroup.LimitToList = True
        Me.cbxResourceGroup.Location = New System.Drawing.Point(136, 60)
        Me.cbxResourceGroup.Name = "cbxResourceGroup"
        Me.cbxResourceGroup.Size = New System.Drawing.Size(247, 22)
        Me.cbxResourceGroup.TabIndex = 4
        UltraToolTipInfo3.ToolTipText = "Select the relevant resource group for the resource"
        UltraToolTipInfo3.ToolTipTitle = "Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxResourceGroup, UltraToolTipInfo3)
        '
        'txtSearch
        '
        Me.txtSearch.AcceptsReturn = True
        Me.txtSearch.Location = New System.Drawing.Point(136, 25)
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.Size = New System.Drawing.Size(147, 21)
        Me.txtSearch.TabIndex = 3
        UltraToolTipInfo4.ToolTipText = "Enter the text to search for"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSearch, UltraToolTipInfo4)
        '
        'dgResources
        '
        Me.dgResources.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgResources.DisplayLayout.Appearance = Appearance4
        Me.dgResources.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgResources.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.dgResources.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgResources.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.dgResources.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance14.BackColor2 = System.Drawing.SystemColors.Control
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance14.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgResources.DisplayLayout.GroupByBox.PromptAppearance = Appearance14
        Me.dgResources.DisplayLayout.MaxColScrollRegions = 1
        Me.dgResources.DisplayLayout.MaxRowScrollRegions = 1
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgResources.DisplayLayout.Override.ActiveCellAppearance = Appearance25
        Appearance26.BackColor = System.Drawing.SystemColors.Highlight
        Appearance26.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgResources.DisplayLayout.Override.ActiveRowAppearance = Appearance26
        Me.dgResources.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgResources.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Me.dgResources.DisplayLayout.Override.CardAreaAppearance = Appearance24
        Appearance7.BorderColor = System.Drawing.Color.Silver
        Appearance7.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgResources.DisplayLayout.Override.CellAppearance = Appearance7
        Me.dgResources.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgResources.DisplayLayout.Override.CellPadding = 0
        Appearance6.BackColor = System.Drawing.SystemColors.Control
        Appearance6.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance6.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance6.BorderColor = System.Drawing.SystemColors.Window
        Me.dgResources.DisplayLayout.Override.GroupByRowAppearance = Appearance6
        Appearance20.TextHAlignAsString = "Left"
        Me.dgResources.DisplayLayout.Override.HeaderAppearance = Appearance20
        Me.dgResources.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgResources.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Me.dgResources.DisplayLayout.Override.RowAppearance = Appearance8
        Me.dgResources.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance9.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgResources.DisplayLayout.Override.TemplateAddRowAppearance = Appearance9
        Me.dgResources.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgResources.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgResources.Location = New System.Drawing.Point(6, 109)
        Me.dgResources.Name = "dgResources"
        Me.dgResources.Size = New System.Drawing.Size(726, 203)
        Me.dgResources.TabIndex = 2
        '
        'dtpDateAssigned
        '
        Me.dtpDateAssigned.Location = New System.Drawing.Point(544, 15)
        Me.dtpDateAssigned.Name = "dtpDateAssigned"
        Me.dtpDateAssigned.Size = New System.Drawing.Size(100, 21)
        Me.dtpDateAssigned.TabIndex = 16
        UltraToolTipInfo1.ToolTipTextFormatted = "Specify the date that the resource was assigned. <br/>For electronic Resources.<br/" & _
    ">Enter the date on which the<br/>Resource was last tested.<br/>"
        UltraToolTipInfo1.ToolTipTitle = "Date Last Tested"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpDateAssigned, UltraToolTipInfo1)
        '
        'lblLastTested
        '
        Appearance22.TextHAlignAsString = "Right"
        Me.lblLastTested.Appearance = Appearance22
        Me.lblLastTested.Location = New System.Drawing.Point(438, 18)
        Me.lblLastTested.Name = "lblLastTested"
        Me.lblLastTested.Size = New System.Drawing.Size(100, 18)
        Me.lblLastTested.TabIndex = 15
        Me.lblLastTested.Text = "Date Assigned:"
        UltraToolTipInfo5.ToolTipTextFormatted = "For electronic Resources.<br/>Enter the date on which the<br/>Resource was last test" & _
    "ed.<br/>"
        UltraToolTipInfo5.ToolTipTitle = "Date Last Tested"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLastTested, UltraToolTipInfo5)
        '
        'dtpDateProvided
        '
        Me.dtpDateProvided.Location = New System.Drawing.Point(544, 42)
        Me.dtpDateProvided.Name = "dtpDateProvided"
        Me.dtpDateProvided.Size = New System.Drawing.Size(100, 21)
        Me.dtpDateProvided.TabIndex = 18
        UltraToolTipInfo6.ToolTipTextFormatted = "For electronic Resources.<br/>Enter the date on which the<br/>Resource was last test" & _
    "ed.<br/>"
        UltraToolTipInfo6.ToolTipTitle = "Date Last Tested"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpDateProvided, UltraToolTipInfo6)
        '
        'chkDateProvided
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.chkDateProvided.Appearance = Appearance5
        Me.chkDateProvided.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDateProvided.Checked = True
        Me.chkDateProvided.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDateProvided.Location = New System.Drawing.Point(438, 43)
        Me.chkDateProvided.Name = "chkDateProvided"
        Me.chkDateProvided.Size = New System.Drawing.Size(100, 20)
        Me.chkDateProvided.TabIndex = 19
        Me.chkDateProvided.Text = "Date Provided:"
        UltraToolTipInfo7.ToolTipText = "Tick the box to specify the date the resource was provided"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDateProvided, UltraToolTipInfo7)
        '
        'frmResourceAssign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(739, 507)
        Me.Name = "frmResourceAssign"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Assign Resources"
        Me.Controls.SetChildIndex(Me.frmBase_Fill_Panel, 0)
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optSearchType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.UltraGroupBox1.PerformLayout()
        CType(Me.cbxResourceGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgResources, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDateAssigned, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDateProvided, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDateProvided, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents optSearchType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents txtSearch As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cbxResourceGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dgResources As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents dtpDateAssigned As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblLastTested As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkDateProvided As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dtpDateProvided As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
End Class
