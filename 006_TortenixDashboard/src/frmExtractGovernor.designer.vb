<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExtractGovernor
    Inherits Tortenix.CoreV4.frmBase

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
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this to start a Mail Merge Governors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send the extracted data to Excel", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce a report based on Governors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this to produce labels for Governors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this to send an SMS to Governors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this to Email Governors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this to Write To Governors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this to send the data to Insight", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem5 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem6 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick the relevant information regarding Starters and Leavers", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick the relevant information regarding Starters and Leavers", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem7 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem8 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Document Type for the report to be based on", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant School from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific School", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the appropriate date range for the report", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab10 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab11 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraStatusPanel4 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel5 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim RibbonTab1 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup1 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Navigate")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim ButtonTool9 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance31 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim Appearance34 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance35 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractGovernor))
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dgSQL = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.rdoMailMerge = New System.Windows.Forms.RadioButton()
        Me.rdoExcel = New System.Windows.Forms.RadioButton()
        Me.rdoReport = New System.Windows.Forms.RadioButton()
        Me.rdoProduceLabels = New System.Windows.Forms.RadioButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.rdoSendSMS = New System.Windows.Forms.RadioButton()
        Me.rdoEmail = New System.Windows.Forms.RadioButton()
        Me.rdoWrite = New System.Windows.Forms.RadioButton()
        Me.rdoExtractSQL = New System.Windows.Forms.RadioButton()
        Me.lblStart = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl13 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.chkIncludeNotes = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.optRecord = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.gbxStarterLeaver = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optStarterLeaver = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.gbxDocument = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optDocument = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.gbxFilterBy = New Infragistics.Win.Misc.UltraGroupBox()
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkSchool = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.TortenixDateRange1 = New Tortenix.Dashboard.TortenixDateRange()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel()
        Me.PictureBox4 = New System.Windows.Forms.PictureBox()
        Me.UltraTabPageControl12 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.txtReportTitle = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel()
        Me.frmReportWizard_Fill_Panel = New System.Windows.Forms.Panel()
        Me.tcWizard = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.StatusBar = New Infragistics.Win.UltraWinStatusBar.UltraStatusBar()
        Me._frmReportWizard_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me._frmReportWizard_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmReportWizard_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.chkIncludeUserFields = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl13.SuspendLayout()
        CType(Me.chkIncludeNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optRecord, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxStarterLeaver, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxStarterLeaver.SuspendLayout()
        CType(Me.optStarterLeaver, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxDocument, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxDocument.SuspendLayout()
        CType(Me.optDocument, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxFilterBy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxFilterBy.SuspendLayout()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReportTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmReportWizard_Fill_Panel.SuspendLayout()
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcWizard.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeUserFields, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.dgSQL)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoMailMerge)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoExcel)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoReport)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoProduceLabels)
        Me.UltraTabPageControl1.Controls.Add(Me.PictureBox1)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoSendSMS)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoEmail)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoWrite)
        Me.UltraTabPageControl1.Controls.Add(Me.rdoExtractSQL)
        Me.UltraTabPageControl1.Controls.Add(Me.lblStart)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(874, 486)
        '
        'dgSQL
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.dgSQL.DisplayLayout.Appearance = Appearance1
        Me.dgSQL.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.dgSQL.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSQL.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.dgSQL.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.dgSQL.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.dgSQL.DisplayLayout.MaxColScrollRegions = 1
        Me.dgSQL.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgSQL.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgSQL.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.dgSQL.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgSQL.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgSQL.DisplayLayout.Override.CellAppearance = Appearance8
        Me.dgSQL.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgSQL.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance10.TextHAlignAsString = "Left"
        Me.dgSQL.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.dgSQL.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgSQL.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance11.BackColor = System.Drawing.SystemColors.Window
        Appearance11.BorderColor = System.Drawing.Color.Silver
        Me.dgSQL.DisplayLayout.Override.RowAppearance = Appearance11
        Me.dgSQL.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance12.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgSQL.DisplayLayout.Override.TemplateAddRowAppearance = Appearance12
        Me.dgSQL.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.dgSQL.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.dgSQL.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.dgSQL.Location = New System.Drawing.Point(460, 268)
        Me.dgSQL.Name = "dgSQL"
        Me.dgSQL.Size = New System.Drawing.Size(343, 134)
        Me.dgSQL.TabIndex = 29
        Me.dgSQL.Text = "UltraGrid1"
        Me.dgSQL.Visible = False
        '
        'rdoMailMerge
        '
        Me.rdoMailMerge.AutoSize = True
        Me.rdoMailMerge.BackColor = System.Drawing.Color.Transparent
        Me.rdoMailMerge.Location = New System.Drawing.Point(90, 175)
        Me.rdoMailMerge.Name = "rdoMailMerge"
        Me.rdoMailMerge.Size = New System.Drawing.Size(129, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoMailMerge, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoMailMerge.TabIndex = 26
        Me.rdoMailMerge.Text = "Mail Merge Governors"
        UltraToolTipInfo9.ToolTipText = "Tick this to start a Mail Merge Governors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoMailMerge, UltraToolTipInfo9)
        Me.rdoMailMerge.UseVisualStyleBackColor = False
        '
        'rdoExcel
        '
        Me.rdoExcel.AutoSize = True
        Me.rdoExcel.BackColor = System.Drawing.Color.Transparent
        Me.rdoExcel.Location = New System.Drawing.Point(90, 385)
        Me.rdoExcel.Name = "rdoExcel"
        Me.rdoExcel.Size = New System.Drawing.Size(170, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoExcel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExcel.TabIndex = 25
        Me.rdoExcel.Text = "Extract data and send to Excel"
        UltraToolTipInfo5.ToolTipText = "Tick to send the extracted data to Excel"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExcel, UltraToolTipInfo5)
        Me.rdoExcel.UseVisualStyleBackColor = False
        '
        'rdoReport
        '
        Me.rdoReport.AutoSize = True
        Me.rdoReport.BackColor = System.Drawing.Color.Transparent
        Me.rdoReport.Location = New System.Drawing.Point(90, 343)
        Me.rdoReport.Name = "rdoReport"
        Me.rdoReport.Size = New System.Drawing.Size(222, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoReport, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoReport.TabIndex = 24
        Me.rdoReport.Text = "Produce a report based on Governor data"
        UltraToolTipInfo3.ToolTipText = "Tick to produce a report based on Governors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoReport, UltraToolTipInfo3)
        Me.rdoReport.UseVisualStyleBackColor = False
        '
        'rdoProduceLabels
        '
        Me.rdoProduceLabels.AutoSize = True
        Me.rdoProduceLabels.BackColor = System.Drawing.Color.Transparent
        Me.rdoProduceLabels.Location = New System.Drawing.Point(90, 301)
        Me.rdoProduceLabels.Name = "rdoProduceLabels"
        Me.rdoProduceLabels.Size = New System.Drawing.Size(166, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoProduceLabels, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoProduceLabels.TabIndex = 23
        Me.rdoProduceLabels.Text = "Produce Labels for Governors"
        UltraToolTipInfo2.ToolTipText = "Tick this to produce labels for Governors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoProduceLabels, UltraToolTipInfo2)
        Me.rdoProduceLabels.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.ExtractData32
        Me.PictureBox1.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'rdoSendSMS
        '
        Me.rdoSendSMS.AutoSize = True
        Me.rdoSendSMS.BackColor = System.Drawing.Color.Transparent
        Me.rdoSendSMS.Location = New System.Drawing.Point(90, 259)
        Me.rdoSendSMS.Name = "rdoSendSMS"
        Me.rdoSendSMS.Size = New System.Drawing.Size(140, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSendSMS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSendSMS.TabIndex = 17
        Me.rdoSendSMS.Text = "Send SMS to Governors"
        UltraToolTipInfo1.ToolTipText = "Tick this to send an SMS to Governors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSendSMS, UltraToolTipInfo1)
        Me.rdoSendSMS.UseVisualStyleBackColor = False
        '
        'rdoEmail
        '
        Me.rdoEmail.AutoSize = True
        Me.rdoEmail.BackColor = System.Drawing.Color.Transparent
        Me.rdoEmail.Location = New System.Drawing.Point(90, 217)
        Me.rdoEmail.Name = "rdoEmail"
        Me.rdoEmail.Size = New System.Drawing.Size(102, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoEmail, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEmail.TabIndex = 16
        Me.rdoEmail.Text = "Email Governors"
        UltraToolTipInfo6.ToolTipText = "Tick this to Email Governors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoEmail, UltraToolTipInfo6)
        Me.rdoEmail.UseVisualStyleBackColor = False
        '
        'rdoWrite
        '
        Me.rdoWrite.AutoSize = True
        Me.rdoWrite.BackColor = System.Drawing.Color.Transparent
        Me.rdoWrite.Location = New System.Drawing.Point(90, 133)
        Me.rdoWrite.Name = "rdoWrite"
        Me.rdoWrite.Size = New System.Drawing.Size(114, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoWrite, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoWrite.TabIndex = 15
        Me.rdoWrite.Text = "Write to Governors"
        UltraToolTipInfo4.ToolTipText = "Tick this to Write To Governors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoWrite, UltraToolTipInfo4)
        Me.rdoWrite.UseVisualStyleBackColor = False
        '
        'rdoExtractSQL
        '
        Me.rdoExtractSQL.AutoSize = True
        Me.rdoExtractSQL.BackColor = System.Drawing.Color.Transparent
        Me.rdoExtractSQL.Checked = True
        Me.rdoExtractSQL.Location = New System.Drawing.Point(90, 91)
        Me.rdoExtractSQL.Name = "rdoExtractSQL"
        Me.rdoExtractSQL.Size = New System.Drawing.Size(196, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoExtractSQL, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoExtractSQL.TabIndex = 12
        Me.rdoExtractSQL.TabStop = True
        Me.rdoExtractSQL.Text = "Send Extract Query to Tortenix Insight"
        UltraToolTipInfo10.ToolTipText = "Tick this to send the data to Insight"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExtractSQL, UltraToolTipInfo10)
        Me.rdoExtractSQL.UseVisualStyleBackColor = False
        '
        'lblStart
        '
        Me.lblStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStart.Location = New System.Drawing.Point(64, 25)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(551, 54)
        Me.lblStart.TabIndex = 5
        Me.lblStart.Text = "This wizard will guide you through the options available when extracting teacher " &
    "information from the database"
        '
        'UltraTabPageControl13
        '
        Me.UltraTabPageControl13.Controls.Add(Me.chkIncludeUserFields)
        Me.UltraTabPageControl13.Controls.Add(Me.chkIncludeNotes)
        Me.UltraTabPageControl13.Controls.Add(Me.optRecord)
        Me.UltraTabPageControl13.Controls.Add(Me.gbxStarterLeaver)
        Me.UltraTabPageControl13.Controls.Add(Me.gbxDocument)
        Me.UltraTabPageControl13.Controls.Add(Me.gbxFilterBy)
        Me.UltraTabPageControl13.Controls.Add(Me.TortenixDateRange1)
        Me.UltraTabPageControl13.Location = New System.Drawing.Point(1, 22)
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl13.Size = New System.Drawing.Size(874, 486)
        '
        'chkIncludeNotes
        '
        Appearance13.TextHAlignAsString = "Left"
        Me.chkIncludeNotes.Appearance = Appearance13
        Me.chkIncludeNotes.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeNotes.Location = New System.Drawing.Point(528, 270)
        Me.chkIncludeNotes.Name = "chkIncludeNotes"
        Me.chkIncludeNotes.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludeNotes.TabIndex = 69
        Me.chkIncludeNotes.Text = "Include Notes"
        '
        'optRecord
        '
        Me.optRecord.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optRecord.CheckedIndex = 0
        ValueListItem4.DataValue = "G"
        ValueListItem4.DisplayText = "One Record per Governor"
        ValueListItem5.DataValue = "A"
        ValueListItem5.DisplayText = "One Record per Governor Appointment"
        ValueListItem6.DataValue = "P"
        ValueListItem6.DisplayText = "One Record per Governor Position"
        Me.optRecord.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem4, ValueListItem5, ValueListItem6})
        Me.optRecord.ItemSpacingHorizontal = 6
        Me.optRecord.ItemSpacingVertical = 6
        Me.optRecord.Location = New System.Drawing.Point(31, 30)
        Me.optRecord.Name = "optRecord"
        Me.optRecord.Size = New System.Drawing.Size(232, 68)
        Me.optRecord.TabIndex = 63
        Me.optRecord.Text = "One Record per Governor"
        UltraToolTipInfo11.ToolTipText = "Tick the relevant information regarding Starters and Leavers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optRecord, UltraToolTipInfo11)
        '
        'gbxStarterLeaver
        '
        Me.gbxStarterLeaver.Controls.Add(Me.optStarterLeaver)
        Me.gbxStarterLeaver.Location = New System.Drawing.Point(269, 21)
        Me.gbxStarterLeaver.Name = "gbxStarterLeaver"
        Me.gbxStarterLeaver.Size = New System.Drawing.Size(200, 110)
        Me.gbxStarterLeaver.TabIndex = 61
        Me.gbxStarterLeaver.Text = "New Governors / End of Term"
        '
        'optStarterLeaver
        '
        Me.optStarterLeaver.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optStarterLeaver.CheckedIndex = 0
        ValueListItem1.DataValue = "N"
        ValueListItem1.DisplayText = "Not Relevant"
        ValueListItem2.DataValue = "S"
        ValueListItem2.DisplayText = "New Governors Only"
        ValueListItem3.DataValue = "L"
        ValueListItem3.DisplayText = "End of Term Only"
        Me.optStarterLeaver.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3})
        Me.optStarterLeaver.ItemSpacingHorizontal = 6
        Me.optStarterLeaver.ItemSpacingVertical = 6
        Me.optStarterLeaver.Location = New System.Drawing.Point(18, 29)
        Me.optStarterLeaver.Name = "optStarterLeaver"
        Me.optStarterLeaver.Size = New System.Drawing.Size(153, 68)
        Me.optStarterLeaver.TabIndex = 59
        Me.optStarterLeaver.Text = "Not Relevant"
        UltraToolTipInfo12.ToolTipText = "Tick the relevant information regarding Starters and Leavers"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optStarterLeaver, UltraToolTipInfo12)
        '
        'gbxDocument
        '
        Me.gbxDocument.Controls.Add(Me.optDocument)
        Me.gbxDocument.Location = New System.Drawing.Point(497, 134)
        Me.gbxDocument.Name = "gbxDocument"
        Me.gbxDocument.Size = New System.Drawing.Size(342, 99)
        Me.gbxDocument.TabIndex = 3
        Me.gbxDocument.Text = "Document:"
        '
        'optDocument
        '
        Me.optDocument.BackColor = System.Drawing.Color.Transparent
        Me.optDocument.BackColorInternal = System.Drawing.Color.Transparent
        Me.optDocument.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optDocument.CheckedIndex = 0
        ValueListItem7.DataValue = "A"c
        ValueListItem7.DisplayText = "All Governors"
        ValueListItem8.DataValue = "R"c
        ValueListItem8.DisplayText = "Governors with Document Requested"
        ValueListItem9.DataValue = "C"c
        ValueListItem9.DisplayText = "Governors with Document Requested, but not Cleared"
        Me.optDocument.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem7, ValueListItem8, ValueListItem9})
        Me.optDocument.ItemSpacingHorizontal = 8
        Me.optDocument.ItemSpacingVertical = 8
        Me.optDocument.Location = New System.Drawing.Point(31, 20)
        Me.optDocument.Name = "optDocument"
        Me.optDocument.Size = New System.Drawing.Size(293, 74)
        Me.optDocument.TabIndex = 44
        Me.optDocument.Text = "All Governors"
        UltraToolTipInfo7.ToolTipText = "Select the relevant Document Type for the report to be based on"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optDocument, UltraToolTipInfo7)
        '
        'gbxFilterBy
        '
        Me.gbxFilterBy.Controls.Add(Me.cbxSchool)
        Me.gbxFilterBy.Controls.Add(Me.chkSchool)
        Me.gbxFilterBy.Location = New System.Drawing.Point(497, 22)
        Me.gbxFilterBy.Name = "gbxFilterBy"
        Me.gbxFilterBy.Size = New System.Drawing.Size(342, 76)
        Me.gbxFilterBy.TabIndex = 2
        Me.gbxFilterBy.Text = "Filter By:"
        '
        'cbxSchool
        '
        Appearance14.BackColor = System.Drawing.SystemColors.Window
        Appearance14.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxSchool.DisplayLayout.Appearance = Appearance14
        Me.cbxSchool.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxSchool.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance15.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance15.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance15.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance15.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchool.DisplayLayout.GroupByBox.Appearance = Appearance15
        Appearance16.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchool.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance16
        Me.cbxSchool.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance17.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance17.BackColor2 = System.Drawing.SystemColors.Control
        Appearance17.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance17.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxSchool.DisplayLayout.GroupByBox.PromptAppearance = Appearance17
        Me.cbxSchool.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxSchool.DisplayLayout.MaxRowScrollRegions = 1
        Appearance18.BackColor = System.Drawing.SystemColors.Window
        Appearance18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxSchool.DisplayLayout.Override.ActiveCellAppearance = Appearance18
        Appearance19.BackColor = System.Drawing.SystemColors.Highlight
        Appearance19.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxSchool.DisplayLayout.Override.ActiveRowAppearance = Appearance19
        Me.cbxSchool.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxSchool.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Me.cbxSchool.DisplayLayout.Override.CardAreaAppearance = Appearance20
        Appearance21.BorderColor = System.Drawing.Color.Silver
        Appearance21.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxSchool.DisplayLayout.Override.CellAppearance = Appearance21
        Me.cbxSchool.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.cbxSchool.DisplayLayout.Override.CellPadding = 0
        Appearance22.BackColor = System.Drawing.SystemColors.Control
        Appearance22.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance22.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance22.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance22.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxSchool.DisplayLayout.Override.GroupByRowAppearance = Appearance22
        Appearance23.TextHAlignAsString = "Left"
        Me.cbxSchool.DisplayLayout.Override.HeaderAppearance = Appearance23
        Me.cbxSchool.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxSchool.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance24.BackColor = System.Drawing.SystemColors.Window
        Appearance24.BorderColor = System.Drawing.Color.Silver
        Me.cbxSchool.DisplayLayout.Override.RowAppearance = Appearance24
        Me.cbxSchool.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance25.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxSchool.DisplayLayout.Override.TemplateAddRowAppearance = Appearance25
        Me.cbxSchool.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxSchool.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxSchool.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxSchool.Location = New System.Drawing.Point(114, 31)
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.Size = New System.Drawing.Size(140, 22)
        Me.cbxSchool.TabIndex = 3
        UltraToolTipInfo8.ToolTipText = "Select the relevant School from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchool, UltraToolTipInfo8)
        Me.cbxSchool.Visible = False
        '
        'chkSchool
        '
        Me.chkSchool.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSchool.Location = New System.Drawing.Point(31, 33)
        Me.chkSchool.Name = "chkSchool"
        Me.chkSchool.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.chkSchool.Size = New System.Drawing.Size(63, 20)
        Me.chkSchool.TabIndex = 1
        Me.chkSchool.Text = "School"
        UltraToolTipInfo13.ToolTipText = "Tick for a specific School"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSchool, UltraToolTipInfo13)
        '
        'TortenixDateRange1
        '
        Me.TortenixDateRange1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixDateRange1.CalendarDateRangeDescription = "Select governors in office during a specified Period"
        Me.TortenixDateRange1.DateRangeDescription = "Select governors in office during a specified Date Range"
        Me.TortenixDateRange1.Location = New System.Drawing.Point(81, 148)
        Me.TortenixDateRange1.Name = "TortenixDateRange1"
        Me.TortenixDateRange1.ProvisionPeriodType = "T"
        Me.TortenixDateRange1.Size = New System.Drawing.Size(388, 174)
        Me.TortenixDateRange1.SpecificDateDescription = "Select governors in office on a specific date"
        Me.TortenixDateRange1.TabIndex = 0
        Me.TortenixDateRange1.Title = Nothing
        UltraToolTipInfo14.ToolTipText = "Select the appropriate date range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixDateRange1, UltraToolTipInfo14)
        Me.TortenixDateRange1.WeekStartDescription = "Select governors in office during a specific week"
        Me.TortenixDateRange1.WeekStartVisible = False
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl4.Controls.Add(Me.PictureBox4)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(874, 486)
        '
        'UltraLabel11
        '
        Me.UltraLabel11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel11.Location = New System.Drawing.Point(66, 69)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(378, 53)
        Me.UltraLabel11.TabIndex = 13
        Me.UltraLabel11.Text = "Click on the Extract Data button on the Tool Ribbon above to extract data."
        '
        'UltraLabel5
        '
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(374, 57)
        Me.UltraLabel5.TabIndex = 7
        Me.UltraLabel5.Text = "The Wizard now has all the information it requires"
        '
        'PictureBox4
        '
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = My.Resources.Resources.Tick32
        Me.PictureBox4.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox4.TabIndex = 6
        Me.PictureBox4.TabStop = False
        '
        'UltraTabPageControl12
        '
        Me.UltraTabPageControl12.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl12.Size = New System.Drawing.Size(850, 446)
        '
        'UltraTabPageControl5
        '
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(766, 396)
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(766, 396)
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(766, 396)
        '
        'txtReportTitle
        '
        Me.txtReportTitle.Location = New System.Drawing.Point(248, 67)
        Me.txtReportTitle.Name = "txtReportTitle"
        Me.txtReportTitle.Size = New System.Drawing.Size(498, 21)
        Me.txtReportTitle.TabIndex = 7
        '
        'UltraLabel3
        '
        Appearance26.TextHAlignAsString = "Right"
        Appearance26.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance26
        Me.UltraLabel3.Location = New System.Drawing.Point(139, 67)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel3.TabIndex = 6
        Me.UltraLabel3.Text = "Report Title:"
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(506, 38)
        Me.UltraLabel2.TabIndex = 12
        Me.UltraLabel2.Text = "Enter your report Title and Select the Report columns"
        '
        'UltraLabel1
        '
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(64, 23)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel1.TabIndex = 7
        Me.UltraLabel1.Text = "Select the Group By columns"
        '
        'UltraLabel6
        '
        Me.UltraLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.Location = New System.Drawing.Point(64, 27)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel6.TabIndex = 18
        Me.UltraLabel6.Text = "Enter the Letter Content"
        '
        'UltraLabel13
        '
        Me.UltraLabel13.Location = New System.Drawing.Point(24, 69)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(219, 45)
        Me.UltraLabel13.TabIndex = 7
        Me.UltraLabel13.Text = "Each Section of the Document will be published to the associated recipient.  These" &
    " are:"
        '
        'UltraLabel12
        '
        Me.UltraLabel12.Location = New System.Drawing.Point(0, 0)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel12.TabIndex = 0
        '
        'frmReportWizard_Fill_Panel
        '
        Me.frmReportWizard_Fill_Panel.Controls.Add(Me.tcWizard)
        Me.frmReportWizard_Fill_Panel.Controls.Add(Me.StatusBar)
        Me.frmReportWizard_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmReportWizard_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmReportWizard_Fill_Panel.Location = New System.Drawing.Point(0, 162)
        Me.frmReportWizard_Fill_Panel.Name = "frmReportWizard_Fill_Panel"
        Me.frmReportWizard_Fill_Panel.Size = New System.Drawing.Size(876, 532)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmReportWizard_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmReportWizard_Fill_Panel.TabIndex = 0
        '
        'tcWizard
        '
        Me.tcWizard.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl4)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl13)
        Me.tcWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcWizard.Location = New System.Drawing.Point(0, 0)
        Me.tcWizard.Name = "tcWizard"
        Me.tcWizard.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcWizard.Size = New System.Drawing.Size(876, 509)
        Me.tcWizard.Style = CType(13, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
        Me.tcWizard.TabIndex = 0
        UltraTab9.Key = "Start"
        UltraTab9.TabPage = Me.UltraTabPageControl1
        UltraTab9.Text = "Start"
        UltraTab10.Key = "Governor"
        UltraTab10.TabPage = Me.UltraTabPageControl13
        UltraTab10.Text = "Governor"
        UltraTab11.Key = "Finish"
        UltraTab11.TabPage = Me.UltraTabPageControl4
        UltraTab11.Text = "Finish"
        Me.tcWizard.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab9, UltraTab10, UltraTab11})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(874, 486)
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 509)
        Me.StatusBar.Name = "StatusBar"
        UltraStatusPanel4.Key = "Message"
        UltraStatusPanel4.Width = 300
        UltraStatusPanel5.Key = "Progress"
        UltraStatusPanel5.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        UltraStatusPanel5.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ProgressBar
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel4, UltraStatusPanel5})
        Me.StatusBar.Size = New System.Drawing.Size(876, 23)
        Me.StatusBar.TabIndex = 1
        Me.StatusBar.Text = "UltraStatusBar1"
        '
        '_frmReportWizard_Toolbars_Dock_Area_Left
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmReportWizard_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Name = "_frmReportWizard_Toolbars_Dock_Area_Left"
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 532)
        Me._frmReportWizard_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.tbManager.IsGlassSupported = False
        Me.tbManager.Ribbon.ApplicationMenuButtonImage = CType(resources.GetObject("tbManager.Ribbon.ApplicationMenuButtonImage"), System.Drawing.Image)
        RibbonTab1.Caption = "Home"
        RibbonGroup1.Caption = "File"
        ButtonTool6.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool7.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup1.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool6, ButtonTool7})
        RibbonGroup2.Caption = "Navigate"
        ButtonTool8.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool9.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool8, ButtonTool9})
        RibbonTab1.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup1, RibbonGroup2})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab1})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance28.Image = CType(resources.GetObject("Appearance28.Image"), Object)
        ButtonTool1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance28
        Appearance29.Image = CType(resources.GetObject("Appearance29.Image"), Object)
        ButtonTool1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance29
        ButtonTool1.SharedPropsInternal.Caption = "Extract Data"
        Appearance30.Image = CType(resources.GetObject("Appearance30.Image"), Object)
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance30
        Appearance31.Image = CType(resources.GetObject("Appearance31.Image"), Object)
        ButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance31
        ButtonTool4.SharedPropsInternal.Caption = "Quit"
        Appearance32.Image = CType(resources.GetObject("Appearance32.Image"), Object)
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance32
        Appearance33.Image = CType(resources.GetObject("Appearance33.Image"), Object)
        ButtonTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance33
        ButtonTool2.SharedPropsInternal.Caption = "Previous"
        Appearance34.Image = CType(resources.GetObject("Appearance34.Image"), Object)
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance34
        Appearance35.Image = CType(resources.GetObject("Appearance35.Image"), Object)
        ButtonTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance35
        ButtonTool3.SharedPropsInternal.Caption = "Next"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool4, ButtonTool2, ButtonTool3})
        '
        '_frmReportWizard_Toolbars_Dock_Area_Right
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmReportWizard_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(876, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Name = "_frmReportWizard_Toolbars_Dock_Area_Right"
        Me._frmReportWizard_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 532)
        Me._frmReportWizard_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_frmReportWizard_Toolbars_Dock_Area_Top
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmReportWizard_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Name = "_frmReportWizard_Toolbars_Dock_Area_Top"
        Me._frmReportWizard_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(876, 162)
        Me._frmReportWizard_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmReportWizard_Toolbars_Dock_Area_Bottom
        '
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.FromArgb(CType(CType(191, Byte), Integer), CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 694)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Name = "_frmReportWizard_Toolbars_Dock_Area_Bottom"
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(876, 0)
        Me._frmReportWizard_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'chkIncludeUserFields
        '
        Appearance27.TextHAlignAsString = "Left"
        Me.chkIncludeUserFields.Appearance = Appearance27
        Me.chkIncludeUserFields.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeUserFields.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeUserFields.Location = New System.Drawing.Point(528, 298)
        Me.chkIncludeUserFields.Name = "chkIncludeUserFields"
        Me.chkIncludeUserFields.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludeUserFields.TabIndex = 71
        Me.chkIncludeUserFields.Text = "Include User Fields"
        '
        'frmExtractGovernor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(876, 694)
        Me.Controls.Add(Me.frmReportWizard_Fill_Panel)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Left)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Right)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Bottom)
        Me.Controls.Add(Me._frmReportWizard_Toolbars_Dock_Area_Top)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmExtractGovernor"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Extract Governors"
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Top, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Bottom, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Right, 0)
        Me.Controls.SetChildIndex(Me._frmReportWizard_Toolbars_Dock_Area_Left, 0)
        Me.Controls.SetChildIndex(Me.frmReportWizard_Fill_Panel, 0)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl13.ResumeLayout(False)
        CType(Me.chkIncludeNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optRecord, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxStarterLeaver, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxStarterLeaver.ResumeLayout(False)
        CType(Me.optStarterLeaver, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxDocument, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxDocument.ResumeLayout(False)
        CType(Me.optDocument, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxFilterBy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxFilterBy.ResumeLayout(False)
        Me.gbxFilterBy.PerformLayout()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmReportWizard_Fill_Panel.ResumeLayout(False)
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcWizard.ResumeLayout(False)
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeUserFields, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents frmReportWizard_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmReportWizard_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents txtReportTitle As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl5 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel6 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl7 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel12 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel13 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl12 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents StatusBar As Infragistics.Win.UltraWinStatusBar.UltraStatusBar
    Friend WithEvents tcWizard As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents dgSQL As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents rdoMailMerge As System.Windows.Forms.RadioButton
    Friend WithEvents rdoExcel As System.Windows.Forms.RadioButton
    Friend WithEvents rdoReport As System.Windows.Forms.RadioButton
    Friend WithEvents rdoProduceLabels As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents rdoSendSMS As System.Windows.Forms.RadioButton
    Friend WithEvents rdoEmail As System.Windows.Forms.RadioButton
    Friend WithEvents rdoWrite As System.Windows.Forms.RadioButton
    Friend WithEvents rdoExtractSQL As System.Windows.Forms.RadioButton
    Friend WithEvents lblStart As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel5 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents UltraTabPageControl13 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents TortenixDateRange1 As Tortenix.Dashboard.TortenixDateRange
    Friend WithEvents chkSchool As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents gbxFilterBy As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cbxSchool As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents gbxDocument As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optDocument As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents gbxStarterLeaver As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optStarterLeaver As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optRecord As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents chkIncludeNotes As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludeUserFields As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
