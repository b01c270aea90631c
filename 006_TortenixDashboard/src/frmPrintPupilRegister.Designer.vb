Imports Tortenix.CoreV4

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintPupilRegister
    Inherits frmPrintBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents rdoSchool As System.Windows.Forms.RadioButton
    Friend WithEvents chkSchool As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents rdoCentre As System.Windows.Forms.RadioButton
    Friend WithEvents chkCentre As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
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
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim TeacherToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Teacher", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim SchoolToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific school", Infragistics.Win.ToolTipImage.Default, "Schools", Infragistics.Win.DefaultableBoolean.[Default])
        Dim SchoolCheckToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "One School Only", Infragistics.Win.DefaultableBoolean.[Default])
        Dim CentreToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Centre", Infragistics.Win.ToolTipImage.Default, "Centres", Infragistics.Win.DefaultableBoolean.[Default])
        Dim CentreCheckToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "One Centre Only", Infragistics.Win.DefaultableBoolean.[Default])
        Dim CentreToolTip1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant teacher from menu ", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim SchoolToolTip1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant school from menu", Infragistics.Win.ToolTipImage.Default, "One School Only", Infragistics.Win.DefaultableBoolean.[Default])
        Dim CentreToolTip2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Centre from menu", Infragistics.Win.ToolTipImage.Default, "One Centre Only", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem34 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem35 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem36 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Register Type", Infragistics.Win.ToolTipImage.Default, "Include Pupils?", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem37 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem38 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem39 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Page Breaks", Infragistics.Win.ToolTipImage.Default, "Include Pupils?", Infragistics.Win.DefaultableBoolean.[Default])
        Dim CentreToolTip3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Area from menu", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim CentreAreaToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Area", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim CentreFacultyToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Faculty from menu", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim FacultyToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Faculty", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim CentreAreaToolTip1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim CentreFacultyToolTip1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ActivityToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the Activity Type", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim CentreActivityPlanToolTip1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim CentreActivityPlanToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem40 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem41 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select how to order the report", Infragistics.Win.ToolTipImage.Default, "Include Pupils?", Infragistics.Win.DefaultableBoolean.[Default])
        Dim DateRangeToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant date range for report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim FinanceToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Faculty", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ResourceToolTip As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Faculty", Infragistics.Win.ToolTipImage.Default, "Teacher", Infragistics.Win.DefaultableBoolean.[Default])
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.rdoSchool = New System.Windows.Forms.RadioButton()
        Me.chkSchool = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.rdoCentre = New System.Windows.Forms.RadioButton()
        Me.chkCentre = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxSchool = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.cbxCentre = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.OptPopulateRegister = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.optPageBreaks = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.gbxPageBreaks = New System.Windows.Forms.GroupBox()
        Me.cbxArea = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkArea = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxFaculty = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkFaculty = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.pnlTeacherPrompts = New System.Windows.Forms.Panel()
        Me.pnlTeacherOptions = New System.Windows.Forms.Panel()
        Me.cbxActivity = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.chkActivity = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.gbxActivityType = New Infragistics.Win.Misc.UltraGroupBox()
        Me.rdoActivityTypeWiderOpps = New System.Windows.Forms.RadioButton()
        Me.rdoActivityTypeCourses = New System.Windows.Forms.RadioButton()
        Me.rdoActivityTypeTuition = New System.Windows.Forms.RadioButton()
        Me.chkActivityPlan = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.cbxActivityPlan = New Infragistics.Win.UltraWinGrid.UltraCombo()
        Me.gbxCentreReportOrder = New Infragistics.Win.Misc.UltraGroupBox()
        Me.optReportOrder = New Infragistics.Win.UltraWinEditors.UltraOptionSet()
        Me.gbxRegisterType = New System.Windows.Forms.GroupBox()
        Me.TortenixDateRange1 = New TortenixDateRange()
        Me.chkIncludePupilNotes = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkFinance = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.chkResource = New Infragistics.Win.UltraWinEditors.UltraCheckEditor()
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OptPopulateRegister, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optPageBreaks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPageBreaks.SuspendLayout()
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxFaculty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFaculty, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlTeacherPrompts.SuspendLayout()
        Me.pnlTeacherOptions.SuspendLayout()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxActivityType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxActivityType.SuspendLayout()
        CType(Me.chkActivityPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityPlan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxCentreReportOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxCentreReportOrder.SuspendLayout()
        CType(Me.optReportOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxRegisterType.SuspendLayout()
        CType(Me.chkIncludePupilNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkFinance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkResource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkResource)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkFinance)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludePupilNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxRegisterType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxCentreReportOrder)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivityPlan)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkActivityPlan)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxActivityType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivity)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkActivity)
        Me.frmBase_Fill_Panel.Controls.Add(Me.pnlTeacherPrompts)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxPageBreaks)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoCentre)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxCentre)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkSchool)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkCentre)
        Me.frmBase_Fill_Panel.Controls.Add(Me.TortenixDateRange1)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 182)
        Me.frmBase_Fill_Panel.Margin = New System.Windows.Forms.Padding(5)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(877, 658)
        '
        'InboxControlStyler1
        '
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'chkTeacher
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.chkTeacher.Appearance = Appearance1
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Location = New System.Drawing.Point(4, 4)
        Me.chkTeacher.Margin = New System.Windows.Forms.Padding(4)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkTeacher.Size = New System.Drawing.Size(128, 30)
        Me.chkTeacher.TabIndex = 62
        Me.chkTeacher.Text = "Teacher"
        TeacherToolTip.ToolTipText = "Tick for specific Teacher"
        TeacherToolTip.ToolTipTextFormatted = "To print registers for<br/>one teacher only, tick<br/>the box and select a&edsp;<br/>teacher from the list.<br/>" &
    ""
        TeacherToolTip.ToolTipTitle = "Teacher"
        UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, TeacherToolTip)
        '
        'rdoSchool
        '
        Me.rdoSchool.BackColor = System.Drawing.Color.Transparent
        Me.rdoSchool.Checked = True
        Me.rdoSchool.Location = New System.Drawing.Point(107, 273)
        Me.rdoSchool.Margin = New System.Windows.Forms.Padding(4)
        Me.rdoSchool.Name = "rdoSchool"
        Me.rdoSchool.Size = New System.Drawing.Size(96, 30)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSchool, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSchool.TabIndex = 56
        Me.rdoSchool.TabStop = True
        Me.rdoSchool.Text = "Schools"
        SchoolToolTip.ToolTipText = "Tick for specific school"
        SchoolToolTip.ToolTipTextFormatted = "Only print school registers.<br/>"
        SchoolToolTip.ToolTipTitle = "Schools"
        UltraToolTipManager1.SetUltraToolTip(Me.rdoSchool, SchoolToolTip)
        Me.rdoSchool.UseVisualStyleBackColor = False
        '
        'chkSchool
        '
        Me.chkSchool.BackColor = System.Drawing.Color.Transparent
        Me.chkSchool.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkSchool.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkSchool.Location = New System.Drawing.Point(125, 273)
        Me.chkSchool.Margin = New System.Windows.Forms.Padding(4)
        Me.chkSchool.Name = "chkSchool"
        Me.chkSchool.Size = New System.Drawing.Size(99, 30)
        Me.chkSchool.TabIndex = 59
        Me.chkSchool.Text = "School"
        SchoolCheckToolTip.ToolTipTextFormatted = "To print registers for<br/>one school only, tick<br/>the box and select a<br/>school f" &
    "rom the list.<br/>"
        SchoolCheckToolTip.ToolTipTitle = "One School Only"
        UltraToolTipManager1.SetUltraToolTip(Me.chkSchool, SchoolCheckToolTip)
        '
        'rdoCentre
        '
        Me.rdoCentre.BackColor = System.Drawing.Color.Transparent
        Me.rdoCentre.Location = New System.Drawing.Point(107, 310)
        Me.rdoCentre.Margin = New System.Windows.Forms.Padding(4)
        Me.rdoCentre.Name = "rdoCentre"
        Me.rdoCentre.Size = New System.Drawing.Size(96, 30)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentre, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentre.TabIndex = 57
        Me.rdoCentre.Text = "Centres"
        CentreToolTip.ToolTipText = "Tick for specific Centre"
        CentreToolTip.ToolTipTextFormatted = "Only print Centre registers."
        CentreToolTip.ToolTipTitle = "Centres"
        UltraToolTipManager1.SetUltraToolTip(Me.rdoCentre, CentreToolTip)
        Me.rdoCentre.UseVisualStyleBackColor = False
        '
        'chkCentre
        '
        Me.chkCentre.BackColor = System.Drawing.Color.Transparent
        Me.chkCentre.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCentre.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCentre.Location = New System.Drawing.Point(125, 310)
        Me.chkCentre.Margin = New System.Windows.Forms.Padding(4)
        Me.chkCentre.Name = "chkCentre"
        Me.chkCentre.Size = New System.Drawing.Size(99, 30)
        Me.chkCentre.TabIndex = 60
        Me.chkCentre.Text = "Centre"
        CentreCheckToolTip.ToolTipTextFormatted = "To print registers for<br/>one centre only, tick<br/>the box and select a<br/>centre fro" &
    "m the list."
        CentreCheckToolTip.ToolTipTitle = "One Centre Only"
        UltraToolTipManager1.SetUltraToolTip(Me.chkCentre, CentreCheckToolTip)
        Me.chkCentre.Visible = False
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(140, 4)
        Me.cbxTeacher.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(289, 25)
        Me.cbxTeacher.TabIndex = 70
        CentreToolTip1.ToolTipText = "Select relevant teacher from menu "
        CentreToolTip1.ToolTipTextFormatted = "To print registers for<br/>one teacher only, tick<br/>the box and select a&edsp;<br" &
    "/>teacher from the list.<br/>"
        CentreToolTip1.ToolTipTitle = "Teacher"
        UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, CentreToolTip1)
        Me.cbxTeacher.Visible = False
        '
        'cbxSchool
        '
        Me.cbxSchool.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxSchool.LimitToList = True
        Me.cbxSchool.Location = New System.Drawing.Point(232, 273)
        Me.cbxSchool.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxSchool.MaxDropDownItems = 10
        Me.cbxSchool.Name = "cbxSchool"
        Me.cbxSchool.Size = New System.Drawing.Size(289, 25)
        Me.cbxSchool.TabIndex = 71
        SchoolToolTip1.ToolTipText = "Select relevant school from menu"
        SchoolToolTip1.ToolTipTextFormatted = "To print registers for<br/>one school only, tick<br/>the box and select a<br/>school f" &
    "rom the list.<br/>"
        SchoolToolTip1.ToolTipTitle = "One School Only"
        UltraToolTipManager1.SetUltraToolTip(Me.cbxSchool, SchoolToolTip1)
        Me.cbxSchool.Visible = False
        '
        'cbxCentre
        '
        Me.cbxCentre.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxCentre.LimitToList = True
        Me.cbxCentre.Location = New System.Drawing.Point(232, 310)
        Me.cbxCentre.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxCentre.MaxDropDownItems = 10
        Me.cbxCentre.Name = "cbxCentre"
        Me.cbxCentre.Size = New System.Drawing.Size(289, 25)
        Me.cbxCentre.TabIndex = 72
        CentreToolTip2.ToolTipText = "Select relevant Centre from menu"
        CentreToolTip2.ToolTipTextFormatted = "To print registers for<br/>one centre only, tick<br/>the box and select a<br/>centre f" &
    "rom the list."
        CentreToolTip2.ToolTipTitle = "One Centre Only"
        UltraToolTipManager1.SetUltraToolTip(Me.cbxCentre, CentreToolTip2)
        Me.cbxCentre.Visible = False
        '
        'OptPopulateRegister
        '
        Me.OptPopulateRegister.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.OptPopulateRegister.CheckedIndex = 0
        ValueListItem34.DataValue = Global.Microsoft.VisualBasic.ChrW(80)
        ValueListItem34.DisplayText = "Include Pupils"
        ValueListItem35.DataValue = Global.Microsoft.VisualBasic.ChrW(65)
        ValueListItem35.DisplayText = "Include Pupils with Attendance"
        ValueListItem36.DataValue = Global.Microsoft.VisualBasic.ChrW(66)
        ValueListItem36.DisplayText = "Blank Register"
        Me.OptPopulateRegister.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem34, ValueListItem35, ValueListItem36})
        Me.OptPopulateRegister.ItemSpacingVertical = 8
        Me.OptPopulateRegister.Location = New System.Drawing.Point(8, 23)
        Me.OptPopulateRegister.Margin = New System.Windows.Forms.Padding(4)
        Me.OptPopulateRegister.Name = "OptPopulateRegister"
        Me.OptPopulateRegister.Size = New System.Drawing.Size(236, 82)
        Me.OptPopulateRegister.TabIndex = 80
        Me.OptPopulateRegister.Text = "Include Pupils"
        ToolTipInfo37.ToolTipText = "Select the relevant Register Type"
        ToolTipInfo37.ToolTipTextFormatted = "Choose whether to have<br/>pupil names on registers,<br/>or for registers to be blank." &
    "<br/>"
        ToolTipInfo37.ToolTipTitle = "Include Pupils?"
        UltraToolTipManager1.SetUltraToolTip(Me.OptPopulateRegister, ToolTipInfo37)
        '
        'optPageBreaks
        '
        Me.optPageBreaks.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optPageBreaks.CheckedIndex = 0
        ValueListItem37.DataValue = Global.Microsoft.VisualBasic.ChrW(65)
        ValueListItem37.DisplayText = "Break on Lesson Change"
        ValueListItem38.DataValue = Global.Microsoft.VisualBasic.ChrW(84)
        ValueListItem38.DisplayText = "Break on Teacher Change"
        ValueListItem39.DataValue = "V"
        ValueListItem39.DisplayText = "Break on Venue Change"
        Me.optPageBreaks.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem37, ValueListItem38, ValueListItem39})
        Me.optPageBreaks.ItemSpacingVertical = 8
        Me.optPageBreaks.Location = New System.Drawing.Point(8, 30)
        Me.optPageBreaks.Margin = New System.Windows.Forms.Padding(4)
        Me.optPageBreaks.Name = "optPageBreaks"
        Me.optPageBreaks.Size = New System.Drawing.Size(236, 114)
        Me.optPageBreaks.TabIndex = 88
        Me.optPageBreaks.Text = "Break on Lesson Change"
        ToolTipInfo39.ToolTipText = "Select the relevant Page Breaks"
        ToolTipInfo39.ToolTipTextFormatted = "Choose whether to have<br/>pupil names on registers,<br/>or for registers to be blank." &
    "<br/>"
        ToolTipInfo39.ToolTipTitle = "Include Pupils?"
        UltraToolTipManager1.SetUltraToolTip(Me.optPageBreaks, ToolTipInfo39)
        '
        'gbxPageBreaks
        '
        Me.gbxPageBreaks.Controls.Add(Me.optPageBreaks)
        Me.gbxPageBreaks.Location = New System.Drawing.Point(587, 177)
        Me.gbxPageBreaks.Margin = New System.Windows.Forms.Padding(4)
        Me.gbxPageBreaks.Name = "gbxPageBreaks"
        Me.gbxPageBreaks.Padding = New System.Windows.Forms.Padding(4)
        Me.gbxPageBreaks.Size = New System.Drawing.Size(267, 151)
        Me.InboxControlStyler1.SetStyleSettings(Me.gbxPageBreaks, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.gbxPageBreaks.TabIndex = 89
        Me.gbxPageBreaks.TabStop = False
        Me.gbxPageBreaks.Text = "Page Breaks"
        '
        'cbxArea
        '
        Me.cbxArea.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxArea.LimitToList = True
        Me.cbxArea.Location = New System.Drawing.Point(128, 2)
        Me.cbxArea.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxArea.MaxDropDownItems = 10
        Me.cbxArea.Name = "cbxArea"
        Me.cbxArea.Size = New System.Drawing.Size(289, 25)
        Me.cbxArea.TabIndex = 91
        CentreToolTip3.ToolTipText = "Select relevant Area from menu"
        CentreToolTip3.ToolTipTextFormatted = "To print registers for<br/>one teacher only, tick<br/>the box and select a&edsp;<br" &
    "/>teacher from the list.<br/>"
        CentreToolTip3.ToolTipTitle = "Teacher"
        UltraToolTipManager1.SetUltraToolTip(Me.cbxArea, CentreToolTip3)
        Me.cbxArea.Visible = False
        '
        'chkArea
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.chkArea.Appearance = Appearance2
        Me.chkArea.BackColor = System.Drawing.Color.Transparent
        Me.chkArea.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkArea.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkArea.Location = New System.Drawing.Point(4, 2)
        Me.chkArea.Margin = New System.Windows.Forms.Padding(4)
        Me.chkArea.Name = "chkArea"
        Me.chkArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkArea.Size = New System.Drawing.Size(116, 30)
        Me.chkArea.TabIndex = 90
        Me.chkArea.Text = "Area"
        CentreAreaToolTip.ToolTipText = "Tick for specific Area"
        CentreAreaToolTip.ToolTipTextFormatted = "To print registers for<br/>one teacher only, tick<br/>the box and select a&edsp;<br" &
    "/>teacher from the list.<br/>"
        CentreAreaToolTip.ToolTipTitle = "Teacher"
        UltraToolTipManager1.SetUltraToolTip(Me.chkArea, CentreAreaToolTip)
        '
        'cbxFaculty
        '
        Me.cbxFaculty.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxFaculty.LimitToList = True
        Me.cbxFaculty.Location = New System.Drawing.Point(128, 39)
        Me.cbxFaculty.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxFaculty.MaxDropDownItems = 10
        Me.cbxFaculty.Name = "cbxFaculty"
        Me.cbxFaculty.Size = New System.Drawing.Size(289, 25)
        Me.cbxFaculty.TabIndex = 93
        CentreFacultyToolTip.ToolTipText = "Select relevant Faculty from menu"
        CentreFacultyToolTip.ToolTipTextFormatted = "To print registers for<br/>one teacher only, tick<br/>the box and select a&edsp;<br" &
    "/>teacher from the list.<br/>"
        CentreFacultyToolTip.ToolTipTitle = "Teacher"
        UltraToolTipManager1.SetUltraToolTip(Me.cbxFaculty, CentreFacultyToolTip)
        Me.cbxFaculty.Visible = False
        '
        'chkFaculty
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.chkFaculty.Appearance = Appearance3
        Me.chkFaculty.BackColor = System.Drawing.Color.Transparent
        Me.chkFaculty.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkFaculty.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFaculty.Location = New System.Drawing.Point(4, 39)
        Me.chkFaculty.Margin = New System.Windows.Forms.Padding(4)
        Me.chkFaculty.Name = "chkFaculty"
        Me.chkFaculty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFaculty.Size = New System.Drawing.Size(116, 30)
        Me.chkFaculty.TabIndex = 92
        Me.chkFaculty.Text = "Faculty"
        FacultyToolTip.ToolTipText = "Tick for specific Faculty"
        FacultyToolTip.ToolTipTextFormatted = "To print registers for<br/>one teacher only, tick<br/>the box and select a&edsp;<br" &
    "/>teacher from the list.<br/>"
        FacultyToolTip.ToolTipTitle = "Teacher"
        UltraToolTipManager1.SetUltraToolTip(Me.chkFaculty, FacultyToolTip)
        '
        'pnlTeacherPrompts
        '
        Me.pnlTeacherPrompts.Controls.Add(Me.pnlTeacherOptions)
        Me.pnlTeacherPrompts.Controls.Add(Me.cbxTeacher)
        Me.pnlTeacherPrompts.Controls.Add(Me.chkTeacher)
        Me.pnlTeacherPrompts.Location = New System.Drawing.Point(92, 476)
        Me.pnlTeacherPrompts.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTeacherPrompts.Name = "pnlTeacherPrompts"
        Me.pnlTeacherPrompts.Size = New System.Drawing.Size(457, 123)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlTeacherPrompts, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlTeacherPrompts.TabIndex = 94
        '
        'pnlTeacherOptions
        '
        Me.pnlTeacherOptions.Controls.Add(Me.cbxFaculty)
        Me.pnlTeacherOptions.Controls.Add(Me.cbxArea)
        Me.pnlTeacherOptions.Controls.Add(Me.chkFaculty)
        Me.pnlTeacherOptions.Controls.Add(Me.chkArea)
        Me.pnlTeacherOptions.Location = New System.Drawing.Point(12, 38)
        Me.pnlTeacherOptions.Margin = New System.Windows.Forms.Padding(4)
        Me.pnlTeacherOptions.Name = "pnlTeacherOptions"
        Me.pnlTeacherOptions.Size = New System.Drawing.Size(441, 76)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlTeacherOptions, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlTeacherOptions.TabIndex = 99
        '
        'cbxActivity
        '
        Me.cbxActivity.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxActivity.LimitToList = True
        Me.cbxActivity.Location = New System.Drawing.Point(232, 379)
        Me.cbxActivity.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxActivity.MaxDropDownItems = 10
        Me.cbxActivity.Name = "cbxActivity"
        Me.cbxActivity.Size = New System.Drawing.Size(289, 25)
        Me.cbxActivity.TabIndex = 96
        CentreAreaToolTip1.ToolTipTextFormatted = "To print registers for<br/>one teacher only, tick<br/>the box and select a&edsp;<br" &
    "/>teacher from the list.<br/>"
        CentreAreaToolTip1.ToolTipTitle = "Teacher"
        UltraToolTipManager1.SetUltraToolTip(Me.cbxActivity, CentreAreaToolTip1)
        Me.cbxActivity.Visible = False
        '
        'chkActivity
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.chkActivity.Appearance = Appearance4
        Me.chkActivity.BackColor = System.Drawing.Color.Transparent
        Me.chkActivity.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkActivity.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkActivity.Location = New System.Drawing.Point(96, 378)
        Me.chkActivity.Margin = New System.Windows.Forms.Padding(4)
        Me.chkActivity.Name = "chkActivity"
        Me.chkActivity.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkActivity.Size = New System.Drawing.Size(128, 30)
        Me.chkActivity.TabIndex = 95
        Me.chkActivity.Text = "Activity"
        CentreFacultyToolTip1.ToolTipTextFormatted = "To print registers for<br/>one teacher only, tick<br/>the box and select a&edsp;<br" &
    "/>teacher from the list.<br/>"
        CentreFacultyToolTip1.ToolTipTitle = "Teacher"
        UltraToolTipManager1.SetUltraToolTip(Me.chkActivity, CentreFacultyToolTip1)
        '
        'gbxActivityType
        '
        Me.gbxActivityType.Controls.Add(Me.rdoActivityTypeWiderOpps)
        Me.gbxActivityType.Controls.Add(Me.rdoActivityTypeCourses)
        Me.gbxActivityType.Controls.Add(Me.rdoActivityTypeTuition)
        Me.gbxActivityType.Location = New System.Drawing.Point(587, 25)
        Me.gbxActivityType.Margin = New System.Windows.Forms.Padding(4)
        Me.gbxActivityType.Name = "gbxActivityType"
        Me.gbxActivityType.Size = New System.Drawing.Size(267, 145)
        Me.gbxActivityType.TabIndex = 97
        Me.gbxActivityType.Text = "Activity Type"
        ActivityToolTip.ToolTipText = "Select the Activity Type"
        UltraToolTipManager1.SetUltraToolTip(Me.gbxActivityType, ActivityToolTip)
        '
        'rdoActivityTypeWiderOpps
        '
        Me.rdoActivityTypeWiderOpps.AutoSize = True
        Me.rdoActivityTypeWiderOpps.Location = New System.Drawing.Point(9, 85)
        Me.rdoActivityTypeWiderOpps.Margin = New System.Windows.Forms.Padding(4)
        Me.rdoActivityTypeWiderOpps.Name = "rdoActivityTypeWiderOpps"
        Me.rdoActivityTypeWiderOpps.Size = New System.Drawing.Size(182, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoActivityTypeWiderOpps, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoActivityTypeWiderOpps.TabIndex = 2
        Me.rdoActivityTypeWiderOpps.Text = "First Access Programme"
        Me.rdoActivityTypeWiderOpps.UseVisualStyleBackColor = True
        '
        'rdoActivityTypeCourses
        '
        Me.rdoActivityTypeCourses.AutoSize = True
        Me.rdoActivityTypeCourses.Location = New System.Drawing.Point(9, 55)
        Me.rdoActivityTypeCourses.Margin = New System.Windows.Forms.Padding(4)
        Me.rdoActivityTypeCourses.Name = "rdoActivityTypeCourses"
        Me.rdoActivityTypeCourses.Size = New System.Drawing.Size(81, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoActivityTypeCourses, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoActivityTypeCourses.TabIndex = 1
        Me.rdoActivityTypeCourses.Text = "Courses"
        Me.rdoActivityTypeCourses.UseVisualStyleBackColor = True
        '
        'rdoActivityTypeTuition
        '
        Me.rdoActivityTypeTuition.AutoSize = True
        Me.rdoActivityTypeTuition.Checked = True
        Me.rdoActivityTypeTuition.Location = New System.Drawing.Point(9, 26)
        Me.rdoActivityTypeTuition.Margin = New System.Windows.Forms.Padding(4)
        Me.rdoActivityTypeTuition.Name = "rdoActivityTypeTuition"
        Me.rdoActivityTypeTuition.Size = New System.Drawing.Size(72, 21)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoActivityTypeTuition, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoActivityTypeTuition.TabIndex = 0
        Me.rdoActivityTypeTuition.TabStop = True
        Me.rdoActivityTypeTuition.Text = "Tuition"
        Me.rdoActivityTypeTuition.UseVisualStyleBackColor = True
        '
        'chkActivityPlan
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.chkActivityPlan.Appearance = Appearance5
        Me.chkActivityPlan.BackColor = System.Drawing.Color.Transparent
        Me.chkActivityPlan.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkActivityPlan.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkActivityPlan.Location = New System.Drawing.Point(96, 343)
        Me.chkActivityPlan.Margin = New System.Windows.Forms.Padding(4)
        Me.chkActivityPlan.Name = "chkActivityPlan"
        Me.chkActivityPlan.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkActivityPlan.Size = New System.Drawing.Size(128, 30)
        Me.chkActivityPlan.TabIndex = 99
        Me.chkActivityPlan.Text = "Activity Plan"
        CentreActivityPlanToolTip1.ToolTipTextFormatted = "To print registers for<br/>one teacher only, tick<br/>the box and select a&edsp;<br" &
    "/>teacher from the list.<br/>"
        CentreActivityPlanToolTip1.ToolTipTitle = "Teacher"
        UltraToolTipManager1.SetUltraToolTip(Me.chkActivityPlan, CentreActivityPlanToolTip1)
        Me.chkActivityPlan.Visible = False
        '
        'cbxActivityPlan
        '
        Me.cbxActivityPlan.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxActivityPlan.LimitToList = True
        Me.cbxActivityPlan.Location = New System.Drawing.Point(232, 345)
        Me.cbxActivityPlan.Margin = New System.Windows.Forms.Padding(4)
        Me.cbxActivityPlan.MaxDropDownItems = 10
        Me.cbxActivityPlan.Name = "cbxActivityPlan"
        Me.cbxActivityPlan.Size = New System.Drawing.Size(289, 25)
        Me.cbxActivityPlan.TabIndex = 100
        CentreActivityPlanToolTip.ToolTipTextFormatted = "To print registers for<br/>one teacher only, tick<br/>the box and select a&edsp;<br" &
    "/>teacher from the list.<br/>"
        CentreActivityPlanToolTip.ToolTipTitle = "Teacher"
        UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityPlan, CentreActivityPlanToolTip)
        Me.cbxActivityPlan.Visible = False
        '
        'gbxCentreReportOrder
        '
        Me.gbxCentreReportOrder.Controls.Add(Me.optReportOrder)
        Me.gbxCentreReportOrder.Location = New System.Drawing.Point(587, 476)
        Me.gbxCentreReportOrder.Margin = New System.Windows.Forms.Padding(4)
        Me.gbxCentreReportOrder.Name = "gbxCentreReportOrder"
        Me.gbxCentreReportOrder.Size = New System.Drawing.Size(267, 101)
        Me.gbxCentreReportOrder.TabIndex = 101
        Me.gbxCentreReportOrder.Text = "Report Order"
        Me.gbxCentreReportOrder.Visible = False
        '
        'optReportOrder
        '
        Me.optReportOrder.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optReportOrder.CheckedIndex = 0
        ValueListItem40.DataValue = Global.Microsoft.VisualBasic.ChrW(71)
        ValueListItem40.DisplayText = "Group and Start Time"
        ValueListItem41.DataValue = Global.Microsoft.VisualBasic.ChrW(83)
        ValueListItem41.DisplayText = "Subject"
        Me.optReportOrder.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem40, ValueListItem41})
        Me.optReportOrder.ItemSpacingVertical = 8
        Me.optReportOrder.Location = New System.Drawing.Point(8, 23)
        Me.optReportOrder.Margin = New System.Windows.Forms.Padding(4)
        Me.optReportOrder.Name = "optReportOrder"
        Me.optReportOrder.Size = New System.Drawing.Size(235, 62)
        Me.optReportOrder.TabIndex = 81
        Me.optReportOrder.Text = "Group and Start Time"
        ToolTipInfo43.ToolTipText = "Select how to order the report"
        ToolTipInfo43.ToolTipTextFormatted = "Select the type of Register you require.<br/>"
        ToolTipInfo43.ToolTipTitle = "Include Pupils?"
        UltraToolTipManager1.SetUltraToolTip(Me.optReportOrder, ToolTipInfo43)
        '
        'gbxRegisterType
        '
        Me.gbxRegisterType.Controls.Add(Me.OptPopulateRegister)
        Me.gbxRegisterType.Location = New System.Drawing.Point(587, 336)
        Me.gbxRegisterType.Margin = New System.Windows.Forms.Padding(4)
        Me.gbxRegisterType.Name = "gbxRegisterType"
        Me.gbxRegisterType.Padding = New System.Windows.Forms.Padding(4)
        Me.gbxRegisterType.Size = New System.Drawing.Size(267, 113)
        Me.InboxControlStyler1.SetStyleSettings(Me.gbxRegisterType, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.gbxRegisterType.TabIndex = 102
        Me.gbxRegisterType.TabStop = False
        Me.gbxRegisterType.Text = "Register Type"
        Me.gbxRegisterType.Visible = False
        '
        'TortenixDateRange1
        '
        Me.TortenixDateRange1.BackColor = System.Drawing.Color.Transparent
        Me.TortenixDateRange1.CalendarDateRangeDescription = "Select pupils in lessons during a specified Period"
        Me.TortenixDateRange1.DateRangeDescription = "Select pupils in lessons during a specified Date Range"
        Me.TortenixDateRange1.Location = New System.Drawing.Point(20, 25)
        Me.TortenixDateRange1.Margin = New System.Windows.Forms.Padding(5)
        Me.TortenixDateRange1.Name = "TortenixDateRange1"
        Me.TortenixDateRange1.ProvisionPeriodType = "T"
        Me.TortenixDateRange1.Size = New System.Drawing.Size(529, 311)
        Me.TortenixDateRange1.SpecificDateDescription = "Select pupils in lessons as at a specific date"
        Me.TortenixDateRange1.TabIndex = 98
        Me.TortenixDateRange1.Title = "Print Pupil Register"
        DateRangeToolTip.ToolTipText = "Select relevant date range for report"
        UltraToolTipManager1.SetUltraToolTip(Me.TortenixDateRange1, DateRangeToolTip)
        Me.TortenixDateRange1.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.TortenixDateRange1.WeekStartVisible = True
        '
        'chkIncludePupilNotes
        '
        Appearance6.TextHAlignAsString = "Left"
        Me.chkIncludePupilNotes.Appearance = Appearance6
        Me.chkIncludePupilNotes.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePupilNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludePupilNotes.Location = New System.Drawing.Point(232, 423)
        Me.chkIncludePupilNotes.Margin = New System.Windows.Forms.Padding(4)
        Me.chkIncludePupilNotes.Name = "chkIncludePupilNotes"
        Me.chkIncludePupilNotes.Size = New System.Drawing.Size(171, 27)
        Me.chkIncludePupilNotes.TabIndex = 103
        Me.chkIncludePupilNotes.Text = "Include Pupil Notes"
        '
        'chkFinance
        '
        Appearance7.TextHAlignAsString = "Right"
        Me.chkFinance.Appearance = Appearance7
        Me.chkFinance.BackColor = System.Drawing.Color.Transparent
        Me.chkFinance.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkFinance.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkFinance.Location = New System.Drawing.Point(55, 608)
        Me.chkFinance.Margin = New System.Windows.Forms.Padding(4)
        Me.chkFinance.Name = "chkFinance"
        Me.chkFinance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkFinance.Size = New System.Drawing.Size(169, 30)
        Me.chkFinance.TabIndex = 104
        Me.chkFinance.Text = "Include Finance"
        FinanceToolTip.ToolTipText = "Tick for specific Faculty"
        FinanceToolTip.ToolTipTextFormatted = "To print registers for<br/>one teacher only, tick<br/>the box and select a&edsp;<br" &
    "/>teacher from the list.<br/>"
        FinanceToolTip.ToolTipTitle = "Teacher"
        UltraToolTipManager1.SetUltraToolTip(Me.chkFinance, FinanceToolTip)
        '
        'chkResource
        '
        Appearance8.TextHAlignAsString = "Right"
        Me.chkResource.Appearance = Appearance8
        Me.chkResource.BackColor = System.Drawing.Color.Transparent
        Me.chkResource.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkResource.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkResource.Location = New System.Drawing.Point(279, 607)
        Me.chkResource.Margin = New System.Windows.Forms.Padding(4)
        Me.chkResource.Name = "chkResource"
        Me.chkResource.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkResource.Size = New System.Drawing.Size(204, 30)
        Me.chkResource.TabIndex = 105
        Me.chkResource.Text = "Include Resource Details"
        ResourceToolTip.ToolTipText = "Tick for specific Faculty"
        ResourceToolTip.ToolTipTextFormatted = "To print registers for<br/>one teacher only, tick<br/>the box and select a&edsp;<br" &
    "/>teacher from the list.<br/>"
        ResourceToolTip.ToolTipTitle = "Teacher"
        UltraToolTipManager1.SetUltraToolTip(Me.chkResource, ResourceToolTip)
        '
        'frmPrintPupilRegister
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.ClientSize = New System.Drawing.Size(877, 871)
        Me.Margin = New System.Windows.Forms.Padding(7, 6, 7, 6)
        Me.Name = "frmPrintPupilRegister"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Print Pupil Register"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCentre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxSchool, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCentre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OptPopulateRegister, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optPageBreaks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPageBreaks.ResumeLayout(False)
        CType(Me.cbxArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxFaculty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFaculty, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlTeacherPrompts.ResumeLayout(False)
        Me.pnlTeacherPrompts.PerformLayout()
        Me.pnlTeacherOptions.ResumeLayout(False)
        Me.pnlTeacherOptions.PerformLayout()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxActivityType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxActivityType.ResumeLayout(False)
        Me.gbxActivityType.PerformLayout()
        CType(Me.chkActivityPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityPlan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxCentreReportOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxCentreReportOrder.ResumeLayout(False)
        CType(Me.optReportOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxRegisterType.ResumeLayout(False)
        CType(Me.chkIncludePupilNotes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkFinance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkResource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OptPopulateRegister As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents gbxPageBreaks As System.Windows.Forms.GroupBox
    Friend WithEvents optPageBreaks As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents cbxFaculty As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkFaculty As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxArea As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkArea As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents pnlTeacherPrompts As System.Windows.Forms.Panel
    Friend WithEvents cbxActivity As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkActivity As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents gbxActivityType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents TortenixDateRange1 As TortenixDateRange
    Friend WithEvents pnlTeacherOptions As System.Windows.Forms.Panel
    Friend WithEvents cbxActivityPlan As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkActivityPlan As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents gbxCentreReportOrder As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents optReportOrder As Infragistics.Win.UltraWinEditors.UltraOptionSet
    Friend WithEvents rdoActivityTypeWiderOpps As System.Windows.Forms.RadioButton
    Friend WithEvents rdoActivityTypeCourses As System.Windows.Forms.RadioButton
    Friend WithEvents rdoActivityTypeTuition As System.Windows.Forms.RadioButton
    Friend WithEvents gbxRegisterType As System.Windows.Forms.GroupBox
    Friend WithEvents chkIncludePupilNotes As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkResource As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents chkFinance As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
