Partial Class frmExtractTeacher
    Inherits Tortenix.CoreV4.frmBase
    Implements Tortenix.CoreV4.IExtract

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractTeacher))
        Dim UltraToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Move all groups to specified list", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Move selected group to specified list", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select the teachers that do not attend a group", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select the teachers that do attend atleast one group", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select teachers that attend a specific group / groups", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo48 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if it is not relevant whether the teacher attends a group or not", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo49 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select teachers attending groups during a specified period or date range, or on a specific date ", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("List of groups specified", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("List of groups not specified", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Move all groups to the not-specified list", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Move selected group to the not-specified list", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Move all groups to specified list", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Move selected group to specified list", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select the teachers that do not attend a group", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo57 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select the teachers that do attend atleast one group", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo58 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select teachers that attend a specific group / groups", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo59 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if it is not relevant whether the teacher attends a group or not", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo60 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select teachers that can teach specific activities", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo61 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if it is not relevant whether the teacher can teach specific activities", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo62 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("List of activities specified", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo63 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("List of activities not specified", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo64 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Move all activities to the not-specified list", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo65 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Move selected activity to the not-specified list", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo66 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Move all activities to specified list", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo67 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Move selected activity to specified list", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo68 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant time length", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo69 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant starting time", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim dateButton5 As Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton = New Infragistics.Win.UltraWinSchedule.CalendarCombo.DateButton()
        Dim UltraToolTipInfo70 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant date from the menu", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo71 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if it is not relevant whether the teacher's diary is free or not", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo72 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to select teachers who are free at a specific date and time", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab3 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab4 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab5 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab6 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab7 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab8 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab9 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraStatusPanel1 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Dim UltraStatusPanel2 As Infragistics.Win.UltraWinStatusBar.UltraStatusPanel = New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel()
        Me.btnActivityAddAllGroup.Text = ">>"
        UltraToolTipInfo43.ToolTipText = "Move all groups to specified list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnActivityAddAllGroup, UltraToolTipInfo43)
        Me.btnActivityAddGroup.Location = New System.Drawing.Point(289, 29)
        Me.btnActivityAddGroup.Name = "btnActivityAddGroup"
        Me.btnActivityAddGroup.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityAddGroup.TabIndex = 56
        Me.btnActivityAddGroup.Text = ">"
        UltraToolTipInfo44.ToolTipText = "Move selected group to specified list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnActivityAddGroup, UltraToolTipInfo44)
        Me.rdoGroupNotAttend.AutoSize = True
        Me.rdoGroupNotAttend.BackColor = System.Drawing.Color.Transparent
        Me.rdoGroupNotAttend.Location = New System.Drawing.Point(25, 136)
        Me.rdoGroupNotAttend.Name = "rdoGroupNotAttend"
        Me.rdoGroupNotAttend.Size = New System.Drawing.Size(156, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoGroupNotAttend, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroupNotAttend.TabIndex = 60
        Me.rdoGroupNotAttend.Text = "And doesn't Attend a Group"
        UltraToolTipInfo45.ToolTipText = "Tick to select the teachers that do not attend a group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoGroupNotAttend, UltraToolTipInfo45)
        Me.rdoGroupNotAttend.UseVisualStyleBackColor = False
        Me.rdoGroupAny.AutoSize = True
        Me.rdoGroupAny.BackColor = System.Drawing.Color.Transparent
        Me.rdoGroupAny.Location = New System.Drawing.Point(25, 170)
        Me.rdoGroupAny.Name = "rdoGroupAny"
        Me.rdoGroupAny.Size = New System.Drawing.Size(179, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoGroupAny, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroupAny.TabIndex = 59
        Me.rdoGroupAny.Text = "And Attends at Least One Group"
        UltraToolTipInfo46.ToolTipText = "Tick to select the teachers that do attend atleast one group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoGroupAny, UltraToolTipInfo46)
        Me.rdoGroupAny.UseVisualStyleBackColor = False
        Me.rdoGroupSpecific.AutoSize = True
        Me.rdoGroupSpecific.BackColor = System.Drawing.Color.Transparent
        Me.rdoGroupSpecific.Location = New System.Drawing.Point(25, 204)
        Me.rdoGroupSpecific.Name = "rdoGroupSpecific"
        Me.rdoGroupSpecific.Size = New System.Drawing.Size(83, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoGroupSpecific, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroupSpecific.TabIndex = 58
        Me.rdoGroupSpecific.Text = "And Attends"
        UltraToolTipInfo47.ToolTipText = "Tick to select teachers that attend a specific group / groups"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoGroupSpecific, UltraToolTipInfo47)
        Me.rdoGroupSpecific.UseVisualStyleBackColor = False
        Me.rdoGroupNotRelevant.AutoSize = True
        Me.rdoGroupNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoGroupNotRelevant.Checked = True
        Me.rdoGroupNotRelevant.Location = New System.Drawing.Point(25, 103)
        Me.rdoGroupNotRelevant.Name = "rdoGroupNotRelevant"
        Me.rdoGroupNotRelevant.Size = New System.Drawing.Size(88, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoGroupNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroupNotRelevant.TabIndex = 57
        Me.rdoGroupNotRelevant.TabStop = True
        Me.rdoGroupNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo48.ToolTipText = "Tick if it is not relevant whether the teacher attends a group or not"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoGroupNotRelevant, UltraToolTipInfo48)
        Me.rdoGroupNotRelevant.UseVisualStyleBackColor = False
        Me.UltraLabel9.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel9.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel9.Name = "UltraLabel9"
        Me.UltraLabel9.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel9.TabIndex = 56
        Me.UltraLabel9.Text = "Group Attendance"
        Me.UltraTabPageControl13.Controls.Add(Me.pdrEvents)
        Me.UltraTabPageControl13.Controls.Add(Me.PictureBox9)
        Me.UltraTabPageControl13.Controls.Add(Me.pnlEvents)
        Me.UltraTabPageControl13.Controls.Add(Me.rdoEventNotAttend)
        Me.UltraTabPageControl13.Controls.Add(Me.rdoEventAny)
        Me.UltraTabPageControl13.Controls.Add(Me.rdoEventSpecific)
        Me.UltraTabPageControl13.Controls.Add(Me.rdoEventNotRelevant)
        Me.UltraTabPageControl13.Controls.Add(Me.UltraLabel19)
        Me.UltraTabPageControl13.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl13.Name = "UltraTabPageControl13"
        Me.UltraTabPageControl13.Size = New System.Drawing.Size(858, 447)
        Me.pdrEvents.BackColor = System.Drawing.Color.Transparent
        Me.pdrEvents.CalendarDateRangeDescription = "Select teachers attending groups during a specified Period"
        Me.pdrEvents.DateRangeDescription = "Select teachers attending groups during a specified Date Range"
        Me.pdrEvents.Location = New System.Drawing.Point(278, 18)
        Me.pdrEvents.Name = "pdrEvents"
        Me.pdrEvents.ProvisionPeriodType = "T"
        Me.pdrEvents.Size = New System.Drawing.Size(405, 175)
        Me.pdrEvents.SpecificDateDescription = "Select  teachers attending groups on a Specific Date"
        Me.pdrEvents.TabIndex = 71
        Me.pdrEvents.Title = Nothing
        UltraToolTipInfo49.ToolTipText = "Select teachers attending groups during a specified period or date range, or on a" & _
            " specific date "
        Me.UltraToolTipManager1.SetUltraToolTip(Me.pdrEvents, UltraToolTipInfo49)
        Me.pdrEvents.Visible = False
        Me.pdrEvents.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.pdrEvents.WeekStartVisible = False
        Me.PictureBox9.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox9.Image = CType(resources.GetObject("PictureBox9.Image"), System.Drawing.Image)
        Me.PictureBox9.Location = New System.Drawing.Point(15, 18)
        Me.PictureBox9.Name = "PictureBox9"
        Me.PictureBox9.Size = New System.Drawing.Size(34, 38)
        InboxControlStyler1.SetStyleSettings(Me.PictureBox9, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox9.TabIndex = 70
        Me.PictureBox9.TabStop = False
        Me.pnlEvents.BackColor = System.Drawing.Color.Transparent
        Me.pnlEvents.Controls.Add(Me.lvSelectedEvents)
        Me.pnlEvents.Controls.Add(Me.lvAvailableEvents)
        Me.pnlEvents.Controls.Add(Me.btnActivityRemoveAllEvent)
        Me.pnlEvents.Controls.Add(Me.btnActivityRemoveEvent)
        Me.pnlEvents.Controls.Add(Me.btnActivityAddAllEvent)
        Me.pnlEvents.Controls.Add(Me.btnActivityAddEvent)
        Me.pnlEvents.Location = New System.Drawing.Point(33, 220)
        Me.pnlEvents.Name = "pnlEvents"
        Me.pnlEvents.Size = New System.Drawing.Size(635, 197)
        InboxControlStyler1.SetStyleSettings(Me.pnlEvents, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlEvents.TabIndex = 69
        Me.pnlEvents.Visible = False
        Me.lvSelectedEvents.Location = New System.Drawing.Point(335, 4)
        Me.lvSelectedEvents.MainColumn.DataType = GetType(Integer)
        Me.lvSelectedEvents.MainColumn.VisiblePositionInDetailsView = 0
        Me.lvSelectedEvents.MainColumn.Width = 278
        Me.lvSelectedEvents.Name = "lvSelectedEvents"
        Me.lvSelectedEvents.Size = New System.Drawing.Size(280, 190)
        Me.lvSelectedEvents.TabIndex = 56
        UltraToolTipInfo50.ToolTipText = "List of groups specified"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lvSelectedEvents, UltraToolTipInfo50)
        Me.lvSelectedEvents.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        Me.lvAvailableEvents.Location = New System.Drawing.Point(3, 4)
        Me.lvAvailableEvents.MainColumn.DataType = GetType(String)
        Me.lvAvailableEvents.MainColumn.VisiblePositionInDetailsView = 0
        Me.lvAvailableEvents.MainColumn.Width = 278
        Me.lvAvailableEvents.Name = "lvAvailableEvents"
        Me.lvAvailableEvents.Size = New System.Drawing.Size(280, 190)
        Me.lvAvailableEvents.TabIndex = 55
        UltraToolTipInfo51.ToolTipText = "List of groups not specified"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lvAvailableEvents, UltraToolTipInfo51)
        Me.lvAvailableEvents.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        Me.btnActivityRemoveAllEvent.Location = New System.Drawing.Point(289, 154)
        Me.btnActivityRemoveAllEvent.Name = "btnActivityRemoveAllEvent"
        Me.btnActivityRemoveAllEvent.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityRemoveAllEvent.TabIndex = 59
        Me.btnActivityRemoveAllEvent.Text = "<<"
        UltraToolTipInfo52.ToolTipText = "Move all groups to the not-specified list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnActivityRemoveAllEvent, UltraToolTipInfo52)
        Me.btnActivityRemoveEvent.Location = New System.Drawing.Point(289, 112)
        Me.btnActivityRemoveEvent.Name = "btnActivityRemoveEvent"
        Me.btnActivityRemoveEvent.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityRemoveEvent.TabIndex = 58
        Me.btnActivityRemoveEvent.Text = "<"
        UltraToolTipInfo53.ToolTipText = "Move selected group to the not-specified list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnActivityRemoveEvent, UltraToolTipInfo53)
        Me.btnActivityAddAllEvent.Location = New System.Drawing.Point(289, 71)
        Me.btnActivityAddAllEvent.Name = "btnActivityAddAllEvent"
        Me.btnActivityAddAllEvent.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityAddAllEvent.TabIndex = 57
        Me.btnActivityAddAllEvent.Text = ">>"
        UltraToolTipInfo54.ToolTipText = "Move all groups to specified list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnActivityAddAllEvent, UltraToolTipInfo54)
        Me.btnActivityAddEvent.Location = New System.Drawing.Point(289, 29)
        Me.btnActivityAddEvent.Name = "btnActivityAddEvent"
        Me.btnActivityAddEvent.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityAddEvent.TabIndex = 56
        Me.btnActivityAddEvent.Text = ">"
        UltraToolTipInfo55.ToolTipText = "Move selected group to specified list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnActivityAddEvent, UltraToolTipInfo55)
        Me.rdoEventNotAttend.AutoSize = True
        Me.rdoEventNotAttend.BackColor = System.Drawing.Color.Transparent
        Me.rdoEventNotAttend.Location = New System.Drawing.Point(15, 129)
        Me.rdoEventNotAttend.Name = "rdoEventNotAttend"
        Me.rdoEventNotAttend.Size = New System.Drawing.Size(161, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoEventNotAttend, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEventNotAttend.TabIndex = 68
        Me.rdoEventNotAttend.Text = "And doesn't Teach an Event"
        UltraToolTipInfo56.ToolTipText = "Tick to select the teachers that do not attend a group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoEventNotAttend, UltraToolTipInfo56)
        Me.rdoEventNotAttend.UseVisualStyleBackColor = False
        Me.rdoEventAny.AutoSize = True
        Me.rdoEventAny.BackColor = System.Drawing.Color.Transparent
        Me.rdoEventAny.Location = New System.Drawing.Point(15, 163)
        Me.rdoEventAny.Name = "rdoEventAny"
        Me.rdoEventAny.Size = New System.Drawing.Size(184, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoEventAny, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEventAny.TabIndex = 67
        Me.rdoEventAny.Text = "And Teaches at Least One Event"
        UltraToolTipInfo57.ToolTipText = "Tick to select the teachers that do attend atleast one group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoEventAny, UltraToolTipInfo57)
        Me.rdoEventAny.UseVisualStyleBackColor = False
        Me.rdoEventSpecific.AutoSize = True
        Me.rdoEventSpecific.BackColor = System.Drawing.Color.Transparent
        Me.rdoEventSpecific.Location = New System.Drawing.Point(15, 197)
        Me.rdoEventSpecific.Name = "rdoEventSpecific"
        Me.rdoEventSpecific.Size = New System.Drawing.Size(89, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoEventSpecific, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEventSpecific.TabIndex = 66
        Me.rdoEventSpecific.Text = "And Teaches"
        UltraToolTipInfo58.ToolTipText = "Tick to select teachers that attend a specific group / groups"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoEventSpecific, UltraToolTipInfo58)
        Me.rdoEventSpecific.UseVisualStyleBackColor = False
        Me.rdoEventNotRelevant.AutoSize = True
        Me.rdoEventNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoEventNotRelevant.Checked = True
        Me.rdoEventNotRelevant.Location = New System.Drawing.Point(15, 96)
        Me.rdoEventNotRelevant.Name = "rdoEventNotRelevant"
        Me.rdoEventNotRelevant.Size = New System.Drawing.Size(88, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoEventNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEventNotRelevant.TabIndex = 65
        Me.rdoEventNotRelevant.TabStop = True
        Me.rdoEventNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo59.ToolTipText = "Tick if it is not relevant whether the teacher attends a group or not"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoEventNotRelevant, UltraToolTipInfo59)
        Me.rdoEventNotRelevant.UseVisualStyleBackColor = False
        Me.UltraLabel19.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel19.Location = New System.Drawing.Point(54, 18)
        Me.UltraLabel19.Name = "UltraLabel19"
        Me.UltraLabel19.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel19.TabIndex = 64
        Me.UltraLabel19.Text = "Events"
        Me.UltraTabPageControl10.Controls.Add(Me.PictureBox7)
        Me.UltraTabPageControl10.Controls.Add(Me.UltraLabel10)
        Me.UltraTabPageControl10.Controls.Add(Me.rdoActivitiesTeach)
        Me.UltraTabPageControl10.Controls.Add(Me.rdoActivitiesNotRelevant)
        Me.UltraTabPageControl10.Controls.Add(Me.pnlActivities)
        Me.UltraTabPageControl10.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl10.Name = "UltraTabPageControl10"
        Me.UltraTabPageControl10.Size = New System.Drawing.Size(858, 447)
        Me.PictureBox7.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(34, 38)
        InboxControlStyler1.SetStyleSettings(Me.PictureBox7, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox7.TabIndex = 63
        Me.PictureBox7.TabStop = False
        Me.UltraLabel10.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel10.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel10.Name = "UltraLabel10"
        Me.UltraLabel10.Size = New System.Drawing.Size(89, 27)
        Me.UltraLabel10.TabIndex = 62
        Me.UltraLabel10.Text = "Activites"
        Me.rdoActivitiesTeach.AutoSize = True
        Me.rdoActivitiesTeach.BackColor = System.Drawing.Color.Transparent
        Me.rdoActivitiesTeach.Location = New System.Drawing.Point(90, 93)
        Me.rdoActivitiesTeach.Name = "rdoActivitiesTeach"
        Me.rdoActivitiesTeach.Size = New System.Drawing.Size(152, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoActivitiesTeach, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoActivitiesTeach.TabIndex = 61
        Me.rdoActivitiesTeach.Text = "Can Teach these Activities"
        UltraToolTipInfo60.ToolTipText = "Tick to select teachers that can teach specific activities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoActivitiesTeach, UltraToolTipInfo60)
        Me.rdoActivitiesTeach.UseVisualStyleBackColor = False
        Me.rdoActivitiesNotRelevant.AutoSize = True
        Me.rdoActivitiesNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoActivitiesNotRelevant.Checked = True
        Me.rdoActivitiesNotRelevant.Location = New System.Drawing.Point(90, 60)
        Me.rdoActivitiesNotRelevant.Name = "rdoActivitiesNotRelevant"
        Me.rdoActivitiesNotRelevant.Size = New System.Drawing.Size(88, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoActivitiesNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoActivitiesNotRelevant.TabIndex = 60
        Me.rdoActivitiesNotRelevant.TabStop = True
        Me.rdoActivitiesNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo61.ToolTipText = "Tick if it is not relevant whether the teacher can teach specific activities"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoActivitiesNotRelevant, UltraToolTipInfo61)
        Me.rdoActivitiesNotRelevant.UseVisualStyleBackColor = False
        Me.pnlActivities.BackColor = System.Drawing.Color.Transparent
        Me.pnlActivities.Controls.Add(Me.lvSelectedActivities)
        Me.pnlActivities.Controls.Add(Me.lvAvailableActivities)
        Me.pnlActivities.Controls.Add(Me.btnActivityRemoveAll)
        Me.pnlActivities.Controls.Add(Me.btnActivityRemove)
        Me.pnlActivities.Controls.Add(Me.btnActivityAddAll)
        Me.pnlActivities.Controls.Add(Me.btnActivityAdd)
        Me.pnlActivities.Location = New System.Drawing.Point(115, 128)
        Me.pnlActivities.Name = "pnlActivities"
        Me.pnlActivities.Size = New System.Drawing.Size(581, 262)
        InboxControlStyler1.SetStyleSettings(Me.pnlActivities, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlActivities.TabIndex = 59
        Me.pnlActivities.Visible = False
        Me.lvSelectedActivities.Location = New System.Drawing.Point(300, 15)
        Me.lvSelectedActivities.MainColumn.Width = 238
        Me.lvSelectedActivities.Name = "lvSelectedActivities"
        Me.lvSelectedActivities.Size = New System.Drawing.Size(238, 238)
        Me.lvSelectedActivities.TabIndex = 61
        UltraToolTipInfo62.ToolTipText = "List of activities specified"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lvSelectedActivities, UltraToolTipInfo62)
        Me.lvSelectedActivities.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        Me.lvAvailableActivities.Location = New System.Drawing.Point(10, 15)
        Me.lvAvailableActivities.MainColumn.Width = 238
        Me.lvAvailableActivities.Name = "lvAvailableActivities"
        Me.lvAvailableActivities.Size = New System.Drawing.Size(238, 238)
        Me.lvAvailableActivities.TabIndex = 60
        UltraToolTipInfo63.ToolTipText = "List of activities not specified"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lvAvailableActivities, UltraToolTipInfo63)
        Me.lvAvailableActivities.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        Me.btnActivityRemoveAll.Location = New System.Drawing.Point(254, 177)
        Me.btnActivityRemoveAll.Name = "btnActivityRemoveAll"
        Me.btnActivityRemoveAll.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityRemoveAll.TabIndex = 59
        Me.btnActivityRemoveAll.Text = "<<"
        UltraToolTipInfo64.ToolTipText = "Move all activities to the not-specified list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnActivityRemoveAll, UltraToolTipInfo64)
        Me.btnActivityRemove.Location = New System.Drawing.Point(254, 137)
        Me.btnActivityRemove.Name = "btnActivityRemove"
        Me.btnActivityRemove.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityRemove.TabIndex = 58
        Me.btnActivityRemove.Text = "<"
        UltraToolTipInfo65.ToolTipText = "Move selected activity to the not-specified list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnActivityRemove, UltraToolTipInfo65)
        Me.btnActivityAddAll.Location = New System.Drawing.Point(254, 99)
        Me.btnActivityAddAll.Name = "btnActivityAddAll"
        Me.btnActivityAddAll.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityAddAll.TabIndex = 57
        Me.btnActivityAddAll.Text = ">>"
        UltraToolTipInfo66.ToolTipText = "Move all activities to specified list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnActivityAddAll, UltraToolTipInfo66)
        Me.btnActivityAdd.Location = New System.Drawing.Point(254, 60)
        Me.btnActivityAdd.Name = "btnActivityAdd"
        Me.btnActivityAdd.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityAdd.TabIndex = 56
        Me.btnActivityAdd.Text = ">"
        UltraToolTipInfo67.ToolTipText = "Move selected activity to specified list"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnActivityAdd, UltraToolTipInfo67)
        Me.UltraTabPageControl11.Controls.Add(Me.PictureBox8)
        Me.UltraTabPageControl11.Controls.Add(Me.pnlDiary)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel14)
        Me.UltraTabPageControl11.Controls.Add(Me.rdoDiaryNotRelevant)
        Me.UltraTabPageControl11.Controls.Add(Me.rdoAvailableOnDate)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(858, 447)
        Me.PictureBox8.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(34, 38)
        InboxControlStyler1.SetStyleSettings(Me.PictureBox8, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox8.TabIndex = 63
        Me.PictureBox8.TabStop = False
        Me.pnlDiary.BackColor = System.Drawing.Color.Transparent
        Me.pnlDiary.Controls.Add(Me.UltraLabel17)
        Me.pnlDiary.Controls.Add(Me.txtMinutes)
        Me.pnlDiary.Controls.Add(Me.txtAvailableAtTime)
        Me.pnlDiary.Controls.Add(Me.UltraLabel16)
        Me.pnlDiary.Controls.Add(Me.UltraLabel15)
        Me.pnlDiary.Controls.Add(Me.calAvailableOnDate)
        Me.pnlDiary.Location = New System.Drawing.Point(143, 107)
        Me.pnlDiary.Name = "pnlDiary"
        Me.pnlDiary.Size = New System.Drawing.Size(470, 61)
        InboxControlStyler1.SetStyleSettings(Me.pnlDiary, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlDiary.TabIndex = 62
        Me.pnlDiary.Visible = False
        Me.UltraLabel17.Location = New System.Drawing.Point(335, 25)
        Me.UltraLabel17.Name = "UltraLabel17"
        Me.UltraLabel17.Size = New System.Drawing.Size(81, 23)
        Me.UltraLabel17.TabIndex = 5
        Me.UltraLabel17.Text = "minutes"
        Me.txtMinutes.Location = New System.Drawing.Point(291, 21)
        Me.txtMinutes.Name = "txtMinutes"
        Me.txtMinutes.Size = New System.Drawing.Size(29, 21)
        Me.txtMinutes.TabIndex = 4
        Me.txtMinutes.Text = "20"
        UltraToolTipInfo68.ToolTipText = "Enter the relevant time length"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtMinutes, UltraToolTipInfo68)
        Me.txtAvailableAtTime.Location = New System.Drawing.Point(172, 21)
        Me.txtAvailableAtTime.Name = "txtAvailableAtTime"
        Me.txtAvailableAtTime.Size = New System.Drawing.Size(77, 21)
        Me.txtAvailableAtTime.TabIndex = 3
        Me.txtAvailableAtTime.Text = "9:00am"
        UltraToolTipInfo69.ToolTipText = "Enter the relevant starting time"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAvailableAtTime, UltraToolTipInfo69)
        Me.UltraLabel16.Location = New System.Drawing.Point(266, 25)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(19, 23)
        Me.UltraLabel16.TabIndex = 2
        Me.UltraLabel16.Text = "for"
        Me.UltraLabel15.Location = New System.Drawing.Point(147, 25)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(19, 23)
        Me.UltraLabel15.TabIndex = 1
        Me.UltraLabel15.Text = "at"
        Me.calAvailableOnDate.DateButtons.Add(dateButton5)
        Me.calAvailableOnDate.Location = New System.Drawing.Point(10, 22)
        Me.calAvailableOnDate.Name = "calAvailableOnDate"
        Me.calAvailableOnDate.NonAutoSizeHeight = 21
        Me.calAvailableOnDate.Size = New System.Drawing.Size(121, 21)
        Me.calAvailableOnDate.TabIndex = 0
        UltraToolTipInfo70.ToolTipText = "Select the relevant date from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.calAvailableOnDate, UltraToolTipInfo70)
        Me.UltraLabel14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel14.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(224, 23)
        Me.UltraLabel14.TabIndex = 61
        Me.UltraLabel14.Text = "And their Diary is Free"
        Me.rdoDiaryNotRelevant.AutoSize = True
        Me.rdoDiaryNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoDiaryNotRelevant.Checked = True
        Me.rdoDiaryNotRelevant.Location = New System.Drawing.Point(90, 84)
        Me.rdoDiaryNotRelevant.Name = "rdoDiaryNotRelevant"
        Me.rdoDiaryNotRelevant.Size = New System.Drawing.Size(88, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoDiaryNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoDiaryNotRelevant.TabIndex = 60
        Me.rdoDiaryNotRelevant.TabStop = True
        Me.rdoDiaryNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo71.ToolTipText = "Tick if it is not relevant whether the teacher's diary is free or not"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoDiaryNotRelevant, UltraToolTipInfo71)
        Me.rdoDiaryNotRelevant.UseVisualStyleBackColor = False
        Me.rdoAvailableOnDate.AutoSize = True
        Me.rdoAvailableOnDate.BackColor = System.Drawing.Color.Transparent
        Me.rdoAvailableOnDate.Location = New System.Drawing.Point(90, 130)
        Me.rdoAvailableOnDate.Name = "rdoAvailableOnDate"
        Me.rdoAvailableOnDate.Size = New System.Drawing.Size(57, 17)
        InboxControlStyler1.SetStyleSettings(Me.rdoAvailableOnDate, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoAvailableOnDate.TabIndex = 59
        Me.rdoAvailableOnDate.Text = "On the"
        UltraToolTipInfo72.ToolTipText = "Tick to select teachers who are free at a specific date and time"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoAvailableOnDate, UltraToolTipInfo72)
        Me.rdoAvailableOnDate.UseVisualStyleBackColor = False
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl4.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl4.Controls.Add(Me.PictureBox4)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(858, 447)
        Me.UltraLabel11.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.UltraLabel11.Location = New System.Drawing.Point(66, 69)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(378, 53)
        Me.UltraLabel11.TabIndex = 13
        Me.UltraLabel11.Text = "Click on the Extract Data button on the Tool Ribbon above to extract data."
        Me.UltraLabel5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel5.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(374, 57)
        Me.UltraLabel5.TabIndex = 7
        Me.UltraLabel5.Text = "The Wizard now has all the information it requires"
        Me.PictureBox4.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox4.Image = CType(resources.GetObject("PictureBox4.Image"), System.Drawing.Image)
        Me.PictureBox4.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox4.Name = "PictureBox4"
        Me.PictureBox4.Size = New System.Drawing.Size(34, 38)
        InboxControlStyler1.SetStyleSettings(Me.PictureBox4, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox4.TabIndex = 6
        Me.PictureBox4.TabStop = False
        Me.UltraTabPageControl12.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl12.Size = New System.Drawing.Size(850, 446)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(766, 396)
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(766, 396)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(766, 396)
        Me.txtReportTitle.Location = New System.Drawing.Point(248, 67)
        Me.txtReportTitle.Name = "txtReportTitle"
        Me.txtReportTitle.Size = New System.Drawing.Size(498, 21)
        Me.txtReportTitle.TabIndex = 7
        Appearance1.TextHAlignAsString = "Right"
        Appearance1.TextVAlignAsString = "Middle"
        Me.UltraLabel3.Appearance = Appearance1
        Me.UltraLabel3.Location = New System.Drawing.Point(139, 67)
        Me.UltraLabel3.Name = "UltraLabel3"
        Me.UltraLabel3.Size = New System.Drawing.Size(100, 23)
        Me.UltraLabel3.TabIndex = 6
        Me.UltraLabel3.Text = "Report Title:"
        Me.UltraLabel2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel2.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel2.Name = "UltraLabel2"
        Me.UltraLabel2.Size = New System.Drawing.Size(506, 38)
        Me.UltraLabel2.TabIndex = 12
        Me.UltraLabel2.Text = "Enter your report Title and Select the Report columns"
        Me.UltraLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel1.Location = New System.Drawing.Point(64, 23)
        Me.UltraLabel1.Name = "UltraLabel1"
        Me.UltraLabel1.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel1.TabIndex = 7
        Me.UltraLabel1.Text = "Select the Group By columns"
        Me.UltraLabel6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel6.Location = New System.Drawing.Point(64, 27)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel6.TabIndex = 18
        Me.UltraLabel6.Text = "Enter the Letter Content"
        Me.UltraLabel13.Location = New System.Drawing.Point(24, 69)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(219, 45)
        Me.UltraLabel13.TabIndex = 7
        Me.UltraLabel13.Text = "Each Section of the Document will be published to the associated recipient.  Thes" & _
            "e are:"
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
        Me.frmReportWizard_Fill_Panel.Size = New System.Drawing.Size(860, 493)
        InboxControlStyler1.SetStyleSettings(Me.frmReportWizard_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.frmReportWizard_Fill_Panel.TabIndex = 0
        '
        'tcWizard
        '
        Me.tcWizard.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl1)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl4)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl2)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl6)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl8)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl9)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl10)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl11)
        Me.tcWizard.Controls.Add(Me.UltraTabPageControl13)
        Me.tcWizard.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcWizard.Location = New System.Drawing.Point(0, 0)
        Me.tcWizard.Name = "tcWizard"
        Me.tcWizard.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcWizard.Size = New System.Drawing.Size(860, 470)
        Me.tcWizard.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Office2010
        Me.tcWizard.TabIndex = 0
        UltraTab1.Key = "Start"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "Start"
        UltraTab2.Key = "Teachers"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Teachers"
        UltraTab3.Key = "Schools"
        UltraTab3.TabPage = Me.UltraTabPageControl6
        UltraTab3.Text = "Schools"
        UltraTab4.Key = "Centres"
        UltraTab4.TabPage = Me.UltraTabPageControl8
        UltraTab4.Text = "Centres"
        UltraTab5.Key = "Groups"
        UltraTab5.TabPage = Me.UltraTabPageControl9
        UltraTab5.Text = "Groups"
        UltraTab6.Key = "Events"
        UltraTab6.TabPage = Me.UltraTabPageControl13
        UltraTab6.Text = "Events"
        UltraTab7.Key = "Activities"
        UltraTab7.TabPage = Me.UltraTabPageControl10
        UltraTab7.Text = "Activities"
        UltraTab8.Key = "Available"
        UltraTab8.TabPage = Me.UltraTabPageControl11
        UltraTab8.Text = "Available"
        UltraTab9.Key = "Finish"
        UltraTab9.TabPage = Me.UltraTabPageControl4
        UltraTab9.Text = "Finish"
        Me.tcWizard.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2, UltraTab3, UltraTab4, UltraTab5, UltraTab6, UltraTab7, UltraTab8, UltraTab9})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(858, 447)
        '
        'StatusBar
        '
        Me.StatusBar.Location = New System.Drawing.Point(0, 470)
        Me.StatusBar.Name = "StatusBar"
        UltraStatusPanel1.Key = "Message"
        UltraStatusPanel1.Width = 300
        UltraStatusPanel2.Key = "Progress"
        UltraStatusPanel2.SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
        UltraStatusPanel2.Style = Infragistics.Win.UltraWinStatusBar.PanelStyle.ProgressBar
        Me.StatusBar.Panels.AddRange(New Infragistics.Win.UltraWinStatusBar.UltraStatusPanel() {UltraStatusPanel1, UltraStatusPanel2})
        Me.StatusBar.Size = New System.Drawing.Size(860, 23)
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
        Me._frmReportWizard_Toolbars_Dock_Area_Left.Size = New System.Drawing.Size(0, 493)
        Me._frmReportWizard_Toolbars_Dock_Area_Left.ToolbarsManager = Me.tbManager
        '
        'tbManager
        '
        Me.tbManager.DesignerFlags = 1
        Me.tbManager.DockWithinContainer = Me
        Me.tbManager.DockWithinContainerBaseType = GetType(System.Windows.Forms.Form)
        Me.tbManager.IsGlassSupported = False
        Me.tbManager.Ribbon.ApplicationMenuButtonImage = CType(resources.GetObject("tbManager.Ribbon.ApplicationMenuButtonImage"), System.Drawing.Image)
    End Sub


End Class
