<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPrintWaitingList
    Inherits Tortenix.Dashboard.frmPrintBase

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

    Friend WithEvents rdoSchools As System.Windows.Forms.RadioButton
    Friend WithEvents chkCustomer As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxCustomer As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents cbxTeacher As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkTeacher As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxActivity As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkActivity As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents cbxActivityRate As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkActivityRate As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents rdoCentres As System.Windows.Forms.RadioButton
    Friend WithEvents dtpStartDate As Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
    Friend WithEvents Label1 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents gbxTeacherType As Infragistics.Win.Misc.UltraGroupBox
    Friend WithEvents rdoTeacher As System.Windows.Forms.RadioButton
    Friend WithEvents rdoVenue As System.Windows.Forms.RadioButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific School", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for specific Music Centres", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant School from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select relevant Teacher from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Teacher", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Activity from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Activity", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Charge from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Charge ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter Date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to order the report by Subject", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to order the report by Teacher", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to order the report by School/Centre", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Activity Group", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Activity Group from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for a specific Group", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to Enter the Start On or Before Date", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.rdoSchools = New System.Windows.Forms.RadioButton
        Me.rdoCentres = New System.Windows.Forms.RadioButton
        Me.chkCustomer = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cbxCustomer = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.cbxTeacher = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.chkTeacher = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cbxActivity = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.chkActivity = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cbxActivityRate = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.chkActivityRate = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.dtpStartDate = New Infragistics.Win.UltraWinEditors.UltraDateTimeEditor
        Me.Label1 = New Infragistics.Win.Misc.UltraLabel
        Me.gbxTeacherType = New Infragistics.Win.Misc.UltraGroupBox
        Me.rdoSubject = New System.Windows.Forms.RadioButton
        Me.rdoTeacher = New System.Windows.Forms.RadioButton
        Me.rdoVenue = New System.Windows.Forms.RadioButton
        Me.chkActivityGroup = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.cbxActivityGroup = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.rdoGroups = New System.Windows.Forms.RadioButton
        Me.chkStartDate = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkIncludePupilNotes = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxCustomer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkActivityRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtpStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxTeacherType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxTeacherType.SuspendLayout()
        CType(Me.chkActivityGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxActivityGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludePupilNotes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkIncludePupilNotes)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkStartDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoGroups)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivityGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkActivityGroup)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxCustomer)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkCustomer)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoSchools)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkActivity)
        Me.frmBase_Fill_Panel.Controls.Add(Me.gbxTeacherType)
        Me.frmBase_Fill_Panel.Controls.Add(Me.Label1)
        Me.frmBase_Fill_Panel.Controls.Add(Me.rdoCentres)
        Me.frmBase_Fill_Panel.Controls.Add(Me.dtpStartDate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkTeacher)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivity)
        Me.frmBase_Fill_Panel.Controls.Add(Me.chkActivityRate)
        Me.frmBase_Fill_Panel.Controls.Add(Me.cbxActivityRate)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(536, 415)
        InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'rdoSchools
        '
        Me.rdoSchools.BackColor = System.Drawing.Color.Transparent
        Me.rdoSchools.Checked = True
        Me.rdoSchools.Location = New System.Drawing.Point(68, 76)
        Me.rdoSchools.Name = "rdoSchools"
        Me.rdoSchools.Size = New System.Drawing.Size(104, 16)
        InboxControlStyler1.SetStyleSettings(Me.rdoSchools, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSchools.TabIndex = 25
        Me.rdoSchools.TabStop = True
        Me.rdoSchools.Text = "Schools"
        UltraToolTipInfo1.ToolTipText = "Tick for a specific School"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSchools, UltraToolTipInfo1)
        Me.rdoSchools.UseVisualStyleBackColor = False
        '
        'rdoCentres
        '
        Me.rdoCentres.BackColor = System.Drawing.Color.Transparent
        Me.rdoCentres.Location = New System.Drawing.Point(68, 110)
        Me.rdoCentres.Name = "rdoCentres"
        Me.rdoCentres.Size = New System.Drawing.Size(104, 16)
        InboxControlStyler1.SetStyleSettings(Me.rdoCentres, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentres.TabIndex = 26
        Me.rdoCentres.Text = "Music Centres"
        UltraToolTipInfo2.ToolTipText = "Tick for specific Music Centres"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCentres, UltraToolTipInfo2)
        Me.rdoCentres.UseVisualStyleBackColor = False
        '
        'chkCustomer
        '
        Me.chkCustomer.BackColor = System.Drawing.Color.Transparent
        Me.chkCustomer.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkCustomer.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkCustomer.Location = New System.Drawing.Point(174, 78)
        Me.chkCustomer.Name = "chkCustomer"
        Me.chkCustomer.Size = New System.Drawing.Size(16, 16)
        Me.chkCustomer.TabIndex = 27
        '
        'cbxCustomer
        '
        Me.cbxCustomer.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxCustomer.LimitToList = True
        Me.cbxCustomer.Location = New System.Drawing.Point(196, 74)
        Me.cbxCustomer.MaxDropDownItems = 10
        Me.cbxCustomer.Name = "cbxCustomer"
        Me.cbxCustomer.Size = New System.Drawing.Size(208, 22)
        Me.cbxCustomer.TabIndex = 28
        UltraToolTipInfo3.ToolTipText = "Select the relevant School from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxCustomer, UltraToolTipInfo3)
        Me.cbxCustomer.Visible = False
        '
        'cbxTeacher
        '
        Me.cbxTeacher.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxTeacher.LimitToList = True
        Me.cbxTeacher.Location = New System.Drawing.Point(196, 173)
        Me.cbxTeacher.MaxDropDownItems = 10
        Me.cbxTeacher.Name = "cbxTeacher"
        Me.cbxTeacher.Size = New System.Drawing.Size(208, 22)
        Me.cbxTeacher.TabIndex = 30
        UltraToolTipInfo4.ToolTipText = "Select relevant Teacher from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxTeacher, UltraToolTipInfo4)
        Me.cbxTeacher.Visible = False
        '
        'chkTeacher
        '
        Appearance1.TextHAlignAsString = "Right"
        Me.chkTeacher.Appearance = Appearance1
        Me.chkTeacher.BackColor = System.Drawing.Color.Transparent
        Me.chkTeacher.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkTeacher.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkTeacher.Location = New System.Drawing.Point(102, 176)
        Me.chkTeacher.Name = "chkTeacher"
        Me.chkTeacher.Size = New System.Drawing.Size(88, 16)
        Me.chkTeacher.TabIndex = 29
        Me.chkTeacher.Text = "Teacher:"
        UltraToolTipInfo5.ToolTipText = "Tick for a specific Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkTeacher, UltraToolTipInfo5)
        '
        'cbxActivity
        '
        Me.cbxActivity.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxActivity.LimitToList = True
        Me.cbxActivity.Location = New System.Drawing.Point(196, 221)
        Me.cbxActivity.MaxDropDownItems = 10
        Me.cbxActivity.Name = "cbxActivity"
        Me.cbxActivity.Size = New System.Drawing.Size(208, 22)
        Me.cbxActivity.TabIndex = 32
        UltraToolTipInfo6.ToolTipText = "Select the relevant Activity from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivity, UltraToolTipInfo6)
        Me.cbxActivity.Visible = False
        '
        'chkActivity
        '
        Appearance2.TextHAlignAsString = "Right"
        Me.chkActivity.Appearance = Appearance2
        Me.chkActivity.BackColor = System.Drawing.Color.Transparent
        Me.chkActivity.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkActivity.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkActivity.Location = New System.Drawing.Point(102, 223)
        Me.chkActivity.Name = "chkActivity"
        Me.chkActivity.Size = New System.Drawing.Size(88, 16)
        Me.chkActivity.TabIndex = 31
        Me.chkActivity.Text = "Activity:"
        UltraToolTipInfo7.ToolTipText = "Tick for a specific Activity"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkActivity, UltraToolTipInfo7)
        '
        'cbxActivityRate
        '
        Me.cbxActivityRate.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.cbxActivityRate.LimitToList = True
        Me.cbxActivityRate.Location = New System.Drawing.Point(196, 245)
        Me.cbxActivityRate.MaxDropDownItems = 10
        Me.cbxActivityRate.Name = "cbxActivityRate"
        Me.cbxActivityRate.Size = New System.Drawing.Size(208, 22)
        Me.cbxActivityRate.TabIndex = 34
        UltraToolTipInfo8.ToolTipText = "Select the relevant Charge from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityRate, UltraToolTipInfo8)
        Me.cbxActivityRate.Visible = False
        '
        'chkActivityRate
        '
        Appearance3.TextHAlignAsString = "Right"
        Me.chkActivityRate.Appearance = Appearance3
        Me.chkActivityRate.BackColor = System.Drawing.Color.Transparent
        Me.chkActivityRate.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkActivityRate.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkActivityRate.Location = New System.Drawing.Point(102, 248)
        Me.chkActivityRate.Name = "chkActivityRate"
        Me.chkActivityRate.Size = New System.Drawing.Size(88, 16)
        Me.chkActivityRate.TabIndex = 33
        Me.chkActivityRate.Text = "Charge:"
        UltraToolTipInfo9.ToolTipText = "Tick for a specific Charge "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkActivityRate, UltraToolTipInfo9)
        '
        'dtpStartDate
        '
        Me.dtpStartDate.Location = New System.Drawing.Point(196, 32)
        Me.dtpStartDate.Name = "dtpStartDate"
        Me.dtpStartDate.Size = New System.Drawing.Size(128, 21)
        Me.dtpStartDate.TabIndex = 35
        UltraToolTipInfo10.ToolTipText = "Enter Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.dtpStartDate, UltraToolTipInfo10)
        '
        'Label1
        '
        Appearance4.TextHAlignAsString = "Right"
        Me.Label1.Appearance = Appearance4
        Me.Label1.BackColorInternal = System.Drawing.Color.Transparent
        Me.Label1.Location = New System.Drawing.Point(30, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 16)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "Due to Start on or Before:"
        '
        'gbxTeacherType
        '
        Me.gbxTeacherType.BackColorInternal = System.Drawing.Color.Transparent
        Me.gbxTeacherType.Controls.Add(Me.rdoSubject)
        Me.gbxTeacherType.Controls.Add(Me.rdoTeacher)
        Me.gbxTeacherType.Controls.Add(Me.rdoVenue)
        Me.gbxTeacherType.Location = New System.Drawing.Point(196, 270)
        Me.gbxTeacherType.Name = "gbxTeacherType"
        Me.gbxTeacherType.Size = New System.Drawing.Size(272, 93)
        Me.gbxTeacherType.TabIndex = 37
        '
        'rdoSubject
        '
        Me.rdoSubject.BackColor = System.Drawing.Color.Transparent
        Me.rdoSubject.Location = New System.Drawing.Point(16, 57)
        Me.rdoSubject.Name = "rdoSubject"
        Me.rdoSubject.Size = New System.Drawing.Size(168, 24)
        InboxControlStyler1.SetStyleSettings(Me.rdoSubject, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSubject.TabIndex = 2
        Me.rdoSubject.Text = "Order Report By Subject"
        UltraToolTipInfo11.ToolTipText = "Tick to order the report by Subject"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSubject, UltraToolTipInfo11)
        Me.rdoSubject.UseVisualStyleBackColor = False
        '
        'rdoTeacher
        '
        Me.rdoTeacher.BackColor = System.Drawing.Color.Transparent
        Me.rdoTeacher.Checked = True
        Me.rdoTeacher.Location = New System.Drawing.Point(16, 32)
        Me.rdoTeacher.Name = "rdoTeacher"
        Me.rdoTeacher.Size = New System.Drawing.Size(168, 24)
        InboxControlStyler1.SetStyleSettings(Me.rdoTeacher, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoTeacher.TabIndex = 1
        Me.rdoTeacher.TabStop = True
        Me.rdoTeacher.Text = "Order Report By Teacher"
        UltraToolTipInfo12.ToolTipText = "Tick to order the report by Teacher"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoTeacher, UltraToolTipInfo12)
        Me.rdoTeacher.UseVisualStyleBackColor = False
        '
        'rdoVenue
        '
        Me.rdoVenue.BackColor = System.Drawing.Color.Transparent
        Me.rdoVenue.Location = New System.Drawing.Point(16, 8)
        Me.rdoVenue.Name = "rdoVenue"
        Me.rdoVenue.Size = New System.Drawing.Size(212, 24)
        InboxControlStyler1.SetStyleSettings(Me.rdoVenue, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoVenue.TabIndex = 0
        Me.rdoVenue.Text = "Order Report By School/Centre"
        UltraToolTipInfo13.ToolTipText = "Tick to order the report by School/Centre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoVenue, UltraToolTipInfo13)
        Me.rdoVenue.UseVisualStyleBackColor = False
        '
        'chkActivityGroup
        '
        Appearance5.TextHAlignAsString = "Right"
        Me.chkActivityGroup.Appearance = Appearance5
        Me.chkActivityGroup.BackColor = System.Drawing.Color.Transparent
        Me.chkActivityGroup.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkActivityGroup.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkActivityGroup.Location = New System.Drawing.Point(68, 199)
        Me.chkActivityGroup.Name = "chkActivityGroup"
        Me.chkActivityGroup.Size = New System.Drawing.Size(122, 18)
        Me.chkActivityGroup.TabIndex = 38
        Me.chkActivityGroup.Text = "Activity Group:"
        UltraToolTipInfo14.ToolTipText = "Tick for a specific Activity Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkActivityGroup, UltraToolTipInfo14)
        '
        'cbxActivityGroup
        '
        Me.cbxActivityGroup.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cbxActivityGroup.LimitToList = True
        Me.cbxActivityGroup.Location = New System.Drawing.Point(196, 197)
        Me.cbxActivityGroup.MaxDropDownItems = 10
        Me.cbxActivityGroup.Name = "cbxActivityGroup"
        Me.cbxActivityGroup.Size = New System.Drawing.Size(208, 22)
        Me.cbxActivityGroup.TabIndex = 39
        UltraToolTipInfo15.ToolTipText = "Select the relevant Activity Group from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxActivityGroup, UltraToolTipInfo15)
        Me.cbxActivityGroup.Visible = False
        '
        'rdoGroups
        '
        Me.rdoGroups.BackColor = System.Drawing.Color.Transparent
        Me.rdoGroups.Location = New System.Drawing.Point(68, 143)
        Me.rdoGroups.Name = "rdoGroups"
        Me.rdoGroups.Size = New System.Drawing.Size(104, 16)
        InboxControlStyler1.SetStyleSettings(Me.rdoGroups, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroups.TabIndex = 27
        Me.rdoGroups.Text = "Groups"
        UltraToolTipInfo16.ToolTipText = "Tick for a specific Group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoGroups, UltraToolTipInfo16)
        Me.rdoGroups.UseVisualStyleBackColor = False
        '
        'chkStartDate
        '
        Me.chkStartDate.Checked = True
        Me.chkStartDate.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkStartDate.Location = New System.Drawing.Point(177, 32)
        Me.chkStartDate.Name = "chkStartDate"
        Me.chkStartDate.Size = New System.Drawing.Size(13, 20)
        Me.chkStartDate.TabIndex = 40
        UltraToolTipInfo17.ToolTipText = "Tick to Enter the Start On or Before Date"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkStartDate, UltraToolTipInfo17)
        '
        'chkIncludePupilNotes
        '
        Appearance6.TextHAlignAsString = "Left"
        Me.chkIncludePupilNotes.Appearance = Appearance6
        Me.chkIncludePupilNotes.BackColor = System.Drawing.Color.Transparent
        Me.chkIncludePupilNotes.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkIncludePupilNotes.Location = New System.Drawing.Point(196, 369)
        Me.chkIncludePupilNotes.Name = "chkIncludePupilNotes"
        Me.chkIncludePupilNotes.Size = New System.Drawing.Size(128, 22)
        Me.chkIncludePupilNotes.TabIndex = 41
        Me.chkIncludePupilNotes.Text = "Include Pupil Notes"
        '
        'frmPrintWaitingList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(536, 604)
        Me.Name = "frmPrintWaitingList"
        InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Waiting List"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        Me.frmBase_Fill_Panel.PerformLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxCustomer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkTeacher, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkActivityRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtpStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxTeacherType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxTeacherType.ResumeLayout(False)
        CType(Me.chkActivityGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxActivityGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludePupilNotes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cbxActivityGroup As Infragistics.Win.UltraWinGrid.UltraCombo
    Friend WithEvents chkActivityGroup As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents rdoGroups As System.Windows.Forms.RadioButton
    Friend WithEvents chkStartDate As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents rdoSubject As System.Windows.Forms.RadioButton
    Friend WithEvents chkIncludePupilNotes As Infragistics.Win.UltraWinEditors.UltraCheckEditor
End Class
