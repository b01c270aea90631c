' Decides, from a property name, whether the configuration screen should show or hide that field,
' using other settings on this view model and, for payment fields, the linked customer view
' model's payment provider and federation flag. Most rules form dependency chains: a master
' setting such as the sibling discount type, installment option, education mode or a consent flag
' gates the fields that only matter when it is on. Where no rule applies, the result is
' Notspecified rather than Show. PaymentProviderChanged raises change notifications for the
' "_Visible" names of several provider-dependent fields so that their visibility is read again
' after the customer's provider changes.
Imports System.ComponentModel.DataAnnotations
Imports Microsoft.VisualBasic
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client.Services
Imports Tortenix.Xperios.ViewModels.ConfigurationViewModel.FinancialStatementOption

Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' Each branch is a pure read of current state, so results change only when the settings they
    ''' read change. Unlisted names fall to Notspecified, leaving the outcome to whatever handles
    ''' that value.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName

            ' These two are hidden unconditionally, whatever the other settings are.
            Case "DatabaseMajor", "DatabaseMinor"
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            Case "SiblingDiscountValue",
                 "ApplySiblingDiscountToFirstSibling",
                 "ApplySiblingDiscountAcrossAll"
                ' A sibling discount type of "N" hides the value and the two top-level scope
                ' options. Any other type code shows them.
                Return If(SiblingDiscountType = "N", Core.TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show)

            Case "ApplySiblingDiscountAcrossGroupsAndTuition"
                ' This is the second level of the scope chain. It is hidden when there is no
                ' discount, or when "across all" is already set, because that broader option
                ' already covers it.
                Return If(SiblingDiscountType = "N" OrElse ApplySiblingDiscountAcrossAll = True, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show)

            Case "ApplySiblingDiscountAcrossGroups",
                 "ApplySiblingDiscountAcrossTuition",
                 "ApplySiblingDiscountsAcrossResources"
                ' This is the third level of the scope chain, hidden if any broader option above
                ' it applies. For example, type "P" with across-all False and groups-and-tuition
                ' True gives Hide, while both False gives Show.
                Return If(SiblingDiscountType = "N" OrElse ApplySiblingDiscountAcrossAll = True OrElse ApplySiblingDiscountAcrossGroupsAndTuition = True, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide, TortenixCoreEnums.CheckVisibilityEnum.Show)

            Case "UseFSM",
                 "UseLAC",
                 "UseSEN",
                 "UsePupilSchools",
                 "UsePupilExams",
                 "UseShareInfo",
                 "EducationSystem",
                 "AllowNotCurrentlyAtSchool"
                ' Education mode 2 hides the whole set of pupil and school fields. Every other
                ' mode shows them.
                Return If(EducationMode = 2, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide, Core.TortenixCoreEnums.CheckVisibilityEnum.Show)

            Case "ChildResponsibilityAge"
                ' Needs both a mode other than 2 and UseShareInfo switched on. Either condition
                ' alone hides the field.
                Return If(EducationMode = 2 OrElse UseShareInfo = False, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide, Core.TortenixCoreEnums.CheckVisibilityEnum.Show)

            Case "GiftAidAgreeText", "GiftAidDisagreeText"
                Return If(UseGiftAid = True, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "DDFirstMonth", "DDDayOfMonth", "DDMandateFormLink"
                ' The direct debit fields appear only for payment provider 9. A missing customer
                ' view model short-circuits to Hide before the provider is read.
                Return If(Customerviewmodel IsNot Nothing AndAlso Customerviewmodel.PaymentProvider = 9, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "PaymentInfo"
                ' Shown only when the customer's provider is 0. It is also hidden if there is no
                ' customer view model.
                Return If(Customerviewmodel IsNot Nothing AndAlso Customerviewmodel.PaymentProvider = 0, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "CurrentPayclaimPeriodEnds", "PayClaimIncludeMonths", "ShowIncomeOnPayClaim"
                ' Pay claim details matter only while pay claims are managed.
                Return If(ManagePayClaims = True, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "ExemptVATCode"
                Return If(UseVAT = True, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            ' The six consent blocks that follow share one pattern. The label, question and
            ' service type follow the consent flag, the category group depends on the service
            ' type, and the adult option depends on the education mode.
            Case "PupilConsent1Label", "PupilConsent1Question", "PupilConsent1ServiceType"
                Return If(PupilConsent1 = True, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "PupilConsent1ServiceTypeCategoryGroup"
                ' The category group is offered only while consent is on and no service type has
                ' been picked. Choosing a service type hides it.
                Return If(PupilConsent1 = True AndAlso PupilConsent1ServiceType Is Nothing, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "PupilConsent1IncludeAdult"
                ' Education mode 3 hides the adult option even when the consent is switched on.
                Return If(EducationMode <> 3 AndAlso Me.PupilConsent1 = True, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "PupilConsent2Label", "PupilConsent2Question", "PupilConsent2ServiceType"
                Return If(PupilConsent2 = True, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "PupilConsent2ServiceTypeCategoryGroup"
                Return If(PupilConsent2 = True AndAlso PupilConsent2ServiceType Is Nothing, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "PupilConsent2IncludeAdult"
                Return If(EducationMode <> 3 AndAlso Me.PupilConsent2 = True, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "PupilConsent3Label", "PupilConsent3Question", "PupilConsent3ServiceType"
                Return If(PupilConsent3 = True, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "PupilConsent3ServiceTypeCategoryGroup"
                Return If(PupilConsent3 = True AndAlso PupilConsent3ServiceType Is Nothing, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "PupilConsent3IncludeAdult"
                Return If(EducationMode <> 3 AndAlso Me.PupilConsent3 = True, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "PupilConsent4Label", "PupilConsent4Question", "PupilConsent4ServiceType"
                Return If(PupilConsent4 = True, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "PupilConsent4ServiceTypeCategoryGroup"
                Return If(PupilConsent4 = True AndAlso PupilConsent4ServiceType Is Nothing, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "PupilConsent4IncludeAdult"
                Return If(EducationMode <> 3 AndAlso Me.PupilConsent4 = True, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "PupilConsent5Label", "PupilConsent5Question", "PupilConsent5ServiceType"
                Return If(PupilConsent5 = True, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "PupilConsent5ServiceTypeCategoryGroup"
                Return If(PupilConsent5 = True AndAlso PupilConsent5ServiceType Is Nothing, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "PupilConsent5IncludeAdult"
                Return If(EducationMode <> 3 AndAlso Me.PupilConsent5 = True, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "PupilConsent6Label", "PupilConsent6Question", "PupilConsent6ServiceType"
                Return If(PupilConsent6 = True, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "PupilConsent6ServiceTypeCategoryGroup"
                Return If(PupilConsent6 = True AndAlso PupilConsent6ServiceType Is Nothing, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "PupilConsent6IncludeAdult"
                Return If(EducationMode <> 3 AndAlso Me.PupilConsent6 = True, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "RequestBookerIsJnrPupil"
                ' Shown for every education mode except 2, mirroring the pupil field rule above.
                Return If(EducationMode <> 2, Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "FinalInstallmentDue"
                ' The final installment date is hidden only for option "N". Every other
                ' installment code shows it.
                Return If(InstallmentOption = "N", Core.TortenixCoreEnums.CheckVisibilityEnum.Hide, Core.TortenixCoreEnums.CheckVisibilityEnum.Show)

            Case "TermlyAdvancePaymentDays"
                ' "B" enables both the termly and the monthly advance-day settings, so each of
                ' those checks accepts its own code or "B". Here "T" or "B" gives Show.
                Return If(InstallmentOption = "T" Or InstallmentOption = "B", Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)

            Case "MonthlyAdvancePaymentDays"
                ' Shown for "M" or "B", as is the monthly installment cap below.
                Return If(InstallmentOption = "M" Or InstallmentOption = "B", Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "MaxNumberOfMonthlyInstallments"
                Return If(InstallmentOption = "M" Or InstallmentOption = "B", Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "AllowSchoolConnections"
                ' Hidden when there is no customer view model or when Federated is any value other
                ' than 0.
                Return If(CustomerViewModel Is Nothing OrElse CustomerViewModel.Federated <> 0, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide, Core.TortenixCoreEnums.CheckVisibilityEnum.Show)
            Case "AutoCollectPayments"
                ' Whether the provider supports automated scheduled payments is decided by
                ' CoreFunctions, not here. A missing customer view model gives Hide.
                Return If(CustomerViewModel IsNot Nothing AndAlso CoreFunctions.SupportsAutomatedScheduledPayments(CustomerViewModel.PaymentProvider), Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "InstallmentOption"
                ' The installment option itself is gated on the provider supporting scheduled
                ' payments. The fields above that depend on InstallmentOption are gated
                ' separately, by its value.
                Return If(CustomerViewModel IsNot Nothing AndAlso CoreFunctions.SupportsScheduledPayments(CustomerViewModel.PaymentProvider), Core.TortenixCoreEnums.CheckVisibilityEnum.Show, Core.TortenixCoreEnums.CheckVisibilityEnum.Hide)
            Case "AllocatePaymentsOption"
                Return If(InstallmentOption = "N", Core.TortenixCoreEnums.CheckVisibilityEnum.Hide, Core.TortenixCoreEnums.CheckVisibilityEnum.Show)
            Case "OfferPayInFullOnApplications"
                ' This field is never forced to Show. Option "N" hides it, and any other option
                ' leaves it Notspecified.
                If InstallmentOption = "N" Then
                    Return Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                Else
                    Return Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                End If
            Case "IndividualTermsAndConditions"
                ' Once a terms URL has been entered, the text field is hidden. An empty URL leaves
                ' the field Notspecified.
                If IndividualTermsAndConditionsURL = "" Then
                    Return Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Else
                    Return Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case "OrganisationTermsAndConditions"
                ' Same rule as the individual terms: a non-empty organisation URL hides the text
                ' field.
                If OrganisationTermsAndConditionsURL = "" Then
                    Return Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Else
                    Return Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            Case Else
                ' Every property without a rule above reaches this default.
                Return Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified

        End Select
    End Function

    ''' <summary>
    ''' The customer's payment provider decides which payment fields show: their visibility is
    ''' read again when it changes.
    ''' </summary>
    Public Sub PaymentProviderChanged()
        ' These names carry the "_Visible" suffix, so listeners re-query visibility rather than
        ' the field values themselves.
        RaisePropertyChanged("DDFirstMonth_Visible")
        RaisePropertyChanged("DDDayOfMonth_Visible")
        RaisePropertyChanged("DDMandateFormLink_Visible")
        RaisePropertyChanged("AutoCollectPayments_Visible")
        ' InstallmentOption's own visibility depends on the provider, so it is refreshed here
        ' along with the auto-collect option.
        RaisePropertyChanged("InstallmentOption_Visible")
    End Sub


End Class
