Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models

''' <summary>
''' Edits the education parameters (tblParameterEducation), on the pattern of the event and finance
''' parameters: read when the form loads, written back by Save and Close.
''' </summary>
Partial Public Class frmParameterEducation
    Inherits Tortenix.Dashboard.frmSingleBase

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        ComboLookup.LookupActivity(cbxPPAActivity)
        ComboLookup.LookupPayScale(cbxManagamentPayscale)
    End Sub

    Private Sub frmParameterEducation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitialiseFunction()
        m_tblParameterEducation = ParameterEducation.tblParameterEducation(Common.ConnectionKey)
        DisplayData()
        AddHandlers()
        ' Reset after DisplayData so the freshly loaded values count as unchanged.
        Modified = False
    End Sub

    Private Sub DisplayData()
        With m_tblParameterEducation
            chkUseArea.Checked = .UseArea
            chkUseFaculty.Checked = .UseFaculty
            chkUseFunding.Checked = .UseFunding
            chkUseDepartment.Checked = .UseDepartment
            chkUseAllocHours.Checked = .UseAllocHour
            txtAllocHoursText.Text = .AllocHoursText
            chkScheduleUseBreaks.Checked = .UseBreaks
            chkScheduleUseTravel.Checked = .UseTravel
            chkScheduleUseTravelMileage.Checked = .UseTravelMileage
            chkUseResourceLocation.Checked = .UseResourceLocation
            chkUseScheduleStatus.Checked = .UseScheduleStatus
            chkUseSubscriptions.Checked = .UseSubscriptions
            chkUseEthnicGroups.Checked = .UseEthnicGroups
            chkUseGenres.Checked = .UseGenres
            chkUsePayscales.Checked = .UsePayscales
            chkUseTeacherContracts.Checked = .UseTeacherContracts
            chkUseCoachRoutes.Checked = .UseCoachRoutes
            chkUseActivityClassifications.Checked = .UseActivityClassifications
            chkUseActivityGroups.Checked = .UseActivityGroups
            chkUseSubjects.Checked = .UseSubjects
            chkUseSponsors.Checked = .UseSponsors
            chkUseRemissions.Checked = .UseRemissions
            chkUseSubsidies.Checked = .UseSubsidies
            chkUseResouces.Checked = .UseResources
            chkUseComplexProvisions.Checked = .UseComplexProvisions
            chkUseProvisionPupilCount.Checked = .UseProvisionPupilCount
            chkUseProvisionMaxSessions.Checked = .UseProvisionMaxSessions
            chkUseTeacherAdmissionLetters.Checked = .UseTeacherAdmissionLetters
            chkUseCourses.Checked = .UseCourses
            chkUseWaitingList.Checked = .UseWaitingLists
            chkUseApplications.Checked = .UseApplications
            chkLockScheduleAfterBilling.Checked = .LockScheduleAfterBilling
            chkUseDebtorSummary.Checked = .UseDebtorSummary
            chkHighlightPupilWIthDebtOnSchedule.Checked = .HighlightPupilsWithDebtOnSchedule
            chkAssumeAttendanceAndLessonDelivery.Checked = .AssumeAttendanceAndLessonDelivery
            chkReplaceResourceWithAnyResourceType.Checked = .AllowAnyResourceTypeReplace
            chkAllowDuplicatePupilTuition.Checked = .AllowDuplicatePupilTuition
            cboAcademicYearStart.Value = .StartAcademicYearMonth

            txtConsentDate1Dsc.Text = .ConsentDate1Dsc
            txtConsentDate2Dsc.Text = .ConsentDate2Dsc
            txtConsentDate3Dsc.Text = .ConsentDate3Dsc
            txtConsentDate4Dsc.Text = .ConsentDate4Dsc
            txtFSMText.Text = .FSMText
            txtSchoolPrimaryContact.Text = .SchoolPrimaryContactText
            txtSchoolSecondaryContact.Text = .SchoolSecondaryContactText
            txtSchoolThirdContact.Text = .SchoolThirdContactText
            txtOrganisationPrimaryContact.Text = .OrganisationPrimaryContactText
            txtOrganisationSecondaryContact.Text = .OrganisationSecondaryContactText
            txtOrganisationThirdContact.Text = .OrganisationThirdContactText

            ' External pupil database
            chkExternalPupilDatabase.Checked = .ExternalPupilDatabase
            tcExternalDatabse.Enabled = .ExternalPupilDatabase
            optExternalDatasourceType1.Value = If(.ExternalPupilRedirectInternal, "I", "O")
            txtExternalPupilDNS1.Text = .ExternalPupilDSN
            txtExternalPupilUID1.Text = .ExternalPupilUID
            txtExternalPupilPWD1.Text = .ExternalPupilPWD
            txtExternalPupilView1.Text = .ExternalPupilView
            chkPupilDOBRequired.Checked = .ExternalPupilDOBRequired
            txtURL1.Text = .EPWebServiceURL
            txtProxyUrl.Text = .EPProxyURL
            txtProxyPort.Value = .EPProxyPort
            txtProxyUserName.Text = .EPProxyUserName
            txtProxyPassword.Text = .EPProxyPassword

            ' Field mapping
            txtEPLastName.Text = .EPLastName
            txtEPMiddleName.Text = .EPMiddleName
            txtEPFirstName.Text = .EPFirstName
            txtEPGender.Text = .EPGender
            txtEPMale.Text = .EPMale
            txtEPFemale.Text = .EPFemale
            txtEPAddressLine1.Text = .EPAddressLine1
            txtEPAddressLine2.Text = .EPAddressLine2
            txtEPTown.Text = .EPTown
            txtEPCounty.Text = .EPCounty
            txtEPCountry.Text = .EPCountry
            txtEPPostCode.Text = .EPPostCode
            txtEPParentTitle.Text = .EPParentTitle
            txtEPParentFirstName.Text = .EPParentFirstName
            txtEPParentMiddleName.Text = .EPParentMiddleName
            txtEPParentLastName.Text = .EPParentLastName
            txtEPParentHomeTelNo.Text = .EPParentHomeTelNo
            txtEPParentBusinessTelNo.Text = .EPParentBusinessTelNo
            txtEPParentMobileNo.Text = .EPParentMobileTelNo
            txtEPParentEmailAddress.Text = .EPParentEmailAddress
            txtEPDOB.Text = .EPDOB
            txtEPEthnicGroup.Text = .EPEthnicGroup
            txtEPSEN.Text = .EPSEN
            txtEPUPN.Text = .EPUPN
            txtEPLookedAfterChild.Text = .EPLookedAfterChild
            txtEPFreeSchoolMeals.Text = .EPFreeSchoolMeals
            txtEPCurrentSchoolDFESNo.Text = .EPCurrentSchoolDFENo
            txtEPCurrentSchoolStartDate.Text = .EPCurrentSchoolStartDate
        End With

        lblUseAllocHours.Enabled = chkUseAllocHours.Checked
        txtAllocHoursText.Enabled = chkUseAllocHours.Checked
    End Sub

    ''' <summary>
    ''' Every check box, text box and combo on the form marks the parameters modified.
    ''' </summary>
    Private Sub AddHandlers()
        For Each ctl As Control In AllControls(Me)
            If TypeOf ctl Is Infragistics.Win.UltraWinEditors.UltraCheckEditor Then
                AddHandler CType(ctl, Infragistics.Win.UltraWinEditors.UltraCheckEditor).CheckedChanged, AddressOf FormDataChanged
            ElseIf TypeOf ctl Is Infragistics.Win.UltraWinEditors.UltraTextEditor Then
                ' The test pupil name only drives Test Connection.
                If ctl IsNot txtTestPupilName Then AddHandler ctl.TextChanged, AddressOf FormDataChanged
            ElseIf TypeOf ctl Is Infragistics.Win.UltraWinEditors.UltraNumericEditor Then
                AddHandler CType(ctl, Infragistics.Win.UltraWinEditors.UltraNumericEditor).ValueChanged, AddressOf FormDataChanged
            ElseIf TypeOf ctl Is Infragistics.Win.UltraWinEditors.UltraComboEditor Then
                AddHandler CType(ctl, Infragistics.Win.UltraWinEditors.UltraComboEditor).ValueChanged, AddressOf FormDataChanged
            ElseIf TypeOf ctl Is Infragistics.Win.UltraWinEditors.UltraOptionSet Then
                AddHandler CType(ctl, Infragistics.Win.UltraWinEditors.UltraOptionSet).ValueChanged, AddressOf FormDataChanged
            End If
        Next
    End Sub

    Private Shared Iterator Function AllControls(ByVal Parent As Control) As IEnumerable(Of Control)
        For Each ctl As Control In Parent.Controls
            Yield ctl
            For Each child In AllControls(ctl)
                Yield child
            Next
        Next
    End Function

    Private Sub FormDataChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Modified = True
    End Sub

    Public Overrides Sub UpdateData()
        With m_tblParameterEducation
            .UseArea = chkUseArea.Checked
            .UseFaculty = chkUseFaculty.Checked
            .UseFunding = chkUseFunding.Checked
            .UseDepartment = chkUseDepartment.Checked
            .UseAllocHour = chkUseAllocHours.Checked
            .AllocHoursText = txtAllocHoursText.Text
            .UseBreaks = chkScheduleUseBreaks.Checked
            .UseTravel = chkScheduleUseTravel.Checked
            .UseTravelMileage = chkScheduleUseTravelMileage.Checked
            .UseResourceLocation = chkUseResourceLocation.Checked
            .UseScheduleStatus = chkUseScheduleStatus.Checked
            .UseSubscriptions = chkUseSubscriptions.Checked
            .UseEthnicGroups = chkUseEthnicGroups.Checked
            .UseGenres = chkUseGenres.Checked
            .UsePayscales = chkUsePayscales.Checked
            .UseTeacherContracts = chkUseTeacherContracts.Checked
            .UseCoachRoutes = chkUseCoachRoutes.Checked
            .UseActivityClassifications = chkUseActivityClassifications.Checked
            .UseActivityGroups = chkUseActivityGroups.Checked
            .UseSubjects = chkUseSubjects.Checked
            .UseSponsors = chkUseSponsors.Checked
            .UseRemissions = chkUseRemissions.Checked
            .UseSubsidies = chkUseSubsidies.Checked
            .UseResources = chkUseResouces.Checked
            .UseComplexProvisions = chkUseComplexProvisions.Checked
            .UseProvisionPupilCount = chkUseProvisionPupilCount.Checked
            .UseProvisionMaxSessions = chkUseProvisionMaxSessions.Checked
            .UseTeacherAdmissionLetters = chkUseTeacherAdmissionLetters.Checked
            .UseCourses = chkUseCourses.Checked
            .UseWaitingLists = chkUseWaitingList.Checked
            .UseApplications = chkUseApplications.Checked
            .LockScheduleAfterBilling = chkLockScheduleAfterBilling.Checked
            .UseDebtorSummary = chkUseDebtorSummary.Checked
            .HighlightPupilsWithDebtOnSchedule = chkHighlightPupilWIthDebtOnSchedule.Checked
            .AssumeAttendanceAndLessonDelivery = chkAssumeAttendanceAndLessonDelivery.Checked
            .AllowAnyResourceTypeReplace = chkReplaceResourceWithAnyResourceType.Checked
            .AllowDuplicatePupilTuition = chkAllowDuplicatePupilTuition.Checked
            If cboAcademicYearStart.Value IsNot Nothing Then .StartAcademicYearMonth = CByte(cboAcademicYearStart.Value)

            .ConsentDate1Dsc = txtConsentDate1Dsc.Text
            .ConsentDate2Dsc = txtConsentDate2Dsc.Text
            .ConsentDate3Dsc = txtConsentDate3Dsc.Text
            .ConsentDate4Dsc = txtConsentDate4Dsc.Text
            .FSMText = txtFSMText.Text
            .SchoolPrimaryContactText = txtSchoolPrimaryContact.Text
            .SchoolSecondaryContactText = txtSchoolSecondaryContact.Text
            .SchoolThirdContactText = txtSchoolThirdContact.Text
            .OrganisationPrimaryContactText = txtOrganisationPrimaryContact.Text
            .OrganisationSecondaryContactText = txtOrganisationSecondaryContact.Text
            .OrganisationThirdContactText = txtOrganisationThirdContact.Text

            .ExternalPupilDatabase = chkExternalPupilDatabase.Checked
            .ExternalPupilRedirectInternal = (CStr(optExternalDatasourceType1.Value) = "I")
            .ExternalPupilDSN = txtExternalPupilDNS1.Text
            .ExternalPupilUID = txtExternalPupilUID1.Text
            .ExternalPupilPWD = txtExternalPupilPWD1.Text
            .ExternalPupilView = txtExternalPupilView1.Text
            .ExternalPupilDOBRequired = chkPupilDOBRequired.Checked
            .EPWebServiceURL = txtURL1.Text
            .EPProxyURL = txtProxyUrl.Text
            If txtProxyPort.Value IsNot Nothing AndAlso IsNumeric(txtProxyPort.Value) Then .EPProxyPort = CInt(txtProxyPort.Value)
            .EPProxyUserName = txtProxyUserName.Text
            .EPProxyPassword = txtProxyPassword.Text

            .EPLastName = txtEPLastName.Text
            .EPMiddleName = txtEPMiddleName.Text
            .EPFirstName = txtEPFirstName.Text
            .EPGender = txtEPGender.Text
            .EPMale = txtEPMale.Text
            .EPFemale = txtEPFemale.Text
            .EPAddressLine1 = txtEPAddressLine1.Text
            .EPAddressLine2 = txtEPAddressLine2.Text
            .EPTown = txtEPTown.Text
            .EPCounty = txtEPCounty.Text
            .EPCountry = txtEPCountry.Text
            .EPPostCode = txtEPPostCode.Text
            .EPParentTitle = txtEPParentTitle.Text
            .EPParentFirstName = txtEPParentFirstName.Text
            .EPParentMiddleName = txtEPParentMiddleName.Text
            .EPParentLastName = txtEPParentLastName.Text
            .EPParentHomeTelNo = txtEPParentHomeTelNo.Text
            .EPParentBusinessTelNo = txtEPParentBusinessTelNo.Text
            .EPParentMobileTelNo = txtEPParentMobileNo.Text
            .EPParentEmailAddress = txtEPParentEmailAddress.Text
            .EPDOB = txtEPDOB.Text
            .EPEthnicGroup = txtEPEthnicGroup.Text
            .EPSEN = txtEPSEN.Text
            .EPUPN = txtEPUPN.Text
            .EPLookedAfterChild = txtEPLookedAfterChild.Text
            .EPFreeSchoolMeals = txtEPFreeSchoolMeals.Text
            .EPCurrentSchoolDFENo = txtEPCurrentSchoolDFESNo.Text
            .EPCurrentSchoolStartDate = txtEPCurrentSchoolStartDate.Text
        End With
    End Sub

    Public Overrides Function UpdateOK() As Boolean
        Try
            Using oParameterEducation As New ParameterEducation(Common.ConnectionKey)
                oParameterEducation.UpdateParameterEducation(UpdateContext, m_tblParameterEducation)
            End Using
            ' The cached row is dropped so the next read fetches the saved values.
            ParameterEducation.Refresh(Common.ConnectionKey)
            Common.DashboardConsole.updatemenu()
            Modified = False
            Return True
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try
    End Function

    Public Overrides Function ClearForm() As Boolean
        Try
            ' Reloads the stored record and discards any unsaved edits.
            ParameterEducation.Refresh(Common.ConnectionKey)
            m_tblParameterEducation = ParameterEducation.tblParameterEducation(Common.ConnectionKey)
            DisplayData()
            Modified = False
            Return True
        Catch
            Return False
        End Try
    End Function

End Class
