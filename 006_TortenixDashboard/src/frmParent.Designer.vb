<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParent
    Inherits Tortenix.Dashboard.frmRecordCardBase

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
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("dtoContactRelatedLookup", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Title")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("FirstName")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LastName")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactName")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Individual")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Name", 0, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Parent's Pupils", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Parent's Second Mobile Number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Parent's Business Number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Parent's Home Number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Parent's Mobile Number", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Parent's Email", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Parent's Address", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Parent's Name", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgPupils = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.bsPupils = New System.Windows.Forms.BindingSource(Me.components)
        Me.lblMobile2 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblLandline2 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtMobile2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtLandline2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtLandline1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtMobile1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtEmail = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblLandline1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblMobile1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblEmail = New Infragistics.Win.Misc.UltraLabel()
        Me.TortenixAddress1 = New Tortenix.Dashboard.TortenixAddress()
        Me.lblAddress = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixContactActivity1 = New Tortenix.Dashboard.TortenixContactActivity()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixUserPublishProfile1 = New Tortenix.Dashboard.TortenixContactPublishProfile()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtNotes = New Tortenix.CoreV4.TortenixRichTextEditor()
        Me.TortenixName1 = New Tortenix.CoreV4.TortenixName()
        Me.lblName = New Infragistics.Win.Misc.UltraLabel()
        Me.TabControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.dgPupils, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsPupils, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobile2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLandline2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLandline1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMobile1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.TabControl1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixName1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblName)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(845, 396)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.dgPupils)
        Me.UltraTabPageControl1.Controls.Add(Me.lblMobile2)
        Me.UltraTabPageControl1.Controls.Add(Me.lblLandline2)
        Me.UltraTabPageControl1.Controls.Add(Me.txtMobile2)
        Me.UltraTabPageControl1.Controls.Add(Me.txtLandline2)
        Me.UltraTabPageControl1.Controls.Add(Me.txtLandline1)
        Me.UltraTabPageControl1.Controls.Add(Me.txtMobile1)
        Me.UltraTabPageControl1.Controls.Add(Me.txtEmail)
        Me.UltraTabPageControl1.Controls.Add(Me.lblLandline1)
        Me.UltraTabPageControl1.Controls.Add(Me.lblMobile1)
        Me.UltraTabPageControl1.Controls.Add(Me.lblEmail)
        Me.UltraTabPageControl1.Controls.Add(Me.TortenixAddress1)
        Me.UltraTabPageControl1.Controls.Add(Me.lblAddress)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(838, 327)
        '
        'dgPupils
        '
        Me.dgPupils.DataSource = Me.bsPupils
        Appearance25.BackColor = System.Drawing.SystemColors.Window
        Appearance25.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgPupils.DisplayLayout.Appearance = Appearance25
        Me.dgPupils.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn2.Header.VisiblePosition = 2
        UltraGridColumn2.Hidden = True
        UltraGridColumn3.Header.VisiblePosition = 3
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.Header.VisiblePosition = 4
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.Header.VisiblePosition = 5
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.VisiblePosition = 6
        UltraGridColumn6.Hidden = True
        UltraGridColumn7.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn7.Header.Caption = "Pupil Name"
        UltraGridColumn7.Header.VisiblePosition = 1
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7})
        Me.dgPupils.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgPupils.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgPupils.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance18.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance18.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance18.BorderColor = System.Drawing.SystemColors.Window
        Me.dgPupils.DisplayLayout.GroupByBox.Appearance = Appearance18
        Appearance14.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgPupils.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance14
        Me.dgPupils.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgPupils.DisplayLayout.GroupByBox.Hidden = True
        Appearance15.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance15.BackColor2 = System.Drawing.SystemColors.Control
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgPupils.DisplayLayout.GroupByBox.PromptAppearance = Appearance15
        Me.dgPupils.DisplayLayout.MaxColScrollRegions = 1
        Me.dgPupils.DisplayLayout.MaxRowScrollRegions = 1
        Appearance16.BackColor = System.Drawing.SystemColors.Window
        Appearance16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgPupils.DisplayLayout.Override.ActiveCellAppearance = Appearance16
        Appearance17.BackColor = System.Drawing.SystemColors.Highlight
        Appearance17.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgPupils.DisplayLayout.Override.ActiveRowAppearance = Appearance17
        Me.dgPupils.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgPupils.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance22.BackColor = System.Drawing.SystemColors.Window
        Me.dgPupils.DisplayLayout.Override.CardAreaAppearance = Appearance22
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Appearance23.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgPupils.DisplayLayout.Override.CellAppearance = Appearance23
        Me.dgPupils.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgPupils.DisplayLayout.Override.CellPadding = 0
        Appearance19.BackColor = System.Drawing.SystemColors.Control
        Appearance19.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance19.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance19.BackGradientStyle = Infragistics.Win.GradientStyle.ForwardDiagonal
        Appearance19.BorderColor = System.Drawing.SystemColors.Window
        Me.dgPupils.DisplayLayout.Override.GroupByRowAppearance = Appearance19
        Appearance20.TextHAlignAsString = "Left"
        Me.dgPupils.DisplayLayout.Override.HeaderAppearance = Appearance20
        Me.dgPupils.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgPupils.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Me.dgPupils.DisplayLayout.Override.RowAppearance = Appearance21
        Me.dgPupils.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance30.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgPupils.DisplayLayout.Override.TemplateAddRowAppearance = Appearance30
        Me.dgPupils.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgPupils.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgPupils.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgPupils.Location = New System.Drawing.Point(412, 21)
        Me.dgPupils.Name = "dgPupils"
        Me.dgPupils.Size = New System.Drawing.Size(218, 151)
        Me.dgPupils.TabIndex = 44
        UltraToolTipInfo1.ToolTipText = "Parent's Pupils"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dgPupils, UltraToolTipInfo1)
        Me.bsPupils.DataSource = GetType(Tortenix.DataObject.dtoContactRelatedLookup)
        '
        'lblMobile2
        '
        Appearance28.TextHAlignAsString = "Right"
        Me.lblMobile2.Appearance = Appearance28
        Me.lblMobile2.Location = New System.Drawing.Point(12, 236)
        Me.lblMobile2.Name = "lblMobile2"
        Me.lblMobile2.Size = New System.Drawing.Size(100, 23)
        Me.lblMobile2.TabIndex = 43
        Me.lblMobile2.Text = "Mobile Tel No (2) :"
        '
        'lblLandline2
        '
        Appearance29.TextHAlignAsString = "Right"
        Me.lblLandline2.Appearance = Appearance29
        Me.lblLandline2.Location = New System.Drawing.Point(12, 182)
        Me.lblLandline2.Name = "lblLandline2"
        Me.lblLandline2.Size = New System.Drawing.Size(100, 23)
        Me.lblLandline2.TabIndex = 42
        Me.lblLandline2.Text = "Business No :"
        '
        'txtMobile2
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtMobile2, Tortenix.CoreV4.EnableType.AlwaysEnabled)
        Me.txtMobile2.Location = New System.Drawing.Point(118, 232)
        Me.txtMobile2.MaxLength = 20
        Me.txtMobile2.Name = "txtMobile2"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtMobile2, 2)
        Me.txtMobile2.Size = New System.Drawing.Size(223, 21)
        Me.txtMobile2.TabIndex = 38
        UltraToolTipInfo9.ToolTipText = "Enter Parent's Second Mobile Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMobile2, UltraToolTipInfo9)
        '
        'txtLandline2
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtLandline2, Tortenix.CoreV4.EnableType.AlwaysEnabled)
        Me.txtLandline2.Location = New System.Drawing.Point(118, 178)
        Me.txtLandline2.MaxLength = 20
        Me.txtLandline2.Name = "txtLandline2"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtLandline2, 2)
        Me.txtLandline2.Size = New System.Drawing.Size(223, 21)
        Me.txtLandline2.TabIndex = 36
        UltraToolTipInfo5.ToolTipText = "Enter Parent's Business Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtLandline2, UltraToolTipInfo5)
        '
        'txtLandline1
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtLandline1, Tortenix.CoreV4.EnableType.AlwaysEnabled)
        Me.txtLandline1.Location = New System.Drawing.Point(118, 151)
        Me.txtLandline1.MaxLength = 20
        Me.txtLandline1.Name = "txtLandline1"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtLandline1, 2)
        Me.txtLandline1.Size = New System.Drawing.Size(223, 21)
        Me.txtLandline1.TabIndex = 35
        UltraToolTipInfo4.ToolTipText = "Enter Parent's Home Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtLandline1, UltraToolTipInfo4)
        '
        'txtMobile1
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtMobile1, Tortenix.CoreV4.EnableType.AlwaysEnabled)
        Me.txtMobile1.Location = New System.Drawing.Point(118, 205)
        Me.txtMobile1.MaxLength = 20
        Me.txtMobile1.Name = "txtMobile1"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtMobile1, 2)
        Me.txtMobile1.Size = New System.Drawing.Size(223, 21)
        Me.txtMobile1.TabIndex = 37
        UltraToolTipInfo7.ToolTipText = "Enter Parent's Mobile Number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMobile1, UltraToolTipInfo7)
        '
        'txtEmail
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtEmail, Tortenix.CoreV4.EnableType.AlwaysEnabled)
        Me.txtEmail.Location = New System.Drawing.Point(118, 124)
        Me.txtEmail.MaxLength = 100
        Me.txtEmail.Name = "txtEmail"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtEmail, 2)
        Me.txtEmail.Size = New System.Drawing.Size(223, 21)
        Me.txtEmail.TabIndex = 34
        UltraToolTipInfo6.ToolTipText = "Enter Parent's Email"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEmail, UltraToolTipInfo6)
        '
        'lblLandline1
        '
        Appearance63.TextHAlignAsString = "Right"
        Me.lblLandline1.Appearance = Appearance63
        Me.lblLandline1.Location = New System.Drawing.Point(12, 155)
        Me.lblLandline1.Name = "lblLandline1"
        Me.lblLandline1.Size = New System.Drawing.Size(100, 23)
        Me.lblLandline1.TabIndex = 36
        Me.lblLandline1.Text = "Home Tel No :"
        '
        'lblMobile1
        '
        Appearance61.TextHAlignAsString = "Right"
        Me.lblMobile1.Appearance = Appearance61
        Me.lblMobile1.Location = New System.Drawing.Point(12, 209)
        Me.lblMobile1.Name = "lblMobile1"
        Me.lblMobile1.Size = New System.Drawing.Size(100, 23)
        Me.lblMobile1.TabIndex = 35
        Me.lblMobile1.Text = "Mobile Tel No :"
        '
        'lblEmail
        '
        Appearance52.TextHAlignAsString = "Right"
        Me.lblEmail.Appearance = Appearance52
        Me.lblEmail.Location = New System.Drawing.Point(12, 128)
        Me.lblEmail.Name = "lblEmail"
        Me.lblEmail.Size = New System.Drawing.Size(100, 23)
        Me.lblEmail.TabIndex = 34
        Me.lblEmail.Text = "Email :"
        '
        'TortenixAddress1
        '
        Me.TortenixAddress1.AddressLine1 = Nothing
        Me.TortenixAddress1.AddressLine2 = Nothing
        Me.TortenixAddress1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixAddress1.Country = Nothing
        Me.TortenixAddress1.County = Nothing
        Me.TortenixAddress1.Location = New System.Drawing.Point(118, 21)
        Me.TortenixAddress1.Name = "TortenixAddress1"
        Me.TortenixAddress1.PostCode = Nothing
        Me.TortenixAddress1.Size = New System.Drawing.Size(248, 96)
        Me.TortenixAddress1.TabIndex = 33
        Me.TortenixAddress1.Town = Nothing
        UltraToolTipInfo8.ToolTipText = "Enter Parent's Address"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixAddress1, UltraToolTipInfo8)
        '
        'lblAddress
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.lblAddress.Appearance = Appearance7
        Me.lblAddress.Location = New System.Drawing.Point(12, 27)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(100, 23)
        Me.lblAddress.TabIndex = 32
        Me.lblAddress.Text = "Address :"
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.TortenixContactActivity1)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(838, 327)
        '
        'TortenixContactActivity1
        '
        Me.TortenixContactActivity1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixContactActivity1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixContactActivity1.Name = "TortenixContactActivity1"
        Me.TortenixContactActivity1.Size = New System.Drawing.Size(838, 327)
        Me.TortenixContactActivity1.TabIndex = 0
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.TortenixUserPublishProfile1)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(838, 327)
        '
        'TortenixUserPublishProfile1
        '
        Me.TortenixUserPublishProfile1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixUserPublishProfile1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixUserPublishProfile1.Name = "TortenixUserPublishProfile1"
        Me.TortenixUserPublishProfile1.Size = New System.Drawing.Size(838, 327)
        Me.TortenixUserPublishProfile1.TabIndex = 0
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.txtNotes)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(838, 327)
        '
        'txtNotes
        '
        Me.txtNotes.AutoFitPastedImages = False
        Me.txtNotes.DegradePastedImages = False
        Me.txtNotes.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtNotes.Location = New System.Drawing.Point(0, 0)
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.PlainText = ""
        Me.txtNotes.RTFText = "{\rtf1\ansi\ansicpg1252\deff0\deflang2057{\fonttbl{\f0\fnil\fcharset0 Microsoft Sa" & _
            "ns Serif;}}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "\viewkind4\uc1\pard\f0\fs17\par" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "}" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.txtNotes.Size = New System.Drawing.Size(838, 327)
        Me.txtNotes.SpellCheckingMode = Infragistics.Win.UltraWinSpellChecker.SpellCheckingMode.AllAtOnce
        Me.txtNotes.TabIndex = 0
        '
        'TortenixName1
        '
        Me.TortenixName1.AllowSwitch = False
        Me.TortenixName1.BackColor = System.Drawing.Color.Transparent
        Me.PadlockExtender1.SetEnablePadlock(Me.TortenixName1, Tortenix.CoreV4.EnableType.AlwaysEnabled)
        Me.TortenixName1.FirstName = Nothing
        Me.TortenixName1.LastName = Nothing
        Me.TortenixName1.Location = New System.Drawing.Point(119, 12)
        Me.TortenixName1.MiddleName = Nothing
        Me.TortenixName1.Name = "TortenixName1"
        Me.PadlockExtender1.SetPadlockMargin(Me.TortenixName1, 2)
        Me.TortenixName1.PupilDOBRequiredForExternalLookup = False
        Me.TortenixName1.Size = New System.Drawing.Size(250, 22)
        Me.TortenixName1.TabIndex = 31
        Me.TortenixName1.Title = Nothing
        UltraToolTipInfo2.ToolTipText = "Enter Parent's Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixName1, UltraToolTipInfo2)
        Me.TortenixName1.UseExternalLookup = False
        Me.TortenixName1.UseTitle = True
        '
        'lblName
        '
        Appearance44.TextHAlignAsString = "Right"
        Me.lblName.Appearance = Appearance44
        Me.lblName.Location = New System.Drawing.Point(38, 15)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(75, 23)
        Me.lblName.TabIndex = 30
        Me.lblName.Text = "Name :"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl1)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl2)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl3)
        Me.TabControl1.Controls.Add(Me.UltraTabPageControl4)
        Me.TabControl1.Location = New System.Drawing.Point(0, 40)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.TabControl1.Size = New System.Drawing.Size(842, 353)
        Me.TabControl1.TabIndex = 30
        UltraTab1.Key = "Detail"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Detail"
        UltraTab2.Key = "Correspondence"
        UltraTab2.TabPage = Me.UltraTabPageControl4
        UltraTab2.Text = "Correspondence"
        UltraTab3.Key = "Profile"
        UltraTab3.TabPage = Me.UltraTabPageControl2
        UltraTab3.Text = "Profile"
        UltraTab4.Key = "Notes"
        UltraTab4.TabPage = Me.UltraTabPageControl3
        UltraTab4.Text = "Notes"
        Me.TabControl1.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(838, 327)
        '
        'frmParent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(845, 585)
        Me.Name = "frmParent"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Tag = ""
        Me.Text = "Parent"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.dgPupils, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsPupils, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobile2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLandline2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLandline1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMobile1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEmail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.TabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents bsPupils As System.Windows.Forms.BindingSource
    Friend WithEvents TabControl1 As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents dgPupils As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents lblMobile2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblLandline2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtMobile2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLandline2 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtLandline1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtMobile1 As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtEmail As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblLandline1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblMobile1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblEmail As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TortenixAddress1 As Tortenix.Dashboard.TortenixAddress
    Friend WithEvents lblAddress As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TortenixName1 As Tortenix.CoreV4.TortenixName
    Friend WithEvents lblName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixUserPublishProfile1 As Tortenix.Dashboard.TortenixContactPublishProfile
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents txtNotes As Tortenix.CoreV4.TortenixRichTextEditor
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixContactActivity1 As Tortenix.Dashboard.TortenixContactActivity
End Class
