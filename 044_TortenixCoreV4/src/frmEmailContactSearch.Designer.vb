<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEmailContactSearch
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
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
        Me.components = New System.ComponentModel.Container()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEmailContactSearch))
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("", -1)
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand2 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("dtoContactLookup", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Title")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactName")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FirstName")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastName")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactCategory")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactCategoryString")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressLine1")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("AddressLine2")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Town")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("County")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Postcode")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Email")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LandLine1")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ParentAccount")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FullName")
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.UltraToolTipManager1 = New Infragistics.Win.UltraWinToolTip.UltraToolTipManager(Me.components)
        Me.UltraFormManager1 = New Infragistics.Win.UltraWinForm.UltraFormManager(Me.components)
        Me._frmBase_UltraFormManager_Dock_Area_Left = New Infragistics.Win.UltraWinForm.UltraFormDockArea()
        Me._frmBase_UltraFormManager_Dock_Area_Right = New Infragistics.Win.UltraWinForm.UltraFormDockArea()
        Me._frmBase_UltraFormManager_Dock_Area_Top = New Infragistics.Win.UltraWinForm.UltraFormDockArea()
        Me._frmBase_UltraFormManager_Dock_Area_Bottom = New Infragistics.Win.UltraWinForm.UltraFormDockArea()
        Me.lblName = New Infragistics.Win.Misc.UltraLabel()
        Me.txtName = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblContactType = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxContactType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.btnSearch = New Infragistics.Win.Misc.UltraButton()
        Me.dgContactSearch = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsContactSearch = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnTo = New Infragistics.Win.Misc.UltraButton()
        Me.btnCc = New Infragistics.Win.Misc.UltraButton()
        Me.btnBcc = New Infragistics.Win.Misc.UltraButton()
        Me.txtTo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtCc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtBcc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.btnOK = New Infragistics.Win.Misc.UltraButton()
        Me.btnCancel = New Infragistics.Win.Misc.UltraButton()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraFormManager1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxContactType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgContactSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsContactSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBcc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraToolTipManager1
        '
        Appearance11.AlphaLevel = CType(255, Short)
        Appearance11.BackColor = System.Drawing.Color.White
        Appearance11.BackColor2 = System.Drawing.Color.White
        Appearance11.BackColorAlpha = Infragistics.Win.Alpha.Opaque
        Appearance11.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance11.BorderColor = System.Drawing.SystemColors.ActiveCaption
        Appearance11.ForeColor = System.Drawing.SystemColors.HotTrack
        Appearance11.ForegroundAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance11.ImageAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Me.UltraToolTipManager1.Appearance = Appearance11
        Me.UltraToolTipManager1.AutoPopDelay = 15000
        Me.UltraToolTipManager1.ContainingControl = Me
        Me.UltraToolTipManager1.DisplayStyle = Infragistics.Win.ToolTipDisplayStyle.Standard
        Me.UltraToolTipManager1.ToolTipImage = Infragistics.Win.ToolTipImage.Info
        Appearance28.AlphaLevel = CType(255, Short)
        Appearance28.BackColor = System.Drawing.Color.White
        Appearance28.BackColor2 = System.Drawing.Color.White
        Appearance28.BackColorAlpha = Infragistics.Win.Alpha.Opaque
        Appearance28.BorderAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance28.ForeColor = System.Drawing.SystemColors.HotTrack
        Appearance28.ForegroundAlpha = Infragistics.Win.Alpha.UseAlphaLevel
        Appearance28.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        Me.UltraToolTipManager1.ToolTipTitleAppearance = Appearance28
        Me.UltraToolTipManager1.UseAppStyling = False
        '
        'UltraFormManager1
        '
        Me.UltraFormManager1.Form = Me
        Me.UltraFormManager1.FormStyleSettings.FormDisplayStyle = Infragistics.Win.UltraWinToolbars.FormDisplayStyle.RoundedSizable
        Me.UltraFormManager1.FormStyleSettings.IsGlassSupported = False
        '
        '_frmBase_UltraFormManager_Dock_Area_Left
        '
        Me._frmBase_UltraFormManager_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_UltraFormManager_Dock_Area_Left.BackColor = System.Drawing.SystemColors.Control
        Me._frmBase_UltraFormManager_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinForm.DockedPosition.Left
        Me._frmBase_UltraFormManager_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_UltraFormManager_Dock_Area_Left.FormManager = Me.UltraFormManager1
        Me._frmBase_UltraFormManager_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_UltraFormManager_Dock_Area_Left.Name = "_frmBase_UltraFormManager_Dock_Area_Left"
        Me._frmBase_UltraFormManager_Dock_Area_Left.Size = New System.Drawing.Size(0, 370)
        '
        '_frmBase_UltraFormManager_Dock_Area_Right
        '
        Me._frmBase_UltraFormManager_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_UltraFormManager_Dock_Area_Right.BackColor = System.Drawing.SystemColors.Control
        Me._frmBase_UltraFormManager_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinForm.DockedPosition.Right
        Me._frmBase_UltraFormManager_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_UltraFormManager_Dock_Area_Right.FormManager = Me.UltraFormManager1
        Me._frmBase_UltraFormManager_Dock_Area_Right.Location = New System.Drawing.Point(512, 0)
        Me._frmBase_UltraFormManager_Dock_Area_Right.Name = "_frmBase_UltraFormManager_Dock_Area_Right"
        Me._frmBase_UltraFormManager_Dock_Area_Right.Size = New System.Drawing.Size(0, 370)
        '
        '_frmBase_UltraFormManager_Dock_Area_Top
        '
        Me._frmBase_UltraFormManager_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_UltraFormManager_Dock_Area_Top.BackColor = System.Drawing.SystemColors.Control
        Me._frmBase_UltraFormManager_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinForm.DockedPosition.Top
        Me._frmBase_UltraFormManager_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_UltraFormManager_Dock_Area_Top.FormManager = Me.UltraFormManager1
        Me._frmBase_UltraFormManager_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_UltraFormManager_Dock_Area_Top.Name = "_frmBase_UltraFormManager_Dock_Area_Top"
        Me._frmBase_UltraFormManager_Dock_Area_Top.Size = New System.Drawing.Size(512, 0)
        '
        '_frmBase_UltraFormManager_Dock_Area_Bottom
        '
        Me._frmBase_UltraFormManager_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_UltraFormManager_Dock_Area_Bottom.BackColor = System.Drawing.SystemColors.Control
        Me._frmBase_UltraFormManager_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinForm.DockedPosition.Bottom
        Me._frmBase_UltraFormManager_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_UltraFormManager_Dock_Area_Bottom.FormManager = Me.UltraFormManager1
        Me._frmBase_UltraFormManager_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 370)
        Me._frmBase_UltraFormManager_Dock_Area_Bottom.Name = "_frmBase_UltraFormManager_Dock_Area_Bottom"
        Me._frmBase_UltraFormManager_Dock_Area_Bottom.Size = New System.Drawing.Size(512, 0)
        '
        'lblName
        '
        Appearance12.TextHAlignAsString = "Right"
        Me.lblName.Appearance = Appearance12
        Me.lblName.Location = New System.Drawing.Point(12, 12)
        Me.lblName.Name = "lblName"
        Me.lblName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblName.Size = New System.Drawing.Size(39, 17)
        Me.lblName.TabIndex = 4
        Me.lblName.Text = "Name:"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(65, 8)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(100, 21)
        Me.txtName.TabIndex = 5
        '
        'lblContactType
        '
        Appearance32.ImageHAlign = Infragistics.Win.HAlign.Right
        Me.lblContactType.Appearance = Appearance32
        Me.lblContactType.Location = New System.Drawing.Point(171, 12)
        Me.lblContactType.Name = "lblContactType"
        Me.lblContactType.Size = New System.Drawing.Size(80, 17)
        Me.lblContactType.TabIndex = 6
        Me.lblContactType.Text = "Contact Type:"
        '
        'cbxContactType
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxContactType.DisplayLayout.Appearance = Appearance13
        Me.cbxContactType.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridBand1.ColHeadersVisible = False
        Me.cbxContactType.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.cbxContactType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxContactType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance21.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxContactType.DisplayLayout.GroupByBox.Appearance = Appearance21
        Appearance22.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxContactType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance22
        Me.cbxContactType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance2.BackColor2 = System.Drawing.SystemColors.Control
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance2.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxContactType.DisplayLayout.GroupByBox.PromptAppearance = Appearance2
        Me.cbxContactType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxContactType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxContactType.DisplayLayout.Override.ActiveCellAppearance = Appearance1
        Appearance14.BackColor = System.Drawing.SystemColors.Highlight
        Appearance14.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxContactType.DisplayLayout.Override.ActiveRowAppearance = Appearance14
        Me.cbxContactType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxContactType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Me.cbxContactType.DisplayLayout.Override.CardAreaAppearance = Appearance16
        Appearance17.BorderColor = System.Drawing.Color.Silver
        Appearance17.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxContactType.DisplayLayout.Override.CellAppearance = Appearance17
        Me.cbxContactType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxContactType.DisplayLayout.Override.CellPadding = 0
        Appearance20.BackColor = System.Drawing.SystemColors.Control
        Appearance20.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance20.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance20.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance20.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxContactType.DisplayLayout.Override.GroupByRowAppearance = Appearance20
        Appearance18.TextHAlignAsString = "Left"
        Me.cbxContactType.DisplayLayout.Override.HeaderAppearance = Appearance18
        Me.cbxContactType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxContactType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.BorderColor = System.Drawing.Color.Silver
        Me.cbxContactType.DisplayLayout.Override.RowAppearance = Appearance19
        Me.cbxContactType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxContactType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance3
        Me.cbxContactType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxContactType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxContactType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxContactType.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxContactType.Location = New System.Drawing.Point(256, 8)
        Me.cbxContactType.Name = "cbxContactType"
        Me.cbxContactType.Size = New System.Drawing.Size(164, 22)
        Me.cbxContactType.TabIndex = 7
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(427, 7)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.TabIndex = 8
        Me.btnSearch.Text = "Search"
        '
        'dgContactSearch
        '
        Me.dgContactSearch.DataSource = Me.bsContactSearch
        Appearance4.BackColor = System.Drawing.SystemColors.Window
        Appearance4.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgContactSearch.DisplayLayout.Appearance = Appearance4
        Me.dgContactSearch.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn3.Header.Caption = "Contact Name"
        UltraGridColumn3.Header.VisiblePosition = 2
        UltraGridColumn4.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn4.Header.Caption = "First Name"
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn5.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn5.Header.Caption = "Last Name"
        UltraGridColumn5.Header.VisiblePosition = 4
        UltraGridColumn6.Header.VisiblePosition = 5
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.Header.VisiblePosition = 6
        UltraGridColumn7.Hidden = True
        UltraGridColumn8.Header.VisiblePosition = 7
        UltraGridColumn8.Hidden = True
        UltraGridColumn9.Header.VisiblePosition = 8
        UltraGridColumn9.Hidden = True
        UltraGridColumn10.Header.VisiblePosition = 9
        UltraGridColumn10.Hidden = True
        UltraGridColumn11.Header.VisiblePosition = 10
        UltraGridColumn11.Hidden = True
        UltraGridColumn12.Header.VisiblePosition = 11
        UltraGridColumn12.Hidden = True
        UltraGridColumn13.CellActivation = Infragistics.Win.UltraWinGrid.Activation.Disabled
        UltraGridColumn13.Header.VisiblePosition = 12
        UltraGridColumn14.Header.VisiblePosition = 13
        UltraGridColumn14.Hidden = True
        UltraGridColumn15.Header.VisiblePosition = 14
        UltraGridColumn15.Hidden = True
        UltraGridColumn16.Header.VisiblePosition = 15
        UltraGridColumn16.Hidden = True
        UltraGridBand2.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16})
        Me.dgContactSearch.DisplayLayout.BandsSerializer.Add(UltraGridBand2)
        Me.dgContactSearch.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgContactSearch.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance23.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance23.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance23.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance23.BorderColor = System.Drawing.SystemColors.Window
        Me.dgContactSearch.DisplayLayout.GroupByBox.Appearance = Appearance23
        Appearance24.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgContactSearch.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance24
        Me.dgContactSearch.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgContactSearch.DisplayLayout.GroupByBox.Hidden = True
        Appearance25.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance25.BackColor2 = System.Drawing.SystemColors.Control
        Appearance25.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance25.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgContactSearch.DisplayLayout.GroupByBox.PromptAppearance = Appearance25
        Me.dgContactSearch.DisplayLayout.MaxColScrollRegions = 1
        Me.dgContactSearch.DisplayLayout.MaxRowScrollRegions = 1
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgContactSearch.DisplayLayout.Override.ActiveCellAppearance = Appearance26
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgContactSearch.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.dgContactSearch.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgContactSearch.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.dgContactSearch.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgContactSearch.DisplayLayout.Override.CellAppearance = Appearance9
        Me.dgContactSearch.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgContactSearch.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.dgContactSearch.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Appearance15.TextHAlignAsString = "Left"
        Me.dgContactSearch.DisplayLayout.Override.HeaderAppearance = Appearance15
        Me.dgContactSearch.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgContactSearch.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.BorderColor = System.Drawing.Color.Silver
        Me.dgContactSearch.DisplayLayout.Override.RowAppearance = Appearance6
        Me.dgContactSearch.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgContactSearch.DisplayLayout.Override.TemplateAddRowAppearance = Appearance5
        Me.dgContactSearch.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgContactSearch.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgContactSearch.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgContactSearch.Location = New System.Drawing.Point(12, 35)
        Me.dgContactSearch.Name = "dgContactSearch"
        Me.dgContactSearch.Size = New System.Drawing.Size(490, 213)
        Me.dgContactSearch.TabIndex = 13
        Me.dgContactSearch.Text = "UltraGrid1"
        '
        'bsContactSearch
        '
        Me.bsContactSearch.DataSource = GetType(Tortenix.DataObject.dtoContactLookup)
        '
        'btnTo
        '
        Me.btnTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnTo.Enabled = False
        Me.btnTo.Location = New System.Drawing.Point(13, 253)
        Me.btnTo.Name = "btnTo"
        Me.btnTo.Size = New System.Drawing.Size(75, 23)
        Me.btnTo.TabIndex = 18
        Me.btnTo.Text = "To ->"
        '
        'btnCc
        '
        Me.btnCc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCc.Enabled = False
        Me.btnCc.Location = New System.Drawing.Point(13, 282)
        Me.btnCc.Name = "btnCc"
        Me.btnCc.Size = New System.Drawing.Size(75, 23)
        Me.btnCc.TabIndex = 19
        Me.btnCc.Text = "Cc ->"
        '
        'btnBcc
        '
        Me.btnBcc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBcc.Enabled = False
        Me.btnBcc.Location = New System.Drawing.Point(13, 311)
        Me.btnBcc.Name = "btnBcc"
        Me.btnBcc.Size = New System.Drawing.Size(75, 23)
        Me.btnBcc.TabIndex = 20
        Me.btnBcc.Text = "Bcc ->"
        '
        'txtTo
        '
        Me.txtTo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtTo.Location = New System.Drawing.Point(94, 254)
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(407, 21)
        Me.txtTo.TabIndex = 21
        '
        'txtCc
        '
        Me.txtCc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtCc.Location = New System.Drawing.Point(94, 283)
        Me.txtCc.Name = "txtCc"
        Me.txtCc.Size = New System.Drawing.Size(407, 21)
        Me.txtCc.TabIndex = 22
        '
        'txtBcc
        '
        Me.txtBcc.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtBcc.Location = New System.Drawing.Point(94, 312)
        Me.txtBcc.Name = "txtBcc"
        Me.txtBcc.Size = New System.Drawing.Size(407, 21)
        Me.txtBcc.TabIndex = 23
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Enabled = False
        Me.btnOK.Location = New System.Drawing.Point(315, 339)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 24
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(396, 339)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 25
        Me.btnCancel.Text = "Cancel"
        '
        'frmEmailContactSearch
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(512, 370)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtBcc)
        Me.Controls.Add(Me.txtCc)
        Me.Controls.Add(Me.txtTo)
        Me.Controls.Add(Me.btnBcc)
        Me.Controls.Add(Me.btnCc)
        Me.Controls.Add(Me.btnTo)
        Me.Controls.Add(Me.dgContactSearch)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.cbxContactType)
        Me.Controls.Add(Me.lblContactType)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me._frmBase_UltraFormManager_Dock_Area_Left)
        Me.Controls.Add(Me._frmBase_UltraFormManager_Dock_Area_Right)
        Me.Controls.Add(Me._frmBase_UltraFormManager_Dock_Area_Top)
        Me.Controls.Add(Me._frmBase_UltraFormManager_Dock_Area_Bottom)
        Me.MinimumSize = New System.Drawing.Size(528, 409)
        Me.Name = "frmEmailContactSearch"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Email Contact Search"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraFormManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxContactType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgContactSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsContactSearch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBcc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Public WithEvents UltraToolTipManager1 As Infragistics.Win.UltraWinToolTip.UltraToolTipManager
    Friend WithEvents _frmBase_UltraFormManager_Dock_Area_Left As Infragistics.Win.UltraWinForm.UltraFormDockArea
    Friend WithEvents UltraFormManager1 As Infragistics.Win.UltraWinForm.UltraFormManager
    Friend WithEvents _frmBase_UltraFormManager_Dock_Area_Right As Infragistics.Win.UltraWinForm.UltraFormDockArea
    Friend WithEvents _frmBase_UltraFormManager_Dock_Area_Top As Infragistics.Win.UltraWinForm.UltraFormDockArea
    Friend WithEvents _frmBase_UltraFormManager_Dock_Area_Bottom As Infragistics.Win.UltraWinForm.UltraFormDockArea
    Friend WithEvents btnSearch As Infragistics.Win.Misc.UltraButton
    Friend WithEvents cbxContactType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblContactType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtName As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dgContactSearch As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents btnCancel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnOK As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnBcc As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnCc As Infragistics.Win.Misc.UltraButton
    Friend WithEvents btnTo As Infragistics.Win.Misc.UltraButton
    Friend WithEvents bsContactSearch As System.Windows.Forms.BindingSource
    Public WithEvents txtBcc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents txtCc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Public WithEvents txtTo As Infragistics.Win.UltraWinEditors.UltraTextEditor
End Class
