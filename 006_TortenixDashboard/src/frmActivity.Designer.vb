<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmActivity
    Inherits frmRecordCardBase

    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblActivityGroup As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxActivityGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents txtActivityDsc As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Default Subject", Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Subject", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Ledger Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity Group", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Ledger Code", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Activity Group", Infragistics.Win.DefaultableBoolean.[Default])
        Me.lblActivityGroup = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxActivityGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.txtActivityDsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel()
        Me.chkDefaultSubject = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxDefaultSubject = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxLedgerCode = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblLedgerCode = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxDiscipline = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblDiscipline = New Infragistics.Win.Misc.UltraLabel()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtActivityDsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkDefaultSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDefaultSubject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxDiscipline, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblDiscipline)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxDiscipline)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblLedgerCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxLedgerCode)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxDefaultSubject)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkDefaultSubject)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblActivityGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivityGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.txtActivityDsc)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(644, 201)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'lblActivityGroup
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblActivityGroup.Appearance = Appearance1
        Me.lblActivityGroup.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblActivityGroup.Location = New System.Drawing.Point(78, 71)
        Me.lblActivityGroup.Name = "lblActivityGroup"
        Me.lblActivityGroup.Size = New System.Drawing.Size(100, 23)
        Me.lblActivityGroup.TabIndex = 0
        Me.lblActivityGroup.Text = "Activity Group:"
        UltraToolTipInfo1.ToolTipTextFormatted = "Select the Activity Group that<br/> this Activity belongs to. Activity <br/>Groups " &
    "need to be set up before <br/>Activities."
        UltraToolTipInfo1.ToolTipTitle = "Activity Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblActivityGroup, UltraToolTipInfo1)
        '
        'cbxActivityGroup
        '
        Me.cbxActivityGroup.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxActivityGroup.LimitToList = True
        Me.cbxActivityGroup.Location = New System.Drawing.Point(184, 71)
        Me.cbxActivityGroup.MaxDropDownItems = 10
        Me.cbxActivityGroup.Name = "cbxActivityGroup"
        Me.cbxActivityGroup.Size = New System.Drawing.Size(200, 22)
        Me.cbxActivityGroup.TabIndex = 1
        UltraToolTipInfo2.ToolTipTextFormatted = "Select the Activity Group that<br/> this Activity belongs to. Activity <br/>Groups " &
    "need to be set up before <br/>Activities."
        UltraToolTipInfo2.ToolTipTitle = "Activity Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityGroup, UltraToolTipInfo2)
        '
        'txtActivityDsc
        '
        Me.PadlockExtender1.SetEnablePadlock(Me.txtActivityDsc, Tortenix.CoreV4.EnableType.[Default])
        Me.txtActivityDsc.Location = New System.Drawing.Point(184, 36)
        Me.txtActivityDsc.MaxLength = 30
        Me.txtActivityDsc.Name = "txtActivityDsc"
        Me.PadlockExtender1.SetPadlockMargin(Me.txtActivityDsc, 2)
        Me.txtActivityDsc.Size = New System.Drawing.Size(200, 21)
        Me.txtActivityDsc.TabIndex = 0
        UltraToolTipInfo3.ToolTipTextFormatted = "Select the Activity from the menu"
        UltraToolTipInfo3.ToolTipTitle = "Activity"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtActivityDsc, UltraToolTipInfo3)
        '
        'Label1
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.Label1.Appearance = Appearance2
        Me.Label1.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(78, 40)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Activity:"
        UltraToolTipInfo4.ToolTipTextFormatted = "Type the name of the Activity"
        UltraToolTipInfo4.ToolTipTitle = "Activity"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.Label1, UltraToolTipInfo4)
        '
        'chkDefaultSubject
        '
        Me.chkDefaultSubject.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkDefaultSubject.Location = New System.Drawing.Point(80, 101)
        Me.chkDefaultSubject.Name = "chkDefaultSubject"
        Me.chkDefaultSubject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDefaultSubject.Size = New System.Drawing.Size(98, 20)
        Me.chkDefaultSubject.TabIndex = 2
        Me.chkDefaultSubject.Text = "Default Subject"
        UltraToolTipInfo5.ToolTipTextFormatted = "Tick this box to select a Default<br/>Subject for this Activity."
        UltraToolTipInfo5.ToolTipTitle = "Default Subject"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkDefaultSubject, UltraToolTipInfo5)
        '
        'cbxDefaultSubject
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxDefaultSubject.DisplayLayout.Appearance = Appearance3
        Me.cbxDefaultSubject.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxDefaultSubject.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDefaultSubject.DisplayLayout.GroupByBox.Appearance = Appearance4
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDefaultSubject.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance5
        Me.cbxDefaultSubject.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance6.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance6.BackColor2 = System.Drawing.SystemColors.Control
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxDefaultSubject.DisplayLayout.GroupByBox.PromptAppearance = Appearance6
        Me.cbxDefaultSubject.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxDefaultSubject.DisplayLayout.MaxRowScrollRegions = 1
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxDefaultSubject.DisplayLayout.Override.ActiveCellAppearance = Appearance7
        Appearance8.BackColor = System.Drawing.SystemColors.Highlight
        Appearance8.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxDefaultSubject.DisplayLayout.Override.ActiveRowAppearance = Appearance8
        Me.cbxDefaultSubject.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxDefaultSubject.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Me.cbxDefaultSubject.DisplayLayout.Override.CardAreaAppearance = Appearance9
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Appearance10.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxDefaultSubject.DisplayLayout.Override.CellAppearance = Appearance10
        Me.cbxDefaultSubject.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxDefaultSubject.DisplayLayout.Override.CellPadding = 0
        Appearance11.BackColor = System.Drawing.SystemColors.Control
        Appearance11.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance11.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance11.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxDefaultSubject.DisplayLayout.Override.GroupByRowAppearance = Appearance11
        Appearance12.TextHAlignAsString = "Left"
        Me.cbxDefaultSubject.DisplayLayout.Override.HeaderAppearance = Appearance12
        Me.cbxDefaultSubject.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxDefaultSubject.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.Color.Silver
        Me.cbxDefaultSubject.DisplayLayout.Override.RowAppearance = Appearance13
        Me.cbxDefaultSubject.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxDefaultSubject.DisplayLayout.Override.TemplateAddRowAppearance = Appearance14
        Me.cbxDefaultSubject.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxDefaultSubject.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxDefaultSubject.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxDefaultSubject.Location = New System.Drawing.Point(184, 100)
        Me.cbxDefaultSubject.Name = "cbxDefaultSubject"
        Me.cbxDefaultSubject.Size = New System.Drawing.Size(200, 22)
        Me.cbxDefaultSubject.TabIndex = 3
        UltraToolTipInfo6.ToolTipTextFormatted = "Select the subject that you <br/>want to be the default <br/>subject for this activ" &
    "ity.<br/>"
        UltraToolTipInfo6.ToolTipTitle = "Subject"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDefaultSubject, UltraToolTipInfo6)
        Me.cbxDefaultSubject.Visible = False
        '
        'cbxLedgerCode
        '
        Me.cbxLedgerCode.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxLedgerCode.LimitToList = True
        Me.cbxLedgerCode.Location = New System.Drawing.Point(184, 128)
        Me.cbxLedgerCode.MaxDropDownItems = 10
        Me.cbxLedgerCode.Name = "cbxLedgerCode"
        Me.cbxLedgerCode.Size = New System.Drawing.Size(200, 22)
        Me.cbxLedgerCode.TabIndex = 6
        UltraToolTipInfo7.ToolTipTextFormatted = "Tick this box to assign a Ledger <br/>Code to this Activity"
        UltraToolTipInfo7.ToolTipTitle = "Ledger Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxLedgerCode, UltraToolTipInfo7)
        '
        'lblLedgerCode
        '
        Appearance15.TextHAlignAsString = "Right"
        Me.lblLedgerCode.Appearance = Appearance15
        Me.lblLedgerCode.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblLedgerCode.Location = New System.Drawing.Point(78, 128)
        Me.lblLedgerCode.Name = "lblLedgerCode"
        Me.lblLedgerCode.Size = New System.Drawing.Size(100, 23)
        Me.lblLedgerCode.TabIndex = 7
        Me.lblLedgerCode.Text = "Ledger Code:"
        UltraToolTipInfo8.ToolTipTextFormatted = "Select the Activity Group that<br/> this Activity belongs to. Activity <br/>Groups " &
    "need to be set up before <br/>Activities."
        UltraToolTipInfo8.ToolTipTitle = "Activity Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblLedgerCode, UltraToolTipInfo8)
        '
        'cbxDiscipline
        '
        Me.cbxDiscipline.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxDiscipline.LimitToList = True
        Me.cbxDiscipline.Location = New System.Drawing.Point(184, 157)
        Me.cbxDiscipline.MaxDropDownItems = 10
        Me.cbxDiscipline.Name = "cbxDiscipline"
        Me.cbxDiscipline.Size = New System.Drawing.Size(200, 22)
        Me.cbxDiscipline.TabIndex = 8
        UltraToolTipInfo9.ToolTipTextFormatted = "Tick this box to assign a Ledger <br/>Code to this Activity"
        UltraToolTipInfo9.ToolTipTitle = "Ledger Code"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxDiscipline, UltraToolTipInfo9)
        '
        'lblDiscipline
        '
        Appearance16.TextHAlignAsString = "Right"
        Me.lblDiscipline.Appearance = Appearance16
        Me.lblDiscipline.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblDiscipline.Location = New System.Drawing.Point(78, 160)
        Me.lblDiscipline.Name = "lblDiscipline"
        Me.lblDiscipline.Size = New System.Drawing.Size(100, 23)
        Me.lblDiscipline.TabIndex = 9
        Me.lblDiscipline.Text = "Discipline:"
        UltraToolTipInfo10.ToolTipTextFormatted = "Select the Activity Group that<br/> this Activity belongs to. Activity <br/>Groups " &
    "need to be set up before <br/>Activities."
        UltraToolTipInfo10.ToolTipTitle = "Activity Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDiscipline, UltraToolTipInfo10)
        '
        'frmActivity
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(644, 390)
        Me.Name = "frmActivity"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Activities"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtActivityDsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkDefaultSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDefaultSubject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLedgerCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxDiscipline, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chkDefaultSubject As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxDefaultSubject As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxLedgerCode As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblLedgerCode As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblDiscipline As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxDiscipline As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
