<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAttainmentAnalysis
    Inherits Tortenix.Dashboard.frmProcessBase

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAttainmentAnalysis))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the date range for the report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter To Year", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter To Provision Period", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter From Year", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Provision Type", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter From Provision Period", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim RibbonTab2 As Infragistics.Win.UltraWinToolbars.RibbonTab = New Infragistics.Win.UltraWinToolbars.RibbonTab("AvailableAnalysis")
        Dim RibbonGroup2 As Infragistics.Win.UltraWinToolbars.RibbonGroup = New Infragistics.Win.UltraWinToolbars.RibbonGroup("AvailableAnalysis")
        Dim ButtonTool1 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentAssessments")
        Dim ButtonTool2 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ProgressionAnalysis")
        Dim ButtonTool4 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("ProgressionAnalysis")
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ButtonTool3 As Infragistics.Win.UltraWinToolbars.ButtonTool = New Infragistics.Win.UltraWinToolbars.ButtonTool("CurrentAssessments")
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixDateRange1 = New Tortenix.Dashboard.TortenixDateRange()
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.lblPeriodYearTo = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxPeriodYearTo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblProvisionPeriodTo = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxProvisionPeriodTo = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblPeriodYear = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxPeriodYear = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxProvisionType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblProvisionPeriod = New Infragistics.Win.Misc.UltraLabel()
        Me.lblProvisionType = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxProvisionPeriod = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblKS2IVTPupils = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.tbManager = New Infragistics.Win.UltraWinToolbars.UltraToolbarsManager(Me.components)
        Me.frmBase_Fill_Panel_Fill_Panel = New System.Windows.Forms.Panel()
        Me.tcMain = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom = New Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl6.SuspendLayout()
        Me.UltraTabPageControl2.SuspendLayout()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.cbxPeriodYearTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProvisionPeriodTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxPeriodYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProvisionPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmBase_Fill_Panel_Fill_Panel.SuspendLayout()
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.frmBase_Fill_Panel_Fill_Panel)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom)
        Me.frmBase_Fill_Panel.Controls.Add(Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 264)
        Me.frmBase_Fill_Panel.Margin = New System.Windows.Forms.Padding(12, 12, 12, 12)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(1262, 496)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 760)
        Me.StatusBar.Margin = New System.Windows.Forms.Padding(12, 12, 12, 12)
        Me.StatusBar.Size = New System.Drawing.Size(1262, 38)
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel9)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel8)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel7)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(1262, 496)
        '
        'UltraLabel9
        '
        Me.UltraLabel9.Location = New System.Drawing.Point(40, 219)
        Me.UltraLabel9.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(794, 90)
        Me.UltraLabel9.TabIndex = 3
        Me.UltraLabel9.Text = resources.GetString("UltraLabel9.Text")
        '
        'UltraLabel8
        '
        Me.UltraLabel8.Location = New System.Drawing.Point(40, 117)
        Me.UltraLabel8.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(794, 90)
        Me.UltraLabel8.TabIndex = 2
        Me.UltraLabel8.Text = "Use this form to extract information from you database in order to obtain statis" & _
    "tics relating to pupil attainment"
        '
        'UltraLabel7
        '
        Me.UltraLabel7.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.UltraLabel7.Location = New System.Drawing.Point(40, 38)
        Me.UltraLabel7.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(1058, 65)
        Me.UltraLabel7.TabIndex = 1
        Me.UltraLabel7.Text = "Pupil Attainment Analysis"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.TortenixDateRange1)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel2)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl2.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(1262, 496)
        '
        'TortenixDateRange1
        '
        Me.TortenixDateRange1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixDateRange1.CalendarDateRangeDescription = "Include pupils in lessons during a specified Period"
        Me.TortenixDateRange1.DateRangeDescription = "Include pupils in lessons during a specified Date Range"
        Me.TortenixDateRange1.Location = New System.Drawing.Point(40, 115)
        Me.TortenixDateRange1.Margin = New System.Windows.Forms.Padding(12, 12, 12, 12)
        Me.TortenixDateRange1.Name = "TortenixDateRange1"
        Me.TortenixDateRange1.ProvisionPeriodType = "T"
        Me.TortenixDateRange1.ProvisionType = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixDateRange1.Size = New System.Drawing.Size(776, 335)
        Me.TortenixDateRange1.SpecificDateDescription = "Include pupils in lessons on a specific date"
        Me.TortenixDateRange1.TabIndex = 88
        Me.TortenixDateRange1.Title = Nothing
        UltraToolTipInfo1.ToolTipText = "Select the date range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixDateRange1, UltraToolTipInfo1)
        Me.TortenixDateRange1.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.TortenixDateRange1.WeekStartVisible = False
        '
        'UltraLabel11
        '
        Me.UltraLabel11.Location = New System.Drawing.Point(874, 115)
        Me.UltraLabel11.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(276, 217)
        Me.UltraLabel11.TabIndex = 4
        Me.UltraLabel11.Text = "This Analysis will list the KS2 IVT activities with the schools where they take p" & _
    "lace for the selected year."
        '
        'UltraLabel2
        '
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.UltraLabel2.Location = New System.Drawing.Point(40, 38)
        Me.UltraLabel2.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(810, 65)
        Me.UltraLabel2.TabIndex = 1
        Me.UltraLabel2.Text = "Current Assessments"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.lblPeriodYearTo)
        Me.UltraTabPageControl3.Controls.Add(Me.cbxPeriodYearTo)
        Me.UltraTabPageControl3.Controls.Add(Me.lblProvisionPeriodTo)
        Me.UltraTabPageControl3.Controls.Add(Me.cbxProvisionPeriodTo)
        Me.UltraTabPageControl3.Controls.Add(Me.lblPeriodYear)
        Me.UltraTabPageControl3.Controls.Add(Me.cbxPeriodYear)
        Me.UltraTabPageControl3.Controls.Add(Me.cbxProvisionType)
        Me.UltraTabPageControl3.Controls.Add(Me.lblProvisionPeriod)
        Me.UltraTabPageControl3.Controls.Add(Me.lblProvisionType)
        Me.UltraTabPageControl3.Controls.Add(Me.cbxProvisionPeriod)
        Me.UltraTabPageControl3.Controls.Add(Me.lblKS2IVTPupils)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraLabel3)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(1262, 496)
        '
        'lblPeriodYearTo
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblPeriodYearTo.Appearance = Appearance1
        Me.lblPeriodYearTo.Location = New System.Drawing.Point(70, 335)
        Me.lblPeriodYearTo.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblPeriodYearTo.Name = "lblPeriodYearTo"
        Me.lblPeriodYearTo.Size = New System.Drawing.Size(194, 37)
        Me.lblPeriodYearTo.TabIndex = 13
        Me.lblPeriodYearTo.Text = "To Provision Year:"
        '
        'cbxPeriodYearTo
        '
        Me.cbxPeriodYearTo.Location = New System.Drawing.Point(276, 329)
        Me.cbxPeriodYearTo.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.cbxPeriodYearTo.Name = "cbxPeriodYearTo"
        Me.cbxPeriodYearTo.Size = New System.Drawing.Size(372, 35)
        Me.cbxPeriodYearTo.TabIndex = 14
        UltraToolTipInfo2.ToolTipText = "Enter To Year"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxPeriodYearTo, UltraToolTipInfo2)
        '
        'lblProvisionPeriodTo
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.lblProvisionPeriodTo.Appearance = Appearance4
        Me.lblProvisionPeriodTo.Location = New System.Drawing.Point(12, 385)
        Me.lblProvisionPeriodTo.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblProvisionPeriodTo.Name = "lblProvisionPeriodTo"
        Me.lblProvisionPeriodTo.Size = New System.Drawing.Size(252, 37)
        Me.lblProvisionPeriodTo.TabIndex = 15
        Me.lblProvisionPeriodTo.Text = "To Provision Period:"
        '
        'cbxProvisionPeriodTo
        '
        Me.cbxProvisionPeriodTo.Location = New System.Drawing.Point(276, 379)
        Me.cbxProvisionPeriodTo.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.cbxProvisionPeriodTo.Name = "cbxProvisionPeriodTo"
        Me.cbxProvisionPeriodTo.Size = New System.Drawing.Size(372, 35)
        Me.cbxProvisionPeriodTo.TabIndex = 16
        UltraToolTipInfo5.ToolTipText = "Enter To Provision Period"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxProvisionPeriodTo, UltraToolTipInfo5)
        '
        'lblPeriodYear
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.lblPeriodYear.Appearance = Appearance5
        Me.lblPeriodYear.Location = New System.Drawing.Point(12, 202)
        Me.lblPeriodYear.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblPeriodYear.Name = "lblPeriodYear"
        Me.lblPeriodYear.Size = New System.Drawing.Size(252, 37)
        Me.lblPeriodYear.TabIndex = 9
        Me.lblPeriodYear.Text = "From Provision Year:"
        '
        'cbxPeriodYear
        '
        Me.cbxPeriodYear.Location = New System.Drawing.Point(276, 196)
        Me.cbxPeriodYear.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.cbxPeriodYear.Name = "cbxPeriodYear"
        Me.cbxPeriodYear.Size = New System.Drawing.Size(372, 35)
        Me.cbxPeriodYear.TabIndex = 10
        UltraToolTipInfo6.ToolTipText = "Enter From Year"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxPeriodYear, UltraToolTipInfo6)
        '
        'cbxProvisionType
        '
        Me.cbxProvisionType.Location = New System.Drawing.Point(276, 123)
        Me.cbxProvisionType.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.cbxProvisionType.Name = "cbxProvisionType"
        Me.cbxProvisionType.Size = New System.Drawing.Size(372, 35)
        Me.cbxProvisionType.TabIndex = 8
        UltraToolTipInfo7.ToolTipText = "Select the relevant Provision Type"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxProvisionType, UltraToolTipInfo7)
        '
        'lblProvisionPeriod
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.lblProvisionPeriod.Appearance = Appearance8
        Me.lblProvisionPeriod.Location = New System.Drawing.Point(8, 252)
        Me.lblProvisionPeriod.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblProvisionPeriod.Name = "lblProvisionPeriod"
        Me.lblProvisionPeriod.Size = New System.Drawing.Size(256, 37)
        Me.lblProvisionPeriod.TabIndex = 11
        Me.lblProvisionPeriod.Text = "From Provision Period:"
        '
        'lblProvisionType
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.lblProvisionType.Appearance = Appearance9
        Me.lblProvisionType.Location = New System.Drawing.Point(70, 123)
        Me.lblProvisionType.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblProvisionType.Name = "lblProvisionType"
        Me.lblProvisionType.Size = New System.Drawing.Size(194, 37)
        Me.lblProvisionType.TabIndex = 7
        Me.lblProvisionType.Text = "Provision Type:"
        '
        'cbxProvisionPeriod
        '
        Me.cbxProvisionPeriod.Location = New System.Drawing.Point(276, 246)
        Me.cbxProvisionPeriod.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.cbxProvisionPeriod.Name = "cbxProvisionPeriod"
        Me.cbxProvisionPeriod.Size = New System.Drawing.Size(372, 35)
        Me.cbxProvisionPeriod.TabIndex = 12
        UltraToolTipInfo10.ToolTipText = "Enter From Provision Period"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxProvisionPeriod, UltraToolTipInfo10)
        '
        'lblKS2IVTPupils
        '
        Me.lblKS2IVTPupils.Location = New System.Drawing.Point(888, 123)
        Me.lblKS2IVTPupils.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.lblKS2IVTPupils.Name = "lblKS2IVTPupils"
        Me.lblKS2IVTPupils.Size = New System.Drawing.Size(276, 217)
        Me.lblKS2IVTPupils.TabIndex = 6
        Me.lblKS2IVTPupils.Text = "This Analysis will list all pupils receiving tuition under the specified Provisio" & _
    "n type during the period specified."
        '
        'UltraLabel3
        '
        Me.UltraLabel3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!)
        Me.UltraLabel3.Location = New System.Drawing.Point(40, 38)
        Me.UltraLabel3.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(810, 65)
        Me.UltraLabel3.TabIndex = 2
        Me.UltraLabel3.Text = "Progression Analysis"
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me.frmBase_Fill_Panel
        Me.tbManager.Office2007UICompatibility = False
        RibbonTab2.Caption = "Available Analysis"
        RibbonGroup2.Caption = "Available Analysis"
        ButtonTool1.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.MinimumSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        ButtonTool2.InstanceProps.PreferredSizeOnRibbon = Infragistics.Win.UltraWinToolbars.RibbonToolSize.Large
        RibbonGroup2.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool1, ButtonTool2})
        RibbonTab2.Groups.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonGroup() {RibbonGroup2})
        Me.tbManager.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {RibbonTab2})
        Me.tbManager.ShowFullMenusDelay = 500
        Appearance6.Image = CType(resources.GetObject("Appearance6.Image"), Object)
        ButtonTool4.SharedPropsInternal.AppearancesLarge.Appearance = Appearance6
        ButtonTool4.SharedPropsInternal.Caption = "Progression Analysis"
        Appearance7.Image = CType(resources.GetObject("Appearance7.Image"), Object)
        ButtonTool3.SharedPropsInternal.AppearancesLarge.Appearance = Appearance7
        ButtonTool3.SharedPropsInternal.Caption = "Current Assessments"
        Me.tbManager.Tools.AddRange(New Infragistics.Win.UltraWinToolbars.ToolBase() {ButtonTool4, ButtonTool3})
        '
        'frmBase_Fill_Panel_Fill_Panel
        '
        Me.frmBase_Fill_Panel_Fill_Panel.Controls.Add(Me.tcMain)
        Me.frmBase_Fill_Panel_Fill_Panel.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmBase_Fill_Panel_Fill_Panel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frmBase_Fill_Panel_Fill_Panel.Location = New System.Drawing.Point(0, 0)
        Me.frmBase_Fill_Panel_Fill_Panel.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.frmBase_Fill_Panel_Fill_Panel.Name = "frmBase_Fill_Panel_Fill_Panel"
        Me.frmBase_Fill_Panel_Fill_Panel.Size = New System.Drawing.Size(1262, 496)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmBase_Fill_Panel_Fill_Panel.TabIndex = 2
        '
        'tcMain
        '
        Me.tcMain.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl2)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl3)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl6)
        Me.tcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMain.Location = New System.Drawing.Point(0, 0)
        Me.tcMain.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcMain.Size = New System.Drawing.Size(1262, 496)
        Me.tcMain.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio2008
        Me.tcMain.TabIndex = 0
        UltraTab6.TabPage = Me.UltraTabPageControl6
        UltraTab6.Text = "tab6"
        UltraTab1.TabPage = Me.UltraTabPageControl2
        UltraTab1.Text = "tab2"
        UltraTab2.TabPage = Me.UltraTabPageControl3
        UltraTab2.Text = "tab3"
        Me.tcMain.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab6, UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(1262, 496)
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Left
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Left
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Left"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 496)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Right
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Right
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Location = New System.Drawing.Point(1262, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Right"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.Size = New System.Drawing.Size(0, 496)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Right.ToolbarsManager = Me.tbManager
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Top
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Top
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Location = New System.Drawing.Point(0, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Top"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.Size = New System.Drawing.Size(1262, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Top.ToolbarsManager = Me.tbManager
        '
        '_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom
        '
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.BackColor = System.Drawing.Color.Transparent
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.DockedPosition = Infragistics.Win.UltraWinToolbars.DockedPosition.Bottom
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Location = New System.Drawing.Point(0, 496)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Name = "_frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom"
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.Size = New System.Drawing.Size(1262, 0)
        Me._frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom.ToolbarsManager = Me.tbManager
        '
        'frmAttainmentAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 25.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1262, 798)
        Me.Margin = New System.Windows.Forms.Padding(24, 23, 24, 23)
        Me.Name = "frmAttainmentAnalysis"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Attainment Analysis"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.StatusBar, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        CType(Me.cbxPeriodYearTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProvisionPeriodTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPeriodYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProvisionPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tbManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmBase_Fill_Panel_Fill_Panel.ResumeLayout(False)
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents frmBase_Fill_Panel_Fill_Panel As System.Windows.Forms.Panel
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Left As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tbManager As Infragistics.Win.UltraWinToolbars.UltraToolbarsManager
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Right As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Top As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents _frmBase_Fill_Panel_Toolbars_Dock_Area_Bottom As Infragistics.Win.UltraWinToolbars.UltraToolbarsDockArea
    Friend WithEvents tcMain As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl6 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel9 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel8 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel7 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel11 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblKS2IVTPupils As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TortenixDateRange1 As Tortenix.Dashboard.TortenixDateRange
    Friend WithEvents lblPeriodYear As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxPeriodYear As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxProvisionType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblProvisionPeriod As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblProvisionType As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxProvisionPeriod As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblPeriodYearTo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxPeriodYearTo As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblProvisionPeriodTo As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxProvisionPeriodTo As Infragistics.Win.UltraWinGrid.UltraCombo

End Class
