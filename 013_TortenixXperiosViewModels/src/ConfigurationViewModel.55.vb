' Supplies the property-name hooks that the base view model calls for the configuration screen.
' These hooks return tooltip text, build display strings, and react after a property changes.
' After a change, the code re-raises notifications for dependent "_Visible" and "_Formatted"
' properties and resets settings that depend on the changed one. On entering edit mode, it also
' starts loading any languages whose item model is still empty. Each loaded language reports back
' through InitCallback, which shows a failure or refreshes the language lists. Every override
' selects its behaviour by matching the property name as a string, so renaming a property means
' updating these Case labels too.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel


#Region "Overrides"
    ''' <summary>
    ''' Returns tooltip text for a property name. CalculationOrder text is built inline here and
    ''' does not go through XperiosLanguage. Every other listed name is looked up with a key of the
    ''' property name plus "_ToolTip", with the English text as the fallback. Any unlisted name
    ''' returns an empty string.
    ''' </summary>
    Public Overrides Function UserDefinedToolTip(PropertyName As String) As String

        Select Case PropertyName

            Case "CalculationOrder"
                ' Builds one line per option. The Bursary entries are inserted into every option
                ' only while UseBursary is set, so the text follows current state. For example,
                ' with UseBursary False, option 3 reads "Apply DiscountCode, Remmission, Sibling
                ' Discount, Multi Discount, Subsidy, Discount ".
                Dim ToolTip As String = "Select the order To calculate charges.  " & vbNewLine
                ToolTip &= "   Option 1 = Apply DiscountCode, Subsidy, Sibling Discount, Multi Discount, Remission, "
                If UseBursary Then
                    ToolTip &= "Bursary 1, Bursary 2, "
                End If
                ToolTip &= "Discount " & vbNewLine
                ToolTip &= "   Option 2 = Apply DiscountCode, Subsidy, Remmission, "
                If UseBursary Then
                    ToolTip &= "Bursary 1, Bursary 2, "
                End If
                ToolTip &= "Sibling Discount, Multi Discount, Discount " & vbNewLine
                ToolTip &= "   Option 3 = Apply DiscountCode, Remmission, "
                If UseBursary Then
                    ToolTip &= "Bursary 1, Bursary 2, "
                End If
                ToolTip &= "Sibling Discount, Multi Discount, Subsidy, Discount "
                Return ToolTip

            Case "AllowNotCurrentlyAtSchool"
                Return XperiosLanguage.GetLanguageString("AllowNotCurrentlyAtSchool_ToolTip", "Allow a pupil's current school to be set to 'Not Currently at School'")

            Case "CustomerNoTxt"
                Return XperiosLanguage.GetLanguageString("CustomerNoTxt_ToolTip", "SMS Text message identifier (Maximum of 11 characters)")

            Case "MinimumAgeForContactInfo"
                Return XperiosLanguage.GetLanguageString("MinimumAgeForContactInfo_ToolTip", "Enter the minimum age of a Pupil in order to request contact information such as Email or SMS Text number")

            Case "UseLAC"
                Return XperiosLanguage.GetLanguageString("UseLAC_ToolTip", "Ask if Pupil is a Looked after Child")

            Case "UseSEN"
                Return XperiosLanguage.GetLanguageString("UseSEN_ToolTip", "Ask if Pupil has Special Education Needs")

            Case "AllowTeachersToManagePupils"
                Return XperiosLanguage.GetLanguageString("AllowTeachersToManagePupils_ToolTip", "Allow Teachers to assign pupils from the waiting list")

            Case "AllowTeachersToCreateActivities"
                Return XperiosLanguage.GetLanguageString("AllowTeachersToCreateActivities_ToolTip", "Allow Teachers to create new activities")

            Case "WriteOffLimit"
                Return XperiosLanguage.GetLanguageString("WriteOffLimit_ToolTip", "Value above which the outstanding amount cannot be written off")

            Case "CreditsRequireAuthorisation"
                Return XperiosLanguage.GetLanguageString("CreditsRequireAuthorisation_ToolTip", "Credits posted to an account are set to pending until authorised by some with the Credit Authorisation Role")

            Case "AutoGenerateRefunds"
                Return XperiosLanguage.GetLanguageString("AutoGenerateRefunds_ToolTip", "Refund transactions will be created when the authorisation of a credit creates a negative balance on an account")

            Case "UseTuitionOfferProcess"
                Return XperiosLanguage.GetLanguageString("UseTuitionOfferProcess_ToolTip", "Tuition places assigned to pupils on the waiting list must first be accepted by the applicant before tuition can begin")

            Case "FinalInstallmentDue"
                Return XperiosLanguage.GetLanguageString("FinalInstallmentDue_ToolTip", "The number of days before the end of the academic year's teaching by which final installment must be scheduled")

            Case "RequestBookerIsJnrPupil"
                Return XperiosLanguage.GetLanguageString("RequestBookerIsJnrPupil_ToolTip", "Ask if Pupil is the same as Booker even where the pupil is under 18")

            Case "InstallmentOption"
                Return XperiosLanguage.GetLanguageString("InstallmentOption_ToolTip", "Offer Installments on charges for Tuition, Resource Hire and Group Memberships")

            Case Else
                Return ""

        End Select
    End Function

    ''' <summary>
    ''' Returns True only when it has written a display value for PropertyName into FormattedValue.
    ''' Any other name returns False and leaves FormattedValue untouched.
    ''' </summary>
    Public Overrides Function UserGetFormattedValue(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            ' Text is appended to whatever FormattedValue already holds, unlike the sibling
            ' discount case, which replaces it. For a CalculationOrder other than 1 or 2
            ' nothing is appended and False is returned.
            Case "CalculationOrder"
                ' Only the option currently chosen is described. For example, CalculationOrder 2
                ' with UseBursary True appends "Option 2 = Apply any Pupil Remission, Bursary 1,
                ' Bursary 2, Sibling Discount, Discount ".
                If CalculationOrder = 1 Then
                    FormattedValue &= "Option 1 = Apply any Sibling Discount, Pupil Remission, "
                    If UseBursary Then
                        FormattedValue &= "Bursary 1, Bursary 2, "
                    End If
                    FormattedValue &= "Discount "
                ElseIf CalculationOrder = 2 Then
                    FormattedValue &= "Option 2 = Apply any Pupil Remission, "
                    If UseBursary Then
                        FormattedValue &= "Bursary 1, Bursary 2, "
                    End If
                    FormattedValue &= "Sibling Discount, Discount "
                Else
                    Return False
                End If

                Return True

            Case "SiblingDiscountValue"
                ' A type of exactly "V" formats as currency in the current culture. Any other
                ' type, including an empty one, formats as a percentage. The "%" sits outside the
                ' format braces, so it is a literal sign and the value is not multiplied by 100.
                ' For example, 12.5 gives "12.50%", and 0.5 gives ".50%" because "##" drops a
                ' leading zero.
                If SiblingDiscountType = "V" Then
                    FormattedValue = String.Format("{0:c}", SiblingDiscount)
                Else
                    FormattedValue = String.Format("{0:##.00}%", SiblingDiscount)
                End If

                Return True

            Case Else
                Return False

        End Select
    End Function

    ''' <summary>
    ''' The base PropertyModified runs first, then the name-specific follow-ups. These mostly raise
    ''' change notifications for derived "_Visible" or "_Formatted" properties so bound controls
    ''' re-read them. Some cases also overwrite or clear other settings. Names not listed get only
    ''' the base behaviour.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of T)(PropertyName As String, OldValue As T, Optional SetModified As Boolean = True)

        Call MyBase.PropertyModified(PropertyName, OldValue, SetModified)

        '------------------------------------------------------------------------------------------------------------------------------
        Select Case PropertyName

            Case "PublishCalendarContactCategory"

                RaisePropertyChanged("PublishCalendarContactCategory_Formatted")

            Case "InstallmentOption"

                ' Every setting whose visibility depends on InstallmentOption is re-announced
                ' here. A new dependent field needs its own line added.
                RaisePropertyChanged("FinalInstallmentDue_Visible")
                RaisePropertyChanged("TermlyAdvancePaymentDays_Visible")
                RaisePropertyChanged("MonthlyAdvancePaymentDays_Visible")
                RaisePropertyChanged("MaxNumberOfMonthlyInstallments_Visible")
                RaisePropertyChanged("AllocatePaymentsOption_Visible")
                RaisePropertyChanged("OfferPayInFullOnApplications_Visible")

            Case "SiblingDiscountType"

                ' The sibling discount settings form a hierarchy. A change of type re-announces
                ' all of them, a change to "across all" re-announces the four below it, and
                ' "groups and tuition" re-announces the three below that.
                RaisePropertyChanged("SiblingDiscount_Visible")
                RaisePropertyChanged("ApplySiblingDiscountToFirstSibling_Visible")
                RaisePropertyChanged("ApplySiblingDiscountAcrossAll_Visible")
                RaisePropertyChanged("ApplySiblingDiscountAcrossGroupsAndTuition_Visible")
                RaisePropertyChanged("ApplySiblingDiscountAcrossGroups_Visible")
                RaisePropertyChanged("ApplySiblingDiscountAcrossTuition_Visible")
                RaisePropertyChanged("ApplySiblingDiscountsAcrossResources_Visible")

            Case "ApplySiblingDiscountAcrossAll"

                RaisePropertyChanged("ApplySiblingDiscountAcrossGroupsAndTuition_Visible")
                RaisePropertyChanged("ApplySiblingDiscountAcrossGroups_Visible")
                RaisePropertyChanged("ApplySiblingDiscountAcrossTuition_Visible")
                RaisePropertyChanged("ApplySiblingDiscountsAcrossResources_Visible")

            Case "ApplySiblingDiscountAcrossGroupsAndTuition"

                RaisePropertyChanged("ApplySiblingDiscountAcrossGroups_Visible")
                RaisePropertyChanged("ApplySiblingDiscountAcrossTuition_Visible")
                RaisePropertyChanged("ApplySiblingDiscountsAcrossResources_Visible")

            Case "EducationMode"

                ' Visibility is announced before the values are cleared below. As a result, the
                ' bound controls already reflect the new mode when the clearing assignments run.
                RaisePropertyChanged("UseFSM_Visible")
                RaisePropertyChanged("UseLAC_Visible")
                RaisePropertyChanged("UseSEN_Visible")
                RaisePropertyChanged("UsePupilSchools_Visible")
                RaisePropertyChanged("UsePupilExams_Visible")
                RaisePropertyChanged("UseShareInfo_Visible")
                RaisePropertyChanged("ChildResponsibilityAge_Visible")
                RaisePropertyChanged("EducationSystem_Visible")

                ' Only the five named flags are reset, and only when moving into mode 2. Switching
                ' back to another mode does not restore them.
                If EducationMode = 2 Then
                    'If changing to EY then clear out the irrelevant fields
                    UseLAC = False
                    UseSEN = False
                    UsePupilSchools = False
                    UsePupilExams = False
                    UseShareInfo = False
                End If

            Case "UseShareInfo"

                RaisePropertyChanged("ChildResponsibilityAge_Visible")

            Case "UseGiftAid"

                RaisePropertyChanged("GiftAidAgreeText_Visible")
                RaisePropertyChanged("GiftAidDisagreeText_Visible")

            Case "ManagePayClaims"

                If ManagePayClaims = False Then 'If it's been set to No then default current close date to null and change to No
                    CurrentPayclaimPeriodEnds = Nothing
                    CurrentPayclaimPeriodEnds_IsChecked = False

                End If
                ' These notifications are raised whether the setting was turned on or off. Turning
                ' it off first empties the current period end date and its checked flag.
                RaisePropertyChanged("CurrentPayclaimPeriodEnds_Visible")
                RaisePropertyChanged("PayClaimIncludeMonths_Visible")
                RaisePropertyChanged("ShowIncomeOnPayClaim_Visible")

            Case "UseVAT"

                RaisePropertyChanged("ExemptVATCode_Visible")

            Case "PupilConsent1"

                ' Each of the six consent slots has the same block of six visibility
                ' notifications, differing only in the slot number.
                RaisePropertyChanged("PupilConsent1Label_Visible")
                RaisePropertyChanged("PupilConsent1Question_Visible")
                RaisePropertyChanged("PupilConsent1ServiceTypeCategoryGroup_Visible")
                RaisePropertyChanged("PupilConsent1ServiceType_Visible")
                RaisePropertyChanged("PupilConsent1IncludeAdult_Visible")
                RaisePropertyChanged("PupilConsent1Area_SubHeading_Visible")

            Case "PupilConsent2"

                RaisePropertyChanged("PupilConsent2Label_Visible")
                RaisePropertyChanged("PupilConsent2Question_Visible")
                RaisePropertyChanged("PupilConsent2ServiceTypeCategoryGroup_Visible")
                RaisePropertyChanged("PupilConsent2ServiceType_Visible")
                RaisePropertyChanged("PupilConsent2IncludeAdult_Visible")
                RaisePropertyChanged("PupilConsent2Area_SubHeading_Visible")

            Case "PupilConsent3"

                RaisePropertyChanged("PupilConsent3Label_Visible")
                RaisePropertyChanged("PupilConsent3Question_Visible")
                RaisePropertyChanged("PupilConsent3ServiceTypeCategoryGroup_Visible")
                RaisePropertyChanged("PupilConsent3ServiceType_Visible")
                RaisePropertyChanged("PupilConsent3IncludeAdult_Visible")
                RaisePropertyChanged("PupilConsent3Area_SubHeading_Visible")

            Case "PupilConsent4"

                RaisePropertyChanged("PupilConsent4Label_Visible")
                RaisePropertyChanged("PupilConsent4Question_Visible")
                RaisePropertyChanged("PupilConsent4ServiceTypeCategoryGroup_Visible")
                RaisePropertyChanged("PupilConsent4ServiceType_Visible")
                RaisePropertyChanged("PupilConsent4IncludeAdult_Visible")
                RaisePropertyChanged("PupilConsent4Area_SubHeading_Visible")

            Case "PupilConsent5"

                RaisePropertyChanged("PupilConsent5Label_Visible")
                RaisePropertyChanged("PupilConsent5Question_Visible")
                RaisePropertyChanged("PupilConsent5ServiceTypeCategoryGroup_Visible")
                RaisePropertyChanged("PupilConsent5ServiceType_Visible")
                RaisePropertyChanged("PupilConsent5IncludeAdult_Visible")
                RaisePropertyChanged("PupilConsent5Area_SubHeading_Visible")

            Case "PupilConsent6"

                RaisePropertyChanged("PupilConsent6Label_Visible")
                RaisePropertyChanged("PupilConsent6Question_Visible")
                RaisePropertyChanged("PupilConsent6ServiceTypeCategoryGroup_Visible")
                RaisePropertyChanged("PupilConsent6ServiceType_Visible")
                RaisePropertyChanged("PupilConsent6IncludeAdult_Visible")
                RaisePropertyChanged("PupilConsent6Area_SubHeading_Visible")

            Case "PaymentProvider"

                ' Changing the payment provider re-announces the direct debit and collection
                ' settings along with InstallmentOption's own visibility.
                RaisePropertyChanged("DDFirstMonth_Visible")
                RaisePropertyChanged("DDDayOfMonth_Visible")
                RaisePropertyChanged("DDMandateFormLink_Visible")
                RaisePropertyChanged("AutoCollectPayments_Visible")
                RaisePropertyChanged("InstallmentOption_Visible")

            Case "PupilConsent1ServiceType"

                ' Choosing a service type clears the category group for the same consent slot, so
                ' the two cannot both be set. Setting the type back to Nothing leaves the group
                ' empty rather than restoring it. The group's visibility is re-announced either
                ' way.
                If PupilConsent1ServiceType IsNot Nothing Then
                    PupilConsent1ServiceTypeCategoryGroup = Nothing
                End If
                RaisePropertyChanged("PupilConsent1ServiceTypeCategoryGroup_Visible")

            Case "PupilConsent2ServiceType"

                If PupilConsent2ServiceType IsNot Nothing Then
                    PupilConsent2ServiceTypeCategoryGroup = Nothing
                End If
                RaisePropertyChanged("PupilConsent2ServiceTypeCategoryGroup_Visible")

            Case "PupilConsent3ServiceType"

                If PupilConsent3ServiceType IsNot Nothing Then
                    PupilConsent3ServiceTypeCategoryGroup = Nothing
                End If
                RaisePropertyChanged("PupilConsent3ServiceTypeCategoryGroup_Visible")

            Case "PupilConsent4ServiceType"

                If PupilConsent4ServiceType IsNot Nothing Then
                    PupilConsent4ServiceTypeCategoryGroup = Nothing
                End If
                RaisePropertyChanged("PupilConsent4ServiceTypeCategoryGroup_Visible")

            Case "PupilConsent5ServiceType"

                If PupilConsent5ServiceType IsNot Nothing Then
                    PupilConsent5ServiceTypeCategoryGroup = Nothing
                End If
                RaisePropertyChanged("PupilConsent5ServiceTypeCategoryGroup_Visible")

            Case "PupilConsent6ServiceType"

                If PupilConsent6ServiceType IsNot Nothing Then
                    PupilConsent6ServiceTypeCategoryGroup = Nothing
                End If
                RaisePropertyChanged("PupilConsent6ServiceTypeCategoryGroup_Visible")

            Case "EducationSystem"

                ' Each recognised EducationSystem value overwrites all five academic-year and
                ' school-age settings with a fixed set. Any other value leaves the current
                ' settings as they are. For example, choosing 1 sets the academic and school year
                ' start months to 9 and SchoolYear1Age to 5.
                If EducationSystem = 5 Then 'National Curriculum - Scotland
                    StartAcademicYearMonth = 8
                    StartSchoolYearMonth = 7
                    StartSchoolAge = 5
                    EndSchoolAge = 18
                    SchoolYear1Age = 4
                ElseIf EducationSystem = 1 Then 'National Curriculum - England
                    StartAcademicYearMonth = 9
                    StartSchoolYearMonth = 9
                    StartSchoolAge = 5
                    EndSchoolAge = 18
                    SchoolYear1Age = 5
                ElseIf EducationSystem = 3 Then '4 Level - Scotland
                    StartAcademicYearMonth = 8
                    StartSchoolYearMonth = 7
                    StartSchoolAge = 4
                    EndSchoolAge = 18
                    SchoolYear1Age = 4
                ElseIf EducationSystem = 4 Then '5 Level - Scotland
                    StartAcademicYearMonth = 9
                    StartSchoolYearMonth = 9
                    StartSchoolAge = 5
                    EndSchoolAge = 18
                    SchoolYear1Age = 5
                ElseIf EducationSystem = 2 Then 'Scottish Immersion
                    StartAcademicYearMonth = 8
                    StartSchoolYearMonth = 4
                    StartSchoolAge = 4
                    EndSchoolAge = 18
                    SchoolYear1Age = 4
                End If

            Case "IndividualTermsAndConditionsURL"

                ' A non-empty URL empties the inline terms text. In Visual Basic a Nothing string
                ' compares equal to "", so clearing the URL to Nothing keeps the existing text.
                If IndividualTermsAndConditionsURL <> "" Then
                    IndividualTermsAndConditions = ""
                End If

                RaisePropertyChanged("IndividualTermsAndConditions_Visible")

            Case "OrganisationTermsAndConditionsURL"

                ' Same rule as the individual terms, applied to the organisation terms and their
                ' visibility.
                If OrganisationTermsAndConditionsURL <> "" Then
                    OrganisationTermsAndConditions = ""
                End If

                RaisePropertyChanged("OrganisationTermsAndConditions_Visible")

            Case "StdEmailTemplateImage1URL"
                ' Pushes the new template image URL to the image manager entry held under the
                ' "EmailTemplateHeaderImage" key, so its preview shows the new image.
                ImageManagerViewModelList("EmailTemplateHeaderImage").ShowImage = StdEmailTemplateImage1URL

        End Select
    End Sub

    ''' <summary>
    ''' Every tab is reported visible whatever parameter is passed.
    ''' </summary>
    Public Overrides Function GetTabVisible(parameter As Object) As Boolean
        Return True
    End Function


    Public Overrides ReadOnly Property ItemTypeIconPath As String
        Get
            ' Returns a fixed icon key rather than a path that depends on the item.
            Return "Configuration"
        End Get
    End Property


#End Region

#Region "Overrides"
    Public Overrides Sub ViewModeChanged()
        ' The base handling runs first. AllowDrag is then set True only in edit mode and reset to
        ' False for any other mode.
        Call MyBase.ViewModeChanged()
        AllowDrag = ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode

        If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then

            ' Only languages whose ItemModel is still Nothing are fetched. Languages already
            ' loaded are skipped, so re-entering edit mode does not reload them.
            For Each language As LanguageViewModel In LanguageViewModelCollection.VmList

                If language.ItemModel Is Nothing Then    'This will occur when there are no languages on the server
                    ' Each language is loaded without blocking. ViewModeChanged returns
                    ' before the items arrive, and InitCallback runs on the calling context.
                    Dim loadLanguage As Action = Async Sub()
                                                     ' Refresh is always passed as True here. Each
                                                     ' successful load therefore raises the two language
                                                     ' list notifications, once per language fetched.
                                                     InitCallback(True, Await language.GetItem())

                                                 End Sub
                    ' Invoking the async lambda starts the fetch and returns at its first Await.
                    ' The loop moves on to the next language without waiting, so several fetches
                    ' can be in flight and finish in any order.
                    loadLanguage.Invoke()

                End If

            Next

        End If
    End Sub

    ''' <summary>
    ''' Called when a language read on entering edit mode has come back. A failed read is shown;
    ''' a read language refreshes the language lists of the card when Refresh is set.
    ''' </summary>
    Private Sub InitCallback(Refresh As Boolean, Reply As ServerReplyContext)
        ' A missing reply counts as a failure, just like an unsuccessful one. The null-conditional
        ' passes Nothing as the error context when there is no reply.
        If Reply Is Nothing OrElse Reply.Success = False Then
            DisplayErrorMessage("Load Language", Reply?.ErrorContext)
        ElseIf Refresh Then
            ' NameOf keeps the notification names tied to the properties, so a rename of either
            ' list property is caught at compile time.
            RaisePropertyChanged(NameOf(FilteredSelectedLanguagesList))
            RaisePropertyChanged(NameOf(LanguageUnallocatedList))
        End If
    End Sub


#End Region

End Class
