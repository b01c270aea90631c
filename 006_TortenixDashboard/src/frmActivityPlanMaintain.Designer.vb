<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmActivityPlanMaintain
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter a description of the activity plan", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant activity from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Charge by Pupil", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Charge", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Charge by Pupil", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Charge by time", Infragistics.Win.DefaultableBoolean.[Default])
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmActivityPlanMaintain))
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to auto diarise the activity plan", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.lblTeacherDuration = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.txtActivityPlanDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.cbxActivity = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblTitle = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblProvisionType = New Infragistics.Win.Misc.UltraLabel()
        Me.rdoByPupilPayer = New System.Windows.Forms.RadioButton()
        Me.cbxActivityRateSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.rdoByPupil = New System.Windows.Forms.RadioButton()
        Me.rdoByTime = New System.Windows.Forms.RadioButton()
        Me.pnlPayment = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.TortenixVenue1 = New Tortenix.Dashboard.TortenixVenue()
        Me.chkAutoDiarise = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.lblCustomerOrderNo = New Infragistics.Win.Misc.UltraLabel()
        Me.txtCustomerOrderNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.lblBillingType = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtActivityPlanDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRateSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlPayment.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.chkAutoDiarise, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCustomerOrderNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblBillingType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel4)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtCustomerOrderNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblCustomerOrderNo)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkAutoDiarise)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Panel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlPayment)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProvisionType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel3)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblTitle)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblTeacherDuration)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivity)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtActivityPlanDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(837, 353)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblTeacherDuration
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblTeacherDuration.Appearance = Appearance1
        Me.lblTeacherDuration.Location = New System.Drawing.Point(19, 96)
        Me.lblTeacherDuration.Name = "lblTeacherDuration"
        Me.lblTeacherDuration.Size = New System.Drawing.Size(143, 16)
        Me.lblTeacherDuration.TabIndex = 10
        Me.lblTeacherDuration.Text = "Activity Plan Description:"
        '
        'UltraLabel1
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance2
        Me.UltraLabel1.Location = New System.Drawing.Point(19, 124)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(143, 16)
        Me.UltraLabel1.TabIndex = 11
        Me.UltraLabel1.Text = "Activity:"
        '
        'txtActivityPlanDsc
        '
        Me.txtActivityPlanDsc.Location = New System.Drawing.Point(168, 91)
        Me.txtActivityPlanDsc.MaxLength = 50
        Me.txtActivityPlanDsc.Name = "txtActivityPlanDsc"
        Me.txtActivityPlanDsc.Size = New System.Drawing.Size(270, 21)
        Me.txtActivityPlanDsc.TabIndex = 16
        UltraToolTipInfo2.ToolTipText = "Enter a description of the activity plan"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtActivityPlanDsc, UltraToolTipInfo2)
        '
        'cbxActivity
        '
        Me.cbxActivity.Location = New System.Drawing.Point(168, 118)
        Me.cbxActivity.Name = "cbxActivity"
        Me.cbxActivity.Size = New System.Drawing.Size(221, 22)
        Me.cbxActivity.TabIndex = 18
        UltraToolTipInfo1.ToolTipText = "Select the relevant activity from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivity, UltraToolTipInfo1)
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(65, 13)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(420, 23)
        Me.lblTitle.TabIndex = 88
        Me.lblTitle.Text = "Title"
        '
        'UltraLabel3
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance8
        Me.UltraLabel3.Location = New System.Drawing.Point(19, 44)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(143, 16)
        Me.UltraLabel3.TabIndex = 90
        Me.UltraLabel3.Text = "Provision Type:"
        '
        'lblProvisionType
        '
        Appearance3.TextHAlignAsString = "Left"
        Me.lblProvisionType.Appearance = Appearance3
        Me.lblProvisionType.Location = New System.Drawing.Point(167, 44)
        Me.lblProvisionType.Name = "lblProvisionType"
        Me.lblProvisionType.Size = New System.Drawing.Size(244, 16)
        Me.lblProvisionType.TabIndex = 91
        Me.lblProvisionType.Text = "ProvisionTypeDsc"
        '
        'rdoByPupilPayer
        '
        Me.rdoByPupilPayer.AutoSize = True
        Me.rdoByPupilPayer.Checked = True
        Me.rdoByPupilPayer.Location = New System.Drawing.Point(14, 17)
        Me.rdoByPupilPayer.Name = "rdoByPupilPayer"
        Me.rdoByPupilPayer.Size = New System.Drawing.Size(192, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByPupilPayer, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoByPupilPayer.TabIndex = 42
        Me.rdoByPupilPayer.TabStop = True
        Me.rdoByPupilPayer.Text = "Charge a Pupil Payer for each Pupil"
        UltraToolTipInfo3.ToolTipTextFormatted = "If this a charge will<br/>apply to each pupil<br/>within this activity,&edsp;<br/>c" & _
    "hoose this option.<br/>"
        UltraToolTipInfo3.ToolTipTitle = "Charge by Pupil"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByPupilPayer, UltraToolTipInfo3)
        Me.rdoByPupilPayer.UseVisualStyleBackColor = True
        '
        'cbxActivityRateSchool
        '
        Appearance30.BackColor = System.Drawing.SystemColors.Window
        Appearance30.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxActivityRateSchool.DisplayLayout.Appearance = Appearance30
        Me.cbxActivityRateSchool.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxActivityRateSchool.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance5.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance5.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance5.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance5.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRateSchool.DisplayLayout.GroupByBox.Appearance = Appearance5
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRateSchool.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance6
        Me.cbxActivityRateSchool.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance7.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance7.BackColor2 = System.Drawing.SystemColors.Control
        Appearance7.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance7.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxActivityRateSchool.DisplayLayout.GroupByBox.PromptAppearance = Appearance7
        Me.cbxActivityRateSchool.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxActivityRateSchool.DisplayLayout.MaxRowScrollRegions = 1
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Appearance9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxActivityRateSchool.DisplayLayout.Override.ActiveCellAppearance = Appearance9
        Appearance10.BackColor = System.Drawing.SystemColors.Highlight
        Appearance10.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxActivityRateSchool.DisplayLayout.Override.ActiveRowAppearance = Appearance10
        Me.cbxActivityRateSchool.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxActivityRateSchool.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRateSchool.DisplayLayout.Override.CardAreaAppearance = Appearance11
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Appearance12.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxActivityRateSchool.DisplayLayout.Override.CellAppearance = Appearance12
        Me.cbxActivityRateSchool.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxActivityRateSchool.DisplayLayout.Override.CellPadding = 0
        Appearance13.BackColor = System.Drawing.SystemColors.Control
        Appearance13.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance13.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance13.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance13.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxActivityRateSchool.DisplayLayout.Override.GroupByRowAppearance = Appearance13
        Appearance14.TextHAlignAsString = "Left"
        Me.cbxActivityRateSchool.DisplayLayout.Override.HeaderAppearance = Appearance14
        Me.cbxActivityRateSchool.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxActivityRateSchool.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance17.BackColor = System.Drawing.SystemColors.Window
        Appearance17.BorderColor = System.Drawing.Color.Silver
        Me.cbxActivityRateSchool.DisplayLayout.Override.RowAppearance = Appearance17
        Me.cbxActivityRateSchool.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance15.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxActivityRateSchool.DisplayLayout.Override.TemplateAddRowAppearance = Appearance15
        Me.cbxActivityRateSchool.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxActivityRateSchool.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxActivityRateSchool.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxActivityRateSchool.LimitToList = True
        Me.cbxActivityRateSchool.Location = New System.Drawing.Point(244, 58)
        Me.cbxActivityRateSchool.Name = "cbxActivityRateSchool"
        Me.cbxActivityRateSchool.Size = New System.Drawing.Size(257, 22)
        Me.cbxActivityRateSchool.TabIndex = 41
        UltraToolTipInfo4.ToolTipTextFormatted = "Select a charge<br/> for this activity."
        UltraToolTipInfo4.ToolTipTitle = "Charge"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityRateSchool, UltraToolTipInfo4)
        '
        'rdoByPupil
        '
        Me.rdoByPupil.AutoSize = True
        Me.rdoByPupil.Location = New System.Drawing.Point(14, 40)
        Me.rdoByPupil.Name = "rdoByPupil"
        Me.rdoByPupil.Size = New System.Drawing.Size(163, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByPupil, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoByPupil.TabIndex = 39
        Me.rdoByPupil.Text = "Charge School for each Pupil"
        UltraToolTipInfo5.ToolTipTextFormatted = "If this a charge will<br/>apply to each pupil<br/>within this activity,&edsp;<br/>c" & _
    "hoose this option.<br/>"
        UltraToolTipInfo5.ToolTipTitle = "Charge by Pupil"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByPupil, UltraToolTipInfo5)
        Me.rdoByPupil.UseVisualStyleBackColor = True
        '
        'rdoByTime
        '
        Me.rdoByTime.AutoSize = True
        Me.rdoByTime.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.rdoByTime.Location = New System.Drawing.Point(14, 63)
        Me.rdoByTime.Name = "rdoByTime"
        Me.rdoByTime.Size = New System.Drawing.Size(221, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoByTime, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[True]))
        Me.rdoByTime.TabIndex = 35
        Me.rdoByTime.Text = "Charge School for Teacher(s) at a rate of "
        UltraToolTipInfo6.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo3.ToolTipTextFormatted")
        UltraToolTipInfo6.ToolTipTitle = "Charge by time"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoByTime, UltraToolTipInfo6)
        Me.rdoByTime.UseVisualStyleBackColor = True
        '
        'pnlPayment
        '
        Me.pnlPayment.Controls.Add(Me.rdoByPupilPayer)
        Me.pnlPayment.Controls.Add(Me.rdoByTime)
        Me.pnlPayment.Controls.Add(Me.rdoByPupil)
        Me.pnlPayment.Controls.Add(Me.cbxActivityRateSchool)
        Me.pnlPayment.Location = New System.Drawing.Point(19, 200)
        Me.pnlPayment.Name = "pnlPayment"
        Me.pnlPayment.Size = New System.Drawing.Size(514, 147)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlPayment, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlPayment.TabIndex = 92
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TortenixVenue1)
        Me.Panel1.Location = New System.Drawing.Point(444, 77)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(341, 80)
        Me.InboxControlStyler1.SetStyleSettings(Me.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Panel1.TabIndex = 94
        '
        'TortenixVenue1
        '
        Me.TortenixVenue1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TortenixVenue1.Location = New System.Drawing.Point(0, 0)
        Me.TortenixVenue1.Name = "TortenixVenue1"
        Me.TortenixVenue1.SelectedVenueDsc = ""
        Me.TortenixVenue1.SelectedVenueRoom = CType(Nothing, System.Nullable(Of System.Guid))
        Me.TortenixVenue1.SelectedVenueType = "S"
        Me.TortenixVenue1.SelectedVenueTypeId = New System.Nullable(Of System.Guid)(CType(Nothing, System.Guid))
        Me.TortenixVenue1.Size = New System.Drawing.Size(341, 80)
        Me.TortenixVenue1.TabIndex = 0
        Me.TortenixVenue1.VenueOptional = False
        '
        'chkAutoDiarise
        '
        Me.chkAutoDiarise.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkAutoDiarise.Location = New System.Drawing.Point(94, 146)
        Me.chkAutoDiarise.Name = "chkAutoDiarise"
        Me.chkAutoDiarise.Size = New System.Drawing.Size(88, 20)
        Me.chkAutoDiarise.TabIndex = 95
        Me.chkAutoDiarise.Text = "Auto Diarise"
        UltraToolTipInfo12.ToolTipText = "Tick to auto diarise the activity plan"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkAutoDiarise, UltraToolTipInfo12)
        '
        'lblCustomerOrderNo
        '
        Appearance33.TextHAlignAsString = "Right"
        Me.lblCustomerOrderNo.Appearance = Appearance33
        Me.lblCustomerOrderNo.Location = New System.Drawing.Point(46, 174)
        Me.lblCustomerOrderNo.Name = "lblCustomerOrderNo"
        Me.lblCustomerOrderNo.Size = New System.Drawing.Size(116, 23)
        Me.lblCustomerOrderNo.TabIndex = 96
        Me.lblCustomerOrderNo.Text = "Customer Order No:"
        '
        'txtCustomerOrderNo
        '
        Me.txtCustomerOrderNo.Location = New System.Drawing.Point(168, 170)
        Me.txtCustomerOrderNo.Name = "txtCustomerOrderNo"
        Me.txtCustomerOrderNo.Size = New System.Drawing.Size(270, 21)
        Me.txtCustomerOrderNo.TabIndex = 97
        '
        'lblBillingType
        '
        Appearance23.TextHAlignAsString = "Left"
        Me.lblBillingType.Appearance = Appearance23
        Me.lblBillingType.Location = New System.Drawing.Point(167, 66)
        Me.lblBillingType.Name = "lblBillingType"
        Me.lblBillingType.Size = New System.Drawing.Size(244, 16)
        Me.lblBillingType.TabIndex = 99
        Me.lblBillingType.Text = "BillingTypeDsc"
        '
        'UltraLabel4
        '
        Appearance28.TextHAlignAsString = "Right"
        Me.UltraLabel4.Appearance = Appearance28
        Me.UltraLabel4.Location = New System.Drawing.Point(19, 66)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(143, 16)
        Me.UltraLabel4.TabIndex = 98
        Me.UltraLabel4.Text = "Billing Type:"
        '
        'frmActivityPlanMaintain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(837, 540)
        Me.Name = "frmActivityPlanMaintain"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Activity Plan"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtActivityPlanDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRateSchool, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlPayment.ResumeLayout(False)
        Me.pnlPayment.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.chkAutoDiarise, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCustomerOrderNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblTeacherDuration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtActivityPlanDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents cbxActivity As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTitle As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblProvisionType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents rdoByPupilPayer As System.Windows.Forms.RadioButton
    Friend WithEvents cbxActivityRateSchool As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents rdoByPupil As System.Windows.Forms.RadioButton
    Friend WithEvents rdoByTime As System.Windows.Forms.RadioButton
    Friend WithEvents pnlPayment As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TortenixVenue1 As Tortenix.Dashboard.TortenixVenue
    Friend WithEvents chkAutoDiarise As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents txtCustomerOrderNo As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents lblCustomerOrderNo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblBillingType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
End Class
