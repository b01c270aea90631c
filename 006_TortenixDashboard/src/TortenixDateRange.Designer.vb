<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TortenixDateRange
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance12 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.dtpToDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.dtpFromDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cbxProvisionType = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblProvisionPeriod = New Infragistics.Win.Misc.UltraLabel()
        Me.lbWeekStart = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxPeriodYear = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblProvision = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxProvisionPeriod = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel()
        Me.dtpAsAtDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl()
        Me.cbxWeekStart = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxYear = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblWeekStarting = New Infragistics.Win.Misc.UltraLabel()
        Me.tcMain = New Infragistics.Win.UltraWinTabControl.UltraTabControl()
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage()
        Me.rdoProvisionType = New System.Windows.Forms.RadioButton()
        Me.rdoDateRange = New System.Windows.Forms.RadioButton()
        Me.rdoSpecificDate = New System.Windows.Forms.RadioButton()
        Me.rdoWeek = New System.Windows.Forms.RadioButton()
        Me.InboxControlStyler1 = New Infragistics.Win.AppStyling.Runtime.InboxControlStyler(Me.components)
        Me.cbxProvisionTypeDateRange = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblProvisionTypeDateRange = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxProvisionTypeAsAtDate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblProvisionTypeAsAtDate = New Infragistics.Win.Misc.UltraLabel()
        Me.cbxProvisionTypeWeek = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.lblProvisionTypeWeek = New Infragistics.Win.Misc.UltraLabel()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxPeriodYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProvisionPeriod, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        CType(Me.dtpAsAtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.cbxWeekStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcMain.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProvisionTypeDateRange, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProvisionTypeAsAtDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxProvisionTypeWeek, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.cbxProvisionTypeDateRange)
        Me.UltraTabPageControl1.Controls.Add(Me.lblProvisionTypeDateRange)
        Me.UltraTabPageControl1.Controls.Add(Me.dtpToDate)
        Me.UltraTabPageControl1.Controls.Add(Me.dtpFromDate)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel3)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel2)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(0, 0)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(375, 137)
        '
        'dtpToDate
        '
        Me.dtpToDate.DateTime = New Date(2008, 10, 16, 0, 0, 0, 0)
        Me.dtpToDate.Location = New System.Drawing.Point(150, 61)
        Me.dtpToDate.Name = "dtpToDate"
        Me.dtpToDate.Size = New System.Drawing.Size(96, 21)
        Me.dtpToDate.TabIndex = 15
        Me.dtpToDate.Value = New Date(2008, 10, 16, 0, 0, 0, 0)
        '
        'dtpFromDate
        '
        Me.dtpFromDate.DateTime = New Date(2008, 10, 16, 0, 0, 0, 0)
        Me.dtpFromDate.Location = New System.Drawing.Point(150, 34)
        Me.dtpFromDate.Name = "dtpFromDate"
        Me.dtpFromDate.Size = New System.Drawing.Size(96, 21)
        Me.dtpFromDate.TabIndex = 10
        Me.dtpFromDate.Value = New Date(2008, 10, 16, 0, 0, 0, 0)
        '
        'UltraLabel3
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.UltraLabel3.Appearance = Appearance1
        Me.UltraLabel3.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel3.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.UltraLabel3.Location = New System.Drawing.Point(56, 61)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(88, 17)
        Me.UltraLabel3.TabIndex = 0
        Me.UltraLabel3.Text = "To Date:"
        '
        'UltraLabel2
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.UltraLabel2.Appearance = Appearance2
        Me.UltraLabel2.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel2.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.UltraLabel2.Location = New System.Drawing.Point(56, 38)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(88, 17)
        Me.UltraLabel2.TabIndex = 0
        Me.UltraLabel2.Text = "From Date:"
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.cbxProvisionType)
        Me.UltraTabPageControl2.Controls.Add(Me.lblProvisionPeriod)
        Me.UltraTabPageControl2.Controls.Add(Me.lbWeekStart)
        Me.UltraTabPageControl2.Controls.Add(Me.cbxPeriodYear)
        Me.UltraTabPageControl2.Controls.Add(Me.lblProvision)
        Me.UltraTabPageControl2.Controls.Add(Me.cbxProvisionPeriod)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(375, 137)
        '
        'cbxProvisionType
        '
        Me.cbxProvisionType.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cbxProvisionType.LimitToList = True
        Me.cbxProvisionType.Location = New System.Drawing.Point(150, 4)
        Me.cbxProvisionType.MaxDropDownItems = 10
        Me.cbxProvisionType.Name = "cbxProvisionType"
        Me.cbxProvisionType.Size = New System.Drawing.Size(217, 22)
        Me.cbxProvisionType.TabIndex = 10
        '
        'lblProvisionPeriod
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.lblProvisionPeriod.Appearance = Appearance3
        Me.lblProvisionPeriod.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblProvisionPeriod.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblProvisionPeriod.Location = New System.Drawing.Point(56, 65)
        Me.lblProvisionPeriod.Name = "lblProvisionPeriod"
        Me.lblProvisionPeriod.Size = New System.Drawing.Size(88, 17)
        Me.lblProvisionPeriod.TabIndex = 0
        Me.lblProvisionPeriod.Text = "Period"
        '
        'lbWeekStart
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.lbWeekStart.Appearance = Appearance5
        Me.lbWeekStart.BackColorInternal = System.Drawing.Color.Transparent
        Me.lbWeekStart.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lbWeekStart.Location = New System.Drawing.Point(56, 37)
        Me.lbWeekStart.Name = "lbWeekStart"
        Me.lbWeekStart.Size = New System.Drawing.Size(88, 17)
        Me.lbWeekStart.TabIndex = 0
        Me.lbWeekStart.Text = "Year"
        '
        'cbxPeriodYear
        '
        Me.cbxPeriodYear.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxPeriodYear.LimitToList = True
        Me.cbxPeriodYear.Location = New System.Drawing.Point(150, 32)
        Me.cbxPeriodYear.MaxDropDownItems = 10
        Me.cbxPeriodYear.Name = "cbxPeriodYear"
        Me.cbxPeriodYear.Size = New System.Drawing.Size(217, 22)
        Me.cbxPeriodYear.TabIndex = 15
        '
        'lblProvision
        '
        Appearance6.TextHAlignAsString = "Right"
        Me.lblProvision.Appearance = Appearance6
        Me.lblProvision.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblProvision.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblProvision.Location = New System.Drawing.Point(56, 9)
        Me.lblProvision.Name = "lblProvision"
        Me.lblProvision.Size = New System.Drawing.Size(88, 17)
        Me.lblProvision.TabIndex = 0
        Me.lblProvision.Text = "Provision Type"
        '
        'cbxProvisionPeriod
        '
        Me.cbxProvisionPeriod.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxProvisionPeriod.LimitToList = True
        Me.cbxProvisionPeriod.Location = New System.Drawing.Point(150, 60)
        Me.cbxProvisionPeriod.MaxDropDownItems = 10
        Me.cbxProvisionPeriod.Name = "cbxProvisionPeriod"
        Me.cbxProvisionPeriod.Size = New System.Drawing.Size(217, 22)
        Me.cbxProvisionPeriod.TabIndex = 20
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.cbxProvisionTypeAsAtDate)
        Me.UltraTabPageControl3.Controls.Add(Me.lblProvisionTypeAsAtDate)
        Me.UltraTabPageControl3.Controls.Add(Me.UltraLabel1)
        Me.UltraTabPageControl3.Controls.Add(Me.dtpAsAtDate)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(375, 137)
        '
        'UltraLabel1
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.UltraLabel1.Appearance = Appearance7
        Me.UltraLabel1.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.UltraLabel1.Location = New System.Drawing.Point(56, 31)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(88, 17)
        Me.UltraLabel1.TabIndex = 0
        Me.UltraLabel1.Text = "As At Date"
        '
        'dtpAsAtDate
        '
        Me.dtpAsAtDate.DateTime = New Date(2008, 10, 16, 0, 0, 0, 0)
        Me.dtpAsAtDate.Location = New System.Drawing.Point(150, 28)
        Me.dtpAsAtDate.Name = "dtpAsAtDate"
        Me.dtpAsAtDate.Size = New System.Drawing.Size(116, 21)
        Me.dtpAsAtDate.TabIndex = 10
        Me.dtpAsAtDate.Value = New Date(2008, 10, 16, 0, 0, 0, 0)
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.cbxProvisionTypeWeek)
        Me.UltraTabPageControl4.Controls.Add(Me.lblProvisionTypeWeek)
        Me.UltraTabPageControl4.Controls.Add(Me.cbxWeekStart)
        Me.UltraTabPageControl4.Controls.Add(Me.cbxYear)
        Me.UltraTabPageControl4.Controls.Add(Me.lblWeekStarting)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(375, 137)
        '
        'cbxWeekStart
        '
        Me.cbxWeekStart.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxWeekStart.LimitToList = True
        Me.cbxWeekStart.Location = New System.Drawing.Point(197, 31)
        Me.cbxWeekStart.Name = "cbxWeekStart"
        Me.cbxWeekStart.Size = New System.Drawing.Size(87, 22)
        Me.cbxWeekStart.TabIndex = 15
        '
        'cbxYear
        '
        Me.cbxYear.DropDownStyle = Infragistics.Win.UltraWinGrid.UltraComboStyle.DropDownList
        Me.cbxYear.LimitToList = True
        Me.cbxYear.Location = New System.Drawing.Point(102, 31)
        Me.cbxYear.Name = "cbxYear"
        Me.cbxYear.Size = New System.Drawing.Size(89, 22)
        Me.cbxYear.TabIndex = 10
        '
        'lblWeekStarting
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.lblWeekStarting.Appearance = Appearance8
        Me.lblWeekStarting.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblWeekStarting.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblWeekStarting.Location = New System.Drawing.Point(17, 36)
        Me.lblWeekStarting.Name = "lblWeekStarting"
        Me.lblWeekStarting.Size = New System.Drawing.Size(79, 17)
        Me.lblWeekStarting.TabIndex = 0
        Me.lblWeekStarting.Text = "Week Starting:"
        '
        'tcMain
        '
        Appearance9.BackColor = System.Drawing.Color.Transparent
        Appearance9.BackColor2 = System.Drawing.Color.Transparent
        Me.tcMain.Appearance = Appearance9
        Me.tcMain.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl1)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl2)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl3)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl4)
        Me.tcMain.Location = New System.Drawing.Point(10, 88)
        Me.tcMain.Name = "tcMain"
        Appearance4.BackColor = System.Drawing.Color.Transparent
        Appearance4.BackColor2 = System.Drawing.Color.Transparent
        Me.tcMain.SelectedTabAppearance = Appearance4
        Me.tcMain.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcMain.Size = New System.Drawing.Size(375, 137)
        Me.tcMain.Style = CType(8, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
        Me.tcMain.TabIndex = 85
        UltraTab1.Key = "DateRangeTab"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "tab1"
        UltraTab2.Key = "CalendarTab"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "tab2"
        UltraTab3.Key = "SpecificDateTab"
        UltraTab3.TabPage = Me.UltraTabPageControl3
        UltraTab3.Text = "tab3"
        UltraTab4.Key = "WeekTab"
        UltraTab4.TabPage = Me.UltraTabPageControl4
        UltraTab4.Text = "tab4"
        Me.tcMain.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4})
        Me.tcMain.UseAppStyling = False
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(375, 137)
        '
        'rdoProvisionType
        '
        Me.rdoProvisionType.AutoSize = True
        Me.rdoProvisionType.Checked = True
        Me.rdoProvisionType.Location = New System.Drawing.Point(10, 3)
        Me.rdoProvisionType.Name = "rdoProvisionType"
        Me.rdoProvisionType.Size = New System.Drawing.Size(253, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoProvisionType, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoProvisionType.TabIndex = 5
        Me.rdoProvisionType.TabStop = True
        Me.rdoProvisionType.Text = "Select pupils in lessons during a specified Period"
        Me.rdoProvisionType.UseVisualStyleBackColor = True
        '
        'rdoDateRange
        '
        Me.rdoDateRange.AutoSize = True
        Me.rdoDateRange.Location = New System.Drawing.Point(10, 24)
        Me.rdoDateRange.Name = "rdoDateRange"
        Me.rdoDateRange.Size = New System.Drawing.Size(281, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoDateRange, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoDateRange.TabIndex = 0
        Me.rdoDateRange.Text = "Select pupils in lessons during a specified Date Range"
        Me.rdoDateRange.UseVisualStyleBackColor = True
        '
        'rdoSpecificDate
        '
        Me.rdoSpecificDate.AutoSize = True
        Me.rdoSpecificDate.Location = New System.Drawing.Point(10, 45)
        Me.rdoSpecificDate.Name = "rdoSpecificDate"
        Me.rdoSpecificDate.Size = New System.Drawing.Size(221, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSpecificDate, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSpecificDate.TabIndex = 0
        Me.rdoSpecificDate.Text = "Select pupils in lessons on a specific date"
        Me.rdoSpecificDate.UseVisualStyleBackColor = True
        '
        'rdoWeek
        '
        Me.rdoWeek.AutoSize = True
        Me.rdoWeek.Location = New System.Drawing.Point(10, 66)
        Me.rdoWeek.Name = "rdoWeek"
        Me.rdoWeek.Size = New System.Drawing.Size(243, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoWeek, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoWeek.TabIndex = 0
        Me.rdoWeek.Text = "Select pupils in lessons during a specific week"
        Me.rdoWeek.UseVisualStyleBackColor = True
        Me.rdoWeek.Visible = False
        '
        'cbxProvisionTypeDateRange
        '
        Me.cbxProvisionTypeDateRange.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cbxProvisionTypeDateRange.LimitToList = True
        Me.cbxProvisionTypeDateRange.Location = New System.Drawing.Point(150, 6)
        Me.cbxProvisionTypeDateRange.MaxDropDownItems = 10
        Me.cbxProvisionTypeDateRange.Name = "cbxProvisionTypeDateRange"
        Me.cbxProvisionTypeDateRange.Size = New System.Drawing.Size(217, 22)
        Me.cbxProvisionTypeDateRange.TabIndex = 17
        '
        'lblProvisionTypeDateRange
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.lblProvisionTypeDateRange.Appearance = Appearance10
        Me.lblProvisionTypeDateRange.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblProvisionTypeDateRange.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblProvisionTypeDateRange.Location = New System.Drawing.Point(56, 11)
        Me.lblProvisionTypeDateRange.Name = "lblProvisionTypeDateRange"
        Me.lblProvisionTypeDateRange.Size = New System.Drawing.Size(88, 17)
        Me.lblProvisionTypeDateRange.TabIndex = 16
        Me.lblProvisionTypeDateRange.Text = "Provision Type"
        '
        'cbxProvisionTypeAsAtDate
        '
        Me.cbxProvisionTypeAsAtDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cbxProvisionTypeAsAtDate.LimitToList = True
        Me.cbxProvisionTypeAsAtDate.Location = New System.Drawing.Point(150, 0)
        Me.cbxProvisionTypeAsAtDate.MaxDropDownItems = 10
        Me.cbxProvisionTypeAsAtDate.Name = "cbxProvisionTypeAsAtDate"
        Me.cbxProvisionTypeAsAtDate.Size = New System.Drawing.Size(217, 22)
        Me.cbxProvisionTypeAsAtDate.TabIndex = 12
        '
        'lblProvisionTypeAsAtDate
        '
        Appearance11.TextHAlignAsString = "Right"
        Me.lblProvisionTypeAsAtDate.Appearance = Appearance11
        Me.lblProvisionTypeAsAtDate.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblProvisionTypeAsAtDate.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblProvisionTypeAsAtDate.Location = New System.Drawing.Point(56, 5)
        Me.lblProvisionTypeAsAtDate.Name = "lblProvisionTypeAsAtDate"
        Me.lblProvisionTypeAsAtDate.Size = New System.Drawing.Size(88, 17)
        Me.lblProvisionTypeAsAtDate.TabIndex = 11
        Me.lblProvisionTypeAsAtDate.Text = "Provision Type"
        '
        'cbxProvisionTypeWeek
        '
        Me.cbxProvisionTypeWeek.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cbxProvisionTypeWeek.LimitToList = True
        Me.cbxProvisionTypeWeek.Location = New System.Drawing.Point(102, 3)
        Me.cbxProvisionTypeWeek.MaxDropDownItems = 10
        Me.cbxProvisionTypeWeek.Name = "cbxProvisionTypeWeek"
        Me.cbxProvisionTypeWeek.Size = New System.Drawing.Size(217, 22)
        Me.cbxProvisionTypeWeek.TabIndex = 17
        '
        'lblProvisionTypeWeek
        '
        Appearance12.TextHAlignAsString = "Right"
        Me.lblProvisionTypeWeek.Appearance = Appearance12
        Me.lblProvisionTypeWeek.BackColorInternal = System.Drawing.Color.Transparent
        Me.lblProvisionTypeWeek.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.lblProvisionTypeWeek.Location = New System.Drawing.Point(8, 8)
        Me.lblProvisionTypeWeek.Name = "lblProvisionTypeWeek"
        Me.lblProvisionTypeWeek.Size = New System.Drawing.Size(88, 17)
        Me.lblProvisionTypeWeek.TabIndex = 16
        Me.lblProvisionTypeWeek.Text = "Provision Type"
        '
        'TortenixDateRange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.rdoWeek)
        Me.Controls.Add(Me.rdoSpecificDate)
        Me.Controls.Add(Me.rdoDateRange)
        Me.Controls.Add(Me.rdoProvisionType)
        Me.Controls.Add(Me.tcMain)
        Me.Name = "TortenixDateRange"
        Me.Size = New System.Drawing.Size(388, 262)
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.dtpToDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpFromDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.cbxProvisionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPeriodYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProvisionPeriod, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.UltraTabPageControl3.PerformLayout()
        CType(Me.dtpAsAtDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl4.PerformLayout()
        CType(Me.cbxWeekStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcMain.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProvisionTypeDateRange, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProvisionTypeAsAtDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxProvisionTypeWeek, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tcMain As Infragistics.Win.UltraWinTabControl.UltraTabControl
    Friend WithEvents UltraTabSharedControlsPage1 As Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
    Friend WithEvents UltraTabPageControl1 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents dtpToDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents dtpFromDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraLabel3 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents UltraTabPageControl2 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cbxProvisionType As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblProvisionPeriod As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lbWeekStart As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxPeriodYear As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblProvision As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxProvisionPeriod As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents UltraTabPageControl3 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents UltraLabel1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents dtpAsAtDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents UltraTabPageControl4 As Infragistics.Win.UltraWinTabControl.UltraTabPageControl
    Friend WithEvents cbxYear As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblWeekStarting As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxWeekStart As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents rdoProvisionType As System.Windows.Forms.RadioButton
    Friend WithEvents rdoDateRange As System.Windows.Forms.RadioButton
    Friend WithEvents rdoSpecificDate As System.Windows.Forms.RadioButton
    Friend WithEvents rdoWeek As System.Windows.Forms.RadioButton
    Public WithEvents InboxControlStyler1 As Infragistics.Win.AppStyling.Runtime.InboxControlStyler
    Friend WithEvents cbxProvisionTypeDateRange As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblProvisionTypeDateRange As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxProvisionTypeAsAtDate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblProvisionTypeAsAtDate As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxProvisionTypeWeek As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents lblProvisionTypeWeek As Infragistics.Win.Misc.UltraLabel
End Class
