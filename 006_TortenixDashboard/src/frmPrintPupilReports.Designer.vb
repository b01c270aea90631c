<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPupilReports
    Inherits frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Teacher from the menu", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Teacher", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the provision period to base the report upon", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Produce an additional copy of a report where a second parent is associated with a p" & _
                "upil and the second parent has a different address to the first", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Include managers comments on report where these exists", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Include details of any Exams taken by the pupil", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.Default)
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Manager from the menu", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance10 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Manager", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.Default)
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select whether to include the attendance for the provision selected or from the whol" & _
                "e year to date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance11 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Include details of pupil attendance", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.Default)
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select whether to print only the new reports since you last printed them or to reprin" & _
                "t them all", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.Default)
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.TortenixProvisionType1 = New TortenixProvisionType
        Me.chk2Parent = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkIncludeManagerComments = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkExams = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cbxManager = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.chkManager = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.optIncludeAttendance = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.chkIncludeAttendance = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.optPrintOption = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.lblPupilName = New Infragistics.Win.Misc.UltraLabel
        Me.lblPupilNameData = New Infragistics.Win.Misc.UltraLabel
        Me.lblActivityDsc = New Infragistics.Win.Misc.UltraLabel
        Me.lblActivityDscData = New Infragistics.Win.Misc.UltraLabel
        Me.lblProvisionPeriodYear = New Infragistics.Win.Misc.UltraLabel
        Me.lblProvisionPeriodYearData = New Infragistics.Win.Misc.UltraLabel
        Me.lblProvisionPeriodDscData = New Infragistics.Win.Misc.UltraLabel
        Me.lblProvisionPeriodDsc = New Infragistics.Win.Misc.UltraLabel
        Me.chkIncludePupilNotes = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chk2Parent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeManagerComments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkExams, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkManager, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optIncludeAttendance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeAttendance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optPrintOption, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePupilNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludePupilNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProvisionPeriodDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProvisionPeriodDscData)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProvisionPeriodYearData)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblProvisionPeriodYear)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblActivityDscData)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblActivityDsc)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblPupilNameData)
        Me.frmBase_Fill_Panel.Controls.Add(Me.lblPupilName)
        Me.frmBase_Fill_Panel.Controls.Add(Me.optPrintOption)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludeAttendance)
        Me.frmBase_Fill_Panel.Controls.Add(Me.optIncludeAttendance)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxManager)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkManager)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkExams)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludeManagerComments)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chk2Parent)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixProvisionType1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(680, 245)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(144, 105)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(187, 22)
        Me.cbxTeacher.TabIndex = 72
        UltraToolTipInfo1.ToolTipText = "Select the relevant Teacher from the menu"
        UltraToolTipInfo1.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo1)
        Me.cbxTeacher.Visible = False
        '
        'chkTeacher
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.chkTeacher.Appearance = Appearance1
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Location = New System.Drawing.Point(42, 105)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTeacher.Size = New System.Drawing.Size(96, 24)
        Me.chkTeacher.TabIndex = 71
        Me.chkTeacher.Text = "Teacher"
        UltraToolTipInfo2.ToolTipText = "Tick for a specific Teacher"
        UltraToolTipInfo2.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo2)
        '
        'TortenixProvisionType1
        '
        Me.TortenixProvisionType1.AdhocDateRangeRequired = False
        Me.TortenixProvisionType1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixProvisionType1.Location = New System.Drawing.Point(23, 20)
        Me.TortenixProvisionType1.Name = "TortenixProvisionType1"
        Me.TortenixProvisionType1.PeriodYear = 0
        Me.TortenixProvisionType1.ProvisionPeriod = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixProvisionType1.ProvisionPeriodType = "T"
        Me.TortenixProvisionType1.ProvisionType = New System.Guid("00000000-0000-0000-0000-000000000000")
        Me.TortenixProvisionType1.Size = New System.Drawing.Size(354, 80)
        Me.TortenixProvisionType1.TabIndex = 73
        UltraToolTipInfo3.ToolTipText = "Select the provision period to base the report upon"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.TortenixProvisionType1, UltraToolTipInfo3)
        '
        'chk2Parent
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.chk2Parent.Appearance = Appearance7
        Me.chk2Parent.BackColor = System.Drawing.Color.Transparent
        Me.chk2Parent.BackColorInternal = System.Drawing.Color.Transparent
        Me.chk2Parent.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chk2Parent.Checked = True
        Me.chk2Parent.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk2Parent.Location = New System.Drawing.Point(422, 69)
        Me.chk2Parent.Name = "chk2Parent"
        Me.chk2Parent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk2Parent.Size = New System.Drawing.Size(98, 19)
        Me.chk2Parent.TabIndex = 74
        Me.chk2Parent.Text = "Second Parent"
        UltraToolTipInfo4.ToolTipText = "Produce an additional copy of a report where a second parent is associated with a" & _
            " pupil and the second parent has a different address to the first"
        UltraToolTipInfo4.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chk2Parent, UltraToolTipInfo4)
        '
        'chkIncludeManagerComments
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.chkIncludeManagerComments.Appearance = Appearance8
        Me.chkIncludeManagerComments.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeManagerComments.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeManagerComments.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIncludeManagerComments.Checked = True
        Me.chkIncludeManagerComments.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeManagerComments.Location = New System.Drawing.Point(348, 94)
        Me.chkIncludeManagerComments.Name = "chkIncludeManagerComments"
        Me.chkIncludeManagerComments.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncludeManagerComments.Size = New System.Drawing.Size(172, 19)
        Me.chkIncludeManagerComments.TabIndex = 75
        Me.chkIncludeManagerComments.Text = "Include Manager Comments"
        UltraToolTipInfo5.ToolTipText = "Include managers comments on report where these exists"
        UltraToolTipInfo5.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeManagerComments, UltraToolTipInfo5)
        '
        'chkExams
        '
        Appearance9.TextHAlignAsString = "Right"
        Me.chkExams.Appearance = Appearance9
        Me.chkExams.BackColor = System.Drawing.Color.Transparent
        Me.chkExams.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkExams.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkExams.Checked = True
        Me.chkExams.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkExams.Location = New System.Drawing.Point(348, 119)
        Me.chkExams.Name = "chkExams"
        Me.chkExams.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkExams.Size = New System.Drawing.Size(172, 19)
        Me.chkExams.TabIndex = 76
        Me.chkExams.Text = "Include Exam Details"
        UltraToolTipInfo6.ToolTipText = "Include details of any Exams taken by the pupil"
        UltraToolTipInfo6.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkExams, UltraToolTipInfo6)
        '
        'cbxManager
        '
        Me.cbxManager.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxManager.LimitToList = True
        Me.cbxManager.Location = New System.Drawing.Point(144, 133)
        Me.cbxManager.MaxDropDownItems = 10
        Me.cbxManager.Name = "cbxManager"
        Me.cbxManager.Size = New System.Drawing.Size(187, 22)
        Me.cbxManager.TabIndex = 78
        UltraToolTipInfo7.ToolTipText = "Select the relevant Manager from the menu"
        UltraToolTipInfo7.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxManager, UltraToolTipInfo7)
        Me.cbxManager.Visible = False
        '
        'chkManager
        '
        Appearance10.TextHAlignAsString = "Right"
        Me.chkManager.Appearance = Appearance10
        Me.chkManager.BackColor = System.Drawing.Color.Transparent
        Me.chkManager.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkManager.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkManager.Location = New System.Drawing.Point(23, 133)
        Me.chkManager.Name = "chkManager"
        Me.chkManager.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkManager.Size = New System.Drawing.Size(115, 24)
        Me.chkManager.TabIndex = 77
        Me.chkManager.Text = "Manager"
        UltraToolTipInfo8.ToolTipText = "Tick for a specific Manager"
        UltraToolTipInfo8.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkManager, UltraToolTipInfo8)
        '
        'optIncludeAttendance
        '
        Me.optIncludeAttendance.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optIncludeAttendance.CheckedIndex = 1
        ValueListItem1.DataValue = "P"
        ValueListItem1.DisplayText = "This Provision"
        ValueListItem2.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem2.DataValue = "Y"
        ValueListItem2.DisplayText = "Year to Date"
        Me.optIncludeAttendance.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.optIncludeAttendance.ItemSpacingVertical = 8
        Me.optIncludeAttendance.Location = New System.Drawing.Point(529, 143)
        Me.optIncludeAttendance.Name = "optIncludeAttendance"
        Me.optIncludeAttendance.Size = New System.Drawing.Size(96, 52)
        Me.optIncludeAttendance.TabIndex = 79
        Me.optIncludeAttendance.Text = "Year to Date"
        UltraToolTipInfo9.ToolTipText = "Select whether to include the attendance for the provision selected or from the w" & _
            "hole year to date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optIncludeAttendance, UltraToolTipInfo9)
        '
        'chkIncludeAttendance
        '
        Appearance11.TextHAlignAsString = "Right"
        Me.chkIncludeAttendance.Appearance = Appearance11
        Me.chkIncludeAttendance.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludeAttendance.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludeAttendance.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIncludeAttendance.Checked = True
        Me.chkIncludeAttendance.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeAttendance.Location = New System.Drawing.Point(348, 144)
        Me.chkIncludeAttendance.Name = "chkIncludeAttendance"
        Me.chkIncludeAttendance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkIncludeAttendance.Size = New System.Drawing.Size(172, 19)
        Me.chkIncludeAttendance.TabIndex = 80
        Me.chkIncludeAttendance.Text = "Include Attendance"
        UltraToolTipInfo10.ToolTipText = "Include details of pupil attendance"
        UltraToolTipInfo10.ToolTipTitle = "Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeAttendance, UltraToolTipInfo10)
        '
        'optPrintOption
        '
        Me.optPrintOption.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optPrintOption.CheckedIndex = 1
        ValueListItem3.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem3.DataValue = "N"
        ValueListItem3.DisplayText = "Print Only New Reports"
        ValueListItem4.DataValue = "R"
        ValueListItem4.DisplayText = "Reprint Reports"
        Me.optPrintOption.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.optPrintOption.ItemSpacingVertical = 8
        Me.optPrintOption.Location = New System.Drawing.Point(422, 12)
        Me.optPrintOption.Name = "optPrintOption"
        Me.optPrintOption.Size = New System.Drawing.Size(139, 52)
        Me.optPrintOption.TabIndex = 81
        Me.optPrintOption.Text = "Reprint Reports"
        UltraToolTipInfo11.ToolTipText = "Select whether to print only the new reports since you last printed them or to re" & _
            "print them all"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optPrintOption, UltraToolTipInfo11)
        '
        'lblPupilName
        '
        Me.lblPupilName.Location = New System.Drawing.Point(567, 17)
        Me.lblPupilName.Name = "lblPupilName"
        Me.lblPupilName.Size = New System.Drawing.Size(100, 23)
        Me.lblPupilName.TabIndex = 82
        Me.lblPupilName.Text = "Pupil Name:"
        Me.lblPupilName.Visible = False
        '
        'lblPupilNameData
        '
        Me.lblPupilNameData.Location = New System.Drawing.Point(567, 46)
        Me.lblPupilNameData.Name = "lblPupilNameData"
        Me.lblPupilNameData.Size = New System.Drawing.Size(100, 23)
        Me.lblPupilNameData.TabIndex = 83
        Me.lblPupilNameData.Text = "{Pupil Name}"
        Me.lblPupilNameData.Visible = False
        '
        'lblActivityDsc
        '
        Me.lblActivityDsc.Location = New System.Drawing.Point(567, 75)
        Me.lblActivityDsc.Name = "lblActivityDsc"
        Me.lblActivityDsc.Size = New System.Drawing.Size(100, 23)
        Me.lblActivityDsc.TabIndex = 84
        Me.lblActivityDsc.Text = "Activity:"
        Me.lblActivityDsc.Visible = False
        '
        'lblActivityDscData
        '
        Me.lblActivityDscData.Location = New System.Drawing.Point(567, 104)
        Me.lblActivityDscData.Name = "lblActivityDscData"
        Me.lblActivityDscData.Size = New System.Drawing.Size(100, 23)
        Me.lblActivityDscData.TabIndex = 85
        Me.lblActivityDscData.Text = "{Activity Dsc)"
        Me.lblActivityDscData.Visible = False
        '
        'lblProvisionPeriodYear
        '
        Me.lblProvisionPeriodYear.Location = New System.Drawing.Point(23, 172)
        Me.lblProvisionPeriodYear.Name = "lblProvisionPeriodYear"
        Me.lblProvisionPeriodYear.Size = New System.Drawing.Size(123, 23)
        Me.lblProvisionPeriodYear.TabIndex = 86
        Me.lblProvisionPeriodYear.Text = "Provision Period Year:"
        Me.lblProvisionPeriodYear.Visible = False
        '
        'lblProvisionPeriodYearData
        '
        Me.lblProvisionPeriodYearData.Location = New System.Drawing.Point(152, 172)
        Me.lblProvisionPeriodYearData.Name = "lblProvisionPeriodYearData"
        Me.lblProvisionPeriodYearData.Size = New System.Drawing.Size(100, 23)
        Me.lblProvisionPeriodYearData.TabIndex = 87
        Me.lblProvisionPeriodYearData.Text = "{Provision Period Year}"
        Me.lblProvisionPeriodYearData.Visible = False
        '
        'lblProvisionPeriodDscData
        '
        Me.lblProvisionPeriodDscData.Location = New System.Drawing.Point(364, 172)
        Me.lblProvisionPeriodDscData.Name = "lblProvisionPeriodDscData"
        Me.lblProvisionPeriodDscData.Size = New System.Drawing.Size(100, 23)
        Me.lblProvisionPeriodDscData.TabIndex = 88
        Me.lblProvisionPeriodDscData.Text = "{Provision Period Dsc}"
        Me.lblProvisionPeriodDscData.Visible = False
        '
        'lblProvisionPeriodDsc
        '
        Me.lblProvisionPeriodDsc.Location = New System.Drawing.Point(258, 172)
        Me.lblProvisionPeriodDsc.Name = "lblProvisionPeriodDsc"
        Me.lblProvisionPeriodDsc.Size = New System.Drawing.Size(100, 23)
        Me.lblProvisionPeriodDsc.TabIndex = 89
        Me.lblProvisionPeriodDsc.Text = "Provision Period:"
        Me.lblProvisionPeriodDsc.Visible = False
        '
        'chkIncludePupilNotes
        '
        Appearance29.TextHAlignAsString = "Left"
        Me.chkIncludePupilNotes.Appearance = Appearance29
        Me.chkIncludePupilNotes.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePupilNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludePupilNotes.Location = New System.Drawing.Point(144, 201)
        Me.chkIncludePupilNotes.Name = "chkIncludePupilNotes"
        Me.chkIncludePupilNotes.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludePupilNotes.TabIndex = 90
        Me.chkIncludePupilNotes.Text = "Include Pupil Notes"
        '
        'frmPrintPupilReports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(680, 434)
        Me.Name = "frmPrintPupilReports"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Pupil Report"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chk2Parent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeManagerComments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkExams, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManager, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optIncludeAttendance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeAttendance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optPrintOption, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePupilNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents TortenixProvisionType1 As TortenixProvisionType
    Friend WithEvents cbxManager As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkManager As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkExams As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludeManagerComments As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chk2Parent As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkIncludeAttendance As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents optIncludeAttendance As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents optPrintOption As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents lblProvisionPeriodYear As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblActivityDscData As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblActivityDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPupilNameData As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblPupilName As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblProvisionPeriodDsc As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblProvisionPeriodDscData As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents lblProvisionPeriodYearData As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents chkIncludePupilNotes As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
