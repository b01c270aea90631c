Partial Class frmExtractPupil
    Inherits Tortenix.CoreV4.frmBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmExtractPupil))
        Dim UltraToolTipInfo76 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if pupils don't attend a centre", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo77 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if pupils attend at least one centre", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo78 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if pupils attend a specific centre", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo79 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if centre attendance is not relevant", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo80 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Date Range for the report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo81 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if the relevant pupils don't attend a group", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo82 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if relevant pupils attend one group", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo83 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if Group membership is not relevant", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo84 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Date Range for the report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo89 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if the relevant pupils don't attend a group", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo90 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if relevant pupils attend one group", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo91 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if Group membership is not relevant", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo95 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Date Range for the report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo96 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if the relevant pupils don't attend a group", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo97 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if relevant pupils attend one group", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo98 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if Group membership is not relevant", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo103 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick for the relevant date range for the report", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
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
        Dim Appearance13 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance14 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo104 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant Hired Resource", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo105 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if relevant pupils don't have resource hire", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo106 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if pupils have one resource hire", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo107 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if pupils hire a specifc resource", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo108 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick if pupil Resource Hire is not relevant", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentreNotAttend, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentreNotAttend.TabIndex = 45
        Me.rdoCentreNotAttend.Text = "And doesn't Attend a Centre"
        UltraToolTipInfo76.ToolTipText = "Tick if pupils don't attend a centre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCentreNotAttend, UltraToolTipInfo76)
        Me.rdoCentreNotAttend.UseVisualStyleBackColor = False
        '
        'rdoCentreAny
        '
        Me.rdoCentreAny.AutoSize = True
        Me.rdoCentreAny.BackColor = System.Drawing.Color.Transparent
        Me.rdoCentreAny.Location = New System.Drawing.Point(25, 200)
        Me.rdoCentreAny.Name = "rdoCentreAny"
        Me.rdoCentreAny.Size = New System.Drawing.Size(181, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentreAny, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentreAny.TabIndex = 44
        Me.rdoCentreAny.Text = "And Attends at Least One Centre"
        UltraToolTipInfo77.ToolTipText = "Tick if pupils attend at least one centre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCentreAny, UltraToolTipInfo77)
        Me.rdoCentreAny.UseVisualStyleBackColor = False
        '
        'rdoCentreSpecific
        '
        Me.rdoCentreSpecific.AutoSize = True
        Me.rdoCentreSpecific.BackColor = System.Drawing.Color.Transparent
        Me.rdoCentreSpecific.Location = New System.Drawing.Point(25, 245)
        Me.rdoCentreSpecific.Name = "rdoCentreSpecific"
        Me.rdoCentreSpecific.Size = New System.Drawing.Size(117, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentreSpecific, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentreSpecific.TabIndex = 43
        Me.rdoCentreSpecific.Text = "And Attends Centre"
        UltraToolTipInfo78.ToolTipText = "Tick if pupils attend a specific centre"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCentreSpecific, UltraToolTipInfo78)
        Me.rdoCentreSpecific.UseVisualStyleBackColor = False
        '
        'rdoCentreNotRelevant
        '
        Me.rdoCentreNotRelevant.AutoSize = True
        Me.rdoCentreNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoCentreNotRelevant.Checked = True
        Me.rdoCentreNotRelevant.Location = New System.Drawing.Point(25, 110)
        Me.rdoCentreNotRelevant.Name = "rdoCentreNotRelevant"
        Me.rdoCentreNotRelevant.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoCentreNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoCentreNotRelevant.TabIndex = 42
        Me.rdoCentreNotRelevant.TabStop = True
        Me.rdoCentreNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo79.ToolTipText = "Tick if centre attendance is not relevant"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoCentreNotRelevant, UltraToolTipInfo79)
        Me.rdoCentreNotRelevant.UseVisualStyleBackColor = False
        '
        'UltraLabel15
        '
        Me.UltraLabel15.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel15.Location = New System.Drawing.Point(64, 25)
        Me.UltraLabel15.Name = "UltraLabel15"
        Me.UltraLabel15.Size = New System.Drawing.Size(393, 38)
        Me.UltraLabel15.TabIndex = 41
        Me.UltraLabel15.Text = "Centre Attendance"
        '
        'UltraTabPageControl11
        '
        Me.UltraTabPageControl11.Controls.Add(Me.PDRGroupMembership)
        Me.UltraTabPageControl11.Controls.Add(Me.PictureBox7)
        Me.UltraTabPageControl11.Controls.Add(Me.pnlGroup)
        Me.UltraTabPageControl11.Controls.Add(Me.rdoGroupNotAttend)
        Me.UltraTabPageControl11.Controls.Add(Me.rdoGroupAny)
        Me.UltraTabPageControl11.Controls.Add(Me.rdoGroupSpecific)
        Me.UltraTabPageControl11.Controls.Add(Me.rdoGroupNotRelevant)
        Me.UltraTabPageControl11.Controls.Add(Me.UltraLabel16)
        Me.UltraTabPageControl11.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl11.Name = "UltraTabPageControl11"
        Me.UltraTabPageControl11.Size = New System.Drawing.Size(937, 459)
        '
        'PDRGroupMembership
        '
        Me.PDRGroupMembership.BackColor = System.Drawing.Color.Transparent
        Me.PDRGroupMembership.CalendarDateRangeDescription = "Select pupils in groups during a specified Period"
        Me.PDRGroupMembership.DateRangeDescription = "Select pupils in groups during a specified Date Range"
        Me.PDRGroupMembership.Location = New System.Drawing.Point(306, 24)
        Me.PDRGroupMembership.Name = "PDRGroupMembership"
        Me.PDRGroupMembership.ProvisionPeriodType = "T"
        Me.PDRGroupMembership.Size = New System.Drawing.Size(397, 175)
        Me.PDRGroupMembership.SpecificDateDescription = "Select pupils in groups on a Specific Date"
        Me.PDRGroupMembership.TabIndex = 56
        Me.PDRGroupMembership.Title = "Group Membership Date Range"
        UltraToolTipInfo80.ToolTipText = "Select the relevant Date Range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.PDRGroupMembership, UltraToolTipInfo80)
        Me.PDRGroupMembership.Visible = False
        Me.PDRGroupMembership.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.PDRGroupMembership.WeekStartVisible = False
        '
        'PictureBox7
        '
        Me.PictureBox7.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox7.Image = CType(resources.GetObject("PictureBox7.Image"), System.Drawing.Image)
        Me.PictureBox7.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox7.Name = "PictureBox7"
        Me.PictureBox7.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox7, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox7.TabIndex = 55
        Me.PictureBox7.TabStop = False
        '
        'pnlGroup
        '
        Me.pnlGroup.BackColor = System.Drawing.Color.Transparent
        Me.pnlGroup.Controls.Add(Me.lvSelectedGroups)
        Me.pnlGroup.Controls.Add(Me.lvAvailableGroups)
        Me.pnlGroup.Controls.Add(Me.btnActivityRemoveAll)
        Me.pnlGroup.Controls.Add(Me.btnActivityRemove)
        Me.pnlGroup.Controls.Add(Me.btnActivityAddAll)
        Me.pnlGroup.Controls.Add(Me.btnActivityAdd)
        Me.pnlGroup.Location = New System.Drawing.Point(45, 205)
        Me.pnlGroup.Name = "pnlGroup"
        Me.pnlGroup.Size = New System.Drawing.Size(635, 197)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlGroup, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlGroup.TabIndex = 54
        Me.pnlGroup.Visible = False
        '
        'lvSelectedGroups
        '
        Me.lvSelectedGroups.Location = New System.Drawing.Point(335, 4)
        Me.lvSelectedGroups.MainColumn.DataType = GetType(Integer)
        Me.lvSelectedGroups.MainColumn.VisiblePositionInDetailsView = 0
        Me.lvSelectedGroups.MainColumn.Width = 278
        Me.lvSelectedGroups.Name = "lvSelectedGroups"
        Me.lvSelectedGroups.Size = New System.Drawing.Size(280, 190)
        Me.lvSelectedGroups.TabIndex = 56
        Me.lvSelectedGroups.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        '
        'lvAvailableGroups
        '
        Me.lvAvailableGroups.Location = New System.Drawing.Point(3, 4)
        Me.lvAvailableGroups.MainColumn.DataType = GetType(String)
        Me.lvAvailableGroups.MainColumn.VisiblePositionInDetailsView = 0
        Me.lvAvailableGroups.MainColumn.Width = 278
        Me.lvAvailableGroups.Name = "lvAvailableGroups"
        Me.lvAvailableGroups.Size = New System.Drawing.Size(280, 190)
        Me.lvAvailableGroups.TabIndex = 55
        Me.lvAvailableGroups.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        '
        'btnActivityRemoveAll
        '
        Me.btnActivityRemoveAll.Location = New System.Drawing.Point(289, 154)
        Me.btnActivityRemoveAll.Name = "btnActivityRemoveAll"
        Me.btnActivityRemoveAll.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityRemoveAll.TabIndex = 59
        Me.btnActivityRemoveAll.Text = "<<"
        '
        'btnActivityRemove
        '
        Me.btnActivityRemove.Location = New System.Drawing.Point(289, 112)
        Me.btnActivityRemove.Name = "btnActivityRemove"
        Me.btnActivityRemove.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityRemove.TabIndex = 58
        Me.btnActivityRemove.Text = "<"
        '
        'btnActivityAddAll
        '
        Me.btnActivityAddAll.Location = New System.Drawing.Point(289, 71)
        Me.btnActivityAddAll.Name = "btnActivityAddAll"
        Me.btnActivityAddAll.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityAddAll.TabIndex = 57
        Me.btnActivityAddAll.Text = ">>"
        '
        'btnActivityAdd
        '
        Me.btnActivityAdd.Location = New System.Drawing.Point(289, 29)
        Me.btnActivityAdd.Name = "btnActivityAdd"
        Me.btnActivityAdd.Size = New System.Drawing.Size(40, 23)
        Me.btnActivityAdd.TabIndex = 56
        Me.btnActivityAdd.Text = ">"
        '
        'rdoGroupNotAttend
        '
        Me.rdoGroupNotAttend.AutoSize = True
        Me.rdoGroupNotAttend.BackColor = System.Drawing.Color.Transparent
        Me.rdoGroupNotAttend.Location = New System.Drawing.Point(25, 114)
        Me.rdoGroupNotAttend.Name = "rdoGroupNotAttend"
        Me.rdoGroupNotAttend.Size = New System.Drawing.Size(156, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoGroupNotAttend, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroupNotAttend.TabIndex = 47
        Me.rdoGroupNotAttend.Text = "And doesn't Attend a Group"
        UltraToolTipInfo81.ToolTipText = "Tick if the relevant pupils don't attend a group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoGroupNotAttend, UltraToolTipInfo81)
        Me.rdoGroupNotAttend.UseVisualStyleBackColor = False
        '
        'rdoGroupAny
        '
        Me.rdoGroupAny.AutoSize = True
        Me.rdoGroupAny.BackColor = System.Drawing.Color.Transparent
        Me.rdoGroupAny.Location = New System.Drawing.Point(25, 148)
        Me.rdoGroupAny.Name = "rdoGroupAny"
        Me.rdoGroupAny.Size = New System.Drawing.Size(179, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoGroupAny, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroupAny.TabIndex = 46
        Me.rdoGroupAny.Text = "And Attends at Least One Group"
        UltraToolTipInfo82.ToolTipText = "Tick if relevant pupils attend one group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoGroupAny, UltraToolTipInfo82)
        Me.rdoGroupAny.UseVisualStyleBackColor = False
        '
        'rdoGroupSpecific
        '
        Me.rdoGroupSpecific.AutoSize = True
        Me.rdoGroupSpecific.BackColor = System.Drawing.Color.Transparent
        Me.rdoGroupSpecific.Location = New System.Drawing.Point(25, 182)
        Me.rdoGroupSpecific.Name = "rdoGroupSpecific"
        Me.rdoGroupSpecific.Size = New System.Drawing.Size(83, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoGroupSpecific, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroupSpecific.TabIndex = 45
        Me.rdoGroupSpecific.Text = "And Attends"
        Me.rdoGroupSpecific.UseVisualStyleBackColor = False
        '
        'rdoGroupNotRelevant
        '
        Me.rdoGroupNotRelevant.AutoSize = True
        Me.rdoGroupNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoGroupNotRelevant.Checked = True
        Me.rdoGroupNotRelevant.Location = New System.Drawing.Point(25, 81)
        Me.rdoGroupNotRelevant.Name = "rdoGroupNotRelevant"
        Me.rdoGroupNotRelevant.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoGroupNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoGroupNotRelevant.TabIndex = 44
        Me.rdoGroupNotRelevant.TabStop = True
        Me.rdoGroupNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo83.ToolTipText = "Tick if Group membership is not relevant"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoGroupNotRelevant, UltraToolTipInfo83)
        Me.rdoGroupNotRelevant.UseVisualStyleBackColor = False
        '
        'UltraLabel16
        '
        Me.UltraLabel16.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel16.Location = New System.Drawing.Point(65, 25)
        Me.UltraLabel16.Name = "UltraLabel16"
        Me.UltraLabel16.Size = New System.Drawing.Size(154, 38)
        Me.UltraLabel16.TabIndex = 43
        Me.UltraLabel16.Text = "Group Membership"
        '
        'UltraTabPageControl15
        '
        Me.UltraTabPageControl15.Controls.Add(Me.pdrSubscriptionMembership)
        Me.UltraTabPageControl15.Controls.Add(Me.PictureBox12)
        Me.UltraTabPageControl15.Controls.Add(Me.pnlSubscription)
        Me.UltraTabPageControl15.Controls.Add(Me.rdoSubscriptionNotAttend)
        Me.UltraTabPageControl15.Controls.Add(Me.rdoSubscriptionAny)
        Me.UltraTabPageControl15.Controls.Add(Me.rdoSubscriptionSpecific)
        Me.UltraTabPageControl15.Controls.Add(Me.rdoSubscriptionNotRelevant)
        Me.UltraTabPageControl15.Controls.Add(Me.UltraLabel21)
        Me.UltraTabPageControl15.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl15.Name = "UltraTabPageControl15"
        Me.UltraTabPageControl15.Size = New System.Drawing.Size(937, 459)
        '
        'pdrSubscriptionMembership
        '
        Me.pdrSubscriptionMembership.BackColor = System.Drawing.Color.Transparent
        Me.pdrSubscriptionMembership.CalendarDateRangeDescription = "Select pupils in subscriptions during a specified Period"
        Me.pdrSubscriptionMembership.DateRangeDescription = "Select pupils in subscriptions during a specified Date Range"
        Me.pdrSubscriptionMembership.Location = New System.Drawing.Point(304, 20)
        Me.pdrSubscriptionMembership.Name = "pdrSubscriptionMembership"
        Me.pdrSubscriptionMembership.ProvisionPeriodType = "T"
        Me.pdrSubscriptionMembership.Size = New System.Drawing.Size(397, 175)
        Me.pdrSubscriptionMembership.SpecificDateDescription = "Select pupils in subscriptions on a Specific Date"
        Me.pdrSubscriptionMembership.TabIndex = 64
        Me.pdrSubscriptionMembership.Title = "Subscription Date Range"
        UltraToolTipInfo84.ToolTipText = "Select the relevant Date Range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.pdrSubscriptionMembership, UltraToolTipInfo84)
        Me.pdrSubscriptionMembership.Visible = False
        Me.pdrSubscriptionMembership.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.pdrSubscriptionMembership.WeekStartVisible = False
        '
        'PictureBox12
        '
        Me.PictureBox12.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox12.Image = CType(resources.GetObject("PictureBox12.Image"), System.Drawing.Image)
        Me.PictureBox12.Location = New System.Drawing.Point(23, 21)
        Me.PictureBox12.Name = "PictureBox12"
        Me.PictureBox12.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox12, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox12.TabIndex = 63
        Me.PictureBox12.TabStop = False
        '
        'pnlSubscription
        '
        Me.pnlSubscription.BackColor = System.Drawing.Color.Transparent
        Me.pnlSubscription.Controls.Add(Me.lvSelectedSubscriptions)
        Me.pnlSubscription.Controls.Add(Me.lvAvailableSubscriptions)
        Me.pnlSubscription.Controls.Add(Me.btnSubscriptionRemoveAll)
        Me.pnlSubscription.Controls.Add(Me.btnSubscriptionRemove)
        Me.pnlSubscription.Controls.Add(Me.btnSubscriptionAddAll)
        Me.pnlSubscription.Controls.Add(Me.btnSubscriptionAdd)
        Me.pnlSubscription.Location = New System.Drawing.Point(43, 201)
        Me.pnlSubscription.Name = "pnlSubscription"
        Me.pnlSubscription.Size = New System.Drawing.Size(635, 197)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlSubscription, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlSubscription.TabIndex = 62
        Me.pnlSubscription.Visible = False
        '
        'lvSelectedSubscriptions
        '
        Me.lvSelectedSubscriptions.Location = New System.Drawing.Point(335, 4)
        Me.lvSelectedSubscriptions.MainColumn.DataType = GetType(Integer)
        Me.lvSelectedSubscriptions.MainColumn.VisiblePositionInDetailsView = 0
        Me.lvSelectedSubscriptions.MainColumn.Width = 278
        Me.lvSelectedSubscriptions.Name = "lvSelectedSubscriptions"
        Me.lvSelectedSubscriptions.Size = New System.Drawing.Size(280, 190)
        Me.lvSelectedSubscriptions.TabIndex = 56
        Me.lvSelectedSubscriptions.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        '
        'lvAvailableSubscriptions
        '
        Me.lvAvailableSubscriptions.Location = New System.Drawing.Point(3, 4)
        Me.lvAvailableSubscriptions.MainColumn.DataType = GetType(String)
        Me.lvAvailableSubscriptions.MainColumn.VisiblePositionInDetailsView = 0
        Me.lvAvailableSubscriptions.MainColumn.Width = 278
        Me.lvAvailableSubscriptions.Name = "lvAvailableSubscriptions"
        Me.lvAvailableSubscriptions.Size = New System.Drawing.Size(280, 190)
        Me.lvAvailableSubscriptions.TabIndex = 55
        Me.lvAvailableSubscriptions.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        '
        'btnSubscriptionRemoveAll
        '
        Me.btnSubscriptionRemoveAll.Location = New System.Drawing.Point(289, 154)
        Me.btnSubscriptionRemoveAll.Name = "btnSubscriptionRemoveAll"
        Me.btnSubscriptionRemoveAll.Size = New System.Drawing.Size(40, 23)
        Me.btnSubscriptionRemoveAll.TabIndex = 59
        Me.btnSubscriptionRemoveAll.Text = "<<"
        '
        'btnSubscriptionRemove
        '
        Me.btnSubscriptionRemove.Location = New System.Drawing.Point(289, 112)
        Me.btnSubscriptionRemove.Name = "btnSubscriptionRemove"
        Me.btnSubscriptionRemove.Size = New System.Drawing.Size(40, 23)
        Me.btnSubscriptionRemove.TabIndex = 58
        Me.btnSubscriptionRemove.Text = "<"
        '
        'btnSubscriptionAddAll
        '
        Me.btnSubscriptionAddAll.Location = New System.Drawing.Point(289, 71)
        Me.btnSubscriptionAddAll.Name = "btnSubscriptionAddAll"
        Me.btnSubscriptionAddAll.Size = New System.Drawing.Size(40, 23)
        Me.btnSubscriptionAddAll.TabIndex = 57
        Me.btnSubscriptionAddAll.Text = ">>"
        '
        'btnSubscriptionAdd
        '
        Me.btnSubscriptionAdd.Location = New System.Drawing.Point(289, 29)
        Me.btnSubscriptionAdd.Name = "btnSubscriptionAdd"
        Me.btnSubscriptionAdd.Size = New System.Drawing.Size(40, 23)
        Me.btnSubscriptionAdd.TabIndex = 56
        Me.btnSubscriptionAdd.Text = ">"
        '
        'rdoSubscriptionNotAttend
        '
        Me.rdoSubscriptionNotAttend.AutoSize = True
        Me.rdoSubscriptionNotAttend.BackColor = System.Drawing.Color.Transparent
        Me.rdoSubscriptionNotAttend.Location = New System.Drawing.Point(23, 110)
        Me.rdoSubscriptionNotAttend.Name = "rdoSubscriptionNotAttend"
        Me.rdoSubscriptionNotAttend.Size = New System.Drawing.Size(185, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSubscriptionNotAttend, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSubscriptionNotAttend.TabIndex = 61
        Me.rdoSubscriptionNotAttend.Text = "And doesn't Attend a Subscription"
        UltraToolTipInfo89.ToolTipText = "Tick if the relevant pupils don't attend a group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSubscriptionNotAttend, UltraToolTipInfo89)
        Me.rdoSubscriptionNotAttend.UseVisualStyleBackColor = False
        '
        'rdoSubscriptionAny
        '
        Me.rdoSubscriptionAny.AutoSize = True
        Me.rdoSubscriptionAny.BackColor = System.Drawing.Color.Transparent
        Me.rdoSubscriptionAny.Location = New System.Drawing.Point(23, 144)
        Me.rdoSubscriptionAny.Name = "rdoSubscriptionAny"
        Me.rdoSubscriptionAny.Size = New System.Drawing.Size(208, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSubscriptionAny, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSubscriptionAny.TabIndex = 60
        Me.rdoSubscriptionAny.Text = "And Attends at Least One Subscription"
        UltraToolTipInfo90.ToolTipText = "Tick if relevant pupils attend one group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSubscriptionAny, UltraToolTipInfo90)
        Me.rdoSubscriptionAny.UseVisualStyleBackColor = False
        '
        'rdoSubscriptionSpecific
        '
        Me.rdoSubscriptionSpecific.AutoSize = True
        Me.rdoSubscriptionSpecific.BackColor = System.Drawing.Color.Transparent
        Me.rdoSubscriptionSpecific.Location = New System.Drawing.Point(23, 178)
        Me.rdoSubscriptionSpecific.Name = "rdoSubscriptionSpecific"
        Me.rdoSubscriptionSpecific.Size = New System.Drawing.Size(83, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSubscriptionSpecific, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSubscriptionSpecific.TabIndex = 59
        Me.rdoSubscriptionSpecific.Text = "And Attends"
        Me.rdoSubscriptionSpecific.UseVisualStyleBackColor = False
        '
        'rdoSubscriptionNotRelevant
        '
        Me.rdoSubscriptionNotRelevant.AutoSize = True
        Me.rdoSubscriptionNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoSubscriptionNotRelevant.Checked = True
        Me.rdoSubscriptionNotRelevant.Location = New System.Drawing.Point(23, 77)
        Me.rdoSubscriptionNotRelevant.Name = "rdoSubscriptionNotRelevant"
        Me.rdoSubscriptionNotRelevant.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoSubscriptionNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoSubscriptionNotRelevant.TabIndex = 58
        Me.rdoSubscriptionNotRelevant.TabStop = True
        Me.rdoSubscriptionNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo91.ToolTipText = "Tick if Group membership is not relevant"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoSubscriptionNotRelevant, UltraToolTipInfo91)
        Me.rdoSubscriptionNotRelevant.UseVisualStyleBackColor = False
        '
        'UltraLabel21
        '
        Me.UltraLabel21.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel21.Location = New System.Drawing.Point(63, 21)
        Me.UltraLabel21.Name = "UltraLabel21"
        Me.UltraLabel21.Size = New System.Drawing.Size(154, 38)
        Me.UltraLabel21.TabIndex = 57
        Me.UltraLabel21.Text = "Subscriptions"
        '
        'UltraTabPageControl14
        '
        Me.UltraTabPageControl14.Controls.Add(Me.pdrEvents)
        Me.UltraTabPageControl14.Controls.Add(Me.PictureBox11)
        Me.UltraTabPageControl14.Controls.Add(Me.pnlEvent)
        Me.UltraTabPageControl14.Controls.Add(Me.rdoEventNotAttend)
        Me.UltraTabPageControl14.Controls.Add(Me.rdoEventAny)
        Me.UltraTabPageControl14.Controls.Add(Me.rdoEventSpecific)
        Me.UltraTabPageControl14.Controls.Add(Me.rdoEventNotRelevant)
        Me.UltraTabPageControl14.Controls.Add(Me.UltraLabel20)
        Me.UltraTabPageControl14.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl14.Name = "UltraTabPageControl14"
        Me.UltraTabPageControl14.Size = New System.Drawing.Size(937, 459)
        '
        'pdrEvents
        '
        Me.pdrEvents.BackColor = System.Drawing.Color.Transparent
        Me.pdrEvents.CalendarDateRangeDescription = "Select pupils in groups during a specified Period"
        Me.pdrEvents.DateRangeDescription = "Select pupils in groups during a specified Date Range"
        Me.pdrEvents.Location = New System.Drawing.Point(301, 15)
        Me.pdrEvents.Name = "pdrEvents"
        Me.pdrEvents.ProvisionPeriodType = "T"
        Me.pdrEvents.Size = New System.Drawing.Size(397, 175)
        Me.pdrEvents.SpecificDateDescription = "Select pupils in groups on a Specific Date"
        Me.pdrEvents.TabIndex = 64
        Me.pdrEvents.Title = "Group Membership Date Range"
        UltraToolTipInfo95.ToolTipText = "Select the relevant Date Range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.pdrEvents, UltraToolTipInfo95)
        Me.pdrEvents.Visible = False
        Me.pdrEvents.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.pdrEvents.WeekStartVisible = False
        '
        'PictureBox11
        '
        Me.PictureBox11.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox11.Image = CType(resources.GetObject("PictureBox11.Image"), System.Drawing.Image)
        Me.PictureBox11.Location = New System.Drawing.Point(20, 16)
        Me.PictureBox11.Name = "PictureBox11"
        Me.PictureBox11.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox11, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox11.TabIndex = 63
        Me.PictureBox11.TabStop = False
        '
        'pnlEvent
        '
        Me.pnlEvent.BackColor = System.Drawing.Color.Transparent
        Me.pnlEvent.Controls.Add(Me.lvSelectedEvents)
        Me.pnlEvent.Controls.Add(Me.lvAvailableEvents)
        Me.pnlEvent.Controls.Add(Me.btnEventRemoveAll)
        Me.pnlEvent.Controls.Add(Me.btnEventRemove)
        Me.pnlEvent.Controls.Add(Me.btnEventAddAll)
        Me.pnlEvent.Controls.Add(Me.btnEventAdd)
        Me.pnlEvent.Location = New System.Drawing.Point(40, 196)
        Me.pnlEvent.Name = "pnlEvent"
        Me.pnlEvent.Size = New System.Drawing.Size(635, 197)
        Me.InboxControlStyler1.SetStyleSettings(Me.pnlEvent, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.pnlEvent.TabIndex = 62
        Me.pnlEvent.Visible = False
        '
        'lvSelectedEvents
        '
        Me.lvSelectedEvents.Location = New System.Drawing.Point(335, 4)
        Me.lvSelectedEvents.MainColumn.DataType = GetType(Integer)
        Me.lvSelectedEvents.MainColumn.VisiblePositionInDetailsView = 0
        Me.lvSelectedEvents.MainColumn.Width = 278
        Me.lvSelectedEvents.Name = "lvSelectedEvents"
        Me.lvSelectedEvents.Size = New System.Drawing.Size(280, 190)
        Me.lvSelectedEvents.TabIndex = 56
        Me.lvSelectedEvents.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        '
        'lvAvailableEvents
        '
        Me.lvAvailableEvents.Location = New System.Drawing.Point(3, 4)
        Me.lvAvailableEvents.MainColumn.DataType = GetType(String)
        Me.lvAvailableEvents.MainColumn.VisiblePositionInDetailsView = 0
        Me.lvAvailableEvents.MainColumn.Width = 278
        Me.lvAvailableEvents.Name = "lvAvailableEvents"
        Me.lvAvailableEvents.Size = New System.Drawing.Size(280, 190)
        Me.lvAvailableEvents.TabIndex = 55
        Me.lvAvailableEvents.View = Infragistics.Win.UltraWinListView.UltraListViewStyle.Details
        '
        'btnEventRemoveAll
        '
        Me.btnEventRemoveAll.Location = New System.Drawing.Point(289, 154)
        Me.btnEventRemoveAll.Name = "btnEventRemoveAll"
        Me.btnEventRemoveAll.Size = New System.Drawing.Size(40, 23)
        Me.btnEventRemoveAll.TabIndex = 59
        Me.btnEventRemoveAll.Text = "<<"
        '
        'btnEventRemove
        '
        Me.btnEventRemove.Location = New System.Drawing.Point(289, 112)
        Me.btnEventRemove.Name = "btnEventRemove"
        Me.btnEventRemove.Size = New System.Drawing.Size(40, 23)
        Me.btnEventRemove.TabIndex = 58
        Me.btnEventRemove.Text = "<"
        '
        'btnEventAddAll
        '
        Me.btnEventAddAll.Location = New System.Drawing.Point(289, 71)
        Me.btnEventAddAll.Name = "btnEventAddAll"
        Me.btnEventAddAll.Size = New System.Drawing.Size(40, 23)
        Me.btnEventAddAll.TabIndex = 57
        Me.btnEventAddAll.Text = ">>"
        '
        'btnEventAdd
        '
        Me.btnEventAdd.Location = New System.Drawing.Point(289, 29)
        Me.btnEventAdd.Name = "btnEventAdd"
        Me.btnEventAdd.Size = New System.Drawing.Size(40, 23)
        Me.btnEventAdd.TabIndex = 56
        Me.btnEventAdd.Text = ">"
        '
        'rdoEventNotAttend
        '
        Me.rdoEventNotAttend.AutoSize = True
        Me.rdoEventNotAttend.BackColor = System.Drawing.Color.Transparent
        Me.rdoEventNotAttend.Location = New System.Drawing.Point(20, 105)
        Me.rdoEventNotAttend.Name = "rdoEventNotAttend"
        Me.rdoEventNotAttend.Size = New System.Drawing.Size(161, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoEventNotAttend, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEventNotAttend.TabIndex = 61
        Me.rdoEventNotAttend.Text = "And doesn't Attend an Event"
        UltraToolTipInfo96.ToolTipText = "Tick if the relevant pupils don't attend a group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoEventNotAttend, UltraToolTipInfo96)
        Me.rdoEventNotAttend.UseVisualStyleBackColor = False
        '
        'rdoEventAny
        '
        Me.rdoEventAny.AutoSize = True
        Me.rdoEventAny.BackColor = System.Drawing.Color.Transparent
        Me.rdoEventAny.Location = New System.Drawing.Point(20, 139)
        Me.rdoEventAny.Name = "rdoEventAny"
        Me.rdoEventAny.Size = New System.Drawing.Size(178, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoEventAny, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEventAny.TabIndex = 60
        Me.rdoEventAny.Text = "And Attends at Least One Event"
        UltraToolTipInfo97.ToolTipText = "Tick if relevant pupils attend one group"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoEventAny, UltraToolTipInfo97)
        Me.rdoEventAny.UseVisualStyleBackColor = False
        '
        'rdoEventSpecific
        '
        Me.rdoEventSpecific.AutoSize = True
        Me.rdoEventSpecific.BackColor = System.Drawing.Color.Transparent
        Me.rdoEventSpecific.Location = New System.Drawing.Point(20, 173)
        Me.rdoEventSpecific.Name = "rdoEventSpecific"
        Me.rdoEventSpecific.Size = New System.Drawing.Size(83, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoEventSpecific, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEventSpecific.TabIndex = 59
        Me.rdoEventSpecific.Text = "And Attends"
        Me.rdoEventSpecific.UseVisualStyleBackColor = False
        '
        'rdoEventNotRelevant
        '
        Me.rdoEventNotRelevant.AutoSize = True
        Me.rdoEventNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoEventNotRelevant.Checked = True
        Me.rdoEventNotRelevant.Location = New System.Drawing.Point(20, 72)
        Me.rdoEventNotRelevant.Name = "rdoEventNotRelevant"
        Me.rdoEventNotRelevant.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoEventNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoEventNotRelevant.TabIndex = 58
        Me.rdoEventNotRelevant.TabStop = True
        Me.rdoEventNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo98.ToolTipText = "Tick if Group membership is not relevant"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoEventNotRelevant, UltraToolTipInfo98)
        Me.rdoEventNotRelevant.UseVisualStyleBackColor = False
        '
        'UltraLabel20
        '
        Me.UltraLabel20.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UltraLabel20.Location = New System.Drawing.Point(60, 16)
        Me.UltraLabel20.Name = "UltraLabel20"
        Me.UltraLabel20.Size = New System.Drawing.Size(154, 38)
        Me.UltraLabel20.TabIndex = 57
        Me.UltraLabel20.Text = "Events"
        '
        'UltraTabPageControl12
        '
        Me.UltraTabPageControl12.Controls.Add(Me.PDRHire)
        Me.UltraTabPageControl12.Controls.Add(Me.PictureBox8)
        Me.UltraTabPageControl12.Controls.Add(Me.cbxResourceGroup)
        Me.UltraTabPageControl12.Controls.Add(Me.rdoResourceNoHire)
        Me.UltraTabPageControl12.Controls.Add(Me.rdoResourceAny)
        Me.UltraTabPageControl12.Controls.Add(Me.rdoResourceSpecific)
        Me.UltraTabPageControl12.Controls.Add(Me.rdoResourceNotRelevant)
        Me.UltraTabPageControl12.Controls.Add(Me.UltraLabel17)
        Me.UltraTabPageControl12.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl12.Name = "UltraTabPageControl12"
        Me.UltraTabPageControl12.Size = New System.Drawing.Size(937, 459)
        '
        'PDRHire
        '
        Me.PDRHire.BackColor = System.Drawing.Color.Transparent
        Me.PDRHire.CalendarDateRangeDescription = "Select pupils hiring during a specified Period"
        Me.PDRHire.DateRangeDescription = "Select pupils hiring during a specified Date Range"
        Me.PDRHire.Location = New System.Drawing.Point(306, 24)
        Me.PDRHire.Name = "PDRHire"
        Me.PDRHire.ProvisionPeriodType = "T"
        Me.PDRHire.Size = New System.Drawing.Size(397, 175)
        Me.PDRHire.SpecificDateDescription = "Select pupils hiring on a Specific Date"
        Me.PDRHire.TabIndex = 55
        Me.PDRHire.Title = "Instrument Hire Date Range"
        UltraToolTipInfo103.ToolTipText = "Tick for the relevant date range for the report"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.PDRHire, UltraToolTipInfo103)
        Me.PDRHire.Visible = False
        Me.PDRHire.WeekStartDescription = "Select pupils in lessons during a specific week"
        Me.PDRHire.WeekStartVisible = False
        '
        'PictureBox8
        '
        Me.PictureBox8.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox8.Image = CType(resources.GetObject("PictureBox8.Image"), System.Drawing.Image)
        Me.PictureBox8.Location = New System.Drawing.Point(25, 25)
        Me.PictureBox8.Name = "PictureBox8"
        Me.PictureBox8.Size = New System.Drawing.Size(34, 38)
        Me.InboxControlStyler1.SetStyleSettings(Me.PictureBox8, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.PictureBox8.TabIndex = 54
        Me.PictureBox8.TabStop = False
        '
        'cbxResourceGroup
        '
        Appearance3.BackColor = System.Drawing.SystemColors.Window
        Appearance3.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.cbxResourceGroup.DisplayLayout.Appearance = Appearance3
        Me.cbxResourceGroup.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.cbxResourceGroup.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[True]
        Appearance4.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance4.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxResourceGroup.DisplayLayout.GroupByBox.Appearance = Appearance4
        Appearance5.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxResourceGroup.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance5
        Me.cbxResourceGroup.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance6.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance6.BackColor2 = System.Drawing.SystemColors.Control
        Appearance6.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance6.ForeColor = System.Drawing.SystemColors.GrayText
        Me.cbxResourceGroup.DisplayLayout.GroupByBox.PromptAppearance = Appearance6
        Me.cbxResourceGroup.DisplayLayout.MaxColScrollRegions = 1
        Me.cbxResourceGroup.DisplayLayout.MaxRowScrollRegions = 1
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Appearance7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbxResourceGroup.DisplayLayout.Override.ActiveCellAppearance = Appearance7
        Appearance8.BackColor = System.Drawing.SystemColors.Highlight
        Appearance8.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.cbxResourceGroup.DisplayLayout.Override.ActiveRowAppearance = Appearance8
        Me.cbxResourceGroup.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.cbxResourceGroup.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance9.BackColor = System.Drawing.SystemColors.Window
        Me.cbxResourceGroup.DisplayLayout.Override.CardAreaAppearance = Appearance9
        Appearance10.BorderColor = System.Drawing.Color.Silver
        Appearance10.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.cbxResourceGroup.DisplayLayout.Override.CellAppearance = Appearance10
        Me.cbxResourceGroup.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.RowSelect
        Me.cbxResourceGroup.DisplayLayout.Override.CellPadding = 0
        Appearance11.BackColor = System.Drawing.SystemColors.Control
        Appearance11.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance11.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance11.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance11.BorderColor = System.Drawing.SystemColors.Window
        Me.cbxResourceGroup.DisplayLayout.Override.GroupByRowAppearance = Appearance11
        Appearance12.TextHAlignAsString = "Left"
        Me.cbxResourceGroup.DisplayLayout.Override.HeaderAppearance = Appearance12
        Me.cbxResourceGroup.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.cbxResourceGroup.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance13.BackColor = System.Drawing.SystemColors.Window
        Appearance13.BorderColor = System.Drawing.Color.Silver
        Me.cbxResourceGroup.DisplayLayout.Override.RowAppearance = Appearance13
        Me.cbxResourceGroup.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[True]
        Appearance14.BackColor = System.Drawing.SystemColors.ControlLight
        Me.cbxResourceGroup.DisplayLayout.Override.TemplateAddRowAppearance = Appearance14
        Me.cbxResourceGroup.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.cbxResourceGroup.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.cbxResourceGroup.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.cbxResourceGroup.Location = New System.Drawing.Point(178, 257)
        Me.cbxResourceGroup.Name = "cbxResourceGroup"
        Me.cbxResourceGroup.Size = New System.Drawing.Size(274, 22)
        Me.cbxResourceGroup.TabIndex = 53
        UltraToolTipInfo104.ToolTipText = "Select the relevant Hired Resource"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxResourceGroup, UltraToolTipInfo104)
        Me.cbxResourceGroup.Visible = False
        '
        'rdoResourceNoHire
        '
        Me.rdoResourceNoHire.AutoSize = True
        Me.rdoResourceNoHire.BackColor = System.Drawing.Color.Transparent
        Me.rdoResourceNoHire.Location = New System.Drawing.Point(25, 163)
        Me.rdoResourceNoHire.Name = "rdoResourceNoHire"
        Me.rdoResourceNoHire.Size = New System.Drawing.Size(150, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoResourceNoHire, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoResourceNoHire.TabIndex = 50
        Me.rdoResourceNoHire.Text = "And don't Hire a Resource"
        UltraToolTipInfo105.ToolTipText = "Tick if relevant pupils don't have resource hire"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoResourceNoHire, UltraToolTipInfo105)
        Me.rdoResourceNoHire.UseVisualStyleBackColor = False
        '
        'rdoResourceAny
        '
        Me.rdoResourceAny.AutoSize = True
        Me.rdoResourceAny.BackColor = System.Drawing.Color.Transparent
        Me.rdoResourceAny.Location = New System.Drawing.Point(25, 209)
        Me.rdoResourceAny.Name = "rdoResourceAny"
        Me.rdoResourceAny.Size = New System.Drawing.Size(179, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoResourceAny, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoResourceAny.TabIndex = 49
        Me.rdoResourceAny.Text = "And Hire at Least One Resource"
        UltraToolTipInfo106.ToolTipText = "Tick if pupils have one resource hire"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoResourceAny, UltraToolTipInfo106)
        Me.rdoResourceAny.UseVisualStyleBackColor = False
        '
        'rdoResourceSpecific
        '
        Me.rdoResourceSpecific.AutoSize = True
        Me.rdoResourceSpecific.BackColor = System.Drawing.Color.Transparent
        Me.rdoResourceSpecific.Location = New System.Drawing.Point(25, 255)
        Me.rdoResourceSpecific.Name = "rdoResourceSpecific"
        Me.rdoResourceSpecific.Size = New System.Drawing.Size(115, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoResourceSpecific, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoResourceSpecific.TabIndex = 48
        Me.rdoResourceSpecific.Text = "And Hire Resource"
        UltraToolTipInfo107.ToolTipText = "Tick if pupils hire a specifc resource"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoResourceSpecific, UltraToolTipInfo107)
        Me.rdoResourceSpecific.UseVisualStyleBackColor = False
        '
        'rdoResourceNotRelevant
        '
        Me.rdoResourceNotRelevant.AutoSize = True
        Me.rdoResourceNotRelevant.BackColor = System.Drawing.Color.Transparent
        Me.rdoResourceNotRelevant.Checked = True
        Me.rdoResourceNotRelevant.Location = New System.Drawing.Point(25, 119)
        Me.rdoResourceNotRelevant.Name = "rdoResourceNotRelevant"
        Me.rdoResourceNotRelevant.Size = New System.Drawing.Size(88, 17)
        Me.InboxControlStyler1.SetStyleSettings(Me.rdoResourceNotRelevant, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.rdoResourceNotRelevant.TabIndex = 47
        Me.rdoResourceNotRelevant.TabStop = True
        Me.rdoResourceNotRelevant.Text = "Not Relevant"
        UltraToolTipInfo108.ToolTipText = "Tick if pupil Resource Hire is not relevant"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.rdoResourceNotRelevant, UltraToolTipInfo108)
    End Sub

End Class
