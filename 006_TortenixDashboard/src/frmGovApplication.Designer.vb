<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGovApplication
    Inherits frmEditBase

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
        Dim Appearance42 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance44 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance45 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance47 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance62 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance61 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance59 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance57 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance56 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance51 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ultraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant charge from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ultraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to make the amount of the billing adjustment fixed to the amount of a specifc charge", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ultraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to make the amount of the billing adjustment fixed to the amount of a specifc charge", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim ultraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant charge from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ultraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to make the amount of the billing adjustment fixed to the amount of a specifc charge", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ultraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to make the amount of the billing adjustment fixed to the amount of a specifc charge", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ultraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to make the amount of the billing adjustment fixed to the amount of a specifc charge", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance38 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ultraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant charge from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ultraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the date for when you want the adjustment to be applied", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ultraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to make the amount of the billing adjustment fixed to the amount of a specifc charge", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ultraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the debtor billing adjustment description to be applied as narrative", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim lblAdjustmentDsc_Appearance As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxSchoolType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkSchoolType = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSchool = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkChildOfSchoolAge = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSupportingInformation = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkSchoolReferred = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxSchoolReferred = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.dtpReferredDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkDateReferred = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.txtNotes = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblAdjustmentDsc = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchoolType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchoolType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkChildOfSchoolAge, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSupportingInformation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchoolReferred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchoolReferred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpReferredDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDateReferred, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblAdjustmentDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkDateReferred)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpReferredDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSchoolReferred)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxSchoolReferred)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSupportingInformation)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkChildOfSchoolAge)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSchoolType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxSchoolType)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(777, 255)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxSchoolType
        '
        Appearance42.BackColor = System.Drawing.SystemColors.Window
        Appearance42.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSchoolType.DisplayLayout.Appearance = Appearance42
        Me.cbxSchoolType.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSchoolType.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance44.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance44.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance44.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance44.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolType.DisplayLayout.GroupByBox.Appearance = Appearance44
        Appearance45.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolType.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance45
        Me.cbxSchoolType.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance47.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance47.BackColor2 = System.Drawing.SystemColors.Control
        Appearance47.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance47.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolType.DisplayLayout.GroupByBox.PromptAppearance = Appearance47
        Me.cbxSchoolType.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSchoolType.DisplayLayout.MaxRowScrollRegions = 1
        Appearance62.BackColor = System.Drawing.SystemColors.Window
        Appearance62.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSchoolType.DisplayLayout.Override.ActiveCellAppearance = Appearance62
        Appearance61.BackColor = System.Drawing.SystemColors.Highlight
        Appearance61.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSchoolType.DisplayLayout.Override.ActiveRowAppearance = Appearance61
        Me.cbxSchoolType.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSchoolType.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance59.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolType.DisplayLayout.Override.CardAreaAppearance = Appearance59
        Appearance57.BorderColor = System.Drawing.Color.Silver
        Appearance57.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSchoolType.DisplayLayout.Override.CellAppearance = Appearance57
        Me.cbxSchoolType.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxSchoolType.DisplayLayout.Override.CellPadding = 0
        Appearance56.BackColor = System.Drawing.SystemColors.Control
        Appearance56.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance56.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance56.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance56.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolType.DisplayLayout.Override.GroupByRowAppearance = Appearance56
        Appearance51.TextHAlignAsString = "Left"
        Me.cbxSchoolType.DisplayLayout.Override.HeaderAppearance = Appearance51
        Me.cbxSchoolType.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxSchoolType.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.Color.Silver
        Me.cbxSchoolType.DisplayLayout.Override.RowAppearance = Appearance3
        Me.cbxSchoolType.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSchoolType.DisplayLayout.Override.TemplateAddRowAppearance = Appearance4
        Me.cbxSchoolType.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSchoolType.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSchoolType.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSchoolType.Location = New System.Drawing.Point(155, 41)
        Me.cbxSchoolType.Name = "cbxSchoolType"
        Me.cbxSchoolType.Size = New System.Drawing.Size(173, 22)
        Me.cbxSchoolType.TabIndex = 15
        ultraToolTipInfo3.ToolTipText = "Select the relevant charge from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchoolType, ultraToolTipInfo3)
        '
        'chkSchoolType
        '
        Me.chkSchoolType.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSchoolType.Checked = True
        Me.chkSchoolType.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSchoolType.Location = New System.Drawing.Point(55, 41)
        Me.chkSchoolType.Name = "chkSchoolType"
        Me.chkSchoolType.Size = New System.Drawing.Size(89, 20)
        Me.chkSchoolType.TabIndex = 33
        Me.chkSchoolType.Text = "School Type:"
        ultraToolTipInfo4.ToolTipText = "Tick to make the amount of the billing adjustment fixed to the amount of a specif" & _
    "c charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSchoolType, ultraToolTipInfo4)
        '
        'chkSchool
        '
        Me.chkSchool.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSchool.Checked = True
        Me.chkSchool.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSchool.Location = New System.Drawing.Point(55, 69)
        Me.chkSchool.Name = "chkSchool"
        Me.chkSchool.Size = New System.Drawing.Size(89, 20)
        Me.chkSchool.TabIndex = 35
        Me.chkSchool.Text = "School:"
        ultraToolTipInfo5.ToolTipText = "Tick to make the amount of the billing adjustment fixed to the amount of a specif" & _
    "c charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSchool, ultraToolTipInfo5)
        '
        'cbxSchool
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSchool.DisplayLayout.Appearance = Appearance1
        Me.cbxSchool.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSchool.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchool.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchool.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance5
        Me.cbxSchool.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance6.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance6.BackColor2 = System.Drawing.SystemColors.Control
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchool.DisplayLayout.GroupByBox.PromptAppearance = Appearance6
        Me.cbxSchool.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSchool.DisplayLayout.MaxRowScrollRegions = 1
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSchool.DisplayLayout.Override.ActiveCellAppearance = Appearance7
        Appearance8.BackColor = System.Drawing.SystemColors.Highlight
        Appearance8.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSchool.DisplayLayout.Override.ActiveRowAppearance = Appearance8
        Me.cbxSchool.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSchool.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSchool.DisplayLayout.Override.CardAreaAppearance = Appearance9
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Appearance10.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSchool.DisplayLayout.Override.CellAppearance = Appearance10
        Me.cbxSchool.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxSchool.DisplayLayout.Override.CellPadding = 0
        Appearance11.BackColor = System.Drawing.SystemColors.Control
        Appearance11.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance11.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance11.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchool.DisplayLayout.Override.GroupByRowAppearance = Appearance11
        Appearance12.TextHAlignAsString = "Left"
        Me.cbxSchool.DisplayLayout.Override.HeaderAppearance = Appearance12
        Me.cbxSchool.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxSchool.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.Color.Silver
        Me.cbxSchool.DisplayLayout.Override.RowAppearance = Appearance13
        Me.cbxSchool.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSchool.DisplayLayout.Override.TemplateAddRowAppearance = Appearance14
        Me.cbxSchool.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSchool.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSchool.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSchool.Location = New System.Drawing.Point(155, 69)
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.Size = New System.Drawing.Size(173, 22)
        Me.cbxSchool.TabIndex = 34
        ultraToolTipInfo6.ToolTipText = "Select the relevant charge from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchool, ultraToolTipInfo6)
        '
        'chkChildOfSchoolAge
        '
        Me.chkChildOfSchoolAge.Checked = True
        Me.chkChildOfSchoolAge.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkChildOfSchoolAge.Location = New System.Drawing.Point(155, 106)
        Me.chkChildOfSchoolAge.Name = "chkChildOfSchoolAge"
        Me.chkChildOfSchoolAge.Size = New System.Drawing.Size(173, 20)
        Me.chkChildOfSchoolAge.TabIndex = 36
        Me.chkChildOfSchoolAge.Text = "Child of School Age"
        ultraToolTipInfo7.ToolTipText = "Tick to make the amount of the billing adjustment fixed to the amount of a specif" & _
    "c charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkChildOfSchoolAge, ultraToolTipInfo7)
        '
        'chkSupportingInformation
        '
        Me.chkSupportingInformation.Checked = True
        Me.chkSupportingInformation.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSupportingInformation.Location = New System.Drawing.Point(155, 132)
        Me.chkSupportingInformation.Name = "chkSupportingInformation"
        Me.chkSupportingInformation.Size = New System.Drawing.Size(173, 20)
        Me.chkSupportingInformation.TabIndex = 37
        Me.chkSupportingInformation.Text = "Supporting Information"
        ultraToolTipInfo8.ToolTipText = "Tick to make the amount of the billing adjustment fixed to the amount of a specif" & _
    "c charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSupportingInformation, ultraToolTipInfo8)
        '
        'chkSchoolReferred
        '
        Me.chkSchoolReferred.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSchoolReferred.Checked = True
        Me.chkSchoolReferred.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSchoolReferred.Location = New System.Drawing.Point(19, 158)
        Me.chkSchoolReferred.Name = "chkSchoolReferred"
        Me.chkSchoolReferred.Size = New System.Drawing.Size(125, 20)
        Me.chkSchoolReferred.TabIndex = 39
        Me.chkSchoolReferred.Text = "School Referred To:"
        ultraToolTipInfo9.ToolTipText = "Tick to make the amount of the billing adjustment fixed to the amount of a specif" & _
    "c charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSchoolReferred, ultraToolTipInfo9)
        '
        'cbxSchoolReferred
        '
        Appearance15.BackColor = System.Drawing.SystemColors.Window
        Appearance15.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSchoolReferred.DisplayLayout.Appearance = Appearance15
        Me.cbxSchoolReferred.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSchoolReferred.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance16.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolReferred.DisplayLayout.GroupByBox.Appearance = Appearance16
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolReferred.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance17
        Me.cbxSchoolReferred.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance18.BackColor2 = System.Drawing.SystemColors.Control
        Appearance18.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance18.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchoolReferred.DisplayLayout.GroupByBox.PromptAppearance = Appearance18
        Me.cbxSchoolReferred.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSchoolReferred.DisplayLayout.MaxRowScrollRegions = 1
        Appearance19.BackColor = System.Drawing.SystemColors.Window
        Appearance19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSchoolReferred.DisplayLayout.Override.ActiveCellAppearance = Appearance19
        Appearance20.BackColor = System.Drawing.SystemColors.Highlight
        Appearance20.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSchoolReferred.DisplayLayout.Override.ActiveRowAppearance = Appearance20
        Me.cbxSchoolReferred.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSchoolReferred.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolReferred.DisplayLayout.Override.CardAreaAppearance = Appearance21
        Appearance22.BorderColor = System.Drawing.Color.Silver
        Appearance22.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSchoolReferred.DisplayLayout.Override.CellAppearance = Appearance22
        Me.cbxSchoolReferred.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxSchoolReferred.DisplayLayout.Override.CellPadding = 0
        Appearance38.BackColor = System.Drawing.SystemColors.Control
        Appearance38.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance38.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance38.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance38.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchoolReferred.DisplayLayout.Override.GroupByRowAppearance = Appearance38
        Appearance23.TextHAlignAsString = "Left"
        Me.cbxSchoolReferred.DisplayLayout.Override.HeaderAppearance = Appearance23
        Me.cbxSchoolReferred.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxSchoolReferred.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BorderColor = System.Drawing.Color.Silver
        Me.cbxSchoolReferred.DisplayLayout.Override.RowAppearance = Appearance24
        Me.cbxSchoolReferred.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSchoolReferred.DisplayLayout.Override.TemplateAddRowAppearance = Appearance25
        Me.cbxSchoolReferred.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSchoolReferred.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSchoolReferred.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSchoolReferred.Location = New System.Drawing.Point(155, 158)
        Me.cbxSchoolReferred.Name = "cbxSchoolReferred"
        Me.cbxSchoolReferred.Size = New System.Drawing.Size(173, 22)
        Me.cbxSchoolReferred.TabIndex = 38
        ultraToolTipInfo1.ToolTipText = "Select the relevant charge from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchoolReferred, ultraToolTipInfo1)
        '
        'dtpReferredDate
        '
        Me.dtpReferredDate.DateTime = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtpReferredDate.Location = New System.Drawing.Point(155, 186)
        Me.dtpReferredDate.Name = "dtpReferredDate"
        Me.dtpReferredDate.Size = New System.Drawing.Size(105, 21)
        Me.dtpReferredDate.TabIndex = 41
        ultraToolTipInfo2.ToolTipText = "Enter the date for when you want the adjustment to be applied"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpReferredDate, ultraToolTipInfo2)
        Me.dtpReferredDate.Value = New Date(1753, 1, 1, 0, 0, 0, 0)
        '
        'chkDateReferred
        '
        Me.chkDateReferred.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDateReferred.Checked = True
        Me.chkDateReferred.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDateReferred.Location = New System.Drawing.Point(43, 187)
        Me.chkDateReferred.Name = "chkDateReferred"
        Me.chkDateReferred.Size = New System.Drawing.Size(101, 20)
        Me.chkDateReferred.TabIndex = 42
        Me.chkDateReferred.Text = "Date Referred:"
        ultraToolTipInfo10.ToolTipText = "Tick to make the amount of the billing adjustment fixed to the amount of a specif" & _
    "c charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDateReferred, ultraToolTipInfo10)
        '
        'txtNotes
        '
        Me.txtNotes.Location = New System.Drawing.Point(439, 37)
        Me.txtNotes.Multiline = True
        Me.txtNotes.Name = "txtNotes"
        Me.txtNotes.Size = New System.Drawing.Size(227, 170)
        Me.txtNotes.TabIndex = 44
        ultraToolTipInfo11.ToolTipText = "Enter the debtor billing adjustment description to be applied as narrative"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtNotes, ultraToolTipInfo11)
        '
        'lblAdjustmentDsc
        '
        lblAdjustmentDsc_Appearance.TextHAlignAsString = "Right"
        Me.lblAdjustmentDsc.Appearance = lblAdjustmentDsc_Appearance
        Me.lblAdjustmentDsc.Location = New System.Drawing.Point(358, 41)
        Me.lblAdjustmentDsc.Name = "lblAdjustmentDsc"
        Me.lblAdjustmentDsc.Size = New System.Drawing.Size(75, 17)
        Me.lblAdjustmentDsc.TabIndex = 43
        Me.lblAdjustmentDsc.Text = "Notes:"
        '
        'frmGovApplication
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(777, 442)
        Me.Name = "frmGovApplication"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Governor Application"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchoolType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchoolType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkChildOfSchoolAge, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSupportingInformation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchoolReferred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchoolReferred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpReferredDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDateReferred, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbxSchoolType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkSchoolType As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSchoolReferred As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxSchoolReferred As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkSupportingInformation As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkChildOfSchoolAge As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkSchool As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxSchool As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkDateReferred As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dtpReferredDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents txtNotes As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblAdjustmentDsc As Infragistics.Win.Misc.UltraLabel
End Class
