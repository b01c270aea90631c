<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPupilListingByConsentDate
    Inherits Tortenix.Dashboard.frmPrintBase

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
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Schools", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "One School Only", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Centres", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "One Centre Only", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "One School Only", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "One Centre Only", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Centres", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "One Centre Only", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "One Centre Only", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "One Centre Only", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Academic Year", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "As At Date", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select a date range for the report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.rdoSchool = New System.Windows.Forms.RadioButton()
        Me.chkSchool = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.rdoCentre = New System.Windows.Forms.RadioButton()
        Me.chkCentre = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCentre = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.rdoGroup = New System.Windows.Forms.RadioButton()
        Me.cbxGroup = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkGroup = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxConsentDate = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel()
        Me.optConsentDateComparisonType = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.dtpConsentDateComparison = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor()
        Me.TortenixDateRange1 = New Tortenix.Dashboard.TortenixDateRange()
        Me.chkIncludePupilNotes = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxConsentDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optConsentDateComparisonType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpConsentDateComparison, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePupilNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludePupilNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixDateRange1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpConsentDateComparison)
        Me.frmBase_Fill_Panel.Controls.Add(Me.optConsentDateComparisonType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.UltraLabel4)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxConsentDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoCentre)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxCentre)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkCentre)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(851, 514)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'rdoSchool
        '
        Me.rdoSchool.BackColor = System.Drawing.Color.Transparent
        Me.rdoSchool.Location = New System.Drawing.Point(80, 222)
        Me.rdoSchool.Name = "rdoSchool"
        Me.rdoSchool.Size = New System.Drawing.Size(72, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSchool, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSchool.TabIndex = 56
        Me.rdoSchool.Text = "Schools"
        UltraToolTipInfo1.ToolTipTextFormatted = "Only print school registers.<br/>"
        UltraToolTipInfo1.ToolTipTitle = "Schools"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSchool, UltraToolTipInfo1)
        Me.rdoSchool.UseVisualStyleBackColor = False
        '
        'chkSchool
        '
        Me.chkSchool.BackColor = System.Drawing.Color.Transparent
        Me.chkSchool.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSchool.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSchool.Location = New System.Drawing.Point(145, 222)
        Me.chkSchool.Name = "chkSchool"
        Me.chkSchool.Size = New System.Drawing.Size(23, 24)
        Me.chkSchool.TabIndex = 59
        UltraToolTipInfo2.ToolTipTextFormatted = "To print registers for<br/>one school only, tick<br/>the box and select a<br/>schoo" & _
    "l from the list.<br/>"
        UltraToolTipInfo2.ToolTipTitle = "One School Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkSchool, UltraToolTipInfo2)
        Me.chkSchool.Visible = False
        '
        'rdoCentre
        '
        Me.rdoCentre.BackColor = System.Drawing.Color.Transparent
        Me.rdoCentre.Location = New System.Drawing.Point(80, 252)
        Me.rdoCentre.Name = "rdoCentre"
        Me.rdoCentre.Size = New System.Drawing.Size(72, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentre, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentre.TabIndex = 57
        Me.rdoCentre.Text = "Centres"
        UltraToolTipInfo3.ToolTipTextFormatted = "Only print Centre registers."
        UltraToolTipInfo3.ToolTipTitle = "Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCentre, UltraToolTipInfo3)
        Me.rdoCentre.UseVisualStyleBackColor = False
        '
        'chkCentre
        '
        Me.chkCentre.BackColor = System.Drawing.Color.Transparent
        Me.chkCentre.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCentre.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCentre.Location = New System.Drawing.Point(145, 252)
        Me.chkCentre.Name = "chkCentre"
        Me.chkCentre.Size = New System.Drawing.Size(23, 24)
        Me.chkCentre.TabIndex = 60
        UltraToolTipInfo5.ToolTipTextFormatted = "To print registers for<br/>one centre only, tick<br/>the box and select a<br/>centre " & _
    "from the list."
        UltraToolTipInfo5.ToolTipTitle = "One Centre Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkCentre, UltraToolTipInfo5)
        Me.chkCentre.Visible = False
        '
        'cbxSchool
        '
        Me.cbxSchool.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxSchool.LimitToList = True
        Me.cbxSchool.Location = New System.Drawing.Point(174, 222)
        Me.cbxSchool.MaxDropDownItems = 10
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.Size = New System.Drawing.Size(217, 22)
        Me.cbxSchool.TabIndex = 71
        UltraToolTipInfo9.ToolTipTextFormatted = "To print registers for<br/>one school only, tick<br/>the box and select a<br/>schoo" & _
    "l from the list.<br/>"
        UltraToolTipInfo9.ToolTipTitle = "One School Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxSchool, UltraToolTipInfo9)
        Me.cbxSchool.Visible = False
        '
        'cbxCentre
        '
        Me.cbxCentre.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxCentre.LimitToList = True
        Me.cbxCentre.Location = New System.Drawing.Point(174, 252)
        Me.cbxCentre.MaxDropDownItems = 10
        Me.cbxCentre.Name = "cbxCentre"
        Me.cbxCentre.Size = New System.Drawing.Size(217, 22)
        Me.cbxCentre.TabIndex = 72
        UltraToolTipInfo13.ToolTipTextFormatted = "To print registers for<br/>one centre only, tick<br/>the box and select a<br/>centre " & _
    "from the list."
        UltraToolTipInfo13.ToolTipTitle = "One Centre Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCentre, UltraToolTipInfo13)
        Me.cbxCentre.Visible = False
        '
        'rdoGroup
        '
        Me.rdoGroup.BackColor = System.Drawing.Color.Transparent
        Me.rdoGroup.Location = New System.Drawing.Point(80, 280)
        Me.rdoGroup.Name = "rdoGroup"
        Me.rdoGroup.Size = New System.Drawing.Size(72, 24)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoGroup, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroup.TabIndex = 85
        Me.rdoGroup.Text = "Groups"
        UltraToolTipInfo14.ToolTipTextFormatted = "Only print Centre registers."
        UltraToolTipInfo14.ToolTipTitle = "Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoGroup, UltraToolTipInfo14)
        Me.rdoGroup.UseVisualStyleBackColor = False
        '
        'cbxGroup
        '
        Me.cbxGroup.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxGroup.LimitToList = True
        Me.cbxGroup.Location = New System.Drawing.Point(174, 280)
        Me.cbxGroup.MaxDropDownItems = 10
        Me.cbxGroup.Name = "cbxGroup"
        Me.cbxGroup.Size = New System.Drawing.Size(217, 22)
        Me.cbxGroup.TabIndex = 87
        UltraToolTipInfo15.ToolTipTextFormatted = "To print registers for<br/>one centre only, tick<br/>the box and select a<br/>centre " & _
    "from the list."
        UltraToolTipInfo15.ToolTipTitle = "One Centre Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxGroup, UltraToolTipInfo15)
        Me.cbxGroup.Visible = False
        '
        'chkGroup
        '
        Me.chkGroup.BackColor = System.Drawing.Color.Transparent
        Me.chkGroup.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkGroup.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkGroup.Location = New System.Drawing.Point(145, 280)
        Me.chkGroup.Name = "chkGroup"
        Me.chkGroup.Size = New System.Drawing.Size(23, 24)
        Me.chkGroup.TabIndex = 86
        UltraToolTipInfo16.ToolTipTextFormatted = "To print registers for<br/>one centre only, tick<br/>the box and select a<br/>centre " & _
    "from the list."
        UltraToolTipInfo16.ToolTipTitle = "One Centre Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkGroup, UltraToolTipInfo16)
        Me.chkGroup.Visible = False
        '
        'cbxConsentDate
        '
        Me.cbxConsentDate.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxConsentDate.LimitToList = True
        Me.cbxConsentDate.Location = New System.Drawing.Point(174, 324)
        Me.cbxConsentDate.MaxDropDownItems = 10
        Me.cbxConsentDate.Name = "cbxConsentDate"
        Me.cbxConsentDate.Size = New System.Drawing.Size(217, 22)
        Me.cbxConsentDate.TabIndex = 88
        UltraToolTipInfo17.ToolTipTextFormatted = "To print registers for<br/>one centre only, tick<br/>the box and select a<br/>centre " & _
    "from the list."
        UltraToolTipInfo17.ToolTipTitle = "One Centre Only"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxConsentDate, UltraToolTipInfo17)
        '
        'UltraLabel4
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.UltraLabel4.Appearance = Appearance3
        Me.UltraLabel4.BackColorInternal = System.Drawing.Color.Transparent
        Me.UltraLabel4.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.UltraLabel4.Location = New System.Drawing.Point(62, 329)
        Me.UltraLabel4.Name = "UltraLabel4"
        Me.UltraLabel4.Size = New System.Drawing.Size(106, 17)
        Me.UltraLabel4.TabIndex = 89
        Me.UltraLabel4.Text = "Select pupils with:"
        UltraToolTipInfo4.ToolTipTextFormatted = "Select the academic year<br/>for which you're printing<br/>registers.<br/>"
        UltraToolTipInfo4.ToolTipTitle = "Academic Year"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel4, UltraToolTipInfo4)
        '
        'optConsentDateComparisonType
        '
        Me.optConsentDateComparisonType.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optConsentDateComparisonType.CheckedIndex = 0
        ValueListItem1.DataValue = "S"
        ValueListItem1.DisplayText = "Set"
        ValueListItem2.DataValue = Global.Microsoft.VisualBasic.ChrW(32)
        ValueListItem2.DisplayText = "Not set"
        ValueListItem3.DataValue = Global.Microsoft.VisualBasic.ChrW(62)
        ValueListItem3.DisplayText = "Later than"
        ValueListItem4.DataValue = "<"
        ValueListItem4.DisplayText = "Before"
        Me.optConsentDateComparisonType.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2, ValueListItem3, ValueListItem4})
        Me.optConsentDateComparisonType.ItemSpacingVertical = 5
        Me.optConsentDateComparisonType.Location = New System.Drawing.Point(407, 324)
        Me.optConsentDateComparisonType.Name = "optConsentDateComparisonType"
        Me.optConsentDateComparisonType.Size = New System.Drawing.Size(75, 88)
        Me.optConsentDateComparisonType.TabIndex = 90
        Me.optConsentDateComparisonType.Text = "Set"
        '
        'dtpConsentDateComparison
        '
        Me.dtpConsentDateComparison.DateTime = New Date(2008, 10, 16, 0, 0, 0, 0)
        Me.dtpConsentDateComparison.Location = New System.Drawing.Point(488, 360)
        Me.dtpConsentDateComparison.Name = "dtpConsentDateComparison"
        Me.dtpConsentDateComparison.Size = New System.Drawing.Size(116, 21)
        Me.dtpConsentDateComparison.TabIndex = 91
        UltraToolTipInfo6.ToolTipTextFormatted = "To print registers for<br/>a specific date, tick the<br/>box and select a date&edsp;<br/>" & _
    "from the calendar.<br/>"
        UltraToolTipInfo6.ToolTipTitle = "As At Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpConsentDateComparison, UltraToolTipInfo6)
        Me.dtpConsentDateComparison.Value = New Date(2008, 10, 16, 0, 0, 0, 0)
        Me.dtpConsentDateComparison.Visible = False
        '
        'TortenixDateRange1
        '
        Me.TortenixDateRange1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixDateRange1.CalendarDateRangeDescription = "Select pupils in lessons during a specified Period"
        Me.TortenixDateRange1.DateRangeDescription = "Select pupils in lessons during a specified Date Range"
        Me.TortenixDateRange1.Location = New System.Drawing.Point(15, 39)
        Me.TortenixDateRange1.Name = "TortenixDateRange1"
        Me.TortenixDateRange1.ProvisionPeriodType = "T"
        Me.TortenixDateRange1.Size = New System.Drawing.Size(397, 175)
        Me.TortenixDateRange1.SpecificDateDescription = "Select pupils in lessons on a Specific Date"
        Me.TortenixDateRange1.TabIndex = 92
        Me.TortenixDateRange1.Title = "Print Pupil Listing By Consent Date"
        UltraToolTipInfo18.ToolTipText = "Select a date range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixDateRange1, UltraToolTipInfo18)
        Me.TortenixDateRange1.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.TortenixDateRange1.WeekStartVisible = False
        '
        'chkIncludePupilNotes
        '
        Appearance1.TextHAlignAsString = "Left"
        Me.chkIncludePupilNotes.Appearance = Appearance1
        Me.chkIncludePupilNotes.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePupilNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludePupilNotes.Location = New System.Drawing.Point(174, 432)
        Me.chkIncludePupilNotes.Name = "chkIncludePupilNotes"
        Me.chkIncludePupilNotes.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludePupilNotes.TabIndex = 93
        Me.chkIncludePupilNotes.Text = "Include Pupil Notes"
        '
        'frmPrintPupilListingByConsentDate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(851, 703)
        Me.Name = "frmPrintPupilListingByConsentDate"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Pupil Listing By Consent Date"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCentre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxConsentDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optConsentDateComparisonType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpConsentDateComparison, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePupilNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents rdoGroup As System.Windows.Forms.RadioButton
    Friend WithEvents cbxGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkGroup As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel4 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents cbxConsentDate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents dtpConsentDateComparison As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents optConsentDateComparisonType As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents TortenixDateRange1 As Tortenix.Dashboard.TortenixDateRange
    Friend WithEvents chkIncludePupilNotes As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
