<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProspectus
    Inherits frmSingleBase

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
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance36 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance37 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance39 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance41 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance43 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance46 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance48 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance49 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance50 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance54 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance55 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance58 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance60 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance63 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance64 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance65 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance66 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance67 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance68 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance69 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance70 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance71 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance72 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance73 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance74 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance75 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance76 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance77 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance78 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance84 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance85 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance86 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance87 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance88 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance89 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance90 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance91 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance92 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance93 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance94 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance95 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance96 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance97 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance98 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance99 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance100 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance101 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblProspectusDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.txtProspectusDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.dtpAvailableFrom = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.cbxActivityRate1 = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivity = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblNotes = New Infragistics.Win.Misc.UltraLabel()
        Me.lblAvailableFrom = New Infragistics.Win.Misc.UltraLabel()
        Me.lblActivityRate1 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblActivity = New Infragistics.Win.Misc.UltraLabel()
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxActivityRate2 = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivityRate3 = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivityRate4 = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkActivityRate2 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkActivityRate3 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkActivityRate4 = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxProvisionType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblProvisionType = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkActive = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProspectusDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpAvailableFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActivityRate2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActivityRate3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActivityRate4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkActive)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProvisionType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxProvisionType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivityRate3)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivityRate4)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkActivityRate4)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkActivityRate3)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkActivityRate2)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivityRate2)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivity)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpAvailableFrom)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivityRate1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtProspectusDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAvailableFrom)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblActivity)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblActivityRate1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProspectusDsc)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(603, 446)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblProspectusDsc
        '
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.lblProspectusDsc.Appearance = Appearance1
        Me.lblProspectusDsc.Location = New System.Drawing.Point(29, 97)
        Me.lblProspectusDsc.Name = "lblProspectusDsc"
        Me.lblProspectusDsc.Size = New System.Drawing.Size(124, 18)
        Me.lblProspectusDsc.TabIndex = 1
        Me.lblProspectusDsc.Text = "Prospectus Description:"
        '
        'txtProspectusDsc
        '
        Me.txtProspectusDsc.Location = New System.Drawing.Point(157, 97)
        Me.txtProspectusDsc.Name = "txtProspectusDsc"
        Me.txtProspectusDsc.Size = New System.Drawing.Size(254, 21)
        Me.txtProspectusDsc.TabIndex = 2
        '
        'dtpAvailableFrom
        '
        Me.dtpAvailableFrom.Location = New System.Drawing.Point(157, 320)
        Me.dtpAvailableFrom.Name = "dtpAvailableFrom"
        Me.dtpAvailableFrom.Size = New System.Drawing.Size(87, 21)
        Me.dtpAvailableFrom.TabIndex = 60
        '
        'cbxActivityRate1
        '
        Appearance2.BackColor = System.Drawing.SystemColors.Window
        Appearance2.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxActivityRate1.DisplayLayout.Appearance = Appearance2
        Me.cbxActivityRate1.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxActivityRate1.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance3.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate1.DisplayLayout.GroupByBox.Appearance = Appearance3
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate1.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance4
        Me.cbxActivityRate1.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance5.BackColor2 = System.Drawing.SystemColors.Control
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate1.DisplayLayout.GroupByBox.PromptAppearance = Appearance5
        Me.cbxActivityRate1.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxActivityRate1.DisplayLayout.MaxRowScrollRegions = 1
        Appearance6.BackColor = System.Drawing.SystemColors.Window
        Appearance6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxActivityRate1.DisplayLayout.Override.ActiveCellAppearance = Appearance6
        Appearance7.BackColor = System.Drawing.SystemColors.Highlight
        Appearance7.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxActivityRate1.DisplayLayout.Override.ActiveRowAppearance = Appearance7
        Me.cbxActivityRate1.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxActivityRate1.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance8.BackColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate1.DisplayLayout.Override.CardAreaAppearance = Appearance8
        Appearance9.BorderColor = System.Drawing.Color.Silver
        Appearance9.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxActivityRate1.DisplayLayout.Override.CellAppearance = Appearance9
        Me.cbxActivityRate1.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxActivityRate1.DisplayLayout.Override.CellPadding = 0
        Appearance10.BackColor = System.Drawing.SystemColors.Control
        Appearance10.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance10.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate1.DisplayLayout.Override.GroupByRowAppearance = Appearance10
        Appearance11.TextHAlignAsString = "Left"
        Me.cbxActivityRate1.DisplayLayout.Override.HeaderAppearance = Appearance11
        Me.cbxActivityRate1.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxActivityRate1.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.cbxActivityRate1.DisplayLayout.Override.RowAppearance = Appearance12
        Me.cbxActivityRate1.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxActivityRate1.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
        Me.cbxActivityRate1.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxActivityRate1.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxActivityRate1.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxActivityRate1.Location = New System.Drawing.Point(157, 208)
        Me.cbxActivityRate1.Name = "cbxActivityRate1"
        Me.cbxActivityRate1.Size = New System.Drawing.Size(184, 22)
        Me.cbxActivityRate1.TabIndex = 58
        '
        'cbxBillingType
        '
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxBillingType.DisplayLayout.Appearance = Appearance14
        Me.cbxBillingType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxBillingType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance15.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance15.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.GroupByBox.Appearance = Appearance15
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance16
        Me.cbxBillingType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance17.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance17.BackColor2 = System.Drawing.SystemColors.Control
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingType.DisplayLayout.GroupByBox.PromptAppearance = Appearance17
        Me.cbxBillingType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxBillingType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxBillingType.DisplayLayout.Override.ActiveCellAppearance = Appearance18
        Appearance19.BackColor = System.Drawing.SystemColors.Highlight
        Appearance19.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxBillingType.DisplayLayout.Override.ActiveRowAppearance = Appearance19
        Me.cbxBillingType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxBillingType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.Override.CardAreaAppearance = Appearance20
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Appearance21.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxBillingType.DisplayLayout.Override.CellAppearance = Appearance21
        Me.cbxBillingType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxBillingType.DisplayLayout.Override.CellPadding = 0
        Appearance22.BackColor = System.Drawing.SystemColors.Control
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.Override.GroupByRowAppearance = Appearance22
        Appearance23.TextHAlignAsString = "Left"
        Me.cbxBillingType.DisplayLayout.Override.HeaderAppearance = Appearance23
        Me.cbxBillingType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxBillingType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BorderColor = System.Drawing.Color.Silver
        Me.cbxBillingType.DisplayLayout.Override.RowAppearance = Appearance24
        Me.cbxBillingType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxBillingType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance25
        Me.cbxBillingType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxBillingType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxBillingType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxBillingType.Location = New System.Drawing.Point(157, 124)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(184, 22)
        Me.cbxBillingType.TabIndex = 57
        '
        'cbxActivity
        '
        Appearance26.BackColor = System.Drawing.SystemColors.Window
        Appearance26.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxActivity.DisplayLayout.Appearance = Appearance26
        Me.cbxActivity.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxActivity.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance27.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance27.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance27.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance27.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivity.DisplayLayout.GroupByBox.Appearance = Appearance27
        Appearance28.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivity.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance28
        Me.cbxActivity.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance29.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance29.BackColor2 = System.Drawing.SystemColors.Control
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance29.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivity.DisplayLayout.GroupByBox.PromptAppearance = Appearance29
        Me.cbxActivity.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxActivity.DisplayLayout.MaxRowScrollRegions = 1
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxActivity.DisplayLayout.Override.ActiveCellAppearance = Appearance30
        Appearance31.BackColor = System.Drawing.SystemColors.Highlight
        Appearance31.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxActivity.DisplayLayout.Override.ActiveRowAppearance = Appearance31
        Me.cbxActivity.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxActivity.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Me.cbxActivity.DisplayLayout.Override.CardAreaAppearance = Appearance32
        Appearance33.BorderColor = System.Drawing.Color.Silver
        Appearance33.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxActivity.DisplayLayout.Override.CellAppearance = Appearance33
        Me.cbxActivity.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxActivity.DisplayLayout.Override.CellPadding = 0
        Appearance34.BackColor = System.Drawing.SystemColors.Control
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivity.DisplayLayout.Override.GroupByRowAppearance = Appearance34
        Appearance35.TextHAlignAsString = "Left"
        Me.cbxActivity.DisplayLayout.Override.HeaderAppearance = Appearance35
        Me.cbxActivity.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxActivity.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance36.BackColor = System.Drawing.SystemColors.Window
        Appearance36.BorderColor = System.Drawing.Color.Silver
        Me.cbxActivity.DisplayLayout.Override.RowAppearance = Appearance36
        Me.cbxActivity.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance37.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxActivity.DisplayLayout.Override.TemplateAddRowAppearance = Appearance37
        Me.cbxActivity.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxActivity.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxActivity.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxActivity.Location = New System.Drawing.Point(157, 69)
        Me.cbxActivity.Name = "cbxActivity"
        Me.cbxActivity.Size = New System.Drawing.Size(184, 22)
        Me.cbxActivity.TabIndex = 56
        '
        'txtNotes
        '
        Me.txtNotes.Location = New System.Drawing.Point(157, 351)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(313, 75)
        Me.txtNotes.TabIndex = 55
        '
        'lblNotes
        '
        Appearance38.TextHAlignAsString = "Right"
        Appearance38.TextVAlignAsString = "Middle"
        Me.lblNotes.Appearance = Appearance38
        Me.lblNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblNotes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblNotes.Location = New System.Drawing.Point(46, 349)
        Me.lblNotes.Name = "lblNotes"
        Me.lblNotes.Size = New System.Drawing.Size(105, 17)
        Me.lblNotes.TabIndex = 54
        Me.lblNotes.Text = "Notes:"
        '
        'lblAvailableFrom
        '
        Appearance39.TextHAlignAsString = "Right"
        Appearance39.TextVAlignAsString = "Middle"
        Me.lblAvailableFrom.Appearance = Appearance39
        Me.lblAvailableFrom.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblAvailableFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblAvailableFrom.Location = New System.Drawing.Point(46, 324)
        Me.lblAvailableFrom.Name = "lblAvailableFrom"
        Me.lblAvailableFrom.Size = New System.Drawing.Size(105, 17)
        Me.lblAvailableFrom.TabIndex = 52
        Me.lblAvailableFrom.Text = "Available From:"
        '
        'lblActivityRate1
        '
        Appearance40.TextHAlignAsString = "Right"
        Appearance40.TextVAlignAsString = "Middle"
        Me.lblActivityRate1.Appearance = Appearance40
        Me.lblActivityRate1.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblActivityRate1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblActivityRate1.Location = New System.Drawing.Point(48, 210)
        Me.lblActivityRate1.Name = "lblActivityRate1"
        Me.lblActivityRate1.Size = New System.Drawing.Size(105, 17)
        Me.lblActivityRate1.TabIndex = 51
        Me.lblActivityRate1.Text = "Charge:"
        '
        'lblActivity
        '
        Appearance41.TextHAlignAsString = "Right"
        Appearance41.TextVAlignAsString = "Middle"
        Me.lblActivity.Appearance = Appearance41
        Me.lblActivity.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblActivity.Location = New System.Drawing.Point(48, 69)
        Me.lblActivity.Name = "lblActivity"
        Me.lblActivity.Size = New System.Drawing.Size(105, 17)
        Me.lblActivity.TabIndex = 50
        Me.lblActivity.Text = "Activity:"
        '
        'lblBillingType
        '
        Appearance42.TextHAlignAsString = "Right"
        Appearance42.TextVAlignAsString = "Middle"
        Me.lblBillingType.Appearance = Appearance42
        Me.lblBillingType.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblBillingType.Location = New System.Drawing.Point(48, 124)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(105, 17)
        Me.lblBillingType.TabIndex = 49
        Me.lblBillingType.Text = "Billing Type:"
        '
        'cbxActivityRate2
        '
        Appearance43.BackColor = System.Drawing.SystemColors.Window
        Appearance43.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxActivityRate2.DisplayLayout.Appearance = Appearance43
        Me.cbxActivityRate2.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxActivityRate2.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance44.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance44.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance44.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate2.DisplayLayout.GroupByBox.Appearance = Appearance44
        Appearance45.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate2.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance45
        Me.cbxActivityRate2.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance46.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance46.BackColor2 = System.Drawing.SystemColors.Control
        Appearance46.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance46.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate2.DisplayLayout.GroupByBox.PromptAppearance = Appearance46
        Me.cbxActivityRate2.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxActivityRate2.DisplayLayout.MaxRowScrollRegions = 1
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Appearance47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxActivityRate2.DisplayLayout.Override.ActiveCellAppearance = Appearance47
        Appearance48.BackColor = System.Drawing.SystemColors.Highlight
        Appearance48.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxActivityRate2.DisplayLayout.Override.ActiveRowAppearance = Appearance48
        Me.cbxActivityRate2.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxActivityRate2.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance49.BackColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate2.DisplayLayout.Override.CardAreaAppearance = Appearance49
        Appearance50.BorderColor = System.Drawing.Color.Silver
        Appearance50.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxActivityRate2.DisplayLayout.Override.CellAppearance = Appearance50
        Me.cbxActivityRate2.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxActivityRate2.DisplayLayout.Override.CellPadding = 0
        Appearance51.BackColor = System.Drawing.SystemColors.Control
        Appearance51.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance51.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance51.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance51.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate2.DisplayLayout.Override.GroupByRowAppearance = Appearance51
        Appearance52.TextHAlignAsString = "Left"
        Me.cbxActivityRate2.DisplayLayout.Override.HeaderAppearance = Appearance52
        Me.cbxActivityRate2.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxActivityRate2.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance53.BackColor = System.Drawing.SystemColors.Window
        Appearance53.BorderColor = System.Drawing.Color.Silver
        Me.cbxActivityRate2.DisplayLayout.Override.RowAppearance = Appearance53
        Me.cbxActivityRate2.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance54.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxActivityRate2.DisplayLayout.Override.TemplateAddRowAppearance = Appearance54
        Me.cbxActivityRate2.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxActivityRate2.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxActivityRate2.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxActivityRate2.Location = New System.Drawing.Point(157, 236)
        Me.cbxActivityRate2.Name = "cbxActivityRate2"
        Me.cbxActivityRate2.Size = New System.Drawing.Size(184, 22)
        Me.cbxActivityRate2.TabIndex = 63
        Me.cbxActivityRate2.Visible = False
        '
        'cbxActivityRate3
        '
        Appearance55.BackColor = System.Drawing.SystemColors.Window
        Appearance55.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxActivityRate3.DisplayLayout.Appearance = Appearance55
        Me.cbxActivityRate3.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxActivityRate3.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance56.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance56.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance56.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance56.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate3.DisplayLayout.GroupByBox.Appearance = Appearance56
        Appearance57.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate3.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance57
        Me.cbxActivityRate3.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance58.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance58.BackColor2 = System.Drawing.SystemColors.Control
        Appearance58.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance58.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate3.DisplayLayout.GroupByBox.PromptAppearance = Appearance58
        Me.cbxActivityRate3.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxActivityRate3.DisplayLayout.MaxRowScrollRegions = 1
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Appearance59.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxActivityRate3.DisplayLayout.Override.ActiveCellAppearance = Appearance59
        Appearance60.BackColor = System.Drawing.SystemColors.Highlight
        Appearance60.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxActivityRate3.DisplayLayout.Override.ActiveRowAppearance = Appearance60
        Me.cbxActivityRate3.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxActivityRate3.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance61.BackColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate3.DisplayLayout.Override.CardAreaAppearance = Appearance61
        Appearance62.BorderColor = System.Drawing.Color.Silver
        Appearance62.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxActivityRate3.DisplayLayout.Override.CellAppearance = Appearance62
        Me.cbxActivityRate3.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxActivityRate3.DisplayLayout.Override.CellPadding = 0
        Appearance63.BackColor = System.Drawing.SystemColors.Control
        Appearance63.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance63.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance63.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance63.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate3.DisplayLayout.Override.GroupByRowAppearance = Appearance63
        Appearance64.TextHAlignAsString = "Left"
        Me.cbxActivityRate3.DisplayLayout.Override.HeaderAppearance = Appearance64
        Me.cbxActivityRate3.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxActivityRate3.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance65.BackColor = System.Drawing.SystemColors.Window
        Appearance65.BorderColor = System.Drawing.Color.Silver
        Me.cbxActivityRate3.DisplayLayout.Override.RowAppearance = Appearance65
        Me.cbxActivityRate3.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance66.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxActivityRate3.DisplayLayout.Override.TemplateAddRowAppearance = Appearance66
        Me.cbxActivityRate3.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxActivityRate3.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxActivityRate3.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxActivityRate3.Location = New System.Drawing.Point(157, 264)
        Me.cbxActivityRate3.Name = "cbxActivityRate3"
        Me.cbxActivityRate3.Size = New System.Drawing.Size(184, 22)
        Me.cbxActivityRate3.TabIndex = 64
        Me.cbxActivityRate3.Visible = False
        '
        'cbxActivityRate4
        '
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Appearance67.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxActivityRate4.DisplayLayout.Appearance = Appearance67
        Me.cbxActivityRate4.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxActivityRate4.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance68.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance68.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance68.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance68.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate4.DisplayLayout.GroupByBox.Appearance = Appearance68
        Appearance69.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate4.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance69
        Me.cbxActivityRate4.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance70.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance70.BackColor2 = System.Drawing.SystemColors.Control
        Appearance70.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance70.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate4.DisplayLayout.GroupByBox.PromptAppearance = Appearance70
        Me.cbxActivityRate4.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxActivityRate4.DisplayLayout.MaxRowScrollRegions = 1
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Appearance71.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxActivityRate4.DisplayLayout.Override.ActiveCellAppearance = Appearance71
        Appearance72.BackColor = System.Drawing.SystemColors.Highlight
        Appearance72.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxActivityRate4.DisplayLayout.Override.ActiveRowAppearance = Appearance72
        Me.cbxActivityRate4.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxActivityRate4.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate4.DisplayLayout.Override.CardAreaAppearance = Appearance73
        Appearance74.BorderColor = System.Drawing.Color.Silver
        Appearance74.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxActivityRate4.DisplayLayout.Override.CellAppearance = Appearance74
        Me.cbxActivityRate4.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxActivityRate4.DisplayLayout.Override.CellPadding = 0
        Appearance75.BackColor = System.Drawing.SystemColors.Control
        Appearance75.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance75.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance75.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance75.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate4.DisplayLayout.Override.GroupByRowAppearance = Appearance75
        Appearance76.TextHAlignAsString = "Left"
        Me.cbxActivityRate4.DisplayLayout.Override.HeaderAppearance = Appearance76
        Me.cbxActivityRate4.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxActivityRate4.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance77.BackColor = System.Drawing.SystemColors.Window
        Appearance77.BorderColor = System.Drawing.Color.Silver
        Me.cbxActivityRate4.DisplayLayout.Override.RowAppearance = Appearance77
        Me.cbxActivityRate4.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance78.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxActivityRate4.DisplayLayout.Override.TemplateAddRowAppearance = Appearance78
        Me.cbxActivityRate4.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxActivityRate4.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxActivityRate4.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxActivityRate4.Location = New System.Drawing.Point(157, 292)
        Me.cbxActivityRate4.Name = "cbxActivityRate4"
        Me.cbxActivityRate4.Size = New System.Drawing.Size(184, 22)
        Me.cbxActivityRate4.TabIndex = 65
        Me.cbxActivityRate4.Visible = False
        '
        'chkActivityRate2
        '
        Me.chkActivityRate2.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkActivityRate2.Location = New System.Drawing.Point(79, 238)
        Me.chkActivityRate2.Name = "chkActivityRate2"
        Me.chkActivityRate2.Size = New System.Drawing.Size(74, 20)
        Me.chkActivityRate2.TabIndex = 69
        Me.chkActivityRate2.Text = "Charge 2:"
        '
        'chkActivityRate3
        '
        Me.chkActivityRate3.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkActivityRate3.Location = New System.Drawing.Point(79, 264)
        Me.chkActivityRate3.Name = "chkActivityRate3"
        Me.chkActivityRate3.Size = New System.Drawing.Size(74, 20)
        Me.chkActivityRate3.TabIndex = 70
        Me.chkActivityRate3.Text = "Charge 3:"
        '
        'chkActivityRate4
        '
        Me.chkActivityRate4.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkActivityRate4.Location = New System.Drawing.Point(79, 292)
        Me.chkActivityRate4.Name = "chkActivityRate4"
        Me.chkActivityRate4.Size = New System.Drawing.Size(74, 20)
        Me.chkActivityRate4.TabIndex = 71
        Me.chkActivityRate4.Text = "Charge 4:"
        '
        'cbxProvisionType
        '
        Appearance79.BackColor = System.Drawing.SystemColors.Window
        Appearance79.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxProvisionType.DisplayLayout.Appearance = Appearance79
        Me.cbxProvisionType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxProvisionType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance80.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance80.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance80.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance80.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxProvisionType.DisplayLayout.GroupByBox.Appearance = Appearance80
        Appearance81.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxProvisionType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance81
        Me.cbxProvisionType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance82.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance82.BackColor2 = System.Drawing.SystemColors.Control
        Appearance82.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance82.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxProvisionType.DisplayLayout.GroupByBox.PromptAppearance = Appearance82
        Me.cbxProvisionType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxProvisionType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance83.BackColor = System.Drawing.SystemColors.Window
        Appearance83.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxProvisionType.DisplayLayout.Override.ActiveCellAppearance = Appearance83
        Appearance84.BackColor = System.Drawing.SystemColors.Highlight
        Appearance84.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxProvisionType.DisplayLayout.Override.ActiveRowAppearance = Appearance84
        Me.cbxProvisionType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxProvisionType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance85.BackColor = System.Drawing.SystemColors.Window
        Me.cbxProvisionType.DisplayLayout.Override.CardAreaAppearance = Appearance85
        Appearance86.BorderColor = System.Drawing.Color.Silver
        Appearance86.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxProvisionType.DisplayLayout.Override.CellAppearance = Appearance86
        Me.cbxProvisionType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxProvisionType.DisplayLayout.Override.CellPadding = 0
        Appearance87.BackColor = System.Drawing.SystemColors.Control
        Appearance87.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance87.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance87.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance87.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxProvisionType.DisplayLayout.Override.GroupByRowAppearance = Appearance87
        Appearance88.TextHAlignAsString = "Left"
        Me.cbxProvisionType.DisplayLayout.Override.HeaderAppearance = Appearance88
        Me.cbxProvisionType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxProvisionType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance89.BackColor = System.Drawing.SystemColors.Window
        Appearance89.BorderColor = System.Drawing.Color.Silver
        Me.cbxProvisionType.DisplayLayout.Override.RowAppearance = Appearance89
        Me.cbxProvisionType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance90.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxProvisionType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance90
        Me.cbxProvisionType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxProvisionType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxProvisionType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxProvisionType.Location = New System.Drawing.Point(157, 152)
        Me.cbxProvisionType.Name = "cbxProvisionType"
        Me.cbxProvisionType.Size = New System.Drawing.Size(184, 22)
        Me.cbxProvisionType.TabIndex = 72
        '
        'lblProvisionType
        '
        Appearance91.TextHAlignAsString = "Right"
        Appearance91.TextVAlignAsString = "Middle"
        Me.lblProvisionType.Appearance = Appearance91
        Me.lblProvisionType.Location = New System.Drawing.Point(53, 151)
        Me.lblProvisionType.Name = "lblProvisionType"
        Me.lblProvisionType.Size = New System.Drawing.Size(100, 23)
        Me.lblProvisionType.TabIndex = 73
        Me.lblProvisionType.Text = "Provision Type:"
        '
        'cbxTeacher
        '
        Appearance92.BackColor = System.Drawing.SystemColors.Window
        Appearance92.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxTeacher.DisplayLayout.Appearance = Appearance92
        Me.cbxTeacher.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxTeacher.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance93.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance93.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance93.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance93.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.GroupByBox.Appearance = Appearance93
        Appearance94.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance94
        Me.cbxTeacher.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance95.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance95.BackColor2 = System.Drawing.SystemColors.Control
        Appearance95.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance95.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.PromptAppearance = Appearance95
        Me.cbxTeacher.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxTeacher.DisplayLayout.MaxRowScrollRegions = 1
        Appearance96.BackColor = System.Drawing.SystemColors.Window
        Appearance96.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxTeacher.DisplayLayout.Override.ActiveCellAppearance = Appearance96
        Appearance97.BackColor = System.Drawing.SystemColors.Highlight
        Appearance97.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxTeacher.DisplayLayout.Override.ActiveRowAppearance = Appearance97
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance98.BackColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.CardAreaAppearance = Appearance98
        Appearance99.BorderColor = System.Drawing.Color.Silver
        Appearance99.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxTeacher.DisplayLayout.Override.CellAppearance = Appearance99
        Me.cbxTeacher.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxTeacher.DisplayLayout.Override.CellPadding = 0
        Appearance100.BackColor = System.Drawing.SystemColors.Control
        Appearance100.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance100.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance100.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance100.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.GroupByRowAppearance = Appearance100
        Appearance101.TextHAlignAsString = "Left"
        Me.cbxTeacher.DisplayLayout.Override.HeaderAppearance = Appearance101
        Me.cbxTeacher.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxTeacher.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance102.BackColor = System.Drawing.SystemColors.Window
        Appearance102.BorderColor = System.Drawing.Color.Silver
        Me.cbxTeacher.DisplayLayout.Override.RowAppearance = Appearance102
        Me.cbxTeacher.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance103.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxTeacher.DisplayLayout.Override.TemplateAddRowAppearance = Appearance103
        Me.cbxTeacher.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxTeacher.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxTeacher.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxTeacher.Location = New System.Drawing.Point(157, 180)
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(184, 22)
        Me.cbxTeacher.TabIndex = 74
        Me.cbxTeacher.Visible = False
        '
        'chkTeacher
        '
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Location = New System.Drawing.Point(79, 182)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.Size = New System.Drawing.Size(72, 20)
        Me.chkTeacher.TabIndex = 75
        Me.chkTeacher.Text = "Teacher:"
        '
        'chkActive
        '
        Me.chkActive.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkActive.Checked = True
        Me.chkActive.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkActive.Location = New System.Drawing.Point(116, 43)
        Me.chkActive.Name = "chkActive"
        Me.chkActive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkActive.Size = New System.Drawing.Size(55, 20)
        Me.chkActive.TabIndex = 76
        Me.chkActive.Text = "Active:"
        '
        'frmProspectus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(603, 630)
        Me.Name = "frmProspectus"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Prospectus"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProspectusDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpAvailableFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActivityRate2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActivityRate3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActivityRate4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActive, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblProspectusDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtProspectusDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents dtpAvailableFrom As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents cbxActivityRate1 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxActivity As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblNotes As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAvailableFrom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblActivityRate1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblActivity As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblBillingType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxActivityRate3 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxActivityRate4 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxActivityRate2 As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkActivityRate4 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkActivityRate3 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkActivityRate2 As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents lblProvisionType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxProvisionType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkActive As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
