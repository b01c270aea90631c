Partial Class frmParameterEducation
    Inherits Tortenix.Dashboard.frmSingleBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()

        Dim superToolTipInfo36 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "External Pupil View", Infragistics.Win.DefaultableBoolean.[Default])
        Dim appearance18 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim superToolTipInfo37 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "Data Source Password", Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo38 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("External Pupil Database Information", Infragistics.Win.ToolTipImage.[Default], "External Pupil Database", Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo39 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Tick to make the date of birth required for pupil lookup", Infragistics.Win.ToolTipImage.[Default], "External Pupil Database", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraTab1 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim UltraTab2 As Infragistics.Win.UltraWinTabControl.UltraTab = New Infragistics.Win.UltraWinTabControl.UltraTab
        Dim superToolTipInfo40 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo41 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo42 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo43 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo44 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo45 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo46 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo47 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo48 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo49 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo50 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo51 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo52 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo53 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo54 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo55 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo56 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo57 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo58 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo59 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo60 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo61 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo62 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo63 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo64 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo65 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo66 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo67 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Enter the relevant external database field", Infragistics.Win.ToolTipImage.[Default], Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo68 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "School Secondary Contact Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo69 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "School Secondary Contact Description", Infragistics.Win.DefaultableBoolean.[Default])
        Dim superToolTipInfo70 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.[Default], "School Primary Contact Description", Infragistics.Win.DefaultableBoolean.[Default])
        superToolTipInfo36.ToolTipTextFormatted = "Type the name of the <br/>view within the DSN."
        superToolTipInfo36.ToolTipTitle = "External Pupil View"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel7, superToolTipInfo36)
        appearance18.TextHAlignAsString = "Right"
        Me.UltraLabel8.Appearance = appearance18
        Me.UltraLabel8.Location = New System.Drawing.Point(12, 107)
        Me.UltraLabel8.Name = "UltraLabel8"
        Me.UltraLabel8.Size = New System.Drawing.Size(110, 23)
        Me.UltraLabel8.TabIndex = 35
        Me.UltraLabel8.Text = "User Name"
        superToolTipInfo37.ToolTipTextFormatted = "Type a password (for <br/>the username) to <br/>connect to the <br/>External Pupil Database."
        superToolTipInfo37.ToolTipTitle = "Data Source Password"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel8, superToolTipInfo37)
        Me.UltraTabPageControl5.Controls.Add(Me.gbxExternalPupilDatabase)
        Me.UltraTabPageControl5.Location = New System.Drawing.Point(1, 23)
        Me.UltraTabPageControl5.Name = "UltraTabPageControl5"
        Me.UltraTabPageControl5.Size = New System.Drawing.Size(824, 407)
        '
        'gbxExternalPupilDatabase
        '
        Me.gbxExternalPupilDatabase.BackColor = System.Drawing.Color.Transparent
        Me.gbxExternalPupilDatabase.Controls.Add(Me.SplitContainer1)
        Me.gbxExternalPupilDatabase.Location = New System.Drawing.Point(3, 3)
        Me.gbxExternalPupilDatabase.Name = "gbxExternalPupilDatabase"
        Me.gbxExternalPupilDatabase.Size = New System.Drawing.Size(808, 386)
        Me.InboxControlStyler1.SetStyleSettings(Me.gbxExternalPupilDatabase, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.gbxExternalPupilDatabase.TabIndex = 45
        Me.gbxExternalPupilDatabase.TabStop = False
        Me.gbxExternalPupilDatabase.Text = "External Pupil Database"
        superToolTipInfo38.ToolTipText = "External Pupil Database Information"
        superToolTipInfo38.ToolTipTitle = "External Pupil Database"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.gbxExternalPupilDatabase, superToolTipInfo38)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 16)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.chkPupilDOBRequired)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.tcEP)
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1.Panel2, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.Size = New System.Drawing.Size(802, 367)
        Me.SplitContainer1.SplitterDistance = 40
        Me.InboxControlStyler1.SetStyleSettings(Me.SplitContainer1, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.SplitContainer1.TabIndex = 55
        '
        'chkPupilDOBRequired
        '
        Me.chkPupilDOBRequired.Location = New System.Drawing.Point(13, 9)
        Me.chkPupilDOBRequired.Name = "chkPupilDOBRequired"
        Me.chkPupilDOBRequired.Size = New System.Drawing.Size(234, 20)
        Me.chkPupilDOBRequired.TabIndex = 50
        Me.chkPupilDOBRequired.Text = "DOB Required for pupil lookup"
        superToolTipInfo39.ToolTipText = "Tick to make the date of birth required for pupil lookup"
        superToolTipInfo39.ToolTipTitle = "External Pupil Database"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.chkPupilDOBRequired, superToolTipInfo39)
        '
        'tcEP
        '
        Me.tcEP.Controls.Add(Me.UltraTabSharedControlsPage1)
        Me.tcEP.Controls.Add(Me.UltraTabPageControl2)
        Me.tcEP.Controls.Add(Me.UltraTabPageControl1)
        Me.tcEP.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcEP.Location = New System.Drawing.Point(0, 0)
        Me.tcEP.Name = "tcEP"
        Me.tcEP.SharedControlsPage = Me.UltraTabSharedControlsPage1
        Me.tcEP.Size = New System.Drawing.Size(802, 323)
        Me.tcEP.Style = CType(13, Infragistics.Win.UltraWinTabControl.UltraTabControlStyle)
        Me.tcEP.TabIndex = 54
        UltraTab1.Key = "E"
        UltraTab1.TabPage = Me.UltraTabPageControl1
        UltraTab1.Text = "External Datasource 1"
        UltraTab2.Key = "P"
        UltraTab2.TabPage = Me.UltraTabPageControl2
        UltraTab2.Text = "Proxy Details"
        Me.tcEP.Tabs.AddRange(New Infragistics.Win.UltraWinTabControl.UltraTab() {UltraTab1, UltraTab2})
        '
        'UltraTabSharedControlsPage1
        '
        Me.UltraTabSharedControlsPage1.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabSharedControlsPage1.Name = "UltraTabSharedControlsPage1"
        Me.UltraTabSharedControlsPage1.Size = New System.Drawing.Size(800, 300)
        '
        'UltraTabPageControl6
        '
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPCurrentSchoolStartDate)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel13)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPCurrentSchoolDFESNo)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel12)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPFreeSchoolMeals)
        Me.UltraTabPageControl6.Controls.Add(Me.UltraLabel11)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPLookedAfterChild)
        Me.UltraTabPageControl6.Controls.Add(Me.lblLookedAfterChild)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPParentHomeTelNo)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPParentMobileNo)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPParentEmailAddress)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPDOB)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPEthnicGroup)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPSEN)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPFemale)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPMale)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPUPN)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPParentBusinessTelNo)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPFemale)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPMale)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPUPN)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPParentBusinessTelNo)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPParentMobileTelNo)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPParentEmailAddress)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPDOB)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPEthnicGroup)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPSEN)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPParentHomeTelNo)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPFirstName)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPGender)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPAddressLine1)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPAddressLine2)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPTown)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPCounty)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPParentLastName)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPParentMiddleName)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPParentFirstName)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPParentTitle)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPPostCode)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPCountry)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPMiddleName)
        Me.UltraTabPageControl6.Controls.Add(Me.txtEPLastName)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPPostCode)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPParentTitle)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPParentFirstName)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPParentMiddleName)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPParentLastName)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPMiddleName)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPFirstName)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPGender)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPAddressLine1)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPAddressLine2)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPTown)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPCounty)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPCountry)
        Me.UltraTabPageControl6.Controls.Add(Me.lblEPLastName)
        Me.UltraTabPageControl6.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl6.Name = "UltraTabPageControl6"
        Me.UltraTabPageControl6.Size = New System.Drawing.Size(824, 407)
        '
        'txtEPCurrentSchoolStartDate
        '
        Me.txtEPCurrentSchoolStartDate.Location = New System.Drawing.Point(450, 370)
        Me.txtEPCurrentSchoolStartDate.MaxLength = 50
        Me.txtEPCurrentSchoolStartDate.Name = "txtEPCurrentSchoolStartDate"
        Me.txtEPCurrentSchoolStartDate.Size = New System.Drawing.Size(137, 21)
        Me.txtEPCurrentSchoolStartDate.TabIndex = 63
        superToolTipInfo40.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPCurrentSchoolStartDate, superToolTipInfo40)
        '
        'UltraLabel13
        '
        Me.UltraLabel13.Location = New System.Drawing.Point(296, 370)
        Me.UltraLabel13.Name = "UltraLabel13"
        Me.UltraLabel13.Size = New System.Drawing.Size(148, 21)
        Me.UltraLabel13.TabIndex = 62
        Me.UltraLabel13.Text = "Current School Start Date"
        '
        'txtEPCurrentSchoolDFESNo
        '
        Me.txtEPCurrentSchoolDFESNo.Location = New System.Drawing.Point(450, 343)
        Me.txtEPCurrentSchoolDFESNo.MaxLength = 50
        Me.txtEPCurrentSchoolDFESNo.Name = "txtEPCurrentSchoolDFESNo"
        Me.txtEPCurrentSchoolDFESNo.Size = New System.Drawing.Size(137, 21)
        Me.txtEPCurrentSchoolDFESNo.TabIndex = 61
        superToolTipInfo41.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPCurrentSchoolDFESNo, superToolTipInfo41)
        '
        'UltraLabel12
        '
        Me.UltraLabel12.Location = New System.Drawing.Point(296, 343)
        Me.UltraLabel12.Name = "UltraLabel12"
        Me.UltraLabel12.Size = New System.Drawing.Size(148, 21)
        Me.UltraLabel12.TabIndex = 60
        Me.UltraLabel12.Text = "Current School DFES No"
        '
        'txtEPFreeSchoolMeals
        '
        Me.txtEPFreeSchoolMeals.Location = New System.Drawing.Point(450, 316)
        Me.txtEPFreeSchoolMeals.MaxLength = 50
        Me.txtEPFreeSchoolMeals.Name = "txtEPFreeSchoolMeals"
        Me.txtEPFreeSchoolMeals.Size = New System.Drawing.Size(137, 21)
        Me.txtEPFreeSchoolMeals.TabIndex = 59
        superToolTipInfo42.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPFreeSchoolMeals, superToolTipInfo42)
        '
        'UltraLabel11
        '
        Me.UltraLabel11.Location = New System.Drawing.Point(296, 316)
        Me.UltraLabel11.Name = "UltraLabel11"
        Me.UltraLabel11.Size = New System.Drawing.Size(132, 21)
        Me.UltraLabel11.TabIndex = 58
        Me.UltraLabel11.Text = "Free School Meals"
        '
        'txtEPLookedAfterChild
        '
        Me.txtEPLookedAfterChild.Location = New System.Drawing.Point(450, 289)
        Me.txtEPLookedAfterChild.MaxLength = 50
        Me.txtEPLookedAfterChild.Name = "txtEPLookedAfterChild"
        Me.txtEPLookedAfterChild.Size = New System.Drawing.Size(137, 21)
        Me.txtEPLookedAfterChild.TabIndex = 57
        superToolTipInfo43.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPLookedAfterChild, superToolTipInfo43)
        '
        'lblLookedAfterChild
        '
        Me.lblLookedAfterChild.Location = New System.Drawing.Point(296, 289)
        Me.lblLookedAfterChild.Name = "lblLookedAfterChild"
        Me.lblLookedAfterChild.Size = New System.Drawing.Size(132, 21)
        Me.lblLookedAfterChild.TabIndex = 56
        Me.lblLookedAfterChild.Text = "Looked After Child"
        '
        'txtEPParentHomeTelNo
        '
        Me.txtEPParentHomeTelNo.Location = New System.Drawing.Point(450, 19)
        Me.txtEPParentHomeTelNo.MaxLength = 50
        Me.txtEPParentHomeTelNo.Name = "txtEPParentHomeTelNo"
        Me.txtEPParentHomeTelNo.Size = New System.Drawing.Size(137, 21)
        Me.txtEPParentHomeTelNo.TabIndex = 55
        superToolTipInfo44.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPParentHomeTelNo, superToolTipInfo44)
        '
        'txtEPParentMobileNo
        '
        Me.txtEPParentMobileNo.Location = New System.Drawing.Point(450, 73)
        Me.txtEPParentMobileNo.MaxLength = 50
        Me.txtEPParentMobileNo.Name = "txtEPParentMobileNo"
        Me.txtEPParentMobileNo.Size = New System.Drawing.Size(137, 21)
        Me.txtEPParentMobileNo.TabIndex = 54
        superToolTipInfo45.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPParentMobileNo, superToolTipInfo45)
        '
        'txtEPParentEmailAddress
        '
        Me.txtEPParentEmailAddress.Location = New System.Drawing.Point(450, 100)
        Me.txtEPParentEmailAddress.MaxLength = 50
        Me.txtEPParentEmailAddress.Name = "txtEPParentEmailAddress"
        Me.txtEPParentEmailAddress.Size = New System.Drawing.Size(137, 21)
        Me.txtEPParentEmailAddress.TabIndex = 53
        superToolTipInfo46.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPParentEmailAddress, superToolTipInfo46)
        '
        'txtEPDOB
        '
        Me.txtEPDOB.Location = New System.Drawing.Point(450, 127)
        Me.txtEPDOB.MaxLength = 50
        Me.txtEPDOB.Name = "txtEPDOB"
        Me.txtEPDOB.Size = New System.Drawing.Size(137, 21)
        Me.txtEPDOB.TabIndex = 52
        superToolTipInfo47.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPDOB, superToolTipInfo47)
        '
        'txtEPEthnicGroup
        '
        Me.txtEPEthnicGroup.Location = New System.Drawing.Point(450, 154)
        Me.txtEPEthnicGroup.MaxLength = 50
        Me.txtEPEthnicGroup.Name = "txtEPEthnicGroup"
        Me.txtEPEthnicGroup.Size = New System.Drawing.Size(137, 21)
        Me.txtEPEthnicGroup.TabIndex = 51
        superToolTipInfo48.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPEthnicGroup, superToolTipInfo48)
        '
        'txtEPSEN
        '
        Me.txtEPSEN.Location = New System.Drawing.Point(450, 181)
        Me.txtEPSEN.MaxLength = 50
        Me.txtEPSEN.Name = "txtEPSEN"
        Me.txtEPSEN.Size = New System.Drawing.Size(137, 21)
        Me.txtEPSEN.TabIndex = 50
        superToolTipInfo49.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPSEN, superToolTipInfo49)
        '
        'txtEPFemale
        '
        Me.txtEPFemale.Location = New System.Drawing.Point(450, 262)
        Me.txtEPFemale.MaxLength = 50
        Me.txtEPFemale.Name = "txtEPFemale"
        Me.txtEPFemale.Size = New System.Drawing.Size(137, 21)
        Me.txtEPFemale.TabIndex = 49
        superToolTipInfo50.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPFemale, superToolTipInfo50)
        '
        'txtEPMale
        '
        Me.txtEPMale.Location = New System.Drawing.Point(450, 235)
        Me.txtEPMale.MaxLength = 50
        Me.txtEPMale.Name = "txtEPMale"
        Me.txtEPMale.Size = New System.Drawing.Size(137, 21)
        Me.txtEPMale.TabIndex = 48
        superToolTipInfo51.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPMale, superToolTipInfo51)
        '
        'txtEPUPN
        '
        Me.txtEPUPN.Location = New System.Drawing.Point(450, 208)
        Me.txtEPUPN.MaxLength = 50
        Me.txtEPUPN.Name = "txtEPUPN"
        Me.txtEPUPN.Size = New System.Drawing.Size(137, 21)
        Me.txtEPUPN.TabIndex = 47
        superToolTipInfo52.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPUPN, superToolTipInfo52)
        '
        'txtEPParentBusinessTelNo
        '
        Me.txtEPParentBusinessTelNo.Location = New System.Drawing.Point(450, 46)
        Me.txtEPParentBusinessTelNo.MaxLength = 50
        Me.txtEPParentBusinessTelNo.Name = "txtEPParentBusinessTelNo"
        Me.txtEPParentBusinessTelNo.Size = New System.Drawing.Size(137, 21)
        Me.txtEPParentBusinessTelNo.TabIndex = 45
        superToolTipInfo53.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPParentBusinessTelNo, superToolTipInfo53)
        '
        'lblEPFemale
        '
        Me.lblEPFemale.Location = New System.Drawing.Point(296, 262)
        Me.lblEPFemale.Name = "lblEPFemale"
        Me.lblEPFemale.Size = New System.Drawing.Size(132, 21)
        Me.lblEPFemale.TabIndex = 44
        Me.lblEPFemale.Text = "Female"
        '
        'lblEPMale
        '
        Me.lblEPMale.Location = New System.Drawing.Point(296, 235)
        Me.lblEPMale.Name = "lblEPMale"
        Me.lblEPMale.Size = New System.Drawing.Size(132, 21)
        Me.lblEPMale.TabIndex = 43
        Me.lblEPMale.Text = "Male"
        '
        'lblEPUPN
        '
        Me.lblEPUPN.Location = New System.Drawing.Point(296, 208)
        Me.lblEPUPN.Name = "lblEPUPN"
        Me.lblEPUPN.Size = New System.Drawing.Size(132, 21)
        Me.lblEPUPN.TabIndex = 42
        Me.lblEPUPN.Text = "UPN"
        '
        'lblEPParentBusinessTelNo
        '
        Me.lblEPParentBusinessTelNo.Location = New System.Drawing.Point(296, 46)
        Me.lblEPParentBusinessTelNo.Name = "lblEPParentBusinessTelNo"
        Me.lblEPParentBusinessTelNo.Size = New System.Drawing.Size(148, 21)
        Me.lblEPParentBusinessTelNo.TabIndex = 39
        Me.lblEPParentBusinessTelNo.Text = "Parent Business Tel No"
        '
        'lblEPParentMobileTelNo
        '
        Me.lblEPParentMobileTelNo.Location = New System.Drawing.Point(296, 73)
        Me.lblEPParentMobileTelNo.Name = "lblEPParentMobileTelNo"
        Me.lblEPParentMobileTelNo.Size = New System.Drawing.Size(148, 21)
        Me.lblEPParentMobileTelNo.TabIndex = 38
        Me.lblEPParentMobileTelNo.Text = "Parent Mobile Tel No"
        '
        'lblEPParentEmailAddress
        '
        Me.lblEPParentEmailAddress.Location = New System.Drawing.Point(296, 100)
        Me.lblEPParentEmailAddress.Name = "lblEPParentEmailAddress"
        Me.lblEPParentEmailAddress.Size = New System.Drawing.Size(148, 21)
        Me.lblEPParentEmailAddress.TabIndex = 37
        Me.lblEPParentEmailAddress.Text = "Parent Email Address"
        '
        'lblEPDOB
        '
        Me.lblEPDOB.Location = New System.Drawing.Point(296, 127)
        Me.lblEPDOB.Name = "lblEPDOB"
        Me.lblEPDOB.Size = New System.Drawing.Size(132, 21)
        Me.lblEPDOB.TabIndex = 36
        Me.lblEPDOB.Text = "DOB"
        '
        'lblEPEthnicGroup
        '
        Me.lblEPEthnicGroup.Location = New System.Drawing.Point(296, 154)
        Me.lblEPEthnicGroup.Name = "lblEPEthnicGroup"
        Me.lblEPEthnicGroup.Size = New System.Drawing.Size(132, 21)
        Me.lblEPEthnicGroup.TabIndex = 35
        Me.lblEPEthnicGroup.Text = "Ethnic Group"
        '
        'lblEPSEN
        '
        Me.lblEPSEN.Location = New System.Drawing.Point(296, 181)
        Me.lblEPSEN.Name = "lblEPSEN"
        Me.lblEPSEN.Size = New System.Drawing.Size(132, 21)
        Me.lblEPSEN.TabIndex = 33
        Me.lblEPSEN.Text = "SEN"
        '
        'lblEPParentHomeTelNo
        '
        Me.lblEPParentHomeTelNo.Location = New System.Drawing.Point(296, 19)
        Me.lblEPParentHomeTelNo.Name = "lblEPParentHomeTelNo"
        Me.lblEPParentHomeTelNo.Size = New System.Drawing.Size(148, 21)
        Me.lblEPParentHomeTelNo.TabIndex = 32
        Me.lblEPParentHomeTelNo.Text = "Parent Home Tel No"
        '
        'txtEPFirstName
        '
        Me.txtEPFirstName.Location = New System.Drawing.Point(132, 19)
        Me.txtEPFirstName.MaxLength = 50
        Me.txtEPFirstName.Name = "txtEPFirstName"
        Me.txtEPFirstName.Size = New System.Drawing.Size(137, 21)
        Me.txtEPFirstName.TabIndex = 31
        superToolTipInfo54.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPFirstName, superToolTipInfo54)
        '
        'txtEPGender
        '
        Me.txtEPGender.Location = New System.Drawing.Point(132, 100)
        Me.txtEPGender.MaxLength = 50
        Me.txtEPGender.Name = "txtEPGender"
        Me.txtEPGender.Size = New System.Drawing.Size(137, 21)
        Me.txtEPGender.TabIndex = 30
        superToolTipInfo55.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPGender, superToolTipInfo55)
        '
        'txtEPAddressLine1
        '
        Me.txtEPAddressLine1.Location = New System.Drawing.Point(132, 127)
        Me.txtEPAddressLine1.MaxLength = 50
        Me.txtEPAddressLine1.Name = "txtEPAddressLine1"
        Me.txtEPAddressLine1.Size = New System.Drawing.Size(137, 21)
        Me.txtEPAddressLine1.TabIndex = 29
        superToolTipInfo56.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPAddressLine1, superToolTipInfo56)
        '
        'txtEPAddressLine2
        '
        Me.txtEPAddressLine2.Location = New System.Drawing.Point(132, 154)
        Me.txtEPAddressLine2.MaxLength = 50
        Me.txtEPAddressLine2.Name = "txtEPAddressLine2"
        Me.txtEPAddressLine2.Size = New System.Drawing.Size(137, 21)
        Me.txtEPAddressLine2.TabIndex = 28
        superToolTipInfo57.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPAddressLine2, superToolTipInfo57)
        '
        'txtEPTown
        '
        Me.txtEPTown.Location = New System.Drawing.Point(132, 181)
        Me.txtEPTown.MaxLength = 50
        Me.txtEPTown.Name = "txtEPTown"
        Me.txtEPTown.Size = New System.Drawing.Size(137, 21)
        Me.txtEPTown.TabIndex = 27
        superToolTipInfo58.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPTown, superToolTipInfo58)
        '
        'txtEPCounty
        '
        Me.txtEPCounty.Location = New System.Drawing.Point(132, 208)
        Me.txtEPCounty.MaxLength = 50
        Me.txtEPCounty.Name = "txtEPCounty"
        Me.txtEPCounty.Size = New System.Drawing.Size(137, 21)
        Me.txtEPCounty.TabIndex = 26
        superToolTipInfo59.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPCounty, superToolTipInfo59)
        '
        'txtEPParentLastName
        '
        Me.txtEPParentLastName.Location = New System.Drawing.Point(132, 370)
        Me.txtEPParentLastName.MaxLength = 50
        Me.txtEPParentLastName.Name = "txtEPParentLastName"
        Me.txtEPParentLastName.Size = New System.Drawing.Size(137, 21)
        Me.txtEPParentLastName.TabIndex = 25
        superToolTipInfo60.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPParentLastName, superToolTipInfo60)
        '
        'txtEPParentMiddleName
        '
        Me.txtEPParentMiddleName.Location = New System.Drawing.Point(132, 343)
        Me.txtEPParentMiddleName.MaxLength = 50
        Me.txtEPParentMiddleName.Name = "txtEPParentMiddleName"
        Me.txtEPParentMiddleName.Size = New System.Drawing.Size(137, 21)
        Me.txtEPParentMiddleName.TabIndex = 24
        superToolTipInfo61.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPParentMiddleName, superToolTipInfo61)
        '
        'txtEPParentFirstName
        '
        Me.txtEPParentFirstName.Location = New System.Drawing.Point(132, 316)
        Me.txtEPParentFirstName.MaxLength = 50
        Me.txtEPParentFirstName.Name = "txtEPParentFirstName"
        Me.txtEPParentFirstName.Size = New System.Drawing.Size(137, 21)
        Me.txtEPParentFirstName.TabIndex = 23
        superToolTipInfo62.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPParentFirstName, superToolTipInfo62)
        '
        'txtEPParentTitle
        '
        Me.txtEPParentTitle.Location = New System.Drawing.Point(132, 289)
        Me.txtEPParentTitle.MaxLength = 50
        Me.txtEPParentTitle.Name = "txtEPParentTitle"
        Me.txtEPParentTitle.Size = New System.Drawing.Size(137, 21)
        Me.txtEPParentTitle.TabIndex = 22
        superToolTipInfo63.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPParentTitle, superToolTipInfo63)
        '
        'txtEPPostCode
        '
        Me.txtEPPostCode.Location = New System.Drawing.Point(132, 262)
        Me.txtEPPostCode.MaxLength = 50
        Me.txtEPPostCode.Name = "txtEPPostCode"
        Me.txtEPPostCode.Size = New System.Drawing.Size(137, 21)
        Me.txtEPPostCode.TabIndex = 21
        superToolTipInfo64.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPPostCode, superToolTipInfo64)
        '
        'txtEPCountry
        '
        Me.txtEPCountry.Location = New System.Drawing.Point(132, 235)
        Me.txtEPCountry.MaxLength = 50
        Me.txtEPCountry.Name = "txtEPCountry"
        Me.txtEPCountry.Size = New System.Drawing.Size(137, 21)
        Me.txtEPCountry.TabIndex = 20
        superToolTipInfo65.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPCountry, superToolTipInfo65)
        '
        'txtEPMiddleName
        '
        Me.txtEPMiddleName.Location = New System.Drawing.Point(132, 46)
        Me.txtEPMiddleName.MaxLength = 50
        Me.txtEPMiddleName.Name = "txtEPMiddleName"
        Me.txtEPMiddleName.Size = New System.Drawing.Size(137, 21)
        Me.txtEPMiddleName.TabIndex = 18
        superToolTipInfo66.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPMiddleName, superToolTipInfo66)
        '
        'txtEPLastName
        '
        Me.txtEPLastName.Location = New System.Drawing.Point(132, 73)
        Me.txtEPLastName.MaxLength = 50
        Me.txtEPLastName.Name = "txtEPLastName"
        Me.txtEPLastName.Size = New System.Drawing.Size(137, 21)
        Me.txtEPLastName.TabIndex = 17
        superToolTipInfo67.ToolTipText = "Enter the relevant external database field"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtEPLastName, superToolTipInfo67)
        '
        'lblEPPostCode
        '
        Me.lblEPPostCode.Location = New System.Drawing.Point(16, 262)
        Me.lblEPPostCode.Name = "lblEPPostCode"
        Me.lblEPPostCode.Size = New System.Drawing.Size(110, 21)
        Me.lblEPPostCode.TabIndex = 16
        Me.lblEPPostCode.Text = "Post Code"
        '
        'lblEPParentTitle
        '
        Me.lblEPParentTitle.Location = New System.Drawing.Point(16, 289)
        Me.lblEPParentTitle.Name = "lblEPParentTitle"
        Me.lblEPParentTitle.Size = New System.Drawing.Size(110, 21)
        Me.lblEPParentTitle.TabIndex = 15
        Me.lblEPParentTitle.Text = "Parent Title"
        '
        'lblEPParentFirstName
        '
        Me.lblEPParentFirstName.Location = New System.Drawing.Point(16, 316)
        Me.lblEPParentFirstName.Name = "lblEPParentFirstName"
        Me.lblEPParentFirstName.Size = New System.Drawing.Size(110, 21)
        Me.lblEPParentFirstName.TabIndex = 14
        Me.lblEPParentFirstName.Text = "Parent First Name"
        '
        'lblEPParentMiddleName
        '
        Me.lblEPParentMiddleName.Location = New System.Drawing.Point(16, 343)
        Me.lblEPParentMiddleName.Name = "lblEPParentMiddleName"
        Me.lblEPParentMiddleName.Size = New System.Drawing.Size(110, 21)
        Me.lblEPParentMiddleName.TabIndex = 13
        Me.lblEPParentMiddleName.Text = "Parent Middle Name"
        '
        'lblEPParentLastName
        '
        Me.lblEPParentLastName.Location = New System.Drawing.Point(16, 370)
        Me.lblEPParentLastName.Name = "lblEPParentLastName"
        Me.lblEPParentLastName.Size = New System.Drawing.Size(110, 21)
        Me.lblEPParentLastName.TabIndex = 12
        Me.lblEPParentLastName.Text = "Parent Last Name"
        '
        'lblEPMiddleName
        '
        Me.lblEPMiddleName.Location = New System.Drawing.Point(16, 46)
        Me.lblEPMiddleName.Name = "lblEPMiddleName"
        Me.lblEPMiddleName.Size = New System.Drawing.Size(110, 21)
        Me.lblEPMiddleName.TabIndex = 8
        Me.lblEPMiddleName.Text = "Middle Name"
        '
        'lblEPFirstName
        '
        Me.lblEPFirstName.Location = New System.Drawing.Point(16, 19)
        Me.lblEPFirstName.Name = "lblEPFirstName"
        Me.lblEPFirstName.Size = New System.Drawing.Size(110, 21)
        Me.lblEPFirstName.TabIndex = 7
        Me.lblEPFirstName.Text = "First Name"
        '
        'lblEPGender
        '
        Me.lblEPGender.Location = New System.Drawing.Point(16, 100)
        Me.lblEPGender.Name = "lblEPGender"
        Me.lblEPGender.Size = New System.Drawing.Size(110, 21)
        Me.lblEPGender.TabIndex = 6
        Me.lblEPGender.Text = "Gender"
        '
        'lblEPAddressLine1
        '
        Me.lblEPAddressLine1.Location = New System.Drawing.Point(16, 127)
        Me.lblEPAddressLine1.Name = "lblEPAddressLine1"
        Me.lblEPAddressLine1.Size = New System.Drawing.Size(110, 21)
        Me.lblEPAddressLine1.TabIndex = 5
        Me.lblEPAddressLine1.Text = "Address Line 1"
        '
        'lblEPAddressLine2
        '
        Me.lblEPAddressLine2.Location = New System.Drawing.Point(16, 154)
        Me.lblEPAddressLine2.Name = "lblEPAddressLine2"
        Me.lblEPAddressLine2.Size = New System.Drawing.Size(110, 21)
        Me.lblEPAddressLine2.TabIndex = 4
        Me.lblEPAddressLine2.Text = "Address Line 2"
        '
        'lblEPTown
        '
        Me.lblEPTown.Location = New System.Drawing.Point(16, 181)
        Me.lblEPTown.Name = "lblEPTown"
        Me.lblEPTown.Size = New System.Drawing.Size(110, 21)
        Me.lblEPTown.TabIndex = 3
        Me.lblEPTown.Text = "Town"
        '
        'lblEPCounty
        '
        Me.lblEPCounty.Location = New System.Drawing.Point(16, 208)
        Me.lblEPCounty.Name = "lblEPCounty"
        Me.lblEPCounty.Size = New System.Drawing.Size(110, 21)
        Me.lblEPCounty.TabIndex = 2
        Me.lblEPCounty.Text = "County"
        '
        'lblEPCountry
        '
        Me.lblEPCountry.Location = New System.Drawing.Point(16, 235)
        Me.lblEPCountry.Name = "lblEPCountry"
        Me.lblEPCountry.Size = New System.Drawing.Size(110, 21)
        Me.lblEPCountry.TabIndex = 1
        Me.lblEPCountry.Text = "Country"
        '
        'lblEPLastName
        '
        Me.lblEPLastName.Location = New System.Drawing.Point(16, 73)
        Me.lblEPLastName.Name = "lblEPLastName"
        Me.lblEPLastName.Size = New System.Drawing.Size(110, 21)
        Me.lblEPLastName.TabIndex = 0
        Me.lblEPLastName.Text = "Last Name"
        '
        'UltraTabPageControl3
        '
        Me.UltraTabPageControl3.Controls.Add(Me.gbxOrganisationDebtorContacts)
        Me.UltraTabPageControl3.Controls.Add(Me.gbxSchoolContacts)
        Me.UltraTabPageControl3.Controls.Add(Me.gbxPupilConcentDates)
        Me.UltraTabPageControl3.Controls.Add(Me.GroupBox1)
        Me.UltraTabPageControl3.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl3.Name = "UltraTabPageControl3"
        Me.UltraTabPageControl3.Size = New System.Drawing.Size(857, 492)
        '
        'gbxOrganisationDebtorContacts
        '
        Me.gbxOrganisationDebtorContacts.BackColor = System.Drawing.Color.Transparent
        Me.gbxOrganisationDebtorContacts.Controls.Add(Me.txtOrganisationThirdContact)
        Me.gbxOrganisationDebtorContacts.Controls.Add(Me.lblOrganisationThirdContact)
        Me.gbxOrganisationDebtorContacts.Controls.Add(Me.txtOrganisationSecondaryContact)
        Me.gbxOrganisationDebtorContacts.Controls.Add(Me.lblOrganisationSecondaryContact)
        Me.gbxOrganisationDebtorContacts.Controls.Add(Me.txtOrganisationPrimaryContact)
        Me.gbxOrganisationDebtorContacts.Controls.Add(Me.lblOrganisationPrimaryContact)
        Me.gbxOrganisationDebtorContacts.Location = New System.Drawing.Point(565, 341)
        Me.gbxOrganisationDebtorContacts.Name = "gbxOrganisationDebtorContacts"
        Me.gbxOrganisationDebtorContacts.Size = New System.Drawing.Size(286, 150)
        Me.InboxControlStyler1.SetStyleSettings(Me.gbxOrganisationDebtorContacts, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        Me.gbxOrganisationDebtorContacts.TabIndex = 61
        Me.gbxOrganisationDebtorContacts.TabStop = False
        Me.gbxOrganisationDebtorContacts.Text = "Organisation Debtor Contacts"
        '
        'txtOrganisationThirdContact
        '
        Me.txtOrganisationThirdContact.Location = New System.Drawing.Point(14, 122)
        Me.txtOrganisationThirdContact.MaxLength = 50
        Me.txtOrganisationThirdContact.Name = "txtOrganisationThirdContact"
        Me.txtOrganisationThirdContact.Size = New System.Drawing.Size(169, 21)
        Me.txtOrganisationThirdContact.TabIndex = 5
        superToolTipInfo68.ToolTipTextFormatted = "Type the description of the Secondary<br/>Contact for Schools"
        superToolTipInfo68.ToolTipTitle = "School Secondary Contact Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtOrganisationThirdContact, superToolTipInfo68)
        '
        'lblOrganisationThirdContact
        '
        Me.lblOrganisationThirdContact.Location = New System.Drawing.Point(14, 106)
        Me.lblOrganisationThirdContact.Name = "lblOrganisationThirdContact"
        Me.lblOrganisationThirdContact.Size = New System.Drawing.Size(230, 16)
        Me.lblOrganisationThirdContact.TabIndex = 4
        Me.lblOrganisationThirdContact.Text = "Organisation Third Contact Description"
        '
        'txtOrganisationSecondaryContact
        '
        Me.txtOrganisationSecondaryContact.Location = New System.Drawing.Point(14, 81)
        Me.txtOrganisationSecondaryContact.MaxLength = 50
        Me.txtOrganisationSecondaryContact.Name = "txtOrganisationSecondaryContact"
        Me.txtOrganisationSecondaryContact.Size = New System.Drawing.Size(169, 21)
        Me.txtOrganisationSecondaryContact.TabIndex = 3
        superToolTipInfo69.ToolTipTextFormatted = "Type the description of the Secondary<br/>Contact for Schools"
        superToolTipInfo69.ToolTipTitle = "School Secondary Contact Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtOrganisationSecondaryContact, superToolTipInfo69)
        '
        'lblOrganisationSecondaryContact
        '
        Me.lblOrganisationSecondaryContact.Location = New System.Drawing.Point(14, 64)
        Me.lblOrganisationSecondaryContact.Name = "lblOrganisationSecondaryContact"
        Me.lblOrganisationSecondaryContact.Size = New System.Drawing.Size(230, 16)
        Me.lblOrganisationSecondaryContact.TabIndex = 2
        Me.lblOrganisationSecondaryContact.Text = "Organisation Secondary Contact Description"
        '
        'txtOrganisationPrimaryContact
        '
        Me.txtOrganisationPrimaryContact.Location = New System.Drawing.Point(14, 37)
        Me.txtOrganisationPrimaryContact.MaxLength = 50
        Me.txtOrganisationPrimaryContact.Name = "txtOrganisationPrimaryContact"
        Me.txtOrganisationPrimaryContact.Size = New System.Drawing.Size(169, 21)
        Me.txtOrganisationPrimaryContact.TabIndex = 1
        superToolTipInfo70.ToolTipTextFormatted = "Type the description of the Primary<br/>Contact for Schools<br/>"
        superToolTipInfo70.ToolTipTitle = "School Primary Contact Description"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtOrganisationPrimaryContact, superToolTipInfo70)
        '
        'lblOrganisationPrimaryContact
        '
        Me.lblOrganisationPrimaryContact.Location = New System.Drawing.Point(14, 20)
        Me.lblOrganisationPrimaryContact.Name = "lblOrganisationPrimaryContact"

    End Sub


End Class
