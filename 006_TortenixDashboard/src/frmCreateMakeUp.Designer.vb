<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreateMakeUp
    Inherits Tortenix.Dashboard.frmEditBase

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
        Dim Appearance102 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance103 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance104 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance105 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance106 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance107 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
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
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant task result for why the original session was not delivered", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant new date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant new duration", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant new time", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand4 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblDiaryUser", -1)
        Dim UltraGridColumn150 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ConflictingDiaryUserList")
        Dim UltraGridColumn151 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("EndDateTime")
        Dim UltraGridColumn152 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeachingEndDateTime")
        Dim UltraGridColumn153 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionNo")
        Dim UltraGridColumn154 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SessionMakeUpNo")
        Dim UltraGridColumn155 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ActivityPlanDsc")
        Dim UltraGridColumn156 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("VenueRoomDsc")
        Dim UltraGridColumn157 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TaskResultDsc")
        Dim UltraGridColumn158 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiaryUserId")
        Dim UltraGridColumn159 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ContactId")
        Dim UltraGridColumn160 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("DiaryVenueId")
        Dim UltraGridColumn161 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TeacherContractLineDetail")
        Dim UltraGridColumn162 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TaskResult")
        Dim UltraGridColumn163 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayAuthorizedBy")
        Dim UltraGridColumn164 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrgStartDateTime")
        Dim UltraGridColumn165 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("StartDateTime")
        Dim UltraGridColumn166 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("OrgDuration")
        Dim UltraGridColumn167 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Duration")
        Dim UltraGridColumn168 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayAuthorizedDate")
        Dim UltraGridColumn169 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PayClaimProcessed")
        Dim UltraGridColumn170 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("BreakTime")
        Dim UltraGridColumn171 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TravelTime")
        Dim UltraGridColumn172 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TravelMileage")
        Dim UltraGridColumn173 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblContact")
        Dim UltraGridColumn174 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblDiaryVenue")
        Dim UltraGridColumn175 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTaskResult")
        Dim UltraGridColumn176 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblTeacherContractLineDetail")
        Dim UltraGridColumn177 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn178 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CoverTeacher", 0)
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select a cover teacher if necessary", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxTaskResultGrid = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxTaskResult = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblSubject = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox2 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpMakeupDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.txtSessionDuration = New Infragistics.Win.UltraWinEditors.UltraNumericEditor()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpMakeupTime = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraGroupBox1 = New Infragistics.Win.Misc.UltraGroupBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTaskResult = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.lblOriginalDuration = New Infragistics.Win.Misc.UltraLabel()
        Me.lblOriginalDate = New Infragistics.Win.Misc.UltraLabel()
        Me.lblOriginalTime = New Infragistics.Win.Misc.UltraLabel()
        Me.dgDiaryUserOrg = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.BsTeachers = New System.Windows.Forms.BindingSource(Me.components)
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTaskResultGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTaskResult, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox2.SuspendLayout()
        CType(Me.dtpMakeupDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSessionDuration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpMakeupTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraGroupBox1.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgDiaryUserOrg, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BsTeachers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.Panel1)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(780, 463)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxTeacher
        '
        Appearance102.BackColor = System.Drawing.SystemColors.Window
        Appearance102.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxTeacher.DisplayLayout.Appearance = Appearance102
        Me.cbxTeacher.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxTeacher.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance103.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance103.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance103.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance103.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.GroupByBox.Appearance = Appearance103
        Appearance104.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance104
        Me.cbxTeacher.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance105.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance105.BackColor2 = System.Drawing.SystemColors.Control
        Appearance105.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance105.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTeacher.DisplayLayout.GroupByBox.PromptAppearance = Appearance105
        Me.cbxTeacher.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxTeacher.DisplayLayout.MaxRowScrollRegions = 1
        Appearance106.BackColor = System.Drawing.SystemColors.Window
        Appearance106.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxTeacher.DisplayLayout.Override.ActiveCellAppearance = Appearance106
        Appearance107.BackColor = System.Drawing.SystemColors.Highlight
        Appearance107.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxTeacher.DisplayLayout.Override.ActiveRowAppearance = Appearance107
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxTeacher.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.CardAreaAppearance = Appearance1
        Appearance2.BorderColor = System.Drawing.Color.Silver
        Appearance2.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxTeacher.DisplayLayout.Override.CellAppearance = Appearance2
        Me.cbxTeacher.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxTeacher.DisplayLayout.Override.CellPadding = 0
        Appearance3.BackColor = System.Drawing.SystemColors.Control
        Appearance3.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance3.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance3.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance3.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTeacher.DisplayLayout.Override.GroupByRowAppearance = Appearance3
        Appearance4.TextHAlignAsString = "Left"
        Me.cbxTeacher.DisplayLayout.Override.HeaderAppearance = Appearance4
        Me.cbxTeacher.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxTeacher.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.BorderColor = System.Drawing.Color.Silver
        Me.cbxTeacher.DisplayLayout.Override.RowAppearance = Appearance5
        Me.cbxTeacher.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance6.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxTeacher.DisplayLayout.Override.TemplateAddRowAppearance = Appearance6
        Me.cbxTeacher.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxTeacher.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxTeacher.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxTeacher.Location = New System.Drawing.Point(564, 272)
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(166, 22)
        Me.cbxTeacher.TabIndex = 9
        Me.cbxTeacher.Visible = False
        '
        'cbxTaskResultGrid
        '
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxTaskResultGrid.DisplayLayout.Appearance = Appearance7
        Me.cbxTaskResultGrid.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxTaskResultGrid.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance8.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance8.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTaskResultGrid.DisplayLayout.GroupByBox.Appearance = Appearance8
        Appearance9.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTaskResultGrid.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance9
        Me.cbxTaskResultGrid.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance10.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance10.BackColor2 = System.Drawing.SystemColors.Control
        Appearance10.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance10.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxTaskResultGrid.DisplayLayout.GroupByBox.PromptAppearance = Appearance10
        Me.cbxTaskResultGrid.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxTaskResultGrid.DisplayLayout.MaxRowScrollRegions = 1
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxTaskResultGrid.DisplayLayout.Override.ActiveCellAppearance = Appearance11
        Appearance12.BackColor = System.Drawing.SystemColors.Highlight
        Appearance12.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxTaskResultGrid.DisplayLayout.Override.ActiveRowAppearance = Appearance12
        Me.cbxTaskResultGrid.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxTaskResultGrid.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Me.cbxTaskResultGrid.DisplayLayout.Override.CardAreaAppearance = Appearance13
        Appearance14.BorderColor = System.Drawing.Color.Silver
        Appearance14.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxTaskResultGrid.DisplayLayout.Override.CellAppearance = Appearance14
        Me.cbxTaskResultGrid.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxTaskResultGrid.DisplayLayout.Override.CellPadding = 0
        Appearance16.BackColor = System.Drawing.SystemColors.Control
        Appearance16.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance16.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance16.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance16.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxTaskResultGrid.DisplayLayout.Override.GroupByRowAppearance = Appearance16
        Appearance17.TextHAlignAsString = "Left"
        Me.cbxTaskResultGrid.DisplayLayout.Override.HeaderAppearance = Appearance17
        Me.cbxTaskResultGrid.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxTaskResultGrid.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.BorderColor = System.Drawing.Color.Silver
        Me.cbxTaskResultGrid.DisplayLayout.Override.RowAppearance = Appearance18
        Me.cbxTaskResultGrid.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance19.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxTaskResultGrid.DisplayLayout.Override.TemplateAddRowAppearance = Appearance19
        Me.cbxTaskResultGrid.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxTaskResultGrid.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxTaskResultGrid.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxTaskResultGrid.Location = New System.Drawing.Point(536, 81)
        Me.cbxTaskResultGrid.Name = "cbxTaskResultGrid"
        Me.cbxTaskResultGrid.Size = New System.Drawing.Size(166, 22)
        Me.cbxTaskResultGrid.TabIndex = 18
        Me.cbxTaskResultGrid.Visible = False
        '
        'cbxTaskResult
        '
        Me.cbxTaskResult.Location = New System.Drawing.Point(86, 94)
        Me.cbxTaskResult.Name = "cbxTaskResult"
        Me.cbxTaskResult.Size = New System.Drawing.Size(121, 22)
        Me.cbxTaskResult.TabIndex = 20
        UltraToolTipInfo1.ToolTipText = "Select the relevant task result for why the original session was not delivered"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTaskResult, UltraToolTipInfo1)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cbxTeacher)
        Me.Panel1.Controls.Add(Me.lblSubject)
        Me.Panel1.Controls.Add(Me.UltraGroupBox2)
        Me.Panel1.Controls.Add(Me.UltraGroupBox1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(780, 463)
        Me.InboxControlStyler1.SetStyleSettings(Me.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Panel1.TabIndex = 7
        '
        'lblSubject
        '
        Me.lblSubject.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.lblSubject.Location = New System.Drawing.Point(25, 20)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(582, 39)
        Me.lblSubject.TabIndex = 8
        Me.lblSubject.Text = "Subject"
        '
        'UltraGroupBox2
        '
        Me.UltraGroupBox2.Controls.Add(Me.cbxTaskResultGrid)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel9)
        Me.UltraGroupBox2.Controls.Add(Me.dtpMakeupDate)
        Me.UltraGroupBox2.Controls.Add(Me.txtSessionDuration)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel7)
        Me.UltraGroupBox2.Controls.Add(Me.dtpMakeupTime)
        Me.UltraGroupBox2.Controls.Add(Me.UltraLabel8)
        Me.UltraGroupBox2.Location = New System.Drawing.Point(28, 229)
        Me.UltraGroupBox2.Name = "UltraGroupBox2"
        Me.UltraGroupBox2.Size = New System.Drawing.Size(691, 161)
        Me.UltraGroupBox2.TabIndex = 7
        Me.UltraGroupBox2.Text = "Makeup Session Details"
        '
        'UltraLabel9
        '
        Appearance20.TextHAlignAsString = "Right"
        Me.UltraLabel9.Appearance = Appearance20
        Me.UltraLabel9.Location = New System.Drawing.Point(22, 33)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(58, 15)
        Me.UltraLabel9.TabIndex = 4
        Me.UltraLabel9.Text = "Date:"
        '
        'dtpMakeupDate
        '
        Me.dtpMakeupDate.Location = New System.Drawing.Point(86, 29)
        Me.dtpMakeupDate.MaskInput = "{date}"
        Me.dtpMakeupDate.Name = "dtpMakeupDate"
        Me.dtpMakeupDate.Size = New System.Drawing.Size(94, 21)
        Me.dtpMakeupDate.TabIndex = 7
        UltraToolTipInfo2.ToolTipText = "Select the relevant new date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpMakeupDate, UltraToolTipInfo2)
        '
        'txtSessionDuration
        '
        Me.txtSessionDuration.Location = New System.Drawing.Point(86, 83)
        Me.txtSessionDuration.MaskInput = "nnn"
        Me.txtSessionDuration.MinValue = 0
        Me.txtSessionDuration.Name = "txtSessionDuration"
        Me.txtSessionDuration.Size = New System.Drawing.Size(56, 21)
        Me.txtSessionDuration.SpinButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Always
        Me.txtSessionDuration.TabIndex = 17
        UltraToolTipInfo3.ToolTipText = "Select the relevant new duration"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtSessionDuration, UltraToolTipInfo3)
        '
        'UltraLabel7
        '
        Appearance21.TextHAlignAsString = "Right"
        Me.UltraLabel7.Appearance = Appearance21
        Me.UltraLabel7.Location = New System.Drawing.Point(22, 87)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(58, 15)
        Me.UltraLabel7.TabIndex = 6
        Me.UltraLabel7.Text = "Duration:"
        '
        'dtpMakeupTime
        '
        Me.dtpMakeupTime.DropDownButtonDisplayStyle = Infragistics.Win.ButtonDisplayStyle.Never
        Me.dtpMakeupTime.Location = New System.Drawing.Point(86, 56)
        Me.dtpMakeupTime.MaskInput = "{time}"
        Me.dtpMakeupTime.Name = "dtpMakeupTime"
        Me.dtpMakeupTime.Size = New System.Drawing.Size(56, 21)
        Me.dtpMakeupTime.TabIndex = 8
        UltraToolTipInfo4.ToolTipText = "Select the relevant new time"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpMakeupTime, UltraToolTipInfo4)
        '
        'UltraLabel8
        '
        Appearance22.TextHAlignAsString = "Right"
        Me.UltraLabel8.Appearance = Appearance22
        Me.UltraLabel8.Location = New System.Drawing.Point(22, 60)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(58, 15)
        Me.UltraLabel8.TabIndex = 5
        Me.UltraLabel8.Text = "Time:"
        '
        'UltraGroupBox1
        '
        Me.UltraGroupBox1.Controls.Add(Me.SplitContainer1)
        Me.UltraGroupBox1.Location = New System.Drawing.Point(25, 65)
        Me.UltraGroupBox1.Name = "UltraGroupBox1"
        Me.UltraGroupBox1.Size = New System.Drawing.Size(691, 161)
        Me.UltraGroupBox1.TabIndex = 6
        Me.UltraGroupBox1.Text = "Original Session Details"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraLabel2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.cbxTaskResult)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraLabel3)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblTaskResult)
        Me.SplitContainer1.Panel1.Controls.Add(Me.UltraLabel4)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblOriginalDuration)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblOriginalDate)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblOriginalTime)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgDiaryUserOrg)
        Me.SplitContainer1.Size = New System.Drawing.Size(685, 142)
        Me.SplitContainer1.SplitterDistance = 256
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.TabIndex = 21
        '
        'UltraLabel2
        '
        Appearance23.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance23
        Me.UltraLabel2.Location = New System.Drawing.Point(30, 19)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(50, 15)
        Me.UltraLabel2.TabIndex = 4
        Me.UltraLabel2.Text = "Date:"
        '
        'UltraLabel3
        '
        Appearance24.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance24
        Me.UltraLabel3.Location = New System.Drawing.Point(30, 46)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(50, 15)
        Me.UltraLabel3.TabIndex = 5
        Me.UltraLabel3.Text = "Time:"
        '
        'lblTaskResult
        '
        Appearance25.TextHAlignAsString = "Right"
        Me.lblTaskResult.Appearance = Appearance25
        Me.lblTaskResult.Location = New System.Drawing.Point(9, 100)
        Me.lblTaskResult.Name = "lblTaskResult"
        Me.lblTaskResult.Size = New System.Drawing.Size(71, 15)
        Me.lblTaskResult.TabIndex = 10
        Me.lblTaskResult.Text = "Task Result:"
        '
        'UltraLabel4
        '
        Appearance26.TextHAlignAsString = "Right"
        Me.UltraLabel4.Appearance = Appearance26
        Me.UltraLabel4.Location = New System.Drawing.Point(30, 73)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(50, 15)
        Me.UltraLabel4.TabIndex = 6
        Me.UltraLabel4.Text = "Duration:"
        '
        'lblOriginalDuration
        '
        Me.lblOriginalDuration.Location = New System.Drawing.Point(86, 73)
        Me.lblOriginalDuration.Name = "lblOriginalDuration"
        Me.lblOriginalDuration.Size = New System.Drawing.Size(75, 15)
        Me.lblOriginalDuration.TabIndex = 9
        Me.lblOriginalDuration.Text = "Duration:"
        '
        'lblOriginalDate
        '
        Me.lblOriginalDate.Location = New System.Drawing.Point(86, 19)
        Me.lblOriginalDate.Name = "lblOriginalDate"
        Me.lblOriginalDate.Size = New System.Drawing.Size(75, 15)
        Me.lblOriginalDate.TabIndex = 7
        Me.lblOriginalDate.Text = "Date:"
        '
        'lblOriginalTime
        '
        Me.lblOriginalTime.Location = New System.Drawing.Point(86, 46)
        Me.lblOriginalTime.Name = "lblOriginalTime"
        Me.lblOriginalTime.Size = New System.Drawing.Size(75, 15)
        Me.lblOriginalTime.TabIndex = 8
        Me.lblOriginalTime.Text = "Time:"
        '
        'dgDiaryUserOrg
        '
        Me.dgDiaryUserOrg.DataSource = Me.BsTeachers
        Me.dgDiaryUserOrg.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ExtendLastColumn
        UltraGridColumn150.Header.VisiblePosition = 28
        UltraGridColumn151.Header.VisiblePosition = 26
        UltraGridColumn151.Hidden = True
        UltraGridColumn152.Header.VisiblePosition = 2
        UltraGridColumn153.Header.VisiblePosition = 24
        UltraGridColumn153.Hidden = True
        UltraGridColumn154.Header.VisiblePosition = 25
        UltraGridColumn154.Hidden = True
        UltraGridColumn155.Header.VisiblePosition = 4
        UltraGridColumn155.Hidden = True
        UltraGridColumn156.Header.VisiblePosition = 6
        UltraGridColumn157.Header.VisiblePosition = 8
        UltraGridColumn157.Hidden = True
        UltraGridColumn158.Header.VisiblePosition = 0
        UltraGridColumn158.Hidden = True
        UltraGridColumn159.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn159.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        UltraGridColumn159.EditorComponent = Me.cbxTeacher
        UltraGridColumn159.Header.Caption = "Teacher"
        UltraGridColumn159.Header.VisiblePosition = 5
        UltraGridColumn159.Width = 138
        UltraGridColumn160.Header.VisiblePosition = 1
        UltraGridColumn160.Hidden = True
        UltraGridColumn161.Header.VisiblePosition = 3
        UltraGridColumn161.Hidden = True
        UltraGridColumn162.EditorComponent = Me.cbxTaskResultGrid
        UltraGridColumn162.Header.Caption = "Task Result"
        UltraGridColumn162.Header.VisiblePosition = 7
        UltraGridColumn162.Hidden = True
        UltraGridColumn162.Width = 129
        UltraGridColumn163.Header.VisiblePosition = 13
        UltraGridColumn163.Hidden = True
        UltraGridColumn164.Header.VisiblePosition = 9
        UltraGridColumn164.Hidden = True
        UltraGridColumn165.Header.VisiblePosition = 10
        UltraGridColumn165.Hidden = True
        UltraGridColumn166.Header.VisiblePosition = 11
        UltraGridColumn166.Hidden = True
        UltraGridColumn167.Header.VisiblePosition = 12
        UltraGridColumn167.Hidden = True
        UltraGridColumn168.Header.VisiblePosition = 14
        UltraGridColumn168.Hidden = True
        UltraGridColumn169.Header.VisiblePosition = 15
        UltraGridColumn169.Hidden = True
        UltraGridColumn170.Header.VisiblePosition = 16
        UltraGridColumn170.Hidden = True
        UltraGridColumn171.Header.VisiblePosition = 17
        UltraGridColumn171.Hidden = True
        UltraGridColumn172.Header.VisiblePosition = 18
        UltraGridColumn172.Hidden = True
        UltraGridColumn173.Header.VisiblePosition = 19
        UltraGridColumn173.Hidden = True
        UltraGridColumn174.Header.VisiblePosition = 20
        UltraGridColumn174.Hidden = True
        UltraGridColumn175.Header.VisiblePosition = 21
        UltraGridColumn175.Hidden = True
        UltraGridColumn176.Header.VisiblePosition = 22
        UltraGridColumn176.Hidden = True
        UltraGridColumn177.Header.VisiblePosition = 23
        UltraGridColumn177.Hidden = True
        UltraGridColumn178.DataType = GetType(System.Guid)
        UltraGridColumn178.EditorComponent = Me.cbxTeacher
        UltraGridColumn178.Header.Caption = "Cover Teacher"
        UltraGridColumn178.Header.VisiblePosition = 27
        UltraGridColumn178.Width = 143
        UltraGridBand4.Columns.AddRange(New Object() {UltraGridColumn150, UltraGridColumn151, UltraGridColumn152, UltraGridColumn153, UltraGridColumn154, UltraGridColumn155, UltraGridColumn156, UltraGridColumn157, UltraGridColumn158, UltraGridColumn159, UltraGridColumn160, UltraGridColumn161, UltraGridColumn162, UltraGridColumn163, UltraGridColumn164, UltraGridColumn165, UltraGridColumn166, UltraGridColumn167, UltraGridColumn168, UltraGridColumn169, UltraGridColumn170, UltraGridColumn171, UltraGridColumn172, UltraGridColumn173, UltraGridColumn174, UltraGridColumn175, UltraGridColumn176, UltraGridColumn177, UltraGridColumn178})
        Me.dgDiaryUserOrg.DisplayLayout.BandsSerializer.Add(UltraGridBand4)
        Me.dgDiaryUserOrg.DisplayLayout.MaxBandDepth = 1
        Me.dgDiaryUserOrg.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Me.dgDiaryUserOrg.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgDiaryUserOrg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgDiaryUserOrg.Location = New System.Drawing.Point(0, 0)
        Me.dgDiaryUserOrg.Name = "dgDiaryUserOrg"
        Me.dgDiaryUserOrg.Size = New System.Drawing.Size(425, 142)
        Me.dgDiaryUserOrg.SyncWithCurrencyManager = False
        Me.dgDiaryUserOrg.TabIndex = 0
        UltraToolTipInfo5.ToolTipText = "Select a cover teacher if necessary"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dgDiaryUserOrg, UltraToolTipInfo5)
        '
        'BsTeachers
        '
        Me.BsTeachers.DataSource = GetType(Tortenix.DataObject.Models.tblDiaryUser)
        '
        'frmCreateMakeUp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(780, 650)
        Me.Name = "frmCreateMakeUp"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Create a Make Up Lesson"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTaskResultGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTaskResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.UltraGroupBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox2.ResumeLayout(False)
        Me.UltraGroupBox2.PerformLayout()
        CType(Me.dtpMakeupDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSessionDuration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpMakeupTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraGroupBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraGroupBox1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgDiaryUserOrg, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BsTeachers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraGroupBox1 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents lblOriginalDuration As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblOriginalTime As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblOriginalDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraGroupBox2 As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents dtpMakeupTime As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpMakeupDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtSessionDuration As Infragistics.Win.UltraWinEditors.UltraNumericEditor
    Friend WithEvents lblSubject As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxTaskResult As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblTaskResult As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgDiaryUserOrg As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents BsTeachers As BindingSource
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents Panel1 As Panel
    Friend WithEvents cbxTaskResultGrid As Infragistics.Win.UltraWinGrid.UltraCombo
End Class
