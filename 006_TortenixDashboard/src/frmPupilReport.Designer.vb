<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPupilReport
    Inherits Tortenix.CoreV4.frmReadOnlyBase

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
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("tblReportPupilProvisionLevel", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportPupilProvisionLevel")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportDisciplineTechnique")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ReportLevel")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PupilProvision")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblPupilProvision")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblReportDisciplineTechnique")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("tblReportLevel")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangeTracker")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Technique", 0, Nothing, 0, Infragistics.Win.UltraWinGrid.SortIndicator.Ascending, False)
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Table showing the report level of each technique", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("ribbon1")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("ribbonGroup1")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Authorise")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Skip")
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Authorise")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool13 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Skip")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool12 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Reject")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.cbxLevel = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.lblManagerCommentData = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTeacherCommentData = New Infragistics.Win.Misc.UltraLabel()
        Me.lblAuthorisedByData = New Infragistics.Win.Misc.UltraLabel()
        Me.lblAuthorisedBy = New Infragistics.Win.Misc.UltraLabel()
        Me.lblSubjectDscData = New Infragistics.Win.Misc.UltraLabel()
        Me.lblSubject = New Infragistics.Win.Misc.UltraLabel()
        Me.lblManagerComment = New Infragistics.Win.Misc.UltraLabel()
        Me.lblActivityPlanDscData = New Infragistics.Win.Misc.UltraLabel()
        Me.lblActivity = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTeacherComment = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPupilNameData = New Infragistics.Win.Misc.UltraLabel()
        Me.lblPupil = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTeacherNameData = New Infragistics.Win.Misc.UltraLabel()
        Me.lblReviewStatus = New Infragistics.Win.Misc.UltraLabel()
        Me.lblTeacher = New Infragistics.Win.Misc.UltraLabel()
        Me.dgPupilProvisionLevel = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.tbMain = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.bsReportPupilProvisionLevel = New System.Windows.Forms.BindingSource(Me.components)
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.dgPupilProvisionLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.bsReportPupilProvisionLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.SplitContainer1)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.frmBase_Fill_Panel.Margin = New System.Windows.Forms.Padding(12, 12, 12, 12)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(2088, 961)
        InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxLevel
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxLevel.DisplayLayout.Appearance = Appearance1
        Me.cbxLevel.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxLevel.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[True]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLevel.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLevel.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.cbxLevel.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxLevel.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.cbxLevel.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxLevel.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxLevel.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxLevel.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.cbxLevel.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxLevel.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.cbxLevel.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxLevel.DisplayLayout.Override.CellAppearance = Appearance8
        Me.cbxLevel.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxLevel.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxLevel.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.cbxLevel.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.cbxLevel.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxLevel.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.cbxLevel.DisplayLayout.Override.RowAppearance = Appearance11
        Me.cbxLevel.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance19.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxLevel.DisplayLayout.Override.TemplateAddRowAppearance = Appearance19
        Me.cbxLevel.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxLevel.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxLevel.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxLevel.Location = New System.Drawing.Point(370, 323)
        Me.cbxLevel.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.cbxLevel.Name = "cbxLevel"
        Me.cbxLevel.Size = New System.Drawing.Size(200, 35)
        Me.cbxLevel.TabIndex = 1
        Me.cbxLevel.Visible = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblManagerCommentData)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblTeacherCommentData)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAuthorisedByData)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblAuthorisedBy)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblSubjectDscData)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblSubject)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblManagerComment)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblActivityPlanDscData)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblActivity)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblTeacherComment)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblPupilNameData)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblPupil)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblTeacherNameData)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblReviewStatus)
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblTeacher)
        InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.cbxLevel)
        Me.SplitContainer1.Panel2.Controls.Add(Me.dgPupilProvisionLevel)
        InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.Size = New System.Drawing.Size(2088, 961)
        Me.SplitContainer1.SplitterDistance = 600
        Me.SplitContainer1.SplitterWidth = 8
        InboxControlStyler1.SetStyleSettings(Me.SplitContainer1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.TabIndex = 0
        '
        'lblManagerCommentData
        '
        Me.lblManagerCommentData.Location = New System.Drawing.Point(276, 692)
        Me.lblManagerCommentData.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblManagerCommentData.Name = "lblManagerCommentData"
        Me.lblManagerCommentData.Size = New System.Drawing.Size(870, 306)
        Me.lblManagerCommentData.TabIndex = 116
        Me.lblManagerCommentData.Text = "{ManagerComment}"
        '
        'lblTeacherCommentData
        '
        Me.lblTeacherCommentData.Location = New System.Drawing.Point(276, 358)
        Me.lblTeacherCommentData.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblTeacherCommentData.Name = "lblTeacherCommentData"
        Me.lblTeacherCommentData.Size = New System.Drawing.Size(870, 306)
        Me.lblTeacherCommentData.TabIndex = 115
        Me.lblTeacherCommentData.Text = "{TeacherComment}"
        '
        'lblAuthorisedByData
        '
        Me.lblAuthorisedByData.Location = New System.Drawing.Point(276, 123)
        Me.lblAuthorisedByData.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblAuthorisedByData.Name = "lblAuthorisedByData"
        Me.lblAuthorisedByData.Size = New System.Drawing.Size(534, 44)
        Me.lblAuthorisedByData.TabIndex = 114
        Me.lblAuthorisedByData.Text = "{AuthorisedBy}"
        '
        'lblAuthorisedBy
        '
        Appearance24.TextHAlignAsString = "Right"
        Me.lblAuthorisedBy.Appearance = Appearance24
        Me.lblAuthorisedBy.Location = New System.Drawing.Point(106, 123)
        Me.lblAuthorisedBy.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblAuthorisedBy.Name = "lblAuthorisedBy"
        Me.lblAuthorisedBy.Size = New System.Drawing.Size(158, 44)
        Me.lblAuthorisedBy.TabIndex = 113
        Me.lblAuthorisedBy.Text = "Authorised By:"
        '
        'lblSubjectDscData
        '
        Me.lblSubjectDscData.Location = New System.Drawing.Point(276, 179)
        Me.lblSubjectDscData.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblSubjectDscData.Name = "lblSubjectDscData"
        Me.lblSubjectDscData.Size = New System.Drawing.Size(534, 44)
        Me.lblSubjectDscData.TabIndex = 112
        Me.lblSubjectDscData.Text = "{SubjectDsc}"
        '
        'lblSubject
        '
        Appearance25.TextHAlignAsString = "Right"
        Me.lblSubject.Appearance = Appearance25
        Me.lblSubject.Location = New System.Drawing.Point(106, 179)
        Me.lblSubject.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblSubject.Name = "lblSubject"
        Me.lblSubject.Size = New System.Drawing.Size(158, 44)
        Me.lblSubject.TabIndex = 111
        Me.lblSubject.Text = "Subject:"
        '
        'lblManagerComment
        '
        Appearance26.TextHAlignAsString = "Right"
        Me.lblManagerComment.Appearance = Appearance26
        Me.lblManagerComment.Location = New System.Drawing.Point(20, 692)
        Me.lblManagerComment.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblManagerComment.Name = "lblManagerComment"
        Me.lblManagerComment.Size = New System.Drawing.Size(244, 44)
        Me.lblManagerComment.TabIndex = 107
        Me.lblManagerComment.Text = "Manager Comment:"
        '
        'lblActivityPlanDscData
        '
        Me.lblActivityPlanDscData.Location = New System.Drawing.Point(276, 235)
        Me.lblActivityPlanDscData.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblActivityPlanDscData.Name = "lblActivityPlanDscData"
        Me.lblActivityPlanDscData.Size = New System.Drawing.Size(534, 44)
        Me.lblActivityPlanDscData.TabIndex = 106
        Me.lblActivityPlanDscData.Text = "{ActivityPlanDsc}"
        '
        'lblActivity
        '
        Appearance27.TextHAlignAsString = "Right"
        Me.lblActivity.Appearance = Appearance27
        Me.lblActivity.Location = New System.Drawing.Point(106, 235)
        Me.lblActivity.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblActivity.Name = "lblActivity"
        Me.lblActivity.Size = New System.Drawing.Size(158, 44)
        Me.lblActivity.TabIndex = 105
        Me.lblActivity.Text = "Activity:"
        '
        'lblTeacherComment
        '
        Appearance12.TextHAlignAsString = "Right"
        Me.lblTeacherComment.Appearance = Appearance12
        Me.lblTeacherComment.Location = New System.Drawing.Point(20, 358)
        Me.lblTeacherComment.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblTeacherComment.Name = "lblTeacherComment"
        Me.lblTeacherComment.Size = New System.Drawing.Size(244, 44)
        Me.lblTeacherComment.TabIndex = 103
        Me.lblTeacherComment.Text = "Teacher Comment:"
        '
        'lblPupilNameData
        '
        Me.lblPupilNameData.Location = New System.Drawing.Point(276, 67)
        Me.lblPupilNameData.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblPupilNameData.Name = "lblPupilNameData"
        Me.lblPupilNameData.Size = New System.Drawing.Size(534, 44)
        Me.lblPupilNameData.TabIndex = 102
        Me.lblPupilNameData.Text = "{PupilName}"
        '
        'lblPupil
        '
        Appearance13.TextHAlignAsString = "Right"
        Me.lblPupil.Appearance = Appearance13
        Me.lblPupil.Location = New System.Drawing.Point(106, 67)
        Me.lblPupil.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblPupil.Name = "lblPupil"
        Me.lblPupil.Size = New System.Drawing.Size(158, 44)
        Me.lblPupil.TabIndex = 101
        Me.lblPupil.Text = "Pupil:"
        '
        'lblTeacherNameData
        '
        Me.lblTeacherNameData.Location = New System.Drawing.Point(276, 290)
        Me.lblTeacherNameData.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblTeacherNameData.Name = "lblTeacherNameData"
        Me.lblTeacherNameData.Size = New System.Drawing.Size(534, 44)
        Me.lblTeacherNameData.TabIndex = 100
        Me.lblTeacherNameData.Text = "{TeacherName}"
        '
        'lblReviewStatus
        '
        Appearance14.TextHAlignAsString = "Left"
        Me.lblReviewStatus.Appearance = Appearance14
        Me.lblReviewStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lblReviewStatus.Location = New System.Drawing.Point(24, 12)
        Me.lblReviewStatus.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblReviewStatus.Name = "lblReviewStatus"
        Me.lblReviewStatus.Size = New System.Drawing.Size(1160, 44)
        Me.lblReviewStatus.TabIndex = 30
        '
        'lblTeacher
        '
        Appearance20.TextHAlignAsString = "Right"
        Me.lblTeacher.Appearance = Appearance20
        Me.lblTeacher.Location = New System.Drawing.Point(106, 290)
        Me.lblTeacher.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblTeacher.Name = "lblTeacher"
        Me.lblTeacher.Size = New System.Drawing.Size(158, 44)
        Me.lblTeacher.TabIndex = 27
        Me.lblTeacher.Text = "Teacher:"
        '
        'dgPupilProvisionLevel
        '
        Me.dgPupilProvisionLevel.DataSource = Me.bsReportPupilProvisionLevel
        Appearance33.BackColor = System.Drawing.SystemColors.Window
        Appearance33.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgPupilProvisionLevel.DisplayLayout.Appearance = Appearance33
        Me.dgPupilProvisionLevel.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Hidden = True
        UltraGridColumn7.Header.VisiblePosition = 1
        UltraGridColumn7.Hidden = True
        UltraGridColumn2.EditorComponent = Me.cbxLevel
        UltraGridColumn2.Header.VisiblePosition = 3
        UltraGridColumn2.MaxWidth = 160
        UltraGridColumn2.MinWidth = 160
        UltraGridColumn2.Width = 160
        UltraGridColumn3.Header.VisiblePosition = 4
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.Header.VisiblePosition = 5
        UltraGridColumn4.Hidden = True
        UltraGridColumn5.Header.VisiblePosition = 6
        UltraGridColumn5.Hidden = True
        UltraGridColumn6.Header.VisiblePosition = 7
        UltraGridColumn6.Hidden = True
        UltraGridColumn8.Header.VisiblePosition = 8
        UltraGridColumn8.Hidden = True
        UltraGridColumn9.Header.VisiblePosition = 2
        UltraGridColumn9.Width = 1318
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn7, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn8, UltraGridColumn9})
        Me.dgPupilProvisionLevel.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.dgPupilProvisionLevel.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance15.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance15.BorderColor = System.Drawing.SystemColors.Window
        Me.dgPupilProvisionLevel.DisplayLayout.GroupByBox.Appearance = Appearance15
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgPupilProvisionLevel.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance16
        Me.dgPupilProvisionLevel.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance17.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance17.BackColor2 = System.Drawing.SystemColors.Control
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgPupilProvisionLevel.DisplayLayout.GroupByBox.PromptAppearance = Appearance17
        Me.dgPupilProvisionLevel.DisplayLayout.MaxBandDepth = 1
        Me.dgPupilProvisionLevel.DisplayLayout.MaxColScrollRegions = 1
        Me.dgPupilProvisionLevel.DisplayLayout.MaxRowScrollRegions = 1
        Appearance21.BackColor = System.Drawing.SystemColors.Window
        Appearance21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgPupilProvisionLevel.DisplayLayout.Override.ActiveCellAppearance = Appearance21
        Appearance22.BackColor = System.Drawing.SystemColors.Highlight
        Appearance22.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgPupilProvisionLevel.DisplayLayout.Override.ActiveRowAppearance = Appearance22
        Me.dgPupilProvisionLevel.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[True]
        Me.dgPupilProvisionLevel.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgPupilProvisionLevel.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance23.BackColor = System.Drawing.SystemColors.Window
        Me.dgPupilProvisionLevel.DisplayLayout.Override.CardAreaAppearance = Appearance23
        Appearance29.BorderColor = System.Drawing.Color.Silver
        Appearance29.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgPupilProvisionLevel.DisplayLayout.Override.CellAppearance = Appearance29
        Me.dgPupilProvisionLevel.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.dgPupilProvisionLevel.DisplayLayout.Override.CellPadding = 0
        Appearance34.BackColor = System.Drawing.SystemColors.Control
        Appearance34.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance34.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance34.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance34.BorderColor = System.Drawing.SystemColors.Window
        Me.dgPupilProvisionLevel.DisplayLayout.Override.GroupByRowAppearance = Appearance34
        Appearance31.TextHAlignAsString = "Left"
        Me.dgPupilProvisionLevel.DisplayLayout.Override.HeaderAppearance = Appearance31
        Me.dgPupilProvisionLevel.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgPupilProvisionLevel.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance35.BackColor = System.Drawing.SystemColors.Window
        Appearance35.BorderColor = System.Drawing.Color.Silver
        Me.dgPupilProvisionLevel.DisplayLayout.Override.RowAppearance = Appearance35
        Me.dgPupilProvisionLevel.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance18.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgPupilProvisionLevel.DisplayLayout.Override.TemplateAddRowAppearance = Appearance18
        Me.dgPupilProvisionLevel.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgPupilProvisionLevel.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgPupilProvisionLevel.DisplayLayout.ViewStyle = Infragistics.Win.UltraWinGrid.ViewStyle.SingleBand
        Me.dgPupilProvisionLevel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgPupilProvisionLevel.Location = New System.Drawing.Point(0, 0)
        Me.dgPupilProvisionLevel.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.dgPupilProvisionLevel.Name = "dgPupilProvisionLevel"
        Me.dgPupilProvisionLevel.Size = New System.Drawing.Size(1480, 961)
        Me.dgPupilProvisionLevel.TabIndex = 0
        Me.dgPupilProvisionLevel.Text = "Report Results"
        UltraToolTipInfo1.ToolTipText = "Table showing the report level of each technique"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dgPupilProvisionLevel, UltraToolTipInfo1)
        '
        'tbMain
        '
        Me.tbMain.DesignerFlags = 1
        Me.tbMain.DockWithinContainer = Me.frmBase_Fill_Panel
        Me.tbMain.Office2007UICompatibility = False
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "Merge"
        ButtonTool1.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool4.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2, ButtonTool4})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1})
        Me.tbMain.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbMain.ShowFullMenusDelay = 500
        Appearance28.Image = My.Resources.Resources.Tick32
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance28
        ButtonTool3.SharedPropsInternal.Caption = "Authorise"
        Appearance30.Image = My.Resources.Resources.Forward32
        ButtonTool13.SharedPropsInternal.AppearancesLarge.Appearance = Appearance30
        ButtonTool13.SharedPropsInternal.Caption = "Skip"
        Appearance32.Image = My.Resources.Resources.Delete32
        ButtonTool12.SharedPropsInternal.AppearancesLarge.Appearance = Appearance32
        ButtonTool12.SharedPropsInternal.Caption = "Reject"
        Me.tbMain.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool3, ButtonTool13, ButtonTool12})
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 961)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbMain
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(2088, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 961)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbMain
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(2088, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbMain
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.White
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 961)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(2088, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbMain
        '
        'bsReportPupilProvisionLevel
        '
        Me.bsReportPupilProvisionLevel.DataSource = GetType(Tortenix.DataObject.Models.tblReportPupilProvisionLevel)
        '
        'frmPupilReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(2088, 1287)
        Me.Margin = New System.Windows.Forms.Padding(24, 23, 24, 23)
        Me.Name = "frmPupilReport"
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Pupil Report Review"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.dgPupilProvisionLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bsReportPupilProvisionLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents dgPupilProvisionLevel As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents lblTeacher As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblReviewStatus As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tbMain As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents bsReportPupilProvisionLevel As System.Windows.Forms.BindingSource
    Friend WithEvents lblPupilNameData As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPupil As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTeacherNameData As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTeacherComment As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblManagerComment As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblActivityPlanDscData As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblActivity As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxLevel As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblSubjectDscData As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblSubject As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAuthorisedByData As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblAuthorisedBy As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblManagerCommentData As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblTeacherCommentData As Infragistics.Win.Misc.UltraLabel
End Class
