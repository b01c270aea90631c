Partial Class frmParameterEducation
	Inherits frmSingleBase

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim UltraToolTipInfo1 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "Test Connection", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance4 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance6 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance7 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance8 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance9 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance19 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance20 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim Appearance21 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo16 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "Data Source Password", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance22 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo13 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "Data Source Password", Infragistics.Win.DefaultableBoolean.[Default])
        Dim ValueListItem3 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim ValueListItem4 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem
        Dim UltraToolTipInfo10 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Select how to access the external database", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo15 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "Test Connection", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo11 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "External Pupil Data Source Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance23 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo17 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "External Pupil Data Source Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance24 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo18 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "External Pupil Data Source Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance25 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo12 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "Data Source User ID", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo9 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "External Pupil View", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo2 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("Show list of DSN's", Infragistics.Win.ToolTipImage.Default, Nothing, Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo3 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "Data Source User ID", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo14 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "External Pupil Data Source Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo7 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "Data Source Password", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance26 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo8 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "External Pupil View", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance27 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo5 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "Data Source Password", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance28 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo6 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "External Pupil Data Source Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance29 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Dim UltraToolTipInfo22 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "Data Source User ID", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo23 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "External Pupil View", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo19 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "External Pupil Data Source Name", Infragistics.Win.DefaultableBoolean.[Default])
        Dim UltraToolTipInfo20 As Infragistics.Win.UltraWinToolTip.UltraToolTipInfo = New Infragistics.Win.UltraWinToolTip.UltraToolTipInfo("", Infragistics.Win.ToolTipImage.Default, _
            "Data Source Password", Infragistics.Win.DefaultableBoolean.[Default])
        Dim Appearance30 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance
        Me.UltraTabPageControl1 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.btnExport = New Infragistics.Win.Misc.UltraButton
        Me.grdTest = New Infragistics.Win.UltraWinGrid.UltraGrid
        Me.txtTestPupilName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel14 = New Infragistics.Win.Misc.UltraLabel
        Me.optExternalDatasourceType1 = New Infragistics.Win.UltraWinEditors.UltraOptionSet
        Me.btnTestConnection1 = New Infragistics.Win.Misc.UltraButton
        Me.txtURL1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblWebURL = New Infragistics.Win.Misc.UltraLabel
        Me.lblExternalPupilDSN1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblExternalUsername1 = New Infragistics.Win.Misc.UltraLabel
        Me.txtExternalPupilView1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.btnShowDsns1 = New Infragistics.Win.Misc.UltraButton
        Me.txtExternalPupilUID1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtExternalPupilDNS1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtExternalPupilPWD1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblExternalPupilView1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblExternalPassword1 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraTabPageControl2 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtProxyPort = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.UltraLabel5 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel6 = New Infragistics.Win.Misc.UltraLabel
        Me.txtProxyPassword = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtProxyUrl = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtProxyUserName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel7 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel8 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraTabPageControl5 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.gbxExternalPupilDatabase = New System.Windows.Forms.GroupBox
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.chkPupilDOBRequired = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.tcEP = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage1 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraTabPageControl6 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.txtEPCurrentSchoolStartDate = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel13 = New Infragistics.Win.Misc.UltraLabel
        Me.txtEPCurrentSchoolDFESNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel12 = New Infragistics.Win.Misc.UltraLabel
        Me.txtEPFreeSchoolMeals = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel11 = New Infragistics.Win.Misc.UltraLabel
        Me.txtEPLookedAfterChild = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblLookedAfterChild = New Infragistics.Win.Misc.UltraLabel
        Me.txtEPParentHomeTelNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPParentMobileNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPParentEmailAddress = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPDOB = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPEthnicGroup = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPSEN = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPFemale = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPMale = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPUPN = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPParentBusinessTelNo = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblEPFemale = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPMale = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPUPN = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPParentBusinessTelNo = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPParentMobileTelNo = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPParentEmailAddress = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPDOB = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPEthnicGroup = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPSEN = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPParentHomeTelNo = New Infragistics.Win.Misc.UltraLabel
        Me.txtEPFirstName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPGender = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPAddressLine1 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPAddressLine2 = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPTown = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPCounty = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPParentLastName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPParentMiddleName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPParentFirstName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPParentTitle = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPPostCode = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPCountry = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPMiddleName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtEPLastName = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblEPPostCode = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPParentTitle = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPParentFirstName = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPParentMiddleName = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPParentLastName = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPMiddleName = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPFirstName = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPGender = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPAddressLine1 = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPAddressLine2 = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPTown = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPCounty = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPCountry = New Infragistics.Win.Misc.UltraLabel
        Me.lblEPLastName = New Infragistics.Win.Misc.UltraLabel
        Me.UltraTabPageControl3 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.gbxOrganisationDebtorContacts = New System.Windows.Forms.GroupBox
        Me.txtOrganisationThirdContact = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblOrganisationThirdContact = New Infragistics.Win.Misc.UltraLabel
        Me.txtOrganisationSecondaryContact = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblOrganisationSecondaryContact = New Infragistics.Win.Misc.UltraLabel
        Me.txtOrganisationPrimaryContact = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblOrganisationPrimaryContact = New Infragistics.Win.Misc.UltraLabel
        Me.gbxSchoolContacts = New System.Windows.Forms.GroupBox
        Me.txtSchoolThirdContact = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblSchoolThirdContact = New Infragistics.Win.Misc.UltraLabel
        Me.txtSchoolSecondaryContact = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblSchoolSecondaryContact = New Infragistics.Win.Misc.UltraLabel
        Me.txtSchoolPrimaryContact = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.lblSchoolPrimaryContact = New Infragistics.Win.Misc.UltraLabel
        Me.gbxPupilConcentDates = New System.Windows.Forms.GroupBox
        Me.txtConsentDate1Dsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.txtConsentDate4Dsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel1 = New Infragistics.Win.Misc.UltraLabel
        Me.UltraLabel2 = New Infragistics.Win.Misc.UltraLabel
        Me.txtConsentDate3Dsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel3 = New Infragistics.Win.Misc.UltraLabel
        Me.txtConsentDate2Dsc = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel4 = New Infragistics.Win.Misc.UltraLabel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkReplaceResourceWithAnyResourceType = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.txtFSMText = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.UltraLabel10 = New Infragistics.Win.Misc.UltraLabel
        Me.chkAssumeAttendanceAndLessonDelivery = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkHighlightPupilWIthDebtOnSchedule = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseDebtorSummary = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkLockScheduleAfterBilling = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseCourses = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseTeacherAdmissionLetters = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseSubjects = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseProvisionPupilCount = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseScheduleStatus = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseComplexProvisions = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseResouces = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseSubsidies = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseRemissions = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseActivityGroups = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseSponsors = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseSubscriptions = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseActivityClassifications = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseCoachRoutes = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseTeacherContracts = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUsePayscales = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseGenres = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseEthnicGroups = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseApplications = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseWaitingList = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkShuffleForwardSkippedBiweekly = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraLabel9 = New Infragistics.Win.Misc.UltraLabel
        Me.cboAcademicYearStart = New Infragistics.Win.UltraWinEditors.UltraComboEditor
        Me.chkAllowDuplicatePupilTuition = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkScheduleUseTravelMileage = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkScheduleUseTravel = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkScheduleUseBreaks = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseResourceLocation = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseProvisionMaxSessions = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseArea = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.txtAllocHoursText = New Infragistics.Win.UltraWinEditors.UltraTextEditor
        Me.chkUseDepartment = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.lblUseAllocHours = New Infragistics.Win.Misc.UltraLabel
        Me.chkUseFaculty = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseAllocHours = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.chkUseFunding = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraTabPageControl4 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.tcExternalDatabse = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage3 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.chkExternalPupilDatabase = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.UltraTabPageControl7 = New Infragistics.Win.UltraWinTabControl.UltraTabPageControl
        Me.cbxManagamentPayscale = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.chkManagementPayscale = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.gbxMileageClaim = New Infragistics.Win.Misc.UltraGroupBox
        Me.chkIncludeFirstPartOfTravel = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.lblDailyMileageReducation = New Infragistics.Win.Misc.UltraLabel
        Me.chkIncludeLastPartOfTravel = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.txtClaimTeacherDailyMileageDeducation = New Infragistics.Win.UltraWinEditors.UltraNumericEditor
        Me.cbxPPAActivity = New Infragistics.Win.UltraWinGrid.UltraCombo
        Me.chkPPAActivity = New Infragistics.Win.UltraWinEditors.UltraCheckEditor
        Me.dlgLocation = New System.Windows.Forms.FolderBrowserDialog
        Me.tcMain = New Infragistics.Win.UltraWinTabControl.UltraTabControl
        Me.UltraTabSharedControlsPage2 = New Infragistics.Win.UltraWinTabControl.UltraTabSharedControlsPage
        Me.UltraGridExcelExporter1 = New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter(Me.components)
        Me.frmBase_Fill_Panel.SuspendLayout()
        CType(Me.InboxControlStyler1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl1.SuspendLayout()
        CType(Me.grdTest, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTestPupilName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optExternalDatasourceType1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtURL1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExternalPupilView1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExternalPupilUID1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExternalPupilDNS1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtExternalPupilPWD1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl2.SuspendLayout()
        CType(Me.txtProxyPort, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProxyPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProxyUrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtProxyUserName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl5.SuspendLayout()
        Me.gbxExternalPupilDatabase.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.chkPupilDOBRequired, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcEP, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcEP.SuspendLayout()
        Me.UltraTabPageControl6.SuspendLayout()
        CType(Me.txtEPCurrentSchoolStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPCurrentSchoolDFESNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPFreeSchoolMeals, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPLookedAfterChild, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPParentHomeTelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPParentMobileNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPParentEmailAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPDOB, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPEthnicGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPSEN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPFemale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPMale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPUPN, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPParentBusinessTelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPFirstName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPGender, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPAddressLine1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPAddressLine2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPTown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPCounty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPParentLastName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPParentMiddleName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPParentFirstName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPParentTitle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPPostCode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPCountry, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPMiddleName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEPLastName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl3.SuspendLayout()
        Me.gbxOrganisationDebtorContacts.SuspendLayout()
        CType(Me.txtOrganisationThirdContact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrganisationSecondaryContact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrganisationPrimaryContact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxSchoolContacts.SuspendLayout()
        CType(Me.txtSchoolThirdContact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSchoolSecondaryContact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSchoolPrimaryContact, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPupilConcentDates.SuspendLayout()
        CType(Me.txtConsentDate1Dsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConsentDate4Dsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConsentDate3Dsc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtConsentDate2Dsc, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.chkReplaceResourceWithAnyResourceType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFSMText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAssumeAttendanceAndLessonDelivery, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkHighlightPupilWIthDebtOnSchedule, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseDebtorSummary, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkLockScheduleAfterBilling, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseCourses, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseTeacherAdmissionLetters, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseSubjects, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseProvisionPupilCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseScheduleStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseComplexProvisions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseResouces, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseSubsidies, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseRemissions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseActivityGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseSponsors, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseSubscriptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseActivityClassifications, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseCoachRoutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseTeacherContracts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUsePayscales, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseGenres, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseEthnicGroups, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseApplications, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseWaitingList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkShuffleForwardSkippedBiweekly, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboAcademicYearStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkAllowDuplicatePupilTuition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScheduleUseTravelMileage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScheduleUseTravel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkScheduleUseBreaks, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseResourceLocation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseProvisionMaxSessions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAllocHoursText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseDepartment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseFaculty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseAllocHours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkUseFunding, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl4.SuspendLayout()
        CType(Me.tcExternalDatabse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcExternalDatabse.SuspendLayout()
        CType(Me.chkExternalPupilDatabase, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.UltraTabPageControl7.SuspendLayout()
        CType(Me.cbxManagamentPayscale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkManagementPayscale, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gbxMileageClaim, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxMileageClaim.SuspendLayout()
        CType(Me.chkIncludeFirstPartOfTravel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkIncludeLastPartOfTravel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtClaimTeacherDailyMileageDeducation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cbxPPAActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.chkPPAActivity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tcMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tcMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmBase_Fill_Panel
        '
        Me.frmBase_Fill_Panel.Controls.Add(Me.tcMain)
        Me.frmBase_Fill_Panel.Location = New System.Drawing.Point(0, 164)
        Me.frmBase_Fill_Panel.Size = New System.Drawing.Size(861, 518)
        Me.InboxControlStyler1.SetStyleSettings(Me.frmBase_Fill_Panel, New Infragistics.Win.AppStyling.Runtime.InboxControlStyleSettings(Infragistics.Win.DefaultableBoolean.[Default]))
        '
        'UltraTabPageControl1
        '
        Me.UltraTabPageControl1.Controls.Add(Me.btnExport)
        Me.UltraTabPageControl1.Controls.Add(Me.grdTest)
        Me.UltraTabPageControl1.Controls.Add(Me.txtTestPupilName)
        Me.UltraTabPageControl1.Controls.Add(Me.UltraLabel14)
        Me.UltraTabPageControl1.Controls.Add(Me.optExternalDatasourceType1)
        Me.UltraTabPageControl1.Controls.Add(Me.btnTestConnection1)
        Me.UltraTabPageControl1.Controls.Add(Me.txtURL1)
        Me.UltraTabPageControl1.Controls.Add(Me.lblWebURL)
        Me.UltraTabPageControl1.Controls.Add(Me.lblExternalPupilDSN1)
        Me.UltraTabPageControl1.Controls.Add(Me.lblExternalUsername1)
        Me.UltraTabPageControl1.Controls.Add(Me.txtExternalPupilView1)
        Me.UltraTabPageControl1.Controls.Add(Me.btnShowDsns1)
        Me.UltraTabPageControl1.Controls.Add(Me.txtExternalPupilUID1)
        Me.UltraTabPageControl1.Controls.Add(Me.txtExternalPupilDNS1)
        Me.UltraTabPageControl1.Controls.Add(Me.txtExternalPupilPWD1)
        Me.UltraTabPageControl1.Controls.Add(Me.lblExternalPupilView1)
        Me.UltraTabPageControl1.Controls.Add(Me.lblExternalPassword1)
        Me.UltraTabPageControl1.Location = New System.Drawing.Point(1, 22)
        Me.UltraTabPageControl1.Name = "UltraTabPageControl1"
        Me.UltraTabPageControl1.Size = New System.Drawing.Size(800, 300)
        '
        'btnExport
        '
        Me.btnExport.Location = New System.Drawing.Point(641, 30)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(108, 23)
        Me.btnExport.TabIndex = 57
        Me.btnExport.Text = "Export Result"
        UltraToolTipInfo1.ToolTipTextFormatted = "Test your connection to <br/>the External Pupil Database"
        UltraToolTipInfo1.ToolTipTitle = "Test Connection"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnExport, UltraToolTipInfo1)
        '
        'grdTest
        '
        Appearance1.BackColor = System.Drawing.SystemColors.Window
        Appearance1.BorderColor = System.Drawing.SystemColors.InactiveCaption
        Me.grdTest.DisplayLayout.Appearance = Appearance1
        Me.grdTest.DisplayLayout.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Me.grdTest.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Appearance2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Appearance2.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance2.BackGradientStyle = Infragistics.Win.GradientStyle.Vertical
        Appearance2.BorderColor = System.Drawing.SystemColors.Window
        Me.grdTest.DisplayLayout.GroupByBox.Appearance = Appearance2
        Appearance3.ForeColor = System.Drawing.SystemColors.GrayText
        Me.grdTest.DisplayLayout.GroupByBox.BandLabelAppearance = Appearance3
        Me.grdTest.DisplayLayout.GroupByBox.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid
        Appearance4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Appearance4.BackColor2 = System.Drawing.SystemColors.Control
        Appearance4.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance4.ForeColor = System.Drawing.SystemColors.GrayText
        Me.grdTest.DisplayLayout.GroupByBox.PromptAppearance = Appearance4
        Me.grdTest.DisplayLayout.MaxColScrollRegions = 1
        Me.grdTest.DisplayLayout.MaxRowScrollRegions = 1
        Appearance5.BackColor = System.Drawing.SystemColors.Window
        Appearance5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.grdTest.DisplayLayout.Override.ActiveCellAppearance = Appearance5
        Appearance6.BackColor = System.Drawing.SystemColors.Highlight
        Appearance6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdTest.DisplayLayout.Override.ActiveRowAppearance = Appearance6
        Me.grdTest.DisplayLayout.Override.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Dotted
        Me.grdTest.DisplayLayout.Override.BorderStyleRow = Infragistics.Win.UIElementBorderStyle.Dotted
        Appearance7.BackColor = System.Drawing.SystemColors.Window
        Me.grdTest.DisplayLayout.Override.CardAreaAppearance = Appearance7
        Appearance8.BorderColor = System.Drawing.Color.Silver
        Appearance8.TextTrimming = Infragistics.Win.TextTrimming.EllipsisCharacter
        Me.grdTest.DisplayLayout.Override.CellAppearance = Appearance8
        Me.grdTest.DisplayLayout.Override.CellClickAction = Infragistics.Win.UltraWinGrid.CellClickAction.EditAndSelectText
        Me.grdTest.DisplayLayout.Override.CellPadding = 0
        Appearance9.BackColor = System.Drawing.SystemColors.Control
        Appearance9.BackColor2 = System.Drawing.SystemColors.ControlDark
        Appearance9.BackGradientAlignment = Infragistics.Win.GradientAlignment.Element
        Appearance9.BackGradientStyle = Infragistics.Win.GradientStyle.Horizontal
        Appearance9.BorderColor = System.Drawing.SystemColors.Window
        Me.grdTest.DisplayLayout.Override.GroupByRowAppearance = Appearance9
        Appearance19.TextHAlignAsString = "Left"
        Me.grdTest.DisplayLayout.Override.HeaderAppearance = Appearance19
        Me.grdTest.DisplayLayout.Override.HeaderClickAction = Infragistics.Win.UltraWinGrid.HeaderClickAction.SortMulti
        Me.grdTest.DisplayLayout.Override.HeaderStyle = Infragistics.Win.HeaderStyle.WindowsXPCommand
        Appearance20.BackColor = System.Drawing.SystemColors.Window
        Appearance20.BorderColor = System.Drawing.Color.Silver
        Me.grdTest.DisplayLayout.Override.RowAppearance = Appearance20
        Me.grdTest.DisplayLayout.Override.RowSelectors = Infragistics.Win.DefaultableBoolean.[False]
        Appearance21.BackColor = System.Drawing.SystemColors.ControlLight
        Me.grdTest.DisplayLayout.Override.TemplateAddRowAppearance = Appearance21
        Me.grdTest.DisplayLayout.ScrollBounds = Infragistics.Win.UltraWinGrid.ScrollBounds.ScrollToFill
        Me.grdTest.DisplayLayout.ScrollStyle = Infragistics.Win.UltraWinGrid.ScrollStyle.Immediate
        Me.grdTest.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy
        Me.grdTest.Location = New System.Drawing.Point(3, 115)
        Me.grdTest.Name = "grdTest"
        Me.grdTest.Size = New System.Drawing.Size(774, 182)
        Me.grdTest.TabIndex = 56
        Me.grdTest.Text = "UltraGrid1"
        Me.grdTest.UseAppStyling = False
        '
        'txtTestPupilName
        '
        Me.txtTestPupilName.Location = New System.Drawing.Point(272, 30)
        Me.txtTestPupilName.Name = "txtTestPupilName"
        Me.txtTestPupilName.Size = New System.Drawing.Size(224, 21)
        Me.txtTestPupilName.TabIndex = 55
        UltraToolTipInfo16.ToolTipTextFormatted = "Type a password (for <br/>the username) to <br/>connect to the <br/>External Pupil" & _
            " Database."
        UltraToolTipInfo16.ToolTipTitle = "Data Source Password"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtTestPupilName, UltraToolTipInfo16)
        '
        'UltraLabel14
        '
        Appearance22.TextHAlignAsString = "Right"
        Me.UltraLabel14.Appearance = Appearance22
        Me.UltraLabel14.Location = New System.Drawing.Point(152, 30)
        Me.UltraLabel14.Name = "UltraLabel14"
        Me.UltraLabel14.Size = New System.Drawing.Size(110, 23)
        Me.UltraLabel14.TabIndex = 54
        Me.UltraLabel14.Text = "Test Pupil Name:"
        UltraToolTipInfo13.ToolTipTextFormatted = "Type a password (for <br/>the username) to <br/>connect to the <br/>External Pupil" & _
            " Database."
        UltraToolTipInfo13.ToolTipTitle = "Data Source Password"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel14, UltraToolTipInfo13)
        '
        'optExternalDatasourceType1
        '
        Me.optExternalDatasourceType1.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.optExternalDatasourceType1.CheckedIndex = 0
        ValueListItem3.CheckState = System.Windows.Forms.CheckState.Checked
        ValueListItem3.DataValue = "O"
        ValueListItem3.DisplayText = "ODBC"
        ValueListItem4.DataValue = "I"
        ValueListItem4.DisplayText = "Internal Redirect"
        Me.optExternalDatasourceType1.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem3, ValueListItem4})
        Me.optExternalDatasourceType1.ItemSpacingHorizontal = 8
        Me.optExternalDatasourceType1.ItemSpacingVertical = 8
        Me.optExternalDatasourceType1.Location = New System.Drawing.Point(33, 3)
        Me.optExternalDatasourceType1.Name = "optExternalDatasourceType1"
        Me.optExternalDatasourceType1.Size = New System.Drawing.Size(108, 48)
        Me.optExternalDatasourceType1.TabIndex = 51
        Me.optExternalDatasourceType1.Text = "ODBC"
        UltraToolTipInfo10.ToolTipText = "Select how to access the external database"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.optExternalDatasourceType1, UltraToolTipInfo10)
        '
        'btnTestConnection1
        '
        Me.btnTestConnection1.Location = New System.Drawing.Point(502, 30)
        Me.btnTestConnection1.Name = "btnTestConnection1"
        Me.btnTestConnection1.Size = New System.Drawing.Size(108, 23)
        Me.btnTestConnection1.TabIndex = 47
        Me.btnTestConnection1.Text = "Test Connection"
        UltraToolTipInfo15.ToolTipTextFormatted = "Test your connection to <br/>the External Pupil Database"
        UltraToolTipInfo15.ToolTipTitle = "Test Connection"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnTestConnection1, UltraToolTipInfo15)
        '
        'txtURL1
        '
        Me.txtURL1.Location = New System.Drawing.Point(139, 57)
        Me.txtURL1.Name = "txtURL1"
        Me.txtURL1.Size = New System.Drawing.Size(301, 21)
        Me.txtURL1.TabIndex = 53
        UltraToolTipInfo11.ToolTipTextFormatted = "Type the name of the <br/>External Pupil Data Source"
        UltraToolTipInfo11.ToolTipTitle = "External Pupil Data Source Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtURL1, UltraToolTipInfo11)
        '
        'lblWebURL
        '
        Appearance23.TextHAlignAsString = "Right"
        Me.lblWebURL.Appearance = Appearance23
        Me.lblWebURL.Location = New System.Drawing.Point(92, 57)
        Me.lblWebURL.Name = "lblWebURL"
        Me.lblWebURL.Size = New System.Drawing.Size(37, 23)
        Me.lblWebURL.TabIndex = 52
        Me.lblWebURL.Text = "URL:"
        UltraToolTipInfo17.ToolTipTextFormatted = "Type the name of the <br/>External Pupil Data Source"
        UltraToolTipInfo17.ToolTipTitle = "External Pupil Data Source Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblWebURL, UltraToolTipInfo17)
        '
        'lblExternalPupilDSN1
        '
        Appearance24.TextHAlignAsString = "Right"
        Me.lblExternalPupilDSN1.Appearance = Appearance24
        Me.lblExternalPupilDSN1.Location = New System.Drawing.Point(19, 57)
        Me.lblExternalPupilDSN1.Name = "lblExternalPupilDSN1"
        Me.lblExternalPupilDSN1.Size = New System.Drawing.Size(110, 23)
        Me.lblExternalPupilDSN1.TabIndex = 13
        Me.lblExternalPupilDSN1.Text = "External Pupil DSN"
        UltraToolTipInfo18.ToolTipTextFormatted = "Type the name of the <br/>External Pupil Data Source"
        UltraToolTipInfo18.ToolTipTitle = "External Pupil Data Source Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblExternalPupilDSN1, UltraToolTipInfo18)
        '
        'lblExternalUsername1
        '
        Appearance25.TextHAlignAsString = "Right"
        Me.lblExternalUsername1.Appearance = Appearance25
        Me.lblExternalUsername1.Location = New System.Drawing.Point(19, 86)
        Me.lblExternalUsername1.Name = "lblExternalUsername1"
        Me.lblExternalUsername1.Size = New System.Drawing.Size(110, 23)
        Me.lblExternalUsername1.TabIndex = 14
        Me.lblExternalUsername1.Text = "Data Source UID"
        UltraToolTipInfo12.ToolTipTextFormatted = "Type a username to <br/>connect to the External <br/>Pupil Database."
        UltraToolTipInfo12.ToolTipTitle = "Data Source User ID"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblExternalUsername1, UltraToolTipInfo12)
        '
        'txtExternalPupilView1
        '
        Me.txtExternalPupilView1.Location = New System.Drawing.Point(139, 56)
        Me.txtExternalPupilView1.Name = "txtExternalPupilView1"
        Me.txtExternalPupilView1.Size = New System.Drawing.Size(224, 21)
        Me.txtExternalPupilView1.TabIndex = 32
        UltraToolTipInfo9.ToolTipTextFormatted = "Type the name of the <br/>view within the DSN."
        UltraToolTipInfo9.ToolTipTitle = "External Pupil View"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtExternalPupilView1, UltraToolTipInfo9)
        '
        'btnShowDsns1
        '
        Me.btnShowDsns1.Location = New System.Drawing.Point(369, 56)
        Me.btnShowDsns1.Name = "btnShowDsns1"
        Me.btnShowDsns1.Size = New System.Drawing.Size(32, 23)
        Me.btnShowDsns1.TabIndex = 48
        Me.btnShowDsns1.Text = "...."
        UltraToolTipInfo2.ToolTipText = "Show list of DSN's"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.btnShowDsns1, UltraToolTipInfo2)
        '
        'txtExternalPupilUID1
        '
        Me.txtExternalPupilUID1.Location = New System.Drawing.Point(139, 86)
        Me.txtExternalPupilUID1.Name = "txtExternalPupilUID1"
        Me.txtExternalPupilUID1.Size = New System.Drawing.Size(224, 21)
        Me.txtExternalPupilUID1.TabIndex = 30
        UltraToolTipInfo3.ToolTipTextFormatted = "Type a username to <br/>connect to the External <br/>Pupil Database."
        UltraToolTipInfo3.ToolTipTitle = "Data Source User ID"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtExternalPupilUID1, UltraToolTipInfo3)
        '
        'txtExternalPupilDNS1
        '
        Me.txtExternalPupilDNS1.Location = New System.Drawing.Point(139, 57)
        Me.txtExternalPupilDNS1.Name = "txtExternalPupilDNS1"
        Me.txtExternalPupilDNS1.Size = New System.Drawing.Size(224, 21)
        Me.txtExternalPupilDNS1.TabIndex = 29
        UltraToolTipInfo14.ToolTipTextFormatted = "Type the name of the <br/>External Pupil Data Source"
        UltraToolTipInfo14.ToolTipTitle = "External Pupil Data Source Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtExternalPupilDNS1, UltraToolTipInfo14)
        '
        'txtExternalPupilPWD1
        '
        Me.txtExternalPupilPWD1.Location = New System.Drawing.Point(525, 86)
        Me.txtExternalPupilPWD1.Name = "txtExternalPupilPWD1"
        Me.txtExternalPupilPWD1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtExternalPupilPWD1.Size = New System.Drawing.Size(224, 21)
        Me.txtExternalPupilPWD1.TabIndex = 31
        UltraToolTipInfo7.ToolTipTextFormatted = "Type a password (for <br/>the username) to <br/>connect to the <br/>External Pupil" & _
            " Database."
        UltraToolTipInfo7.ToolTipTitle = "Data Source Password"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtExternalPupilPWD1, UltraToolTipInfo7)
        '
        'lblExternalPupilView1
        '
        Appearance26.TextHAlignAsString = "Right"
        Me.lblExternalPupilView1.Appearance = Appearance26
        Me.lblExternalPupilView1.Location = New System.Drawing.Point(19, 56)
        Me.lblExternalPupilView1.Name = "lblExternalPupilView1"
        Me.lblExternalPupilView1.Size = New System.Drawing.Size(110, 23)
        Me.lblExternalPupilView1.TabIndex = 16
        Me.lblExternalPupilView1.Text = "View or Table Name"
        UltraToolTipInfo8.ToolTipTextFormatted = "Type the name of the <br/>view within the DSN."
        UltraToolTipInfo8.ToolTipTitle = "External Pupil View"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblExternalPupilView1, UltraToolTipInfo8)
        '
        'lblExternalPassword1
        '
        Appearance27.TextHAlignAsString = "Right"
        Me.lblExternalPassword1.Appearance = Appearance27
        Me.lblExternalPassword1.Location = New System.Drawing.Point(405, 86)
        Me.lblExternalPassword1.Name = "lblExternalPassword1"
        Me.lblExternalPassword1.Size = New System.Drawing.Size(110, 23)
        Me.lblExternalPassword1.TabIndex = 15
        Me.lblExternalPassword1.Text = "Data Source PWD"
        UltraToolTipInfo5.ToolTipTextFormatted = "Type a password (for <br/>the username) to <br/>connect to the <br/>External Pupil" & _
            " Database."
        UltraToolTipInfo5.ToolTipTitle = "Data Source Password"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.lblExternalPassword1, UltraToolTipInfo5)
        '
        'UltraTabPageControl2
        '
        Me.UltraTabPageControl2.Controls.Add(Me.txtProxyPort)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel5)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel6)
        Me.UltraTabPageControl2.Controls.Add(Me.txtProxyPassword)
        Me.UltraTabPageControl2.Controls.Add(Me.txtProxyUrl)
        Me.UltraTabPageControl2.Controls.Add(Me.txtProxyUserName)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel7)
        Me.UltraTabPageControl2.Controls.Add(Me.UltraLabel8)
        Me.UltraTabPageControl2.Location = New System.Drawing.Point(-10000, -10000)
        Me.UltraTabPageControl2.Name = "UltraTabPageControl2"
        Me.UltraTabPageControl2.Size = New System.Drawing.Size(800, 300)
        '
        'txtProxyPort
        '
        Me.txtProxyPort.Location = New System.Drawing.Point(132, 77)
        Me.txtProxyPort.MaskInput = "nnnnnn"
        Me.txtProxyPort.MinValue = 0
        Me.txtProxyPort.Name = "txtProxyPort"
        Me.txtProxyPort.Size = New System.Drawing.Size(51, 21)
        Me.txtProxyPort.TabIndex = 41
        '
        'UltraLabel5
        '
        Appearance28.TextHAlignAsString = "Right"
        Me.UltraLabel5.Appearance = Appearance28
        Me.UltraLabel5.Location = New System.Drawing.Point(3, 47)
        Me.UltraLabel5.Name = "UltraLabel5"
        Me.UltraLabel5.Size = New System.Drawing.Size(119, 23)
        Me.UltraLabel5.TabIndex = 33
        Me.UltraLabel5.Text = "Proxy Server Address"
        UltraToolTipInfo6.ToolTipTextFormatted = "Type the name of the <br/>External Pupil Data Source"
        UltraToolTipInfo6.ToolTipTitle = "External Pupil Data Source Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel5, UltraToolTipInfo6)
        '
        'UltraLabel6
        '
        Appearance29.TextHAlignAsString = "Right"
        Me.UltraLabel6.Appearance = Appearance29
        Me.UltraLabel6.Location = New System.Drawing.Point(12, 77)
        Me.UltraLabel6.Name = "UltraLabel6"
        Me.UltraLabel6.Size = New System.Drawing.Size(110, 23)
        Me.UltraLabel6.TabIndex = 34
        Me.UltraLabel6.Text = "Proxy Server Port"
        UltraToolTipInfo22.ToolTipTextFormatted = "Type a username to <br/>connect to the External <br/>Pupil Database."
        UltraToolTipInfo22.ToolTipTitle = "Data Source User ID"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.UltraLabel6, UltraToolTipInfo22)
        '
        'txtProxyPassword
        '
        Me.txtProxyPassword.Location = New System.Drawing.Point(132, 137)
        Me.txtProxyPassword.Name = "txtProxyPassword"
        Me.txtProxyPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtProxyPassword.Size = New System.Drawing.Size(235, 21)
        Me.txtProxyPassword.TabIndex = 40
        UltraToolTipInfo23.ToolTipTextFormatted = "Type the name of the <br/>view within the DSN."
        UltraToolTipInfo23.ToolTipTitle = "External Pupil View"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtProxyPassword, UltraToolTipInfo23)
        '
        'txtProxyUrl
        '
        Me.txtProxyUrl.Location = New System.Drawing.Point(132, 47)
        Me.txtProxyUrl.Name = "txtProxyUrl"
        Me.txtProxyUrl.Size = New System.Drawing.Size(235, 21)
        Me.txtProxyUrl.TabIndex = 37
        UltraToolTipInfo19.ToolTipTextFormatted = "Type the name of the <br/>External Pupil Data Source"
        UltraToolTipInfo19.ToolTipTitle = "External Pupil Data Source Name"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtProxyUrl, UltraToolTipInfo19)
        '
        'txtProxyUserName
        '
        Me.txtProxyUserName.Location = New System.Drawing.Point(132, 107)
        Me.txtProxyUserName.Name = "txtProxyUserName"
        Me.txtProxyUserName.Size = New System.Drawing.Size(235, 21)
        Me.txtProxyUserName.TabIndex = 39
        UltraToolTipInfo20.ToolTipTextFormatted = "Type a password (for <br/>the username) to <br/>connect to the <br/>External Pup" & _
            "il Database."
        UltraToolTipInfo20.ToolTipTitle = "Data Source Password"
        Me.UltraToolTipManager1.SetUltraToolTip(Me.txtProxyUserName, UltraToolTipInfo20)
        '
        'UltraLabel7
        '
        Appearance30.TextHAlignAsString = "Right"
        Me.UltraLabel7.Appearance = Appearance30
        Me.UltraLabel7.Location = New System.Drawing.Point(12, 137)
        Me.UltraLabel7.Name = "UltraLabel7"
        Me.UltraLabel7.Size = New System.Drawing.Size(110, 23)
        Me.UltraLabel7.TabIndex = 36
        Me.UltraLabel7.Text = "Password"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
    End Sub


End Class
