' Raises change notifications for the calculated "_Visible" properties of the configuration
' summary, so anything bound to them reads their values again after the underlying model changes.
' RefreshVisibility overrides the base hook, names each visibility property in turn, and then
' hands over to UserRefreshVisibility. No value is computed here. The notifications only prompt
' bindings to query the properties again.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Managers
Imports Tortenix.Xperios.Core.DataEnums

Partial Public Class Configuration_SelectSummaryViewModel
    Inherits ListItemBaseViewModel

    ''' <summary>
    ''' This method should be called in order to propogate 
    ''' property changed events, for calculated properties,
    ''' when something occurs in a model
    ''' </summary>
    Protected Overrides Sub RefreshVisibility()
        ' Property names are passed as plain strings, so the compiler cannot check them. If a
        ' visibility property is renamed, the matching string here must change too, or its binding
        ' stops updating without any error.
        RaisePropertyChanged("AllowCreditReallocation_Visible")
        ' The entries are kept in broadly alphabetical order of the setting name, which makes a
        ' missing or duplicated line easier to spot when a setting is added.
        RaisePropertyChanged("AllowNotCurrentlyAtSchool_Visible")
        RaisePropertyChanged("AllowTransactionDeletion_Visible")
        RaisePropertyChanged("ApplySiblingDiscountAcrossAll_Visible")
        RaisePropertyChanged("ApplySiblingDiscountAcrossGroupsAndTuition_Visible")
        RaisePropertyChanged("ApplySiblingDiscountAcrossTuition_Visible")
        RaisePropertyChanged("ApplySiblingDiscountToFirstSibling_Visible")
        RaisePropertyChanged("AutoGenerateRefunds_Visible")
        RaisePropertyChanged("BillSchoolsByFinancialYear_Visible")
        RaisePropertyChanged("BusinessName_Visible")
        RaisePropertyChanged("CalculateTeacherTravel_Visible")
        RaisePropertyChanged("CalculationOrder_Visible")
        RaisePropertyChanged("CountryCode_Visible")
        RaisePropertyChanged("CreditsRequireAuthorisation_Visible")
        RaisePropertyChanged("CultureCode_Visible")
        ' Each entry raises one notification. The order only decides which bound views are told
        ' first to read their values again; it does not change the values they get.
        RaisePropertyChanged("DDDayOfMonth_Visible")
        RaisePropertyChanged("DDFirstMonth_Visible")
        RaisePropertyChanged("EducationSystem_Visible")
        RaisePropertyChanged("EmailAddress_Visible")
        RaisePropertyChanged("EnquiryTelNo_Visible")
        RaisePropertyChanged("ExemptVATCode_Visible")
        RaisePropertyChanged("FinalInstallmentDue_Visible")
        RaisePropertyChanged("FinanceReplyEmailIndividual_Visible")
        RaisePropertyChanged("FinanceReplyEmailOrganisation_Visible")
        RaisePropertyChanged("FinancialYearStartMonth_Visible")
        RaisePropertyChanged("FromEmail_Visible")
        ' The FTP connection settings are notified one by one, and nothing here groups them. A new
        ' connection field needs its own line.
        RaisePropertyChanged("FTPHost_Visible")
        RaisePropertyChanged("FTPPassword_Visible")
        RaisePropertyChanged("FTPPort_Visible")
        RaisePropertyChanged("FTPUsername_Visible")
        RaisePropertyChanged("InstallmentOption_Visible")
        RaisePropertyChanged("Language_Visible")
        RaisePropertyChanged("Modules_Visible")
        RaisePropertyChanged("NoOfTerms_Visible")
        RaisePropertyChanged("ProcessAbsenceNotifications_Visible")
        RaisePropertyChanged("PublishCalendarContactCategory_Visible")
        ' Each pupil consent slot has a value visibility property and a label visibility property.
        ' Both must be raised, or a slot's caption and its setting can fall out of step in the
        ' view.
        RaisePropertyChanged("PupilConsent1_Visible")
        RaisePropertyChanged("PupilConsent1Label_Visible")
        RaisePropertyChanged("PupilConsent2_Visible")
        RaisePropertyChanged("PupilConsent2Label_Visible")
        RaisePropertyChanged("PupilConsent3_Visible")
        RaisePropertyChanged("PupilConsent3Label_Visible")
        RaisePropertyChanged("PupilConsent4_Visible")
        RaisePropertyChanged("PupilConsent4Label_Visible")
        RaisePropertyChanged("PupilConsent5_Visible")
        RaisePropertyChanged("PupilConsent5Label_Visible")
        RaisePropertyChanged("PupilConsent6_Visible")
        RaisePropertyChanged("PupilConsent6Label_Visible")
        RaisePropertyChanged("ReplyEmail_Visible")
        ' The consent request options follow the same one-line-per-property pattern. Adding a
        ' consent channel means adding its _Visible name here as well.
        RaisePropertyChanged("RequestConsentToEmailGiven_Visible")
        RaisePropertyChanged("RequestConsentToMailGiven_Visible")
        RaisePropertyChanged("RequestConsentToPhoneGiven_Visible")
        RaisePropertyChanged("RequestConsentToShareToPartners_Visible")
        RaisePropertyChanged("RequestConsentToSMSGiven_Visible")
        RaisePropertyChanged("SendEmailOnInvRecalc_Visible")
        RaisePropertyChanged("SendFeesAppliedEmailToIndividuals_Visible")
        RaisePropertyChanged("SendFeesAppliedEmailToOrganisation_Visible")
        RaisePropertyChanged("SendPaymentScheduleChangedEmail_Visible")
        RaisePropertyChanged("SiblingDiscount_Visible")
        RaisePropertyChanged("SiblingDiscountType_Visible")
        RaisePropertyChanged("SLARequireSigning_Visible")
        RaisePropertyChanged("SLASignRequestSubject_Visible")
        RaisePropertyChanged("StandardInvoiceHeading_Visible")
        RaisePropertyChanged("StartAcademicYearMonth_Visible")
        RaisePropertyChanged("StartSchoolAge_Visible")
        RaisePropertyChanged("StartSchoolYearMonth_Visible")
        RaisePropertyChanged("SwitchToNextYearMonthNo_Visible")
        RaisePropertyChanged("TelNo_Visible")
        RaisePropertyChanged("TermlySLAs_Visible")
        ' The Use... entries are notified whether or not the switch itself changed, so every bound
        ' control checks its visibility again on each refresh.
        RaisePropertyChanged("UseArea_Visible")
        RaisePropertyChanged("UseBursary_Visible")
        RaisePropertyChanged("UseCountry_Visible")
        RaisePropertyChanged("UseCreditReason_Visible")
        RaisePropertyChanged("UseDepartment_Visible")
        RaisePropertyChanged("UseEthnicGroups_Visible")
        RaisePropertyChanged("UseFaculty_Visible")
        RaisePropertyChanged("UseFSM_Visible")
        RaisePropertyChanged("UseFunding_Visible")
        RaisePropertyChanged("UseGenericEmailForSLA_Visible")
        RaisePropertyChanged("UseGenre_Visible")
        RaisePropertyChanged("UseGroups_Visible")
        RaisePropertyChanged("UseHasBeenInCare_Visible")
        RaisePropertyChanged("UseIsCarer_Visible")
        RaisePropertyChanged("UseLAC_Visible")
        RaisePropertyChanged("UseLocalAuthority_Visible")
        RaisePropertyChanged("UseNationality_Visible")
        RaisePropertyChanged("UsePronouns_Visible")
        RaisePropertyChanged("UsePupilExams_Visible")
        RaisePropertyChanged("UsePupilPremium_Visible")
        RaisePropertyChanged("UseRemission_Visible")
        RaisePropertyChanged("UsersDefaultToBusinessEmail_Visible")
        RaisePropertyChanged("UseSEN_Visible")
        RaisePropertyChanged("UseShareInfo_Visible")
        RaisePropertyChanged("UseSubsidy_Visible")
        RaisePropertyChanged("UseTeacherBreakAllowance_Visible")
        RaisePropertyChanged("UseTeacherContracts_Visible")
        RaisePropertyChanged("UseTeacherTravelAllowance_Visible")
        RaisePropertyChanged("UseVAT_Visible")
        RaisePropertyChanged("WriteOffLimit_Visible")
        ' The per-class hook runs last, after all the listed notifications. Any extra visibility
        ' properties it raises are therefore handled once the standard ones have been refreshed.
        UserRefreshVisibility()
    End Sub

End Class
