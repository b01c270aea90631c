<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintActivityAnalysis
    Inherits frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents rdoSchool As System.Windows.Forms.RadioButton
    Friend WithEvents chkSchool As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents rdoCentre As System.Windows.Forms.RadioButton
    Friend WithEvents chkCentre As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxSchool As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxCentre As Infragistics.Win.UltraWinGrid.UltraCombo

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select date range for report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Show or hide Detail", Infragistics.Win.ToolTipImage.Default, "One School Only", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Activity Group from menu", Infragistics.Win.ToolTipImage.Default, "One School Only", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Activity", Infragistics.Win.ToolTipImage.Default, "One Centre Only", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Activity Group", Infragistics.Win.ToolTipImage.Default, "One School Only", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Activity from menu", Infragistics.Win.ToolTipImage.Default, "One Centre Only", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant school from menu", Infragistics.Win.ToolTipImage.Default, "One School Only", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Group", Infragistics.Win.ToolTipImage.Default, "Centres", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo21 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "One Centre Only", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Group from menu", Infragistics.Win.ToolTipImage.Default, "One Centre Only", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "One School Only", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo26 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "One Centre Only", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo27 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Centre from drop down menu", Infragistics.Win.ToolTipImage.Default, "One Centre Only", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo28 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Centres", Infragistics.Win.ToolTipImage.Default, "Centres", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific school", Infragistics.Win.ToolTipImage.Default, "Schools", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select Analysis or Comparison", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Tab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Tab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.TortenixDateRange1 = New Tortenix.Dashboard.TortenixDateRange()
        Me.gbxFilter = New Infragistics.Win.Misc.UltraGroupBox()
        Me.chkShowDetail = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxActivityGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkActivity = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkActivityGroup = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxActivity = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.rdoGroup = New System.Windows.Forms.RadioButton()
        Me.chkCentre = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkSchool = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkGroup = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxCentre = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.rdoCentre = New System.Windows.Forms.RadioButton()
        Me.rdoSchool = New System.Windows.Forms.RadioButton()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cbxAcademicYear = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblAcademicYear = New Infragistics.Win.Misc.UltraLabel()
        Me.optReportType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.tcReportType = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.gbxFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxFilter.SuspendLayout()
        CType(Me.chkShowDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActivityGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.cbxAcademicYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcReportType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcReportType.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.SplitContainer1)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(786, 433)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.TortenixDateRange1)
        Me.UltraTabPageControl1.Controls.Add(Me.gbxFilter)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(556, 433)
        '
        'TortenixDateRange1
        '
        Me.TortenixDateRange1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixDateRange1.CalendarDateRangeDescription = "Select lessons during a specified Period"
        Me.TortenixDateRange1.DateRangeDescription = "Select lessons during a specified Date Range"
        Me.TortenixDateRange1.Location = New System.Drawing.Point(3, 18)
        Me.TortenixDateRange1.Name = "TortenixDateRange1"
        Me.TortenixDateRange1.ProvisionPeriodType = "T"
        Me.TortenixDateRange1.Size = New System.Drawing.Size(397, 175)
        Me.TortenixDateRange1.SpecificDateDescription = "Select lessons on a Specific Date"
        Me.TortenixDateRange1.TabIndex = 89
        Me.TortenixDateRange1.Title = "Print Activity Analysis"
        UltraToolTipInfo5.ToolTipText = "Select date range for report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixDateRange1, UltraToolTipInfo5)
        Me.TortenixDateRange1.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.TortenixDateRange1.WeekStartVisible = False
        '
        'gbxFilter
        '
        Me.gbxFilter.Controls.Add(Me.chkShowDetail)
        Me.gbxFilter.Controls.Add(Me.cbxActivityGroup)
        Me.gbxFilter.Controls.Add(Me.chkActivity)
        Me.gbxFilter.Controls.Add(Me.chkActivityGroup)
        Me.gbxFilter.Controls.Add(Me.cbxActivity)
        Me.gbxFilter.Controls.Add(Me.cbxSchool)
        Me.gbxFilter.Controls.Add(Me.rdoGroup)
        Me.gbxFilter.Controls.Add(Me.chkCentre)
        Me.gbxFilter.Controls.Add(Me.cbxGroup)
        Me.gbxFilter.Controls.Add(Me.chkSchool)
        Me.gbxFilter.Controls.Add(Me.chkGroup)
        Me.gbxFilter.Controls.Add(Me.cbxCentre)
        Me.gbxFilter.Controls.Add(Me.rdoCentre)
        Me.gbxFilter.Controls.Add(Me.rdoSchool)
        Me.gbxFilter.Location = New System.Drawing.Point(34, 199)
        Me.gbxFilter.Name = "gbxFilter"
        Me.gbxFilter.Size = New System.Drawing.Size(391, 215)
        Me.gbxFilter.TabIndex = 88
        Me.gbxFilter.Text = "Filter Report Results"
        '
        'chkShowDetail
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.chkShowDetail.Appearance = Appearance8
        Me.chkShowDetail.BackColor = System.Drawing.Color.Transparent
        Me.chkShowDetail.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkShowDetail.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkShowDetail.Location = New System.Drawing.Point(37, 21)
        Me.chkShowDetail.Name = "chkShowDetail"
        Me.chkShowDetail.Size = New System.Drawing.Size(88, 24)
        Me.chkShowDetail.TabIndex = 94
        Me.chkShowDetail.Text = "Show Detail:"
        UltraToolTipInfo7.ToolTipText = "Show or hide Detail"
        UltraToolTipInfo7.ToolTipTextFormatted = "To print registers for<br/>one school only, tick<br/>the box and select a<br/>school from the list.<br/>"
        UltraToolTipInfo7.ToolTipTitle = "One School Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkShowDetail, UltraToolTipInfo7)
        '
        'cbxActivityGroup
        '
        Me.cbxActivityGroup.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxActivityGroup.LimitToList = True
        Me.cbxActivityGroup.Location = New System.Drawing.Point(131, 139)
        Me.cbxActivityGroup.MaxDropDownItems = 10
        Me.cbxActivityGroup.Name = "cbxActivityGroup"
        Me.cbxActivityGroup.Size = New System.Drawing.Size(217, 22)
        Me.cbxActivityGroup.TabIndex = 90
        UltraToolTipInfo8.ToolTipText = "Select Activity Group from menu"
        UltraToolTipInfo8.ToolTipTextFormatted = "To print registers for<br/>one school only, tick<br/>the box and select a<br/>school from the list.<br/>"
        UltraToolTipInfo8.ToolTipTitle = "One School Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityGroup, UltraToolTipInfo8)
        Me.cbxActivityGroup.Visible = False
        '
        'chkActivity
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.chkActivity.Appearance = Appearance10
        Me.chkActivity.BackColor = System.Drawing.Color.Transparent
        Me.chkActivity.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkActivity.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkActivity.Location = New System.Drawing.Point(22, 169)
        Me.chkActivity.Name = "chkActivity"
        Me.chkActivity.Size = New System.Drawing.Size(103, 24)
        Me.chkActivity.TabIndex = 89
        Me.chkActivity.Text = "Activity:"
        UltraToolTipInfo11.ToolTipText = "Tick for specific Activity"
        UltraToolTipInfo11.ToolTipTextFormatted = "To print registers for<br/>one centre only, tick<br/>the box and select a<br/>centre from the list."
        UltraToolTipInfo11.ToolTipTitle = "One Centre Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkActivity, UltraToolTipInfo11)
        Me.chkActivity.Visible = False
        '
        'chkActivityGroup
        '
        Appearance11.TextHAlignAsString = "Right"
        Me.chkActivityGroup.Appearance = Appearance11
        Me.chkActivityGroup.BackColor = System.Drawing.Color.Transparent
        Me.chkActivityGroup.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkActivityGroup.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkActivityGroup.Location = New System.Drawing.Point(22, 139)
        Me.chkActivityGroup.Name = "chkActivityGroup"
        Me.chkActivityGroup.Size = New System.Drawing.Size(103, 24)
        Me.chkActivityGroup.TabIndex = 88
        Me.chkActivityGroup.Text = "Activity Group:"
        UltraToolTipInfo12.ToolTipText = "Tick for specific Activity Group"
        UltraToolTipInfo12.ToolTipTextFormatted = "To print registers for<br/>one school only, tick<br/>the box and select a<br/>school from the list.<br/>"
        UltraToolTipInfo12.ToolTipTitle = "One School Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkActivityGroup, UltraToolTipInfo12)
        '
        'cbxActivity
        '
        Me.cbxActivity.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxActivity.LimitToList = True
        Me.cbxActivity.Location = New System.Drawing.Point(131, 169)
        Me.cbxActivity.MaxDropDownItems = 10
        Me.cbxActivity.Name = "cbxActivity"
        Me.cbxActivity.Size = New System.Drawing.Size(217, 22)
        Me.cbxActivity.TabIndex = 91
        UltraToolTipInfo13.ToolTipText = "Select relevant Activity from menu"
        UltraToolTipInfo13.ToolTipTextFormatted = "To print registers for<br/>one centre only, tick<br/>the box and select a<br/>centre from the list."
        UltraToolTipInfo13.ToolTipTitle = "One Centre Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivity, UltraToolTipInfo13)
        Me.cbxActivity.Visible = False
        '
        'cbxSchool
        '
        Me.cbxSchool.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxSchool.LimitToList = True
        Me.cbxSchool.Location = New System.Drawing.Point(131, 51)
        Me.cbxSchool.MaxDropDownItems = 10
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.Size = New System.Drawing.Size(217, 22)
        Me.cbxSchool.TabIndex = 71
        UltraToolTipInfo19.ToolTipText = "Select relevant school from menu"
        UltraToolTipInfo19.ToolTipTextFormatted = "To print registers for<br/>one school only, tick<br/>the box and select a<br/>school from the list.<br/>"
        UltraToolTipInfo19.ToolTipTitle = "One School Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchool, UltraToolTipInfo19)
        Me.cbxSchool.Visible = False
        '
        'rdoGroup
        '
        Me.rdoGroup.BackColor = System.Drawing.Color.Transparent
        Me.rdoGroup.Location = New System.Drawing.Point(37, 109)
        Me.rdoGroup.Name = "rdoGroup"
        Me.rdoGroup.Size = New System.Drawing.Size(72, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoGroup, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.rdoGroup.TabIndex = 85
        Me.rdoGroup.Text = "Groups"
        UltraToolTipInfo20.ToolTipText = "Tick for specific Group"
        UltraToolTipInfo20.ToolTipTextFormatted = "Only print Centre registers."
        UltraToolTipInfo20.ToolTipTitle = "Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoGroup, UltraToolTipInfo20)
        Me.rdoGroup.UseVisualStyleBackColor = False
        '
        'chkCentre
        '
        Me.chkCentre.BackColor = System.Drawing.Color.Transparent
        Me.chkCentre.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCentre.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCentre.Location = New System.Drawing.Point(102, 81)
        Me.chkCentre.Name = "chkCentre"
        Me.chkCentre.Size = New System.Drawing.Size(23, 24)
        Me.chkCentre.TabIndex = 60
        UltraToolTipInfo21.ToolTipTextFormatted = "To print registers for<br/>one centre only, tick<br/>the box and select a<br/>centre from the list."
        UltraToolTipInfo21.ToolTipTitle = "One Centre Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCentre, UltraToolTipInfo21)
        Me.chkCentre.Visible = False
        '
        'cbxGroup
        '
        Me.cbxGroup.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxGroup.LimitToList = True
        Me.cbxGroup.Location = New System.Drawing.Point(131, 109)
        Me.cbxGroup.MaxDropDownItems = 10
        Me.cbxGroup.Name = "cbxGroup"
        Me.cbxGroup.Size = New System.Drawing.Size(217, 22)
        Me.cbxGroup.TabIndex = 87
        UltraToolTipInfo22.ToolTipText = "Select relevant Group from menu"
        UltraToolTipInfo22.ToolTipTextFormatted = "To print registers for<br/>one centre only, tick<br/>the box and select a<br/>centre from the list."
        UltraToolTipInfo22.ToolTipTitle = "One Centre Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxGroup, UltraToolTipInfo22)
        Me.cbxGroup.Visible = False
        '
        'chkSchool
        '
        Me.chkSchool.BackColor = System.Drawing.Color.Transparent
        Me.chkSchool.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSchool.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSchool.Location = New System.Drawing.Point(102, 51)
        Me.chkSchool.Name = "chkSchool"
        Me.chkSchool.Size = New System.Drawing.Size(23, 24)
        Me.chkSchool.TabIndex = 59
        UltraToolTipInfo23.ToolTipTextFormatted = "To print registers for<br/>one school only, tick<br/>the box and select a<br/>school from the list.<br/>"
        UltraToolTipInfo23.ToolTipTitle = "One School Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSchool, UltraToolTipInfo23)
        Me.chkSchool.Visible = False
        '
        'chkGroup
        '
        Me.chkGroup.BackColor = System.Drawing.Color.Transparent
        Me.chkGroup.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkGroup.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkGroup.Location = New System.Drawing.Point(102, 109)
        Me.chkGroup.Name = "chkGroup"
        Me.chkGroup.Size = New System.Drawing.Size(23, 24)
        Me.chkGroup.TabIndex = 86
        UltraToolTipInfo26.ToolTipTextFormatted = "To print registers for<br/>one centre only, tick<br/>the box and select a<br/>centre from the list."
        UltraToolTipInfo26.ToolTipTitle = "One Centre Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkGroup, UltraToolTipInfo26)
        Me.chkGroup.Visible = False
        '
        'cbxCentre
        '
        Me.cbxCentre.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxCentre.LimitToList = True
        Me.cbxCentre.Location = New System.Drawing.Point(131, 81)
        Me.cbxCentre.MaxDropDownItems = 10
        Me.cbxCentre.Name = "cbxCentre"
        Me.cbxCentre.Size = New System.Drawing.Size(217, 22)
        Me.cbxCentre.TabIndex = 72
        UltraToolTipInfo27.ToolTipText = "Select Centre from drop down menu"
        UltraToolTipInfo27.ToolTipTextFormatted = "To print registers for<br/>one centre only, tick<br/>the box and select a<br/>centre from the list."
        UltraToolTipInfo27.ToolTipTitle = "One Centre Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCentre, UltraToolTipInfo27)
        Me.cbxCentre.Visible = False
        '
        'rdoCentre
        '
        Me.rdoCentre.BackColor = System.Drawing.Color.Transparent
        Me.rdoCentre.Location = New System.Drawing.Point(37, 81)
        Me.rdoCentre.Name = "rdoCentre"
        Me.rdoCentre.Size = New System.Drawing.Size(72, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentre, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.rdoCentre.TabIndex = 57
        Me.rdoCentre.Text = "Centres"
        UltraToolTipInfo28.ToolTipText = "Tick for specific Centres"
        UltraToolTipInfo28.ToolTipTextFormatted = "Only print Centre registers."
        UltraToolTipInfo28.ToolTipTitle = "Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCentre, UltraToolTipInfo28)
        Me.rdoCentre.UseVisualStyleBackColor = False
        '
        'rdoSchool
        '
        Me.rdoSchool.BackColor = System.Drawing.Color.Transparent
        Me.rdoSchool.Location = New System.Drawing.Point(37, 51)
        Me.rdoSchool.Name = "rdoSchool"
        Me.rdoSchool.Size = New System.Drawing.Size(72, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSchool, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.rdoSchool.TabIndex = 56
        Me.rdoSchool.Text = "Schools"
        UltraToolTipInfo6.ToolTipText = "Tick for specific school"
        UltraToolTipInfo6.ToolTipTextFormatted = "Only print school registers.<br/>"
        UltraToolTipInfo6.ToolTipTitle = "Schools"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSchool, UltraToolTipInfo6)
        Me.rdoSchool.UseVisualStyleBackColor = False
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.cbxAcademicYear)
        Me.UltraTabPageControl2.Controls.Add(Me.lblAcademicYear)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(556, 433)
        '
        'cbxAcademicYear
        '
        Me.cbxAcademicYear.Location = New System.Drawing.Point(202, 47)
        Me.cbxAcademicYear.Name = "cbxAcademicYear"
        Me.cbxAcademicYear.Size = New System.Drawing.Size(100, 22)
        Me.cbxAcademicYear.TabIndex = 2
        Me.cbxAcademicYear.Text = "UltraCombo1"
        '
        'lblAcademicYear
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.lblAcademicYear.Appearance = Appearance1
        Me.lblAcademicYear.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblAcademicYear.Location = New System.Drawing.Point(17, 51)
        Me.lblAcademicYear.Name = "lblAcademicYear"
        Me.lblAcademicYear.Size = New System.Drawing.Size(176, 18)
        Me.lblAcademicYear.TabIndex = 3
        Me.lblAcademicYear.Text = "Academic Year"
        '
        'optReportType
        '
        Me.optReportType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optReportType.CheckedIndex = 0
        ValueListItem1.DataValue = "A"
        ValueListItem1.DisplayText = "Analysis of Scheduled Activity hours "
        ValueListItem2.DataValue = "C"
        ValueListItem2.DisplayText = "Comparison of Schedule Hours"
        Me.optReportType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optReportType.ItemSpacingVertical = 10
        Me.optReportType.Location = New System.Drawing.Point(6, 31)
        Me.optReportType.Name = "optReportType"
        Me.optReportType.Size = New System.Drawing.Size(207, 101)
        Me.optReportType.TabIndex = 90
        Me.optReportType.Text = "Analysis of Scheduled Activity hours "
        UltraToolTipInfo2.ToolTipText = "Select Analysis or Comparison"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optReportType, UltraToolTipInfo2)
        '
        'tcReportType
        '
        Appearance2.BackColor = System.Drawing.Color.Transparent
        Me.tcReportType.Appearance = Appearance2
        Me.tcReportType.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcReportType.Controls.Add(Me.UltraTabPageControl1)
        Me.tcReportType.Controls.Add(Me.UltraTabPageControl2)
        Me.tcReportType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcReportType.Location = New System.Drawing.Point(0, 0)
        Me.tcReportType.Name = "tcReportType"
        Me.tcReportType.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcReportType.Size = New System.Drawing.Size(556, 433)
        Me.tcReportType.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.VisualStudio2005
        Me.tcReportType.TabIndex = 91
        Tab1.TabPage = Me.UltraTabPageControl1
        Tab1.Text = "tab1"
        Tab2.TabPage = Me.UltraTabPageControl2
        Tab2.Text = "tab2"
        Me.tcReportType.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {Tab1, Tab2})
        Me.tcReportType.UseAppStyling = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(556, 433)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.optReportType)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tcReportType)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.SplitContainer1.Size = New System.Drawing.Size(786, 433)
        Me.SplitContainer1.SplitterDistance = 226
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.SplitContainer1.TabIndex = 92
        '
        'frmPrintActivityAnalysis
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(786, 622)
        Me.Name = "frmPrintActivityAnalysis"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.Default))
        Me.Text = "Print Activity Analysis"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        CType(Me.gbxFilter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxFilter.ResumeLayout(False)
        Me.gbxFilter.PerformLayout()
        CType(Me.chkShowDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActivityGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCentre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.cbxAcademicYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optReportType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcReportType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcReportType.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rdoGroup As System.Windows.Forms.RadioButton
    Friend WithEvents cbxGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkGroup As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents gbxFilter As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents cbxActivityGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkActivity As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkActivityGroup As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxActivity As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkShowDetail As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents TortenixDateRange1 As Tortenix.Dashboard.TortenixDateRange
    Friend WithEvents optReportType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents tcReportType As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cbxAcademicYear As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblAcademicYear As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
End Class
