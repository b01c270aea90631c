<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProduct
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Name of Product", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Category of Product", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Product VAT Code", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Product Ledger Code", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.txtProductDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cbxProductGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxVATCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxLedgerCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.curUnitPrice = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.lblProductGroup = New Infragistics.Win.Misc.UltraLabel()
        Me.lblVATCode = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLedgerCode = New Infragistics.Win.Misc.UltraLabel()
        Me.lblProductDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.lblUnitOfSale = New Infragistics.Win.Misc.UltraLabel()
        Me.lblUnitPrice = New Infragistics.Win.Misc.UltraLabel()
        Me.txtUnitOfSale = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProductDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProductGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxVATCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.curUnitPrice, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUnitOfSale, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtUnitOfSale)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblUnitPrice)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblUnitOfSale)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProductDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLedgerCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblVATCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProductGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.curUnitPrice)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxLedgerCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxVATCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxProductGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtProductDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(529, 216)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraToolTipManager1
        '
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Office2007
        Me.UltraToolTipManager1.ToolTipTitle = "Product"
        '
        'PadlockExtender1
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtProductDsc, Tortenix.CoreV4.EnableType.[Default])
        '
        'txtProductDsc
        '
        Me.txtProductDsc.Location = New System.Drawing.Point(176, 27)
        Me.txtProductDsc.Name = "txtProductDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtProductDsc, 2)
        Me.txtProductDsc.Size = New System.Drawing.Size(281, 21)
        Me.txtProductDsc.TabIndex = 1
        UltraToolTipInfo1.ToolTipText = "Name of Product"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtProductDsc, UltraToolTipInfo1)
        '
        'cbxProductGroup
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxProductGroup.DisplayLayout.Appearance = Appearance1
        Me.cbxProductGroup.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxProductGroup.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxProductGroup.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxProductGroup.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxProductGroup.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxProductGroup.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxProductGroup.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxProductGroup.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxProductGroup.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxProductGroup.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxProductGroup.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxProductGroup.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxProductGroup.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxProductGroup.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxProductGroup.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxProductGroup.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxProductGroup.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cbxProductGroup.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cbxProductGroup.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxProductGroup.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cbxProductGroup.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cbxProductGroup.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxProductGroup.DisplayLayout.Override.TemplateAddRowAppearance = Appearance16
        Me.cbxProductGroup.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxProductGroup.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxProductGroup.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxProductGroup.LimitToList = True
        Me.cbxProductGroup.Location = New System.Drawing.Point(176, 54)
        Me.cbxProductGroup.Name = "cbxProductGroup"
        Me.cbxProductGroup.Size = New System.Drawing.Size(191, 22)
        Me.cbxProductGroup.TabIndex = 2
        UltraToolTipInfo2.ToolTipText = "Category of Product"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxProductGroup, UltraToolTipInfo2)
        '
        'cbxVATCode
        '
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxVATCode.DisplayLayout.Appearance = Appearance17
        Me.cbxVATCode.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        Me.cbxVATCode.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxVATCode.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance18.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance18.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance18.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxVATCode.DisplayLayout.GroupByBox.Appearance = Appearance18
        Appearance19.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxVATCode.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance19
        Me.cbxVATCode.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance20.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance20.BackColor2 = System.Drawing.SystemColors.Control
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance20.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxVATCode.DisplayLayout.GroupByBox.PromptAppearance = Appearance20
        Me.cbxVATCode.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxVATCode.DisplayLayout.MaxRowScrollRegions = 1
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxVATCode.DisplayLayout.Override.ActiveCellAppearance = Appearance21
        Appearance22.BackColor = System.Drawing.SystemColors.Highlight
        Appearance22.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxVATCode.DisplayLayout.Override.ActiveRowAppearance = Appearance22
        Me.cbxVATCode.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxVATCode.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Me.cbxVATCode.DisplayLayout.Override.CardAreaAppearance = Appearance23
        Appearance24.BorderColor = System.Drawing.Color.Silver
        Appearance24.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxVATCode.DisplayLayout.Override.CellAppearance = Appearance24
        Me.cbxVATCode.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxVATCode.DisplayLayout.Override.CellPadding = 0
        Appearance31.BackColor = System.Drawing.SystemColors.Control
        Appearance31.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance31.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance31.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxVATCode.DisplayLayout.Override.GroupByRowAppearance = Appearance31
        Appearance25.TextHAlignAsString = "Left"
        Me.cbxVATCode.DisplayLayout.Override.HeaderAppearance = Appearance25
        Me.cbxVATCode.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxVATCode.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.Color.Silver
        Me.cbxVATCode.DisplayLayout.Override.RowAppearance = Appearance26
        Me.cbxVATCode.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance32.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxVATCode.DisplayLayout.Override.TemplateAddRowAppearance = Appearance32
        Me.cbxVATCode.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxVATCode.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxVATCode.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxVATCode.Location = New System.Drawing.Point(176, 82)
        Me.cbxVATCode.Name = "cbxVATCode"
        Me.cbxVATCode.Size = New System.Drawing.Size(191, 22)
        Me.cbxVATCode.TabIndex = 3
        UltraToolTipInfo3.ToolTipText = "Product VAT Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxVATCode, UltraToolTipInfo3)
        '
        'cbxLedgerCode
        '
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxLedgerCode.DisplayLayout.Appearance = Appearance33
        Me.cbxLedgerCode.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        Me.cbxLedgerCode.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxLedgerCode.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance34.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.Appearance = Appearance34
        Appearance35.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance35
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance36.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance36.BackColor2 = System.Drawing.SystemColors.Control
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance36.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.PromptAppearance = Appearance36
        Me.cbxLedgerCode.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxLedgerCode.DisplayLayout.MaxRowScrollRegions = 1
        Appearance37.BackColor = System.Drawing.SystemColors.Window
        Appearance37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveCellAppearance = Appearance37
        Appearance38.BackColor = System.Drawing.SystemColors.Highlight
        Appearance38.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveRowAppearance = Appearance38
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance39.BackColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.CardAreaAppearance = Appearance39
        Appearance40.BorderColor = System.Drawing.Color.Silver
        Appearance40.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxLedgerCode.DisplayLayout.Override.CellAppearance = Appearance40
        Me.cbxLedgerCode.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxLedgerCode.DisplayLayout.Override.CellPadding = 0
        Appearance41.BackColor = System.Drawing.SystemColors.Control
        Appearance41.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance41.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance41.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance41.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.GroupByRowAppearance = Appearance41
        Appearance12.TextHAlignAsString = "Left"
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderAppearance = Appearance12
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.Color.Silver
        Me.cbxLedgerCode.DisplayLayout.Override.RowAppearance = Appearance13
        Me.cbxLedgerCode.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance27.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxLedgerCode.DisplayLayout.Override.TemplateAddRowAppearance = Appearance27
        Me.cbxLedgerCode.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxLedgerCode.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxLedgerCode.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxLedgerCode.Location = New System.Drawing.Point(176, 110)
        Me.cbxLedgerCode.Name = "cbxLedgerCode"
        Me.cbxLedgerCode.Size = New System.Drawing.Size(191, 22)
        Me.cbxLedgerCode.TabIndex = 4
        UltraToolTipInfo4.ToolTipText = "Product Ledger Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxLedgerCode, UltraToolTipInfo4)
        '
        'curUnitPrice
        '
        Me.curUnitPrice.Location = New System.Drawing.Point(176, 138)
        Me.curUnitPrice.Name = "curUnitPrice"
        Me.curUnitPrice.Size = New System.Drawing.Size(87, 21)
        Me.curUnitPrice.TabIndex = 5
        '
        'lblProductGroup
        '
        Appearance28.TextHAlignAsString = "Right"
        Me.lblProductGroup.Appearance = Appearance28
        Me.lblProductGroup.Location = New System.Drawing.Point(61, 58)
        Me.lblProductGroup.Name = "lblProductGroup"
        Me.lblProductGroup.Size = New System.Drawing.Size(100, 22)
        Me.lblProductGroup.TabIndex = 125
        Me.lblProductGroup.Text = "Product Group:"
        '
        'lblVATCode
        '
        Appearance29.TextHAlignAsString = "Right"
        Me.lblVATCode.Appearance = Appearance29
        Me.lblVATCode.Location = New System.Drawing.Point(61, 86)
        Me.lblVATCode.Name = "lblVATCode"
        Me.lblVATCode.Size = New System.Drawing.Size(100, 22)
        Me.lblVATCode.TabIndex = 126
        Me.lblVATCode.Text = "VAT Code:"
        '
        'lblLedgerCode
        '
        Appearance30.TextHAlignAsString = "Right"
        Me.lblLedgerCode.Appearance = Appearance30
        Me.lblLedgerCode.Location = New System.Drawing.Point(61, 114)
        Me.lblLedgerCode.Name = "lblLedgerCode"
        Me.lblLedgerCode.Size = New System.Drawing.Size(100, 22)
        Me.lblLedgerCode.TabIndex = 127
        Me.lblLedgerCode.Text = "Ledger Code:"
        '
        'lblProductDsc
        '
        Appearance48.TextHAlignAsString = "Right"
        Me.lblProductDsc.Appearance = Appearance48
        Me.lblProductDsc.Location = New System.Drawing.Point(52, 31)
        Me.lblProductDsc.Name = "lblProductDsc"
        Me.lblProductDsc.Size = New System.Drawing.Size(109, 21)
        Me.lblProductDsc.TabIndex = 128
        Me.lblProductDsc.Text = "Product Description:"
        '
        'lblUnitOfSale
        '
        Appearance49.TextHAlignAsString = "Right"
        Me.lblUnitOfSale.Appearance = Appearance49
        Me.lblUnitOfSale.Location = New System.Drawing.Point(84, 169)
        Me.lblUnitOfSale.Name = "lblUnitOfSale"
        Me.lblUnitOfSale.Size = New System.Drawing.Size(77, 21)
        Me.lblUnitOfSale.TabIndex = 129
        Me.lblUnitOfSale.Text = "Unit of Sale:"
        '
        'lblUnitPrice
        '
        Appearance50.TextHAlignAsString = "Right"
        Me.lblUnitPrice.Appearance = Appearance50
        Me.lblUnitPrice.Location = New System.Drawing.Point(48, 142)
        Me.lblUnitPrice.Name = "lblUnitPrice"
        Me.lblUnitPrice.Size = New System.Drawing.Size(113, 21)
        Me.lblUnitPrice.TabIndex = 130
        Me.lblUnitPrice.Text = "Unit Price:"
        '
        'txtUnitOfSale
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtUnitOfSale, Tortenix.CoreV4.EnableType.[Default])
        Me.txtUnitOfSale.Location = New System.Drawing.Point(176, 165)
        Me.txtUnitOfSale.MaxLength = 20
        Me.txtUnitOfSale.Name = "txtUnitOfSale"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtUnitOfSale, 2)
        Me.txtUnitOfSale.Size = New System.Drawing.Size(100, 21)
        Me.txtUnitOfSale.TabIndex = 131
        '
        'frmProduct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(529, 405)
        Me.Name = "frmProduct"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Product"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProductDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProductGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxVATCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.curUnitPrice, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUnitOfSale, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtProductDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbxProductGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxLedgerCode As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxVATCode As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents curUnitPrice As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents lblVATCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblProductGroup As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblUnitPrice As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblUnitOfSale As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblProductDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLedgerCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtUnitOfSale As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
