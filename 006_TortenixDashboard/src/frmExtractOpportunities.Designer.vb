<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExtractOpportunities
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
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this to start a Mail Merge Governors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to send the extracted data to Excel", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to produce a report based on Governors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this to produce labels for Governors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this to send an SMS to Governors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this to Email Governors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this to Write To Governors", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick this to send the data to Insight", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem9 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the status of the opportunity from the list", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim StatusPanel10 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim StatusPanel11 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim RibbonTab2 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("Home")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("File")
        Dim ButtonTool7 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim ButtonTool8 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim RibbonGroup3 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("Navigate")
        Dim ButtonTool5 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim ButtonTool6 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Extract")
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Quit")
        Dim Appearance17 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Previous")
        Dim Appearance15 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance16 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("Next")
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractOpportunities))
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
        Me.gbxStatus = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optStatus = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.gbxFilterBy = New Infragistics.Win.Misc.UltraGroupBox()
        Me.lblClosedDateTo = New Infragistics.Win.Misc.UltraLabel()
        Me.lblClosedDateFrom = New Infragistics.Win.Misc.UltraLabel()
        Me.lblCreatedDateTo = New Infragistics.Win.Misc.UltraLabel()
        Me.lblCreatedDateFrom = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpClosedDateTo = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpClosedDateFrom = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpCreatedDateTo = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpCreatedDateFrom = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.chkClosedDate = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkCreatedDate = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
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
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl13.SuspendLayout()
        CType(Me.gbxStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxStatus.SuspendLayout()
        CType(Me.optStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxFilterBy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxFilterBy.SuspendLayout()
        CType(Me.dtpClosedDateTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpClosedDateFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpCreatedDateTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpCreatedDateFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkClosedDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCreatedDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtReportTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmReportWizard_Fill_Panel.SuspendLayout()
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcWizard.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Appearance9.BackColor = System.Drawing.SystemColors.Highlight
        Appearance9.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgSQL.DisplayLayout.Override.ActiveRowAppearance = Appearance9
        Me.dgSQL.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.dgSQL.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance6.BorderColor = System.Drawing.Color.Silver
        Appearance6.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.dgSQL.DisplayLayout.Override.CellAppearance = Appearance6
        Me.dgSQL.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.dgSQL.DisplayLayout.Override.CellPadding = 0
        Appearance8.BackColor = System.Drawing.SystemColors.Control
        Appearance8.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance8.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance8.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance8.BorderColor = System.Drawing.SystemColors.Window
        Me.dgSQL.DisplayLayout.Override.GroupByRowAppearance = Appearance8
        Appearance10.TextHAlignAsString = "Left"
        Me.dgSQL.DisplayLayout.Override.HeaderAppearance = Appearance10
        Me.dgSQL.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.dgSQL.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance12.BackColor = System.Drawing.SystemColors.Window
        Appearance12.BorderColor = System.Drawing.Color.Silver
        Me.dgSQL.DisplayLayout.Override.RowAppearance = Appearance12
        Me.dgSQL.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance13.BackColor = System.Drawing.SystemColors.ControlLight
        Me.dgSQL.DisplayLayout.Override.TemplateAddRowAppearance = Appearance13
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
        Me.rdoMailMerge.Size = New System.Drawing.Size(142, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoMailMerge, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoMailMerge.TabIndex = 26
        Me.rdoMailMerge.Text = "Mail Merge Opportunities"
        UltraToolTipInfo1.ToolTipText = "Tick this to start a Mail Merge Governors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoMailMerge, UltraToolTipInfo1)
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
        UltraToolTipInfo2.ToolTipText = "Tick to send the extracted data to Excel"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExcel, UltraToolTipInfo2)
        Me.rdoExcel.UseVisualStyleBackColor = False
        '
        'rdoReport
        '
        Me.rdoReport.AutoSize = True
        Me.rdoReport.BackColor = System.Drawing.Color.Transparent
        Me.rdoReport.Location = New System.Drawing.Point(90, 343)
        Me.rdoReport.Name = "rdoReport"
        Me.rdoReport.Size = New System.Drawing.Size(232, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoReport, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoReport.TabIndex = 24
        Me.rdoReport.Text = "Produce a report based on Opportunity data"
        UltraToolTipInfo9.ToolTipText = "Tick to produce a report based on Governors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoReport, UltraToolTipInfo9)
        Me.rdoReport.UseVisualStyleBackColor = False
        '
        'rdoProduceLabels
        '
        Me.rdoProduceLabels.AutoSize = True
        Me.rdoProduceLabels.BackColor = System.Drawing.Color.Transparent
        Me.rdoProduceLabels.Location = New System.Drawing.Point(90, 301)
        Me.rdoProduceLabels.Name = "rdoProduceLabels"
        Me.rdoProduceLabels.Size = New System.Drawing.Size(179, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoProduceLabels, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoProduceLabels.TabIndex = 23
        Me.rdoProduceLabels.Text = "Produce Labels for Opportunities"
        UltraToolTipInfo3.ToolTipText = "Tick this to produce labels for Governors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoProduceLabels, UltraToolTipInfo3)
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
        Me.rdoSendSMS.Size = New System.Drawing.Size(153, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSendSMS, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSendSMS.TabIndex = 17
        Me.rdoSendSMS.Text = "Send SMS to Opportunities"
        UltraToolTipInfo4.ToolTipText = "Tick this to send an SMS to Governors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSendSMS, UltraToolTipInfo4)
        Me.rdoSendSMS.UseVisualStyleBackColor = False
        '
        'rdoEmail
        '
        Me.rdoEmail.AutoSize = True
        Me.rdoEmail.BackColor = System.Drawing.Color.Transparent
        Me.rdoEmail.Location = New System.Drawing.Point(90, 217)
        Me.rdoEmail.Name = "rdoEmail"
        Me.rdoEmail.Size = New System.Drawing.Size(115, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoEmail, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEmail.TabIndex = 16
        Me.rdoEmail.Text = "Email Opportunities"
        UltraToolTipInfo5.ToolTipText = "Tick this to Email Governors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoEmail, UltraToolTipInfo5)
        Me.rdoEmail.UseVisualStyleBackColor = False
        '
        'rdoWrite
        '
        Me.rdoWrite.AutoSize = True
        Me.rdoWrite.BackColor = System.Drawing.Color.Transparent
        Me.rdoWrite.Location = New System.Drawing.Point(90, 133)
        Me.rdoWrite.Name = "rdoWrite"
        Me.rdoWrite.Size = New System.Drawing.Size(127, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoWrite, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoWrite.TabIndex = 15
        Me.rdoWrite.Text = "Write to Opportunities"
        UltraToolTipInfo6.ToolTipText = "Tick this to Write To Governors"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoWrite, UltraToolTipInfo6)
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
        UltraToolTipInfo7.ToolTipText = "Tick this to send the data to Insight"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoExtractSQL, UltraToolTipInfo7)
        Me.rdoExtractSQL.UseVisualStyleBackColor = False
        '
        'lblStart
        '
        Me.lblStart.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStart.Location = New System.Drawing.Point(64, 25)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(551, 54)
        Me.lblStart.TabIndex = 5
        Me.lblStart.Text = "This wizard will guide you through the options available when extracting opportun" & _
    "ity information from the database"
        '
        'UltraTabPageControl13
        '
        Me.UltraTabPageControl13.Controls.Add(Me.gbxStatus)
        Me.UltraTabPageControl13.Controls.Add(Me.gbxFilterBy)
        Me.UltraTabPageControl13.Location = New System.Drawing.Point(1, 22)
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl13.Size = New System.Drawing.Size(874, 486)
        '
        'gbxStatus
        '
        Me.gbxStatus.Controls.Add(Me.optStatus)
        Me.gbxStatus.Location = New System.Drawing.Point(429, 19)
        Me.gbxStatus.Name = "gbxStatus"
        Me.gbxStatus.Size = New System.Drawing.Size(132, 161)
        Me.gbxStatus.TabIndex = 3
        Me.gbxStatus.Text = "Status:"
        '
        'optStatus
        '
        Me.optStatus.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optStatus.CheckedIndex = 0
        ValueListItem1.DataValue = CType(10, Byte)
        ValueListItem1.DisplayText = "All"
        ValueListItem2.DataValue = CType(0, Byte)
        ValueListItem2.DisplayText = "Open"
        ValueListItem9.DataValue = CType(1, Byte)
        ValueListItem9.DisplayText = "Won"
        ValueListItem3.DataValue = CType(2, Byte)
        ValueListItem3.DisplayText = "Lost"
        ValueListItem4.DataValue = CType(3, Byte)
        ValueListItem4.DisplayText = "Suspended"
        Me.optStatus.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem9, ValueListItem3, ValueListItem4})
        Me.optStatus.ItemSpacingHorizontal = 8
        Me.optStatus.ItemSpacingVertical = 8
        Me.optStatus.Location = New System.Drawing.Point(16, 19)
        Me.optStatus.Name = "optStatus"
        Me.optStatus.Size = New System.Drawing.Size(94, 136)
        Me.optStatus.TabIndex = 136
        Me.optStatus.Text = "All"
        UltraToolTipInfo8.ToolTipText = "Select the status of the opportunity from the list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optStatus, UltraToolTipInfo8)
        '
        'gbxFilterBy
        '
        Me.gbxFilterBy.Controls.Add(Me.lblClosedDateTo)
        Me.gbxFilterBy.Controls.Add(Me.lblClosedDateFrom)
        Me.gbxFilterBy.Controls.Add(Me.lblCreatedDateTo)
        Me.gbxFilterBy.Controls.Add(Me.lblCreatedDateFrom)
        Me.gbxFilterBy.Controls.Add(Me.dtpClosedDateTo)
        Me.gbxFilterBy.Controls.Add(Me.dtpClosedDateFrom)
        Me.gbxFilterBy.Controls.Add(Me.dtpCreatedDateTo)
        Me.gbxFilterBy.Controls.Add(Me.dtpCreatedDateFrom)
        Me.gbxFilterBy.Controls.Add(Me.chkClosedDate)
        Me.gbxFilterBy.Controls.Add(Me.chkCreatedDate)
        Me.gbxFilterBy.Location = New System.Drawing.Point(36, 19)
        Me.gbxFilterBy.Name = "gbxFilterBy"
        Me.gbxFilterBy.Size = New System.Drawing.Size(358, 191)
        Me.gbxFilterBy.TabIndex = 2
        Me.gbxFilterBy.Text = "Filter By:"
        '
        'lblClosedDateTo
        '
        Me.lblClosedDateTo.Location = New System.Drawing.Point(195, 144)
        Me.lblClosedDateTo.Name = "lblClosedDateTo"
        Me.lblClosedDateTo.Size = New System.Drawing.Size(26, 23)
        Me.lblClosedDateTo.TabIndex = 9
        Me.lblClosedDateTo.Text = "To:"
        Me.lblClosedDateTo.Visible = False
        '
        'lblClosedDateFrom
        '
        Me.lblClosedDateFrom.Location = New System.Drawing.Point(37, 144)
        Me.lblClosedDateFrom.Name = "lblClosedDateFrom"
        Me.lblClosedDateFrom.Size = New System.Drawing.Size(36, 23)
        Me.lblClosedDateFrom.TabIndex = 8
        Me.lblClosedDateFrom.Text = "From:"
        Me.lblClosedDateFrom.Visible = False
        '
        'lblCreatedDateTo
        '
        Me.lblCreatedDateTo.Location = New System.Drawing.Point(195, 72)
        Me.lblCreatedDateTo.Name = "lblCreatedDateTo"
        Me.lblCreatedDateTo.Size = New System.Drawing.Size(26, 23)
        Me.lblCreatedDateTo.TabIndex = 7
        Me.lblCreatedDateTo.Text = "To:"
        Me.lblCreatedDateTo.Visible = False
        '
        'lblCreatedDateFrom
        '
        Me.lblCreatedDateFrom.Location = New System.Drawing.Point(37, 72)
        Me.lblCreatedDateFrom.Name = "lblCreatedDateFrom"
        Me.lblCreatedDateFrom.Size = New System.Drawing.Size(36, 23)
        Me.lblCreatedDateFrom.TabIndex = 6
        Me.lblCreatedDateFrom.Text = "From:"
        Me.lblCreatedDateFrom.Visible = False
        '
        'dtpClosedDateTo
        '
        Me.dtpClosedDateTo.Location = New System.Drawing.Point(227, 140)
        Me.dtpClosedDateTo.Name = "dtpClosedDateTo"
        Me.dtpClosedDateTo.Size = New System.Drawing.Size(96, 21)
        Me.dtpClosedDateTo.TabIndex = 5
        Me.dtpClosedDateTo.Tag = ""
        Me.dtpClosedDateTo.Visible = False
        '
        'dtpClosedDateFrom
        '
        Me.dtpClosedDateFrom.Location = New System.Drawing.Point(79, 140)
        Me.dtpClosedDateFrom.Name = "dtpClosedDateFrom"
        Me.dtpClosedDateFrom.Size = New System.Drawing.Size(96, 21)
        Me.dtpClosedDateFrom.TabIndex = 4
        Me.dtpClosedDateFrom.Tag = ""
        Me.dtpClosedDateFrom.Visible = False
        '
        'dtpCreatedDateTo
        '
        Me.dtpCreatedDateTo.Location = New System.Drawing.Point(227, 68)
        Me.dtpCreatedDateTo.Name = "dtpCreatedDateTo"
        Me.dtpCreatedDateTo.Size = New System.Drawing.Size(96, 21)
        Me.dtpCreatedDateTo.TabIndex = 3
        Me.dtpCreatedDateTo.Tag = ""
        Me.dtpCreatedDateTo.Visible = False
        '
        'dtpCreatedDateFrom
        '
        Me.dtpCreatedDateFrom.Location = New System.Drawing.Point(79, 68)
        Me.dtpCreatedDateFrom.Name = "dtpCreatedDateFrom"
        Me.dtpCreatedDateFrom.Size = New System.Drawing.Size(96, 21)
        Me.dtpCreatedDateFrom.TabIndex = 2
        Me.dtpCreatedDateFrom.Tag = ""
        Me.dtpCreatedDateFrom.Visible = False
        '
        'chkClosedDate
        '
        Me.chkClosedDate.Location = New System.Drawing.Point(39, 108)
        Me.chkClosedDate.Name = "chkClosedDate"
        Me.chkClosedDate.Size = New System.Drawing.Size(120, 20)
        Me.chkClosedDate.TabIndex = 1
        Me.chkClosedDate.Text = "Closed date"
        '
        'chkCreatedDate
        '
        Me.chkCreatedDate.Location = New System.Drawing.Point(39, 36)
        Me.chkCreatedDate.Name = "chkCreatedDate"
        Me.chkCreatedDate.Size = New System.Drawing.Size(120, 20)
        Me.chkCreatedDate.TabIndex = 0
        Me.chkCreatedDate.Text = "Created Date"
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
        Appearance11.TextHAlignAsString = "Right"
        Appearance11.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance11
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
        Me.UltraLabel13.Text = "Each Section of the Document will be published to the associated recipient.  These" & _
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
        Me.tcWizard.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.IE7
        Me.tcWizard.TabIndex = 0
        UltraTab2.Key = "Start"
        UltraTab2.TabPage = Me.UltraTabPageControl1
        UltraTab2.Text = "Start"
        UltraTab3.Key = "Opportunity"
        UltraTab3.TabPage = Me.UltraTabPageControl13
        UltraTab3.Text = "Opportunity"
        UltraTab1.Key = "Finish"
        UltraTab1.TabPage = Me.UltraTabPageControl4
        UltraTab1.Text = "Finish"
        Me.tcWizard.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab2, UltraTab3, UltraTab1})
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
        StatusPanel10.Key = "Message"
        StatusPanel10.Width = 300
        StatusPanel11.Key = "Progress"
        StatusPanel11.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
        StatusPanel11.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ProgressBar
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {StatusPanel10, StatusPanel11})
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
        RibbonTab2.Caption = "Home"
        RibbonGroup2.Caption = "File"
        ButtonTool7.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool8.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool7, ButtonTool8})
        RibbonGroup3.Caption = "Navigate"
        ButtonTool5.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool6.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup3.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool5, ButtonTool6})
        RibbonTab2.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup2, RibbonGroup3})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab2})
        Me.tbManager.Ribbon.Visible = True
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance19.Image = CType(resources.GetObject("Appearance14.Image"), Object)
        ButtonTool2.SharedPropsInternal.AppearancesLarge.Appearance = Appearance19
        Appearance20.Image = CType(resources.GetObject("Appearance15.Image"), Object)
        ButtonTool2.SharedPropsInternal.AppearancesSmall.Appearance = Appearance20
        ButtonTool2.SharedPropsInternal.Caption = "Extract Data"
        Appearance17.Image = CType(resources.GetObject("Appearance16.Image"), Object)
        ButtonTool1.SharedPropsInternal.AppearancesLarge.Appearance = Appearance17
        Appearance18.Image = CType(resources.GetObject("Appearance17.Image"), Object)
        ButtonTool1.SharedPropsInternal.AppearancesSmall.Appearance = Appearance18
        ButtonTool1.SharedPropsInternal.Caption = "Quit"
        Appearance15.Image = CType(resources.GetObject("Appearance18.Image"), Object)
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance15
        Appearance16.Image = CType(resources.GetObject("Appearance19.Image"), Object)
        ButtonTool3.SharedPropsInternal.AppearancesSmall.Appearance = Appearance16
        ButtonTool3.SharedPropsInternal.Caption = "Previous"
        Appearance21.Image = CType(resources.GetObject("Appearance20.Image"), Object)
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance21
        Appearance14.Image = CType(resources.GetObject("Appearance21.Image"), Object)
        ButtonTool4.SharedPropsInternal.AppearancesSmall.Appearance = Appearance14
        ButtonTool4.SharedPropsInternal.Caption = "Next"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool2, ButtonTool1, ButtonTool3, ButtonTool4})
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
        'frmExtractOpportunities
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
        Me.Name = "frmExtractOpportunities"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Extract Governors"
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.dgSQL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl13.ResumeLayout(False)
        CType(Me.gbxStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxStatus.ResumeLayout(False)
        CType(Me.optStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxFilterBy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxFilterBy.ResumeLayout(False)
        Me.gbxFilterBy.PerformLayout()
        CType(Me.dtpClosedDateTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpClosedDateFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpCreatedDateTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpCreatedDateFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkClosedDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCreatedDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.PictureBox4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtReportTitle, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmReportWizard_Fill_Panel.ResumeLayout(False)
        CType(Me.tcWizard, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcWizard.ResumeLayout(False)
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents gbxFilterBy As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents gbxStatus As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents chkClosedDate As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkCreatedDate As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents dtpCreatedDateFrom As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblCreatedDateFrom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpClosedDateTo As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpClosedDateFrom As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpCreatedDateTo As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents lblClosedDateTo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblClosedDateFrom As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblCreatedDateTo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents optStatus As Infragistics.Win.UltraWinEditors.UltraOptionSet
End Class
