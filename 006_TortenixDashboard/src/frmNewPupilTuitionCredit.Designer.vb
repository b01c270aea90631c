<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewPupilTuitionCredit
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
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant pupil from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant activity rate from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant billing type from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance40 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo35 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the duration of the session/s in minutes", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant funding from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant department from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant ledger code from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance79 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the total paid amount", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant payment notes", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the cheque number", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance80 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo58 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant payment method", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance81 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance82 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant tuition credit date", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance83 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxPupil = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxBillingType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.nupDuration = New System.Windows.Forms.NumericUpDown()
        Me.cbxFunding = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblFunding = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxDepartment = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblDepartment = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxLedgerCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblLedgerCode = New Infragistics.Win.Misc.UltraLabel()
        Me.gbxPaymentDetails = New Infragistics.Win.Misc.UltraGroupBox()
        Me.txtTotalPaid = New Infragistics.Win.UltraWinEditors.UltraCurrencyEditor()
        Me.lblTotalPaid = New Infragistics.Win.Misc.UltraLabel()
        Me.txtPaymentNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.txtChequeNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblPaymentNotes = New Infragistics.Win.Misc.UltraLabel()
        Me.optPaymentType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.txtTotalCost = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblTotalDue = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpDateCreated = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.lblDateCreated = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxPupil, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nupDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxPaymentDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPaymentDetails.SuspendLayout()
        CType(Me.txtTotalPaid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPaymentNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChequeNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optPaymentType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTotalCost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpDateCreated, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDateCreated)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpDateCreated)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblTotalDue)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtTotalCost)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxPaymentDetails)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLedgerCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxLedgerCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDepartment)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxDepartment)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblFunding)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxFunding)
        Me.frmBase_Fill_Panel.Controls.Add(Me.nupDuration)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel4)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel3)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel2)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivityRate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxPupil)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(781, 304)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxPupil
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxPupil.DisplayLayout.Appearance = Appearance1
        Me.cbxPupil.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxPupil.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxPupil.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxPupil.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxPupil.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxPupil.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxPupil.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxPupil.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxPupil.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxPupil.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxPupil.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxPupil.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxPupil.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxPupil.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxPupil.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxPupil.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxPupil.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cbxPupil.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cbxPupil.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxPupil.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cbxPupil.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cbxPupil.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxPupil.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.cbxPupil.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxPupil.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxPupil.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxPupil.Location = New System.Drawing.Point(133, 76)
        Me.cbxPupil.Name = "cbxPupil"
        Me.cbxPupil.Size = New System.Drawing.Size(192, 22)
        Me.cbxPupil.TabIndex = 0
        UltraToolTipInfo51.ToolTipText = "Select the relevant pupil from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxPupil, UltraToolTipInfo51)
        '
        'cbxActivityRate
        '
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxActivityRate.DisplayLayout.Appearance = Appearance13
        Me.cbxActivityRate.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxActivityRate.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance14.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance14.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance14.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.GroupByBox.Appearance = Appearance14
        Appearance15.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance15
        Me.cbxActivityRate.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance16.BackColor2 = System.Drawing.SystemColors.Control
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRate.DisplayLayout.GroupByBox.PromptAppearance = Appearance16
        Me.cbxActivityRate.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxActivityRate.DisplayLayout.MaxRowScrollRegions = 1
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxActivityRate.DisplayLayout.Override.ActiveCellAppearance = Appearance17
        Appearance18.BackColor = System.Drawing.SystemColors.Highlight
        Appearance18.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxActivityRate.DisplayLayout.Override.ActiveRowAppearance = Appearance18
        Me.cbxActivityRate.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxActivityRate.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.Override.CardAreaAppearance = Appearance19
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Appearance20.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxActivityRate.DisplayLayout.Override.CellAppearance = Appearance20
        Me.cbxActivityRate.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxActivityRate.DisplayLayout.Override.CellPadding = 0
        Appearance21.BackColor = System.Drawing.SystemColors.Control
        Appearance21.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance21.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance21.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance21.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRate.DisplayLayout.Override.GroupByRowAppearance = Appearance21
        Appearance22.TextHAlignAsString = "Left"
        Me.cbxActivityRate.DisplayLayout.Override.HeaderAppearance = Appearance22
        Me.cbxActivityRate.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxActivityRate.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Appearance23.BorderColor = System.Drawing.Color.Silver
        Me.cbxActivityRate.DisplayLayout.Override.RowAppearance = Appearance23
        Me.cbxActivityRate.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance24.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxActivityRate.DisplayLayout.Override.TemplateAddRowAppearance = Appearance24
        Me.cbxActivityRate.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxActivityRate.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxActivityRate.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxActivityRate.Location = New System.Drawing.Point(133, 108)
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(192, 22)
        Me.cbxActivityRate.TabIndex = 1
        UltraToolTipInfo52.ToolTipText = "Select the relevant activity rate from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityRate, UltraToolTipInfo52)
        '
        'UltraLabel1
        '
        Appearance25.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance25
        Me.UltraLabel1.Location = New System.Drawing.Point(42, 80)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(75, 23)
        Me.UltraLabel1.TabIndex = 3
        Me.UltraLabel1.Text = "Pupil:"
        '
        'UltraLabel2
        '
        Appearance26.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance26
        Me.UltraLabel2.Location = New System.Drawing.Point(42, 112)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(75, 23)
        Me.UltraLabel2.TabIndex = 4
        Me.UltraLabel2.Text = "Activity Rate:"
        '
        'UltraLabel3
        '
        Appearance27.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance27
        Me.UltraLabel3.Location = New System.Drawing.Point(21, 144)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(96, 23)
        Me.UltraLabel3.TabIndex = 5
        Me.UltraLabel3.Text = "Duration (mins):"
        '
        'cbxBillingType
        '
        Appearance28.BackColor = System.Drawing.SystemColors.Window
        Appearance28.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxBillingType.DisplayLayout.Appearance = Appearance28
        Me.cbxBillingType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxBillingType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance29.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance29.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance29.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance29.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.GroupByBox.Appearance = Appearance29
        Appearance30.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance30
        Me.cbxBillingType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance31.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance31.BackColor2 = System.Drawing.SystemColors.Control
        Appearance31.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance31.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxBillingType.DisplayLayout.GroupByBox.PromptAppearance = Appearance31
        Me.cbxBillingType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxBillingType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance32.BackColor = System.Drawing.SystemColors.Window
        Appearance32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxBillingType.DisplayLayout.Override.ActiveCellAppearance = Appearance32
        Appearance33.BackColor = System.Drawing.SystemColors.Highlight
        Appearance33.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxBillingType.DisplayLayout.Override.ActiveRowAppearance = Appearance33
        Me.cbxBillingType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxBillingType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance34.BackColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.Override.CardAreaAppearance = Appearance34
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Appearance35.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxBillingType.DisplayLayout.Override.CellAppearance = Appearance35
        Me.cbxBillingType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxBillingType.DisplayLayout.Override.CellPadding = 0
        Appearance36.BackColor = System.Drawing.SystemColors.Control
        Appearance36.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance36.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance36.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance36.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxBillingType.DisplayLayout.Override.GroupByRowAppearance = Appearance36
        Appearance37.TextHAlignAsString = "Left"
        Me.cbxBillingType.DisplayLayout.Override.HeaderAppearance = Appearance37
        Me.cbxBillingType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxBillingType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance38.BackColor = System.Drawing.SystemColors.Window
        Appearance38.BorderColor = System.Drawing.Color.Silver
        Me.cbxBillingType.DisplayLayout.Override.RowAppearance = Appearance38
        Me.cbxBillingType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance39.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxBillingType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance39
        Me.cbxBillingType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxBillingType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxBillingType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxBillingType.Location = New System.Drawing.Point(133, 173)
        Me.cbxBillingType.Name = "cbxBillingType"
        Me.cbxBillingType.Size = New System.Drawing.Size(192, 22)
        Me.cbxBillingType.TabIndex = 6
        UltraToolTipInfo1.ToolTipText = "Select the relevant billing type from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxBillingType, UltraToolTipInfo1)
        '
        'UltraLabel4
        '
        Appearance40.TextHAlignAsString = "Right"
        Me.UltraLabel4.Appearance = Appearance40
        Me.UltraLabel4.Location = New System.Drawing.Point(43, 176)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(75, 23)
        Me.UltraLabel4.TabIndex = 7
        Me.UltraLabel4.Text = "Billing Type:"
        '
        'nupDuration
        '
        Me.nupDuration.Increment = New Decimal(New Integer() {60, 0, 0, 0})
        Me.nupDuration.Location = New System.Drawing.Point(133, 142)
        Me.nupDuration.Maximum = New Decimal(New Integer() {100000000, 0, 0, 0})
        Me.nupDuration.Name = "nupDuration"
        Me.nupDuration.Size = New System.Drawing.Size(90, 20)
        Me.InboxControlStyler1.SetStyleSettings(Me.nupDuration, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.nupDuration.TabIndex = 8
        UltraToolTipInfo35.ToolTipText = "Enter the duration of the session/s in minutes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.nupDuration, UltraToolTipInfo35)
        '
        'cbxFunding
        '
        Appearance41.BackColor = System.Drawing.SystemColors.Window
        Appearance41.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxFunding.DisplayLayout.Appearance = Appearance41
        Me.cbxFunding.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxFunding.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance42.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance42.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance42.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance42.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxFunding.DisplayLayout.GroupByBox.Appearance = Appearance42
        Appearance43.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxFunding.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance43
        Me.cbxFunding.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance44.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance44.BackColor2 = System.Drawing.SystemColors.Control
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance44.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxFunding.DisplayLayout.GroupByBox.PromptAppearance = Appearance44
        Me.cbxFunding.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxFunding.DisplayLayout.MaxRowScrollRegions = 1
        Appearance45.BackColor = System.Drawing.SystemColors.Window
        Appearance45.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxFunding.DisplayLayout.Override.ActiveCellAppearance = Appearance45
        Appearance46.BackColor = System.Drawing.SystemColors.Highlight
        Appearance46.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxFunding.DisplayLayout.Override.ActiveRowAppearance = Appearance46
        Me.cbxFunding.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxFunding.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance47.BackColor = System.Drawing.SystemColors.Window
        Me.cbxFunding.DisplayLayout.Override.CardAreaAppearance = Appearance47
        Appearance48.BorderColor = System.Drawing.Color.Silver
        Appearance48.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxFunding.DisplayLayout.Override.CellAppearance = Appearance48
        Me.cbxFunding.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxFunding.DisplayLayout.Override.CellPadding = 0
        Appearance49.BackColor = System.Drawing.SystemColors.Control
        Appearance49.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance49.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance49.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance49.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxFunding.DisplayLayout.Override.GroupByRowAppearance = Appearance49
        Appearance50.TextHAlignAsString = "Left"
        Me.cbxFunding.DisplayLayout.Override.HeaderAppearance = Appearance50
        Me.cbxFunding.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxFunding.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance51.BackColor = System.Drawing.SystemColors.Window
        Appearance51.BorderColor = System.Drawing.Color.Silver
        Me.cbxFunding.DisplayLayout.Override.RowAppearance = Appearance51
        Me.cbxFunding.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance52.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxFunding.DisplayLayout.Override.TemplateAddRowAppearance = Appearance52
        Me.cbxFunding.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxFunding.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxFunding.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxFunding.Location = New System.Drawing.Point(133, 206)
        Me.cbxFunding.Name = "cbxFunding"
        Me.cbxFunding.Size = New System.Drawing.Size(192, 22)
        Me.cbxFunding.TabIndex = 9
        UltraToolTipInfo36.ToolTipText = "Select the relevant funding from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxFunding, UltraToolTipInfo36)
        '
        'lblFunding
        '
        Appearance53.TextHAlignAsString = "Right"
        Me.lblFunding.Appearance = Appearance53
        Me.lblFunding.Location = New System.Drawing.Point(43, 208)
        Me.lblFunding.Name = "lblFunding"
        Me.lblFunding.Size = New System.Drawing.Size(75, 23)
        Me.lblFunding.TabIndex = 10
        Me.lblFunding.Text = "Funding:"
        '
        'cbxDepartment
        '
        Appearance54.BackColor = System.Drawing.SystemColors.Window
        Appearance54.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxDepartment.DisplayLayout.Appearance = Appearance54
        Me.cbxDepartment.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxDepartment.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance55.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance55.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance55.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance55.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.GroupByBox.Appearance = Appearance55
        Appearance56.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance56
        Me.cbxDepartment.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance57.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance57.BackColor2 = System.Drawing.SystemColors.Control
        Appearance57.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance57.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDepartment.DisplayLayout.GroupByBox.PromptAppearance = Appearance57
        Me.cbxDepartment.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxDepartment.DisplayLayout.MaxRowScrollRegions = 1
        Appearance58.BackColor = System.Drawing.SystemColors.Window
        Appearance58.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxDepartment.DisplayLayout.Override.ActiveCellAppearance = Appearance58
        Appearance59.BackColor = System.Drawing.SystemColors.Highlight
        Appearance59.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxDepartment.DisplayLayout.Override.ActiveRowAppearance = Appearance59
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxDepartment.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance60.BackColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.CardAreaAppearance = Appearance60
        Appearance61.BorderColor = System.Drawing.Color.Silver
        Appearance61.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxDepartment.DisplayLayout.Override.CellAppearance = Appearance61
        Me.cbxDepartment.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxDepartment.DisplayLayout.Override.CellPadding = 0
        Appearance62.BackColor = System.Drawing.SystemColors.Control
        Appearance62.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance62.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance62.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance62.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDepartment.DisplayLayout.Override.GroupByRowAppearance = Appearance62
        Appearance63.TextHAlignAsString = "Left"
        Me.cbxDepartment.DisplayLayout.Override.HeaderAppearance = Appearance63
        Me.cbxDepartment.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxDepartment.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance64.BackColor = System.Drawing.SystemColors.Window
        Appearance64.BorderColor = System.Drawing.Color.Silver
        Me.cbxDepartment.DisplayLayout.Override.RowAppearance = Appearance64
        Me.cbxDepartment.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance65.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxDepartment.DisplayLayout.Override.TemplateAddRowAppearance = Appearance65
        Me.cbxDepartment.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxDepartment.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxDepartment.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxDepartment.Location = New System.Drawing.Point(133, 240)
        Me.cbxDepartment.Name = "cbxDepartment"
        Me.cbxDepartment.Size = New System.Drawing.Size(192, 22)
        Me.cbxDepartment.TabIndex = 11
        UltraToolTipInfo53.ToolTipText = "Select the relevant department from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDepartment, UltraToolTipInfo53)
        '
        'lblDepartment
        '
        Appearance66.TextHAlignAsString = "Right"
        Me.lblDepartment.Appearance = Appearance66
        Me.lblDepartment.Location = New System.Drawing.Point(43, 244)
        Me.lblDepartment.Name = "lblDepartment"
        Me.lblDepartment.Size = New System.Drawing.Size(75, 23)
        Me.lblDepartment.TabIndex = 12
        Me.lblDepartment.Text = "Department:"
        '
        'cbxLedgerCode
        '
        Appearance67.BackColor = System.Drawing.SystemColors.Window
        Appearance67.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxLedgerCode.DisplayLayout.Appearance = Appearance67
        Me.cbxLedgerCode.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxLedgerCode.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance68.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance68.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance68.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance68.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.Appearance = Appearance68
        Appearance69.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance69
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance70.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance70.BackColor2 = System.Drawing.SystemColors.Control
        Appearance70.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance70.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLedgerCode.DisplayLayout.GroupByBox.PromptAppearance = Appearance70
        Me.cbxLedgerCode.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxLedgerCode.DisplayLayout.MaxRowScrollRegions = 1
        Appearance71.BackColor = System.Drawing.SystemColors.Window
        Appearance71.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveCellAppearance = Appearance71
        Appearance72.BackColor = System.Drawing.SystemColors.Highlight
        Appearance72.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxLedgerCode.DisplayLayout.Override.ActiveRowAppearance = Appearance72
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxLedgerCode.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance73.BackColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.CardAreaAppearance = Appearance73
        Appearance74.BorderColor = System.Drawing.Color.Silver
        Appearance74.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxLedgerCode.DisplayLayout.Override.CellAppearance = Appearance74
        Me.cbxLedgerCode.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxLedgerCode.DisplayLayout.Override.CellPadding = 0
        Appearance75.BackColor = System.Drawing.SystemColors.Control
        Appearance75.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance75.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance75.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance75.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLedgerCode.DisplayLayout.Override.GroupByRowAppearance = Appearance75
        Appearance76.TextHAlignAsString = "Left"
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderAppearance = Appearance76
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxLedgerCode.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance77.BackColor = System.Drawing.SystemColors.Window
        Appearance77.BorderColor = System.Drawing.Color.Silver
        Me.cbxLedgerCode.DisplayLayout.Override.RowAppearance = Appearance77
        Me.cbxLedgerCode.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance78.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxLedgerCode.DisplayLayout.Override.TemplateAddRowAppearance = Appearance78
        Me.cbxLedgerCode.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxLedgerCode.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxLedgerCode.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxLedgerCode.Location = New System.Drawing.Point(133, 272)
        Me.cbxLedgerCode.Name = "cbxLedgerCode"
        Me.cbxLedgerCode.Size = New System.Drawing.Size(192, 22)
        Me.cbxLedgerCode.TabIndex = 13
        UltraToolTipInfo54.ToolTipText = "Select the relevant ledger code from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxLedgerCode, UltraToolTipInfo54)
        '
        'lblLedgerCode
        '
        Appearance79.TextHAlignAsString = "Right"
        Me.lblLedgerCode.Appearance = Appearance79
        Me.lblLedgerCode.Location = New System.Drawing.Point(43, 276)
        Me.lblLedgerCode.Name = "lblLedgerCode"
        Me.lblLedgerCode.Size = New System.Drawing.Size(75, 23)
        Me.lblLedgerCode.TabIndex = 14
        Me.lblLedgerCode.Text = "Ledger Code:"
        '
        'gbxPaymentDetails
        '
        Me.gbxPaymentDetails.Controls.Add(Me.txtTotalPaid)
        Me.gbxPaymentDetails.Controls.Add(Me.lblTotalPaid)
        Me.gbxPaymentDetails.Controls.Add(Me.txtPaymentNotes)
        Me.gbxPaymentDetails.Controls.Add(Me.txtChequeNo)
        Me.gbxPaymentDetails.Controls.Add(Me.lblPaymentNotes)
        Me.gbxPaymentDetails.Controls.Add(Me.optPaymentType)
        Me.gbxPaymentDetails.Location = New System.Drawing.Point(344, 35)
        Me.gbxPaymentDetails.Name = "gbxPaymentDetails"
        Me.gbxPaymentDetails.Size = New System.Drawing.Size(405, 124)
        Me.gbxPaymentDetails.TabIndex = 15
        Me.gbxPaymentDetails.Text = "Payment Details"
        '
        'txtTotalPaid
        '
        Me.txtTotalPaid.Location = New System.Drawing.Point(96, 93)
        Me.txtTotalPaid.Name = "txtTotalPaid"
        Me.txtTotalPaid.Size = New System.Drawing.Size(87, 21)
        Me.txtTotalPaid.TabIndex = 16
        UltraToolTipInfo50.ToolTipText = "Enter the total paid amount"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTotalPaid, UltraToolTipInfo50)
        '
        'lblTotalPaid
        '
        Me.lblTotalPaid.Location = New System.Drawing.Point(17, 97)
        Me.lblTotalPaid.Name = "lblTotalPaid"
        Me.lblTotalPaid.Size = New System.Drawing.Size(73, 21)
        Me.lblTotalPaid.TabIndex = 104
        Me.lblTotalPaid.Text = "Total Paid:"
        '
        'txtPaymentNotes
        '
        Me.txtPaymentNotes.AutoSize = False
        Me.txtPaymentNotes.Location = New System.Drawing.Point(209, 28)
        Me.txtPaymentNotes.Multiline = True
        Me.txtPaymentNotes.Name = "txtPaymentNotes"
        Me.txtPaymentNotes.Size = New System.Drawing.Size(179, 87)
        Me.txtPaymentNotes.TabIndex = 102
        UltraToolTipInfo44.ToolTipText = "Enter the relevant payment notes"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtPaymentNotes, UltraToolTipInfo44)
        '
        'txtChequeNo
        '
        Me.txtChequeNo.Location = New System.Drawing.Point(128, 63)
        Me.txtChequeNo.Name = "txtChequeNo"
        Me.txtChequeNo.Size = New System.Drawing.Size(55, 21)
        Me.txtChequeNo.TabIndex = 101
        UltraToolTipInfo43.ToolTipText = "Enter the cheque number"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtChequeNo, UltraToolTipInfo43)
        Me.txtChequeNo.Visible = False
        '
        'lblPaymentNotes
        '
        Appearance80.TextHAlignAsString = "Right"
        Me.lblPaymentNotes.Appearance = Appearance80
        Me.lblPaymentNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblPaymentNotes.Location = New System.Drawing.Point(113, 31)
        Me.lblPaymentNotes.Name = "lblPaymentNotes"
        Me.lblPaymentNotes.Size = New System.Drawing.Size(87, 16)
        Me.lblPaymentNotes.TabIndex = 100
        Me.lblPaymentNotes.Text = "Payment Notes:"
        '
        'optPaymentType
        '
        Me.optPaymentType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optPaymentType.CheckedIndex = 1
        ValueListItem2.DataValue = CType(0, Byte)
        ValueListItem2.DisplayText = "Cash"
        ValueListItem3.DataValue = CType(5, Byte)
        ValueListItem3.DisplayText = "On Account"
        ValueListItem4.DataValue = CType(1, Byte)
        ValueListItem4.DisplayText = "Cheque"
        Me.optPaymentType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem2, ValueListItem3, ValueListItem4})
        Me.optPaymentType.ItemSpacingVertical = 6
        Me.optPaymentType.Location = New System.Drawing.Point(17, 23)
        Me.optPaymentType.Name = "optPaymentType"
        Me.optPaymentType.Size = New System.Drawing.Size(93, 72)
        Me.optPaymentType.TabIndex = 99
        Me.optPaymentType.Text = "On Account"
        UltraToolTipInfo58.ToolTipText = "Select the relevant payment method"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optPaymentType, UltraToolTipInfo58)
        '
        'txtTotalCost
        '
        Appearance81.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTotalCost.Appearance = Appearance81
        Me.txtTotalCost.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtTotalCost.Location = New System.Drawing.Point(457, 191)
        Me.txtTotalCost.Name = "txtTotalCost"
        Me.txtTotalCost.ReadOnly = True
        Me.txtTotalCost.Size = New System.Drawing.Size(56, 21)
        Me.txtTotalCost.TabIndex = 49
        Me.txtTotalCost.TabStop = False
        Me.txtTotalCost.Text = "£0.00"
        '
        'lblTotalDue
        '
        Appearance82.TextHAlignAsString = "Right"
        Appearance82.TextVAlignAsString = "Middle"
        Me.lblTotalDue.Appearance = Appearance82
        Me.lblTotalDue.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblTotalDue.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalDue.Location = New System.Drawing.Point(371, 190)
        Me.lblTotalDue.Name = "lblTotalDue"
        Me.lblTotalDue.Size = New System.Drawing.Size(80, 24)
        Me.lblTotalDue.TabIndex = 52
        Me.lblTotalDue.Text = "Total Due:"
        '
        'dtpDateCreated
        '
        Me.dtpDateCreated.Location = New System.Drawing.Point(133, 44)
        Me.dtpDateCreated.Name = "dtpDateCreated"
        Me.dtpDateCreated.Size = New System.Drawing.Size(90, 21)
        Me.dtpDateCreated.TabIndex = 53
        UltraToolTipInfo4.ToolTipText = "Enter the relevant tuition credit date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpDateCreated, UltraToolTipInfo4)
        '
        'lblDateCreated
        '
        Appearance83.TextHAlignAsString = "Right"
        Me.lblDateCreated.Appearance = Appearance83
        Me.lblDateCreated.Location = New System.Drawing.Point(58, 47)
        Me.lblDateCreated.Name = "lblDateCreated"
        Me.lblDateCreated.Size = New System.Drawing.Size(59, 23)
        Me.lblDateCreated.TabIndex = 54
        Me.lblDateCreated.Text = "Date:"
        '
        'frmNewPupilTuitionCredit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(781, 493)
        Me.Name = "frmNewPupilTuitionCredit"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Tag = ""
        Me.Text = "New Pupil Tuition Credit"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPupil, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxBillingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nupDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFunding, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxPaymentDetails, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPaymentDetails.ResumeLayout(False)
        Me.gbxPaymentDetails.PerformLayout()
        CType(Me.txtTotalPaid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPaymentNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtChequeNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optPaymentType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTotalCost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpDateCreated, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxPupil As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxBillingType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblFunding As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxFunding As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents nupDuration As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDepartment As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxDepartment As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblLedgerCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxLedgerCode As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents gbxPaymentDetails As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optPaymentType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblPaymentNotes As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtChequeNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents txtPaymentNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTotalPaid As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtTotalPaid As Infragistics.Win.UltraWinEditors.UltraCurrencyEditor
    Friend WithEvents txtTotalCost As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblTotalDue As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDateCreated As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpDateCreated As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor

End Class
