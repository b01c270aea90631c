Partial Class frmParameterEducation
    Inherits frmSingleBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmParameterEducation))
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Use Travel Time", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Use Breaks in Teacher Schedule", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Use Resources Locations", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo4 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Allow Maximum Provision Session Setting", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Use Areas", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Allocated Hours Text", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Use Departments", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Allocated Hours Text", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Use Faculties", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Use Allocated Hours", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Use Charge Categories", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab43 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab44 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick the box if you want to connect to an External Pupil Database.  Un-tick the box to dis" & _
                "connect.", Infragistics.Win.ToolTipImage.[Default], "External Pupil Database", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant management payscale from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include management payscale", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include the first part of travel in the teacher mileage claim", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Allocated Hours Text", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include the last part of travel in the teacher mileage claim", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the daily mileage reduction from the teacher mileage claim", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select the relevant PPA Activity from the menu", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to include PPS Activity", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab45 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab46 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Dim UltraTab47 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab()
        Me.chkScheduleUseTravel.Text = "Use Travel Time in Teacher Schedule"
        UltraToolTipInfo1.ToolTipTextFormatted = "Tick the box to include a column to<br/>specify the travel time a teacher gets<br/>f" & _
            "or an activity."
        UltraToolTipInfo1.ToolTipTitle = "Use Travel Time"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkScheduleUseTravel, UltraToolTipInfo1)
        Me.chkScheduleUseBreaks.BackColor = System.Drawing.Color.White
        Me.chkScheduleUseBreaks.BackColorInternal = System.Drawing.Color.White
        Me.chkScheduleUseBreaks.Location = New System.Drawing.Point(23, 282)
        Me.chkScheduleUseBreaks.Name = "chkScheduleUseBreaks"
        Me.chkScheduleUseBreaks.Size = New System.Drawing.Size(229, 17)
        Me.chkScheduleUseBreaks.TabIndex = 6
        Me.chkScheduleUseBreaks.Text = "Use Breaks in Teacher Schedule"
        UltraToolTipInfo2.ToolTipTextFormatted = "Tick the box to include a column to enter<br/>a break period time allocated to a " & _
            "teacher<br/>for a specific activity."
        UltraToolTipInfo2.ToolTipTitle = "Use Breaks in Teacher Schedule"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkScheduleUseBreaks, UltraToolTipInfo2)
        Me.chkUseResourceLocation.Location = New System.Drawing.Point(273, 140)
        Me.chkUseResourceLocation.Name = "chkUseResourceLocation"
        Me.chkUseResourceLocation.Size = New System.Drawing.Size(166, 20)
        Me.chkUseResourceLocation.TabIndex = 13
        Me.chkUseResourceLocation.Text = "Use Resource Locations"
        UltraToolTipInfo3.ToolTipTextFormatted = "Tick the box if you want to<br/>use Resource Locations."
        UltraToolTipInfo3.ToolTipTitle = "Use Resources Locations"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseResourceLocation, UltraToolTipInfo3)
        Me.chkUseProvisionMaxSessions.Location = New System.Drawing.Point(23, 43)
        Me.chkUseProvisionMaxSessions.Name = "chkUseProvisionMaxSessions"
        Me.chkUseProvisionMaxSessions.Size = New System.Drawing.Size(236, 20)
        Me.chkUseProvisionMaxSessions.TabIndex = 30
        Me.chkUseProvisionMaxSessions.Text = "Allow Maximum Provision Session Setting"
        UltraToolTipInfo4.ToolTipTextFormatted = resources.GetString("UltraToolTipInfo49.ToolTipTextFormatted")
        UltraToolTipInfo4.ToolTipTitle = "Allow Maximum Provision Session Setting"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseProvisionMaxSessions, UltraToolTipInfo4)
        Me.chkUseArea.Location = New System.Drawing.Point(23, 258)
        Me.chkUseArea.Name = "chkUseArea"
        Me.chkUseArea.Size = New System.Drawing.Size(92, 20)
        Me.chkUseArea.TabIndex = 5
        Me.chkUseArea.Text = "Use Areas"
        UltraToolTipInfo5.ToolTipTextFormatted = "Tick the box to use Areas. <br/>Un-tick the box to switch <br/>off Areas."
        UltraToolTipInfo5.ToolTipTitle = "Use Areas"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseArea, UltraToolTipInfo5)
        Me.txtAllocHoursText.Location = New System.Drawing.Point(335, 432)
        Me.txtAllocHoursText.Name = "txtAllocHoursText"
        Me.txtAllocHoursText.Size = New System.Drawing.Size(188, 21)
        Me.txtAllocHoursText.TabIndex = 22
        UltraToolTipInfo6.ToolTipTextFormatted = "Type a different name for<br/> 'Allocated Hours' if you like."
        UltraToolTipInfo6.ToolTipTitle = "Allocated Hours Text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtAllocHoursText, UltraToolTipInfo6)
        Me.chkUseDepartment.Location = New System.Drawing.Point(23, 388)
        Me.chkUseDepartment.Name = "chkUseDepartment"
        Me.chkUseDepartment.Size = New System.Drawing.Size(119, 20)
        Me.chkUseDepartment.TabIndex = 16
        Me.chkUseDepartment.Text = "Use Departments"
        UltraToolTipInfo7.ToolTipTextFormatted = "Tick the box to use Departments."
        UltraToolTipInfo7.ToolTipTitle = "Use Departments"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseDepartment, UltraToolTipInfo7)
        Appearance25.TextHAlignAsString = "Left"
        Me.lblUseAllocHours.Appearance = Appearance25
        Me.lblUseAllocHours.Location = New System.Drawing.Point(212, 435)
        Me.lblUseAllocHours.Name = "lblUseAllocHours"
        Me.lblUseAllocHours.Size = New System.Drawing.Size(116, 23)
        Me.lblUseAllocHours.TabIndex = 55
        Me.lblUseAllocHours.Text = "Allocated Hours Text"
        UltraToolTipInfo8.ToolTipTextFormatted = "Type a different name for<br/> 'Allocated Hours' if you like."
        UltraToolTipInfo8.ToolTipTitle = "Allocated Hours Text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblUseAllocHours, UltraToolTipInfo8)
        Me.chkUseFaculty.Location = New System.Drawing.Point(23, 436)
        Me.chkUseFaculty.Name = "chkUseFaculty"
        Me.chkUseFaculty.Size = New System.Drawing.Size(92, 20)
        Me.chkUseFaculty.TabIndex = 10
        Me.chkUseFaculty.Text = "Use Faculties"
        UltraToolTipInfo9.ToolTipTextFormatted = "Tick the box to use Faculties. "
        UltraToolTipInfo9.ToolTipTitle = "Use Faculties"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseFaculty, UltraToolTipInfo9)
        Me.chkUseAllocHours.BackColor = System.Drawing.Color.Transparent
        Me.chkUseAllocHours.BackColorInternal = System.Drawing.Color.Transparent
        Me.chkUseAllocHours.Location = New System.Drawing.Point(23, 215)
        Me.chkUseAllocHours.Name = "chkUseAllocHours"
        Me.chkUseAllocHours.Size = New System.Drawing.Size(134, 14)
        Me.chkUseAllocHours.TabIndex = 4
        Me.chkUseAllocHours.Text = "Use Allocated Hours"
        UltraToolTipInfo10.ToolTipTextFormatted = "Tick the box to use Allocated <br/>Hours. Un-tick the box to <br/>switch off Alloc" & _
            "ated Hours."
        UltraToolTipInfo10.ToolTipTitle = "Use Allocated Hours"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseAllocHours, UltraToolTipInfo10)
        Me.chkUseFunding.Location = New System.Drawing.Point(23, 305)
        Me.chkUseFunding.Name = "chkUseFunding"
        Me.chkUseFunding.Size = New System.Drawing.Size(146, 20)
        Me.chkUseFunding.TabIndex = 7
        Me.chkUseFunding.Text = "Use Charge Categories"
        UltraToolTipInfo11.ToolTipTextFormatted = "Tick the box to use Charge Categories. <br/>These are used to define different gr" & _
            "oups <br/>of clients that may be billed a different <br/>set of prices from another" & _
            ".<br/>"
        UltraToolTipInfo11.ToolTipTitle = "Use Charge Categories"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkUseFunding, UltraToolTipInfo11)
        '
        'UltraTabPageControl4
        '
        Me.UltraTabPageControl4.Controls.Add(Me.tcExternalDatabse)
        Me.UltraTabPageControl4.Controls.Add(Me.chkExternalPupilDatabase)
        Me.UltraTabPageControl4.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl4.Name = "UltraTabPageControl4"
        Me.UltraTabPageControl4.Size = New System.Drawing.Size(857, 492)
        '
        'tcExternalDatabse
        '
        Me.tcExternalDatabse.Controls.Add(Me.UltraTabSharedControlsPage3)
        Me.tcExternalDatabse.Controls.Add(Me.UltraTabPageControl5)
        Me.tcExternalDatabse.Controls.Add(Me.UltraTabPageControl6)
        Me.tcExternalDatabse.Location = New System.Drawing.Point(20, 45)
        Me.tcExternalDatabse.Name = "tcExternalDatabse"
        Me.tcExternalDatabse.SharedControlsPage = Me.UltraTabSharedControlsPage3
        Me.tcExternalDatabse.Size = New System.Drawing.Size(828, 433)
        Me.tcExternalDatabse.TabIndex = 0
        UltraTab43.TabPage = Me.UltraTabPageControl5
        UltraTab43.Text = "Settings"
        UltraTab44.TabPage = Me.UltraTabPageControl6
        UltraTab44.Text = "Field Mappings"
        Me.tcExternalDatabse.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab43, UltraTab44})
        '
        'UltraTabSharedControlsPage3
        '
        Me.UltraTabSharedControlsPage3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage3.Name = "UltraTabSharedControlsPage3"
        Me.UltraTabSharedControlsPage3.Size = New System.Drawing.Size(824, 407)
        '
        'chkExternalPupilDatabase
        '
        Me.chkExternalPupilDatabase.Location = New System.Drawing.Point(20, 19)
        Me.chkExternalPupilDatabase.Name = "chkExternalPupilDatabase"
        Me.chkExternalPupilDatabase.Size = New System.Drawing.Size(270, 20)
        Me.chkExternalPupilDatabase.TabIndex = 44
        Me.chkExternalPupilDatabase.Text = "Use an External Pupil Database"
        UltraToolTipInfo12.ToolTipText = "Tick the box if you want to connect to an External Pupil Database.  Un-tick the b" & _
            "ox to disconnect."
        UltraToolTipInfo12.ToolTipTitle = "External Pupil Database"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkExternalPupilDatabase, UltraToolTipInfo12)
        '
        'UltraTabPageControl7
        '
        Me.UltraTabPageControl7.Controls.Add(Me.cbxManagamentPayscale)
        Me.UltraTabPageControl7.Controls.Add(Me.chkManagementPayscale)
        Me.UltraTabPageControl7.Controls.Add(Me.gbxMileageClaim)
        Me.UltraTabPageControl7.Controls.Add(Me.cbxPPAActivity)
        Me.UltraTabPageControl7.Controls.Add(Me.chkPPAActivity)
        Me.UltraTabPageControl7.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl7.Name = "UltraTabPageControl7"
        Me.UltraTabPageControl7.Size = New System.Drawing.Size(857, 492)
        '
        'cbxManagamentPayscale
        '
        Me.cbxManagamentPayscale.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cbxManagamentPayscale.LimitToList = True
        Me.cbxManagamentPayscale.Location = New System.Drawing.Point(232, 82)
        Me.cbxManagamentPayscale.MaxDropDownItems = 10
        Me.cbxManagamentPayscale.Name = "cbxManagamentPayscale"
        Me.cbxManagamentPayscale.Size = New System.Drawing.Size(187, 22)
        Me.cbxManagamentPayscale.TabIndex = 59
        UltraToolTipInfo13.ToolTipText = "Select the relevant management payscale from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxManagamentPayscale, UltraToolTipInfo13)
        Me.cbxManagamentPayscale.Visible = False
        '
        'chkManagementPayscale
        '
        Me.chkManagementPayscale.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkManagementPayscale.Location = New System.Drawing.Point(41, 82)
        Me.chkManagementPayscale.Name = "chkManagementPayscale"
        Me.chkManagementPayscale.Size = New System.Drawing.Size(185, 20)
        Me.chkManagementPayscale.TabIndex = 58
        Me.chkManagementPayscale.Text = "Management Payscale"
        UltraToolTipInfo14.ToolTipText = "Tick to include management payscale"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkManagementPayscale, UltraToolTipInfo14)
        '
        'gbxMileageClaim
        '
        Me.gbxMileageClaim.Controls.Add(Me.chkIncludeFirstPartOfTravel)
        Me.gbxMileageClaim.Controls.Add(Me.lblDailyMileageReducation)
        Me.gbxMileageClaim.Controls.Add(Me.chkIncludeLastPartOfTravel)
        Me.gbxMileageClaim.Controls.Add(Me.txtClaimTeacherDailyMileageDeducation)
        Me.gbxMileageClaim.Location = New System.Drawing.Point(499, 23)
        Me.gbxMileageClaim.Name = "gbxMileageClaim"
        Me.gbxMileageClaim.Size = New System.Drawing.Size(294, 125)
        Me.gbxMileageClaim.TabIndex = 57
        Me.gbxMileageClaim.Text = "Teacher Mileage Claim"
        '
        'chkIncludeFirstPartOfTravel
        '
        Me.chkIncludeFirstPartOfTravel.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIncludeFirstPartOfTravel.Location = New System.Drawing.Point(25, 30)
        Me.chkIncludeFirstPartOfTravel.Name = "chkIncludeFirstPartOfTravel"
        Me.chkIncludeFirstPartOfTravel.Size = New System.Drawing.Size(185, 20)
        Me.chkIncludeFirstPartOfTravel.TabIndex = 10
        Me.chkIncludeFirstPartOfTravel.Text = "Include first part of travel"
        UltraToolTipInfo15.ToolTipText = "Tick to include the first part of travel in the teacher mileage claim"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeFirstPartOfTravel, UltraToolTipInfo15)
        '
        'lblDailyMileageReducation
        '
        Appearance28.TextHAlignAsString = "Left"
        Me.lblDailyMileageReducation.Appearance = Appearance28
        Me.lblDailyMileageReducation.Location = New System.Drawing.Point(25, 85)
        Me.lblDailyMileageReducation.Name = "lblDailyMileageReducation"
        Me.lblDailyMileageReducation.Size = New System.Drawing.Size(185, 23)
        Me.lblDailyMileageReducation.TabIndex = 56
        Me.lblDailyMileageReducation.Text = "Daily mileage reduction from claim"
        UltraToolTipInfo16.ToolTipTextFormatted = "Type a different name for<br/> 'Allocated Hours' if you like."
        UltraToolTipInfo16.ToolTipTitle = "Allocated Hours Text"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblDailyMileageReducation, UltraToolTipInfo16)
        '
        'chkIncludeLastPartOfTravel
        '
        Me.chkIncludeLastPartOfTravel.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkIncludeLastPartOfTravel.Location = New System.Drawing.Point(25, 56)
        Me.chkIncludeLastPartOfTravel.Name = "chkIncludeLastPartOfTravel"
        Me.chkIncludeLastPartOfTravel.Size = New System.Drawing.Size(185, 20)
        Me.chkIncludeLastPartOfTravel.TabIndex = 11
        Me.chkIncludeLastPartOfTravel.Text = "Include last part of travel"
        UltraToolTipInfo17.ToolTipText = "Tick to include the last part of travel in the teacher mileage claim"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkIncludeLastPartOfTravel, UltraToolTipInfo17)
        '
        'txtClaimTeacherDailyMileageDeducation
        '
        Me.txtClaimTeacherDailyMileageDeducation.Location = New System.Drawing.Point(216, 81)
        Me.txtClaimTeacherDailyMileageDeducation.MaskInput = "nnn"
        Me.txtClaimTeacherDailyMileageDeducation.Name = "txtClaimTeacherDailyMileageDeducation"
        Me.txtClaimTeacherDailyMileageDeducation.Size = New System.Drawing.Size(43, 21)
        Me.txtClaimTeacherDailyMileageDeducation.TabIndex = 12
        UltraToolTipInfo18.ToolTipText = "Enter the daily mileage reduction from the teacher mileage claim"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtClaimTeacherDailyMileageDeducation, UltraToolTipInfo18)
        '
        'cbxPPAActivity
        '
        Me.cbxPPAActivity.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cbxPPAActivity.LimitToList = True
        Me.cbxPPAActivity.Location = New System.Drawing.Point(232, 51)
        Me.cbxPPAActivity.MaxDropDownItems = 10
        Me.cbxPPAActivity.Name = "cbxPPAActivity"
        Me.cbxPPAActivity.Size = New System.Drawing.Size(187, 22)
        Me.cbxPPAActivity.TabIndex = 9
        UltraToolTipInfo19.ToolTipText = "Select the relevant PPA Activity from the menu"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.cbxPPAActivity, UltraToolTipInfo19)
        '
        'chkPPAActivity
        '
        Me.chkPPAActivity.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkPPAActivity.Location = New System.Drawing.Point(41, 51)
        Me.chkPPAActivity.Name = "chkPPAActivity"
        Me.chkPPAActivity.Size = New System.Drawing.Size(185, 20)
        Me.chkPPAActivity.TabIndex = 8
        Me.chkPPAActivity.Text = "PPA Activity"
        UltraToolTipInfo20.ToolTipText = "Tick to include PPS Activity"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkPPAActivity, UltraToolTipInfo20)
        '
        'tcMain
        '
        Me.tcMain.Controls.Add(Me.UltraTabSharedControlsPage2)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl3)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl4)
        Me.tcMain.Controls.Add(Me.UltraTabPageControl7)
        Me.tcMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcMain.Location = New System.Drawing.Point(0, 0)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SharedControlsPage = Me.UltraTabSharedControlsPage2
        Me.tcMain.Size = New System.Drawing.Size(861, 518)
        Me.tcMain.TabIndex = 59
        UltraTab45.TabPage = Me.UltraTabPageControl3
        UltraTab45.Text = "Details"
        UltraTab46.Key = "ExternalDatabase"
        UltraTab46.TabPage = Me.UltraTabPageControl4
        UltraTab46.Text = "External Database"
        UltraTab47.Key = "TeacherPay"
        UltraTab47.TabPage = Me.UltraTabPageControl7
        UltraTab47.Text = "Teacher Pay"
        Me.tcMain.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab45, UltraTab46, UltraTab47})
        '
        'UltraTabSharedControlsPage2
        '
        Me.UltraTabSharedControlsPage2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage2.Name = "UltraTabSharedControlsPage2"
        Me.UltraTabSharedControlsPage2.Size = New System.Drawing.Size(857, 492)
        '
        'frmParameterEducation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(861, 707)
        Me.Name = "frmParameterEducation"
        Me.InboxControlStyler1.SetStyleSettings(Me, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.Text = "Education  Parameters"
        Me.frmBase_Fill_Panel.ResumeLayout(False)
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.grdTest, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTestPupilName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optExternalDatasourceType1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtURL1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExternalPupilView1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExternalPupilUID1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExternalPupilDNS1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtExternalPupilPWD1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        Me.UltraTabPageControl2.PerformLayout()
        CType(Me.txtProxyPort, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProxyPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProxyUrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtProxyUserName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.gbxExternalPupilDatabase.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.chkPupilDOBRequired, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcEP, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcEP.ResumeLayout(False)
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl6.PerformLayout()
        CType(Me.txtEPCurrentSchoolStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPCurrentSchoolDFESNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPFreeSchoolMeals, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPLookedAfterChild, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPParentHomeTelNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPParentMobileNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPParentEmailAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPDOB, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPEthnicGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPSEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPFemale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPMale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPUPN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPParentBusinessTelNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPFirstName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPGender, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPAddressLine1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPAddressLine2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPTown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPCounty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPParentLastName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPParentMiddleName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPParentFirstName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPParentTitle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPPostCode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPCountry, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPMiddleName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEPLastName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        Me.gbxOrganisationDebtorContacts.ResumeLayout(False)
        Me.gbxOrganisationDebtorContacts.PerformLayout()
        CType(Me.txtOrganisationThirdContact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrganisationSecondaryContact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrganisationPrimaryContact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxSchoolContacts.ResumeLayout(False)
        Me.gbxSchoolContacts.PerformLayout()
        CType(Me.txtSchoolThirdContact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSchoolSecondaryContact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSchoolPrimaryContact, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPupilConcentDates.ResumeLayout(False)
        Me.gbxPupilConcentDates.PerformLayout()
        CType(Me.txtConsentDate1Dsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConsentDate4Dsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConsentDate3Dsc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtConsentDate2Dsc, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.chkReplaceResourceWithAnyResourceType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFSMText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAssumeAttendanceAndLessonDelivery, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkHighlightPupilWIthDebtOnSchedule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseDebtorSummary, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkLockScheduleAfterBilling, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseCourses, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseTeacherAdmissionLetters, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseSubjects, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseProvisionPupilCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseScheduleStatus, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseComplexProvisions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseResouces, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseSubsidies, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseRemissions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseActivityGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseSponsors, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseSubscriptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseActivityClassifications, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseCoachRoutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseTeacherContracts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUsePayscales, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseGenres, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseEthnicGroups, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseApplications, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseWaitingList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkShuffleForwardSkippedBiweekly, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboAcademicYearStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkAllowDuplicatePupilTuition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScheduleUseTravelMileage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScheduleUseTravel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkScheduleUseBreaks, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseResourceLocation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseProvisionMaxSessions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAllocHoursText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseDepartment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseFaculty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseAllocHours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkUseFunding, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl4.ResumeLayout(False)
        CType(Me.tcExternalDatabse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcExternalDatabse.ResumeLayout(False)
        CType(Me.chkExternalPupilDatabase, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl7.ResumeLayout(False)
        Me.UltraTabPageControl7.PerformLayout()
        CType(Me.cbxManagamentPayscale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkManagementPayscale, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gbxMileageClaim, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxMileageClaim.ResumeLayout(False)
        Me.gbxMileageClaim.PerformLayout()
        CType(Me.chkIncludeFirstPartOfTravel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkIncludeLastPartOfTravel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtClaimTeacherDailyMileageDeducation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cbxPPAActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.chkPPAActivity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tcMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


End Class
