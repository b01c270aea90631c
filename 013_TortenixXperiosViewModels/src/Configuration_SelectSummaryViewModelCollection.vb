' Supplies a list view model of configuration summary rows and is compiled only when the _PXCLOUD
' symbol is not defined. A caller awaits GetItemsAsync, which fetches the rows through
' ConfigurationProxy.SelectSummaryAsync and passes the reply to LoadListAsync. On a successful
' reply, LoadListAsync optionally empties VmList, wraps each returned model in a
' Configuration_SelectSummaryViewModel created with this collection as its first argument, and
' awaits each item's data load in turn. Whatever the reply, it then refreshes the list with the
' first record made current. Add builds one such item from a model the caller already holds. The
' _ColLabel properties supply column headings, each preferring a user-defined label and otherwise
' asking XperiosLanguage for a string.
#If Not _PXCLOUD Then
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models


#Region "Collections"

''' <summary>
''' One instance backs a list of configuration summary rows. Its items are
''' Configuration_SelectSummaryViewModel objects, each built around one
''' Configuration_SelectSummaryModel.
''' </summary>
Public Class Configuration_SelectSummaryViewModelCollection
    Inherits ListBaseViewModelCollection(Of Global.Tortenix.Xperios.ViewModels.Configuration_SelectSummaryViewModel)

    ''' <summary>
    ''' Used when the collection stands alone. It links no root or parent view model, so those stay
    ''' as the base constructor leaves them.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Only this constructor writes IsDependancyViewModel. The other constructor leaves it at
        ' the base default.
        Me.IsDependancyViewModel = False
        ' Called last, so the flag above is already set when initialisation runs.
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Used when the collection sits inside another view model. Both links are stored before
    ''' initialisation so they are in place when InitialiseViewModel runs.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel)
        MyBase.New()
        ' The root is set through a method call, while the parent is assigned directly to a
        ' property on the next line.
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        ' Only this constructor writes ComplexViewModel. The parameterless one leaves it at the
        ' base default.
        Me.ComplexViewModel = False
        ' Runs after the root, the parent and the flag are all set, matching the order in the
        ' parameterless constructor.
        Me.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Add a new Configuration_SelectSummaryViewModel to the collection property for a Complex ViewModel using the Configuration_SelectSummaryModel
    ''' </summary>
    ''' <param name="Configuration_SelectSummaryModel"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Add(ByVal Configuration_SelectSummaryModel As Global.Tortenix.Xperios.Models.Configuration_SelectSummaryModel) As Global.Tortenix.Xperios.ViewModels.Configuration_SelectSummaryViewModel
        ' The collection and True go to the item's constructor, and ItemModel is set by the object
        ' initialiser after that constructor has run. Nothing here adds the item to VmList
        ' directly, and unlike LoadListAsync this path does not call InitialiseDataloadAsync. The
        ' new view model is returned to the caller.
        Return New Global.Tortenix.Xperios.ViewModels.Configuration_SelectSummaryViewModel(Me, True) With {.ItemModel = Configuration_SelectSummaryModel}
    End Function

#Region "Column Labels"

    ''' <summary>
    ''' Every heading below follows one pattern. A label found through UserGetLabelDsc wins,
    ''' otherwise XperiosLanguage.GetLanguageString is asked. The key is the property name without
    ''' _ColLabel, so this property uses "AllowCreditReallocation".
    ''' </summary>
    Public ReadOnly Property AllowCreditReallocation_ColLabel() As String
        Get
            ' Starting from an empty string gives result a defined value before it is handed to
            ' UserGetLabelDsc.
            Dim result As String = ""
            ' When UserGetLabelDsc returns True, result is returned as it stands after the call
            ' and no language lookup is made. Only a False return reaches the next line.
            If Not Me.UserGetLabelDsc("AllowCreditReallocation", result) Then
                ' The second argument spells the key out as separate words, here "Allow Credit
                ' Reallocation" for "AllowCreditReallocation".
                result = XperiosLanguage.GetLanguageString("AllowCreditReallocation", "Allow Credit Reallocation")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Key "AllowNotCurrentlyAtSchool". The same key goes to UserGetLabelDsc and to
    ''' GetLanguageString, so a user label and a language string are found under one name.
    ''' </summary>
    Public ReadOnly Property AllowNotCurrentlyAtSchool_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("AllowNotCurrentlyAtSchool", result) Then
                result = XperiosLanguage.GetLanguageString("AllowNotCurrentlyAtSchool", "Allow Not Currently At School")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property AllowTransactionDeletion_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("AllowTransactionDeletion", result) Then
                result = XperiosLanguage.GetLanguageString("AllowTransactionDeletion", "Allow Transaction Deletion")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The ApplySiblingDiscount headings share one prefix and differ only in the suffix of their
    ''' keys, such as AcrossAll, AcrossTuition and ToFirstSibling. Each must keep its own key to
    ''' stay distinct.
    ''' </summary>
    Public ReadOnly Property ApplySiblingDiscountAcrossAll_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ApplySiblingDiscountAcrossAll", result) Then
                result = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossAll", "Apply Sibling Discount Across All")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ApplySiblingDiscountAcrossGroupsAndTuition_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ApplySiblingDiscountAcrossGroupsAndTuition", result) Then
                result = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossGroupsAndTuition", "Apply Sibling Discount Across Groups And Tuition")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ApplySiblingDiscountAcrossTuition_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ApplySiblingDiscountAcrossTuition", result) Then
                result = XperiosLanguage.GetLanguageString("ApplySiblingDiscountAcrossTuition", "Apply Sibling Discount Across Tuition")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ApplySiblingDiscountToFirstSibling_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ApplySiblingDiscountToFirstSibling", result) Then
                result = XperiosLanguage.GetLanguageString("ApplySiblingDiscountToFirstSibling", "Apply Sibling Discount To First Sibling")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property AutoGenerateRefunds_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("AutoGenerateRefunds", result) Then
                result = XperiosLanguage.GetLanguageString("AutoGenerateRefunds", "Auto Generate Refunds")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Key "BillSchoolsByFinancialYear", with text "Bill Schools By Financial Year". A space goes
    ''' before each capital that follows a lowercase letter.
    ''' </summary>
    Public ReadOnly Property BillSchoolsByFinancialYear_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("BillSchoolsByFinancialYear", result) Then
                result = XperiosLanguage.GetLanguageString("BillSchoolsByFinancialYear", "Bill Schools By Financial Year")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Key "BusinessName". Renaming this property without renaming the literal keys keeps the old
    ''' lookup, because the keys are string literals and not derived from the property name.
    ''' </summary>
    Public ReadOnly Property BusinessName_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("BusinessName", result) Then
                result = XperiosLanguage.GetLanguageString("BusinessName", "Business Name")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property CalculateTeacherTravel_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("CalculateTeacherTravel", result) Then
                result = XperiosLanguage.GetLanguageString("CalculateTeacherTravel", "Calculate Teacher Travel")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property CalculationOrder_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("CalculationOrder", result) Then
                result = XperiosLanguage.GetLanguageString("CalculationOrder", "Calculation Order")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property CountryCode_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("CountryCode", result) Then
                result = XperiosLanguage.GetLanguageString("CountryCode", "Country Code")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property CreditsRequireAuthorisation_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("CreditsRequireAuthorisation", result) Then
                result = XperiosLanguage.GetLanguageString("CreditsRequireAuthorisation", "Credits Require Authorisation")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property CultureCode_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("CultureCode", result) Then
                result = XperiosLanguage.GetLanguageString("CultureCode", "Culture Code")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' In the text a space appears only where a lowercase letter meets a capital. "DDDayOfMonth"
    ''' becomes "DDDay Of Month" because the run "DDD" contains no lowercase letter.
    ''' </summary>
    Public ReadOnly Property DDDayOfMonth_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("DDDayOfMonth", result) Then
                result = XperiosLanguage.GetLanguageString("DDDayOfMonth", "DDDay Of Month")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Same rule as above: "DDFirstMonth" gives "DDFirst Month", with the leading capitals left
    ''' joined to "First".
    ''' </summary>
    Public ReadOnly Property DDFirstMonth_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("DDFirstMonth", result) Then
                result = XperiosLanguage.GetLanguageString("DDFirstMonth", "DDFirst Month")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property EducationSystem_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("EducationSystem", result) Then
                result = XperiosLanguage.GetLanguageString("EducationSystem", "Education System")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property EmailAddress_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("EmailAddress", result) Then
                result = XperiosLanguage.GetLanguageString("EmailAddress", "Email Address")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property EnquiryTelNo_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("EnquiryTelNo", result) Then
                result = XperiosLanguage.GetLanguageString("EnquiryTelNo", "Enquiry Tel No")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' The run of capitals "VATC" has no lowercase letter inside it, so "ExemptVATCode" gives
    ''' "Exempt VATCode" rather than splitting before "Code".
    ''' </summary>
    Public ReadOnly Property ExemptVATCode_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ExemptVATCode", result) Then
                result = XperiosLanguage.GetLanguageString("ExemptVATCode", "Exempt VATCode")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property FinalInstallmentDue_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("FinalInstallmentDue", result) Then
                result = XperiosLanguage.GetLanguageString("FinalInstallmentDue", "Final Installment Due")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property FinanceReplyEmailIndividual_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("FinanceReplyEmailIndividual", result) Then
                result = XperiosLanguage.GetLanguageString("FinanceReplyEmailIndividual", "Finance Reply Email Individual")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property FinanceReplyEmailOrganisation_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("FinanceReplyEmailOrganisation", result) Then
                result = XperiosLanguage.GetLanguageString("FinanceReplyEmailOrganisation", "Finance Reply Email Organisation")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property FinancialYearStartMonth_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("FinancialYearStartMonth", result) Then
                result = XperiosLanguage.GetLanguageString("FinancialYearStartMonth", "Financial Year Start Month")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Properties appear in case-insensitive alphabetical order of their keys, so "FromEmail" comes
    ''' before "FTPHost" because "fr" sorts before "ft".
    ''' </summary>
    Public ReadOnly Property FromEmail_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("FromEmail", result) Then
                result = XperiosLanguage.GetLanguageString("FromEmail", "From Email")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Here no capital follows a lowercase letter, so the text "FTPHost" is identical to the key.
    ''' </summary>
    Public ReadOnly Property FTPHost_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("FTPHost", result) Then
                result = XperiosLanguage.GetLanguageString("FTPHost", "FTPHost")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Supplies only the column heading text. No configuration value is read or returned by this
    ''' property.
    ''' </summary>
    Public ReadOnly Property FTPPassword_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("FTPPassword", result) Then
                result = XperiosLanguage.GetLanguageString("FTPPassword", "FTPPassword")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Like the other FTP keys, "FTPPort" is passed unchanged as its own text.
    ''' </summary>
    Public ReadOnly Property FTPPort_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("FTPPort", result) Then
                result = XperiosLanguage.GetLanguageString("FTPPort", "FTPPort")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property FTPUsername_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("FTPUsername", result) Then
                result = XperiosLanguage.GetLanguageString("FTPUsername", "FTPUsername")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property InstallmentOption_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("InstallmentOption", result) Then
                result = XperiosLanguage.GetLanguageString("InstallmentOption", "Installment Option")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Single-word keys such as "Language" also pass the same string twice, since there is no
    ''' boundary to split.
    ''' </summary>
    Public ReadOnly Property Language_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Language", result) Then
                result = XperiosLanguage.GetLanguageString("Language", "Language")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property Modules_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("Modules", result) Then
                result = XperiosLanguage.GetLanguageString("Modules", "Modules")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Key "NoOfTerms" gives "No Of Terms". The lowercase "o" before "O" and the "f" before "T"
    ''' each produce a space.
    ''' </summary>
    Public ReadOnly Property NoOfTerms_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("NoOfTerms", result) Then
                result = XperiosLanguage.GetLanguageString("NoOfTerms", "No Of Terms")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property ProcessAbsenceNotifications_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ProcessAbsenceNotifications", result) Then
                result = XperiosLanguage.GetLanguageString("ProcessAbsenceNotifications", "Process Absence Notifications")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PublishCalendarContactCategory_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("PublishCalendarContactCategory", result) Then
                result = XperiosLanguage.GetLanguageString("PublishCalendarContactCategory", "Publish Calendar Contact Category")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' A digit after a letter also gets a space in the text, so "PupilConsent1" reads "Pupil
    ''' Consent 1". The six numbered consent keys each have a heading here.
    ''' </summary>
    Public ReadOnly Property PupilConsent1_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("PupilConsent1", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent1", "Pupil Consent 1")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Each numbered consent key has a companion key ending in "Label", such as
    ''' "PupilConsent1Label". The two headings are separate lookups and do not share a result.
    ''' </summary>
    Public ReadOnly Property PupilConsent1Label_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("PupilConsent1Label", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent1Label", "Pupil Consent 1 Label")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Second numbered consent key. The digit is part of the key, so "PupilConsent2" and
    ''' "PupilConsent2Label" are looked up independently.
    ''' </summary>
    Public ReadOnly Property PupilConsent2_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("PupilConsent2", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent2", "Pupil Consent 2")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilConsent2Label_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("PupilConsent2Label", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent2Label", "Pupil Consent 2 Label")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilConsent3_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("PupilConsent3", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent3", "Pupil Consent 3")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilConsent3Label_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("PupilConsent3Label", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent3Label", "Pupil Consent 3 Label")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilConsent4_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("PupilConsent4", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent4", "Pupil Consent 4")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilConsent4Label_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("PupilConsent4Label", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent4Label", "Pupil Consent 4 Label")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilConsent5_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("PupilConsent5", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent5", "Pupil Consent 5")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Last of the numbered label keys. Adding a seventh consent column would need both a
    ''' "PupilConsent7" and a "PupilConsent7Label" property written the same way.
    ''' </summary>
    Public ReadOnly Property PupilConsent5Label_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("PupilConsent5Label", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent5Label", "Pupil Consent 5 Label")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("PupilConsent6", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent6", "Pupil Consent 6")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property PupilConsent6Label_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("PupilConsent6Label", result) Then
                result = XperiosLanguage.GetLanguageString("PupilConsent6Label", "Pupil Consent 6 Label")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Key "ReplyEmail" is distinct from "FinanceReplyEmailIndividual" and
    ''' "FinanceReplyEmailOrganisation", which have their own headings above.
    ''' </summary>
    Public ReadOnly Property ReplyEmail_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("ReplyEmail", result) Then
                result = XperiosLanguage.GetLanguageString("ReplyEmail", "Reply Email")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property RequestConsentToEmailGiven_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("RequestConsentToEmailGiven", result) Then
                result = XperiosLanguage.GetLanguageString("RequestConsentToEmailGiven", "Request Consent To Email Given")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property RequestConsentToMailGiven_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("RequestConsentToMailGiven", result) Then
                result = XperiosLanguage.GetLanguageString("RequestConsentToMailGiven", "Request Consent To Mail Given")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property RequestConsentToPhoneGiven_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("RequestConsentToPhoneGiven", result) Then
                result = XperiosLanguage.GetLanguageString("RequestConsentToPhoneGiven", "Request Consent To Phone Given")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property RequestConsentToShareToPartners_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("RequestConsentToShareToPartners", result) Then
                result = XperiosLanguage.GetLanguageString("RequestConsentToShareToPartners", "Request Consent To Share To Partners")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' "SMSGiven" stays joined in the text "Request Consent To SMSGiven" because no lowercase
    ''' letter sits between "SMS" and "Given".
    ''' </summary>
    Public ReadOnly Property RequestConsentToSMSGiven_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("RequestConsentToSMSGiven", result) Then
                result = XperiosLanguage.GetLanguageString("RequestConsentToSMSGiven", "Request Consent To SMSGiven")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Key "SendEmailOnInvRecalc" gives "Send Email On Inv Recalc", splitting before "Inv" and
    ''' before "Recalc".
    ''' </summary>
    Public ReadOnly Property SendEmailOnInvRecalc_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("SendEmailOnInvRecalc", result) Then
                result = XperiosLanguage.GetLanguageString("SendEmailOnInvRecalc", "Send Email On Inv Recalc")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SendFeesAppliedEmailToIndividuals_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("SendFeesAppliedEmailToIndividuals", result) Then
                result = XperiosLanguage.GetLanguageString("SendFeesAppliedEmailToIndividuals", "Send Fees Applied Email To Individuals")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SendFeesAppliedEmailToOrganisation_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("SendFeesAppliedEmailToOrganisation", result) Then
                result = XperiosLanguage.GetLanguageString("SendFeesAppliedEmailToOrganisation", "Send Fees Applied Email To Organisation")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SendPaymentScheduleChangedEmail_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("SendPaymentScheduleChangedEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendPaymentScheduleChangedEmail", "Send Payment Schedule Changed Email")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SiblingDiscount_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("SiblingDiscount", result) Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscount", "Sibling Discount")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SiblingDiscountType_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("SiblingDiscountType", result) Then
                result = XperiosLanguage.GetLanguageString("SiblingDiscountType", "Sibling Discount Type")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' As with other leading capitals, "SLARequireSigning" gives "SLARequire Signing".
    ''' </summary>
    Public ReadOnly Property SLARequireSigning_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("SLARequireSigning", result) Then
                result = XperiosLanguage.GetLanguageString("SLARequireSigning", "SLARequire Signing")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' "SLASignRequestSubject" splits only after "Sign" and "Request", giving "SLASign Request
    ''' Subject".
    ''' </summary>
    Public ReadOnly Property SLASignRequestSubject_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("SLASignRequestSubject", result) Then
                result = XperiosLanguage.GetLanguageString("SLASignRequestSubject", "SLASign Request Subject")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property StandardInvoiceHeading_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("StandardInvoiceHeading", result) Then
                result = XperiosLanguage.GetLanguageString("StandardInvoiceHeading", "Standard Invoice Heading")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property StartAcademicYearMonth_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("StartAcademicYearMonth", result) Then
                result = XperiosLanguage.GetLanguageString("StartAcademicYearMonth", "Start Academic Year Month")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property StartSchoolAge_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("StartSchoolAge", result) Then
                result = XperiosLanguage.GetLanguageString("StartSchoolAge", "Start School Age")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property StartSchoolYearMonth_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("StartSchoolYearMonth", result) Then
                result = XperiosLanguage.GetLanguageString("StartSchoolYearMonth", "Start School Year Month")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property SwitchToNextYearMonthNo_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("SwitchToNextYearMonthNo", result) Then
                result = XperiosLanguage.GetLanguageString("SwitchToNextYearMonthNo", "Switch To Next Year Month No")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property TelNo_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TelNo", result) Then
                result = XperiosLanguage.GetLanguageString("TelNo", "Tel No")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Here the capitals follow a lowercase "y", so "TermlySLAs" does get a space and reads "Termly
    ''' SLAs".
    ''' </summary>
    Public ReadOnly Property TermlySLAs_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("TermlySLAs", result) Then
                result = XperiosLanguage.GetLanguageString("TermlySLAs", "Termly SLAs")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseArea_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseArea", result) Then
                result = XperiosLanguage.GetLanguageString("UseArea", "Use Area")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseBursary_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseBursary", result) Then
                result = XperiosLanguage.GetLanguageString("UseBursary", "Use Bursary")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseCountry_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseCountry", result) Then
                result = XperiosLanguage.GetLanguageString("UseCountry", "Use Country")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseCreditReason_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseCreditReason", result) Then
                result = XperiosLanguage.GetLanguageString("UseCreditReason", "Use Credit Reason")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseDepartment_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseDepartment", result) Then
                result = XperiosLanguage.GetLanguageString("UseDepartment", "Use Department")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseEthnicGroups_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseEthnicGroups", result) Then
                result = XperiosLanguage.GetLanguageString("UseEthnicGroups", "Use Ethnic Groups")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseFaculty_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseFaculty", result) Then
                result = XperiosLanguage.GetLanguageString("UseFaculty", "Use Faculty")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' A space falls between "Use" and "FSM", and the trailing capitals stay together, giving "Use
    ''' FSM".
    ''' </summary>
    Public ReadOnly Property UseFSM_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseFSM", result) Then
                result = XperiosLanguage.GetLanguageString("UseFSM", "Use FSM")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseFunding_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseFunding", result) Then
                result = XperiosLanguage.GetLanguageString("UseFunding", "Use Funding")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseGenericEmailForSLA_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseGenericEmailForSLA", result) Then
                result = XperiosLanguage.GetLanguageString("UseGenericEmailForSLA", "Use Generic Email For SLA")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseGenre_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseGenre", result) Then
                result = XperiosLanguage.GetLanguageString("UseGenre", "Use Genre")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseGroups_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseGroups", result) Then
                result = XperiosLanguage.GetLanguageString("UseGroups", "Use Groups")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseHasBeenInCare_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseHasBeenInCare", result) Then
                result = XperiosLanguage.GetLanguageString("UseHasBeenInCare", "Use Has Been In Care")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseIsCarer_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseIsCarer", result) Then
                result = XperiosLanguage.GetLanguageString("UseIsCarer", "Use Is Carer")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Key "UseLAC" follows the same rule and gives "Use LAC".
    ''' </summary>
    Public ReadOnly Property UseLAC_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseLAC", result) Then
                result = XperiosLanguage.GetLanguageString("UseLAC", "Use LAC")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseLocalAuthority_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseLocalAuthority", result) Then
                result = XperiosLanguage.GetLanguageString("UseLocalAuthority", "Use Local Authority")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseNationality_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseNationality", result) Then
                result = XperiosLanguage.GetLanguageString("UseNationality", "Use Nationality")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UsePronouns_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UsePronouns", result) Then
                result = XperiosLanguage.GetLanguageString("UsePronouns", "Use Pronouns")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UsePupilExams_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UsePupilExams", result) Then
                result = XperiosLanguage.GetLanguageString("UsePupilExams", "Use Pupil Exams")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UsePupilPremium_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UsePupilPremium", result) Then
                result = XperiosLanguage.GetLanguageString("UsePupilPremium", "Use Pupil Premium")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseRemission_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseRemission", result) Then
                result = XperiosLanguage.GetLanguageString("UseRemission", "Use Remission")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Case-insensitive ordering places "UsersDefaultToBusinessEmail" between "UseRemission" and
    ''' "UseSEN". Ordinal ordering would put it after "UseSEN".
    ''' </summary>
    Public ReadOnly Property UsersDefaultToBusinessEmail_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UsersDefaultToBusinessEmail", result) Then
                result = XperiosLanguage.GetLanguageString("UsersDefaultToBusinessEmail", "Users Default To Business Email")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Key "UseSEN" gives "Use SEN". A user label under "UseSEN" overrides this text.
    ''' </summary>
    Public ReadOnly Property UseSEN_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseSEN", result) Then
                result = XperiosLanguage.GetLanguageString("UseSEN", "Use SEN")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseShareInfo_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseShareInfo", result) Then
                result = XperiosLanguage.GetLanguageString("UseShareInfo", "Use Share Info")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseSubsidy_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseSubsidy", result) Then
                result = XperiosLanguage.GetLanguageString("UseSubsidy", "Use Subsidy")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseTeacherBreakAllowance_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseTeacherBreakAllowance", result) Then
                result = XperiosLanguage.GetLanguageString("UseTeacherBreakAllowance", "Use Teacher Break Allowance")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseTeacherContracts_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseTeacherContracts", result) Then
                result = XperiosLanguage.GetLanguageString("UseTeacherContracts", "Use Teacher Contracts")
            End If
            Return result
        End Get
    End Property
    Public ReadOnly Property UseTeacherTravelAllowance_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseTeacherTravelAllowance", result) Then
                result = XperiosLanguage.GetLanguageString("UseTeacherTravelAllowance", "Use Teacher Travel Allowance")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Key "UseVAT" gives "Use VAT". Compare "ExemptVATCode", where the capitals run into the next
    ''' word.
    ''' </summary>
    Public ReadOnly Property UseVAT_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("UseVAT", result) Then
                result = XperiosLanguage.GetLanguageString("UseVAT", "Use VAT")
            End If
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Last heading. Its key "WriteOffLimit" gives "Write Off Limit", with each capital after a
    ''' lowercase letter starting a new word.
    ''' </summary>
    Public ReadOnly Property WriteOffLimit_ColLabel() As String
        Get
            Dim result As String = ""
            If Not Me.UserGetLabelDsc("WriteOffLimit", result) Then
                result = XperiosLanguage.GetLanguageString("WriteOffLimit", "Write Off Limit")
            End If
            Return result
        End Get
    End Property

#End Region

    ''' <summary>
    ''' This asynchronous function retrieves the list of Configuration_SelectSummaryModels from the server, then optionally clears the existing list items and loads a viewmodel around each returned model, adding it to the collection once loaded.
    ''' </summary>
    ''' <param name="ClearList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetItemsAsync(Optional ByVal ClearList As Boolean = False) As Task(Of Global.Tortenix.Xperios.Core.ServerModelListReplyContext(Of Global.Tortenix.Xperios.Models.Configuration_SelectSummaryModel))
        ' A new proxy is built on each call from Me.UseMaster and False. The awaited reply carries
        ' both a Success flag and the model list.
        Dim ServerReply = Await New Global.Tortenix.Xperios.DataProxy.ConfigurationProxy(Me.UseMaster, False).SelectSummaryAsync()
        ' Loading is awaited before returning, so when the caller resumes, every returned model
        ' has already been wrapped and given its data load.
        Await Me.LoadListAsync(ServerReply, ClearList)
        ' The raw reply goes back unchanged, so a caller can inspect Success after the list has
        ' been updated or left alone.
        Return ServerReply
    End Function

    ''' <summary>
    ''' Shared by GetItemsAsync. It changes VmList only on success, but it always refreshes the list
    ''' at the end.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As Global.Tortenix.Xperios.Core.ServerModelListReplyContext(Of Global.Tortenix.Xperios.Models.Configuration_SelectSummaryModel), ByVal ClearList As Boolean) As Task
        ' On a failed reply the list is not cleared, even when ClearList is True, so the items
        ' already shown remain.
        If ServerReply.Success Then
            ' With ClearList False, existing entries stay and new view models are created
            ' alongside them. Repeated calls can therefore build items for the same server rows
            ' again.
            If ClearList Then Me.VmList.Clear()

            ' A successful reply with an empty ModelList skips the loop. With ClearList True this
            ' leaves VmList empty, and the change notification below still fires.
            For Each aModel In ServerReply.ModelList
                ' Each item is created with this collection as its first argument, gets its model
                ' through ItemModel, and then has InitialiseDataloadAsync awaited. Loads run one
                ' after another in server order, never in parallel.
                Await New Global.Tortenix.Xperios.ViewModels.Configuration_SelectSummaryViewModel(Me, True) With {.ItemModel = aModel}.InitialiseDataloadAsync()
            Next
            ' One notification is raised after the whole loop, not one per item. Bindings
            ' therefore see VmList change once, after every load has finished.
            Me.RaisePropertyChanged(NameOf(Me.VmList))
        End If
        ' Runs whether or not the reply succeeded, with SCR_SetCurrentFirst, so the list is
        ' refreshed and set to its first record after either outcome.
        Me.RefreshCollectionList(Global.Tortenix.Xperios.Core.DataEnums.SetCurrentRecordEnum.SCR_SetCurrentFirst)
    End Function

End Class

#End Region
#End If
