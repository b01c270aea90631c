' Applies the knock-on rules that follow an edit to a service type in the view model. After the
' base class handles each property change, PropertyModified fills category defaults, clears
' progression settings that no longer apply, and raises change notifications for the *_Visible
' properties that depend on the edited field. The same partial class also supplies a localised
' label, tooltips whose wording depends on the category, and currency-or-percentage display text
' for the multi-activity discount fields. ServiceTypeCategory is the shared state tying these
' together: it decides defaults, image visibility, which progression fields get cleared and which
' tooltip text is returned.
Imports Tortenix.Xperios.Models

Partial Public Class ServiceTypeViewModel


    ''' <summary>
    ''' Dispatches on the name of the property that just changed. Several branches assign other
    ''' properties of this view model, and most end by raising change notifications for the
    ''' *_Visible properties so bound controls can re-evaluate whether to show.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of T)(PropertyName As String, OldValue As T, Optional SetModified As Boolean = True)
        ' The base runs before any dependent property is rewritten below, so it handles the
        ' triggering change ahead of the knock-on assignments.
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            Case "ServiceTypeDsc", "ServiceTypeFullDsc"
                ' Either description field can trigger this, but the image text is only rebuilt in
                ' edit mode and only when the short description is not empty. For example, "Piano"
                ' and "Grade 1" give "Piano. Grade 1".
                If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso ServiceTypeDsc <> "" Then
                    SetImageDescription(String.Concat(ServiceTypeDsc, ". ", ServiceTypeFullDsc))
                End If
                ' The title is seeded from the description only while the title is still empty, so
                ' a title the user has already typed is not overwritten by later description
                ' edits.
                If PropertyName = "ServiceTypeDsc" And ServiceTypeTitle = "" Then
                    Me.ServiceTypeTitle = Me.ServiceTypeDsc
                End If
            Case "ServiceTypeCategory"
                ' These three defaults are applied for every category before the per-category
                ' Select below. Branches may override them; InvoiceFrequency becomes "Y" for
                ' several categories. A category with no branch below keeps only these defaults.
                Me.BookingType = ServiceTypeModel.BookingTypeEnum.Average
                Me.AutoSchedule = True
                Me.InvoiceFrequency = "T"

                ' The image is hidden only for EquipmentsSpaces and Membership and shown for every
                ' other category, including categories the Select below does not list.
                If ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.EquipmentsSpaces OrElse ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Membership Then
                    Me.SetImageVisible(False)
                Else
                    Me.SetImageVisible(True)
                End If

                ' Each branch sets only some properties, and anything it leaves out keeps its
                ' previous value. For example, switching from Membership to Tuition turns
                ' ShowInCatalog and both Allow flags back on, but the Send*Email flags that
                ' Membership cleared stay False. Tuition, TuitionGLH and TuitionVideoConference do
                ' not clear Area. TuitionWeb and Event leave SLABased untouched.
                Select Case (Me.ServiceTypeCategory)
                'Membership Type
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.Membership
                        ' Membership is the only branch that switches off every catalog, audience,
                        ' progression and email flag it touches.
                        Me.ShowInCatalog = False
                        Me.AllowOrganisations = False
                        Me.AllowIndividuals = False
                        Me.ProgressActivities = False
                        Me.ProgressActivitiesAutomatically = False
                        Me.SendNewApplicationToTeacherEmail = False
                        Me.SendNextLessonEmail = False
                        Me.SendResourceAssignedEmail = False
                        Me.SendTransferEmail = False
                        Me.SendWithdrawalEmail = False
                        Me.SendCancelEmail = False
                        Me.SendNewApplicationEmail = False
                        Me.SLABased = False
                        Me.Area = Nothing
                        '  SLA Not allowed on
                        'Study Tuition Virtual Event Lesson Type
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.EventTuition
                        Me.ShowInCatalog = True
                        Me.AllowOrganisations = True
                        Me.AllowIndividuals = True
                        Me.ProgressPlansStatus = "C"
                        Me.SLABased = False
                        Me.Area = Nothing
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.Study
                        Me.ShowInCatalog = True
                        Me.AllowOrganisations = True
                        Me.AllowIndividuals = True
                        Me.ProgressPlansStatus = "C"
                        Me.SLABased = False
                        Me.Area = Nothing
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.Tuition
                        Me.ShowInCatalog = True
                        Me.AllowOrganisations = True
                        Me.AllowIndividuals = True
                        Me.ProgressPlansStatus = "C"
                        Me.SLABased = False
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.TuitionGLH 'GLH
                        Me.ShowInCatalog = True
                        Me.AllowOrganisations = True
                        Me.AllowIndividuals = True
                        Me.ProgressPlansStatus = "C"
                        Me.SLABased = False
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.TuitionVideoConference
                        Me.ShowInCatalog = True
                        Me.AllowOrganisations = True
                        Me.AllowIndividuals = True
                        Me.ProgressPlansStatus = "C"
                        Me.SLABased = False
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.TuitionWeb
                        Me.ShowInCatalog = True
                        Me.AllowOrganisations = True
                        Me.AllowIndividuals = False
                        Me.ProgressPlansStatus = "C"
                        Me.SendCancelEmail = False
                        Me.SendNewApplicationEmail = False
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.Event
                        Me.ShowInCatalog = True
                        Me.AllowOrganisations = True
                        Me.AllowIndividuals = False
                        Me.ProgressPlansStatus = "C"
                        Me.SendScheduleChangeEmail = False
                        Me.Area = Nothing
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.GroupService
                        Me.ShowInCatalog = True
                        Me.AllowOrganisations = True
                        Me.AllowIndividuals = True
                        Me.SendCancelEmail = False
                        Me.Area = Nothing
                        Me.SLABased = False
                        ' This replaces the "T" set for every category above. Tracing a change to
                        ' GroupService gives BookingType Average, AutoSchedule True and
                        ' InvoiceFrequency "Y", with the image visible.
                        Me.InvoiceFrequency = "Y"
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.TuitionCourse
                        Me.ShowInCatalog = True
                        Me.AllowOrganisations = True
                        Me.AllowIndividuals = True
                        Me.SendCancelEmail = False
                        Me.Area = Nothing
                        Me.SLABased = False
                        Me.InvoiceFrequency = "Y"
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.Resources 'Resource Hire Type
                        Me.ShowInCatalog = True
                        Me.AllowOrganisations = False
                        Me.AllowIndividuals = True
                        Me.SLABased = False
                        Me.Area = Nothing
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.Venue 'Venue Hire Type
                        Me.ShowInCatalog = True
                        Me.AllowOrganisations = True
                        Me.AllowIndividuals = True
                        Me.SendCancelEmail = False
                        Me.SLABased = False
                        Me.Area = Nothing
                        Me.InvoiceFrequency = "Y"
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.VenueSpace 'Venue Space Hire Type
                        Me.ShowInCatalog = True
                        Me.AllowOrganisations = False
                        Me.AllowIndividuals = True
                        Me.SendScheduleChangeEmail = False
                        Me.SLABased = False
                        Me.Area = Nothing
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.Equipment 'Equipment Hire Type
                        Me.ShowInCatalog = True
                        Me.AllowOrganisations = True
                        Me.AllowIndividuals = False
                        Me.SendScheduleChangeEmail = False
                        Me.SLABased = False
                        Me.Area = Nothing
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.EquipmentsSpaces 'Equipment and Spaces Hire Type
                        Me.ShowInCatalog = False
                        Me.AllowOrganisations = False
                        Me.AllowIndividuals = False
                        Me.SendScheduleChangeEmail = False
                        Me.SendCancelEmail = False
                        Me.SendNewApplicationEmail = False
                        Me.SLABased = False
                        Me.Area = Nothing
                        Me.InvoiceFrequency = "Y"
                    Case ServiceTypeModel.ServiceTypeCategoryEnum.PastoralCare
                        Me.ShowInCatalog = True
                        Me.AllowOrganisations = True
                        Me.AllowIndividuals = True
                        Me.SendScheduleChangeEmail = False
                        Me.SLABased = False
                        Me.Area = Nothing
                        Me.InvoiceFrequency = "Y"
                End Select
                ' Called once after all category assignments so visibility is worked out from the
                ' final combination of values rather than a partly updated one.
                RefreshVisibility()
            Case "DirectPurchase"
                ' Direct purchase and the offer process are kept exclusive from this side only:
                ' turning DirectPurchase off leaves UseOfferProcess as it was. The visibility
                ' notification is raised in both directions.
                If Me.DirectPurchase = True Then
                    Me.UseOfferProcess = False
                End If
                RaisePropertyChanged("UseOfferProcess_Visible")

            Case "InstallmentOption"
                RaisePropertyChanged("FinalInstallmentDue_Visible")

            Case "BookingType"
                RefreshVisibility()

            Case "MultiActivityDiscountType"
                RaisePropertyChanged("MultiActivityDiscountValue_Visible")
                RaisePropertyChanged("MultiActivityAdultDiscount_Visible")
                RaisePropertyChanged("MultiActivityDiscountMaxNo_Visible")

            Case "UseOfferProcess"
                RaisePropertyChanged("DaysOffersOpen_Visible")
                RaisePropertyChanged("OfferNotificationFrequency_Visible")
                RaisePropertyChanged("OfferOpenPeriodText_Visible")
                RaisePropertyChanged("IncludeTimeInOfferEmails_Visible")

                RaisePropertyChanged("OfferAcceptanceInfo_Visible")

            Case "ProgressSchedules"
                ' When schedules stop progressing, progression settings are cleared and the period
                ' and limit values are zeroed, except for group service types, which keep their
                ' progression settings.
                If ProgressSchedules = False AndAlso ServiceTypeModel.IsGroupServiceType(CType(ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)) = False Then
                    Me.ProgressActivities = False
                    Me.ProgressActivitiesAutomatically = False
                    Me.ProgressActivitiesTimeLimit = 0
                    Me.ProgressActivitiesReminderPeriod = 0
                    Me.ProgressActivitiesDiscountsReApply = False
                End If


                ' Turning schedule progression on always resets ProgressPlansStatus to "C",
                ' whatever it held before.
                If ProgressSchedules = True Then
                    Me.ProgressPlansStatus = "C"
                End If

                ' These notifications are raised whether ProgressSchedules went on or off, because
                ' each of these fields depends on its current value.
                RaisePropertyChanged("ProgressActivities_Visible")
                RaisePropertyChanged("ProgressActivitiesAutomatically_Visible")
                RaisePropertyChanged("ProgressPlansStatus_Visible")
                RaisePropertyChanged("ProgressActivitiesToNewActivityPlan_Visible")
                RaisePropertyChanged("ProgressWhenNoSchool_Visible")
            Case "ProgressActivities"
                ' Only tuition service types other than TuitionWeb clear the automatic option when
                ' ProgressActivities is switched off. Other categories keep
                ' ProgressActivitiesAutomatically as it was.
                If ServiceTypeModel.IsTuitionServiceType(CType(ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum)) AndAlso Me.ServiceTypeCategory <> ServiceTypeModel.ServiceTypeCategoryEnum.TuitionWeb AndAlso Me.ProgressActivities = False Then
                    Me.ProgressActivitiesAutomatically = False
                End If
                ' Reset on every change of ProgressActivities, in either direction, so the option
                ' has to be chosen again after progression is toggled.
                Me.ProgressActivitiesToNewActivityPlan = False
                RaisePropertyChanged("ProgressActivitiesAutomatically_Visible")
                RaisePropertyChanged("ProgressActivitiesTimeLimit_Visible")
                RaisePropertyChanged("ProgressActivitiesReminderPeriod_Visible")
                RaisePropertyChanged("ProgressActivitiesDiscountsReApply_Visible")
                RaisePropertyChanged("AutoProgressNewDirectBilledSchoolActivity_Visible")
                RaisePropertyChanged("AutoProgressNewInDirectBilledSchoolActivity_Visible")
                RaisePropertyChanged("ProgressActivitiesToNewActivityPlan_Visible")
                RaisePropertyChanged("ProgressWhenNoSchool_Visible")
                RaisePropertyChanged("ProgressActivitiesAutomatically_Visible")


            Case "ProgressActivitiesAutomatically"
                If Me.ProgressActivities = True Then
                    ' For TuitionWeb and Equipment the two flags are tied while progression is on.
                    ' With both True, clearing ProgressActivitiesAutomatically also sets
                    ' ProgressActivities to False. Setting it to True leaves ProgressActivities
                    ' True.
                    If Me.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.TuitionWeb OrElse Me.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Equipment Then
                        Me.ProgressActivities = Me.ProgressActivitiesAutomatically
                    End If
                End If
                RaisePropertyChanged("ProgressActivitiesTimeLimit_Visible")
                RaisePropertyChanged("ProgressActivitiesReminderPeriod_Visible")
                RaisePropertyChanged("ProgressActivitiesDiscountsReApply_Visible")
                RaisePropertyChanged("ProgressActivitiesToNewActivityPlan_Visible")
                RaisePropertyChanged("ProgressWhenNoSchool_Visible")

            Case "ProgressActivitiesDiscountsReApply"
                RaisePropertyChanged("ProgressActivitiesTimeLimit_Visible")
                RaisePropertyChanged("ProgressActivitiesReminderPeriod_Visible")
            Case "SendWithdrawalEmail"
                RaisePropertyChanged("WithdrawalEmailText_Visible")
            Case "PupilAbsentSessionsEmailsTrigger" 'OCT 2023
                ' Any positive trigger sets the maximum to 3, and zero or less sets it to 0. A
                ' trigger of 5 gives 3; a trigger of 0 gives 0. The result is converted to Byte to
                ' match the property.
                PupilAbsentSessionsMax = CType(If(Me.PupilAbsentSessionsEmailsTrigger > 0, 3, 0), Byte)
                RaisePropertyChanged("PupilAbsentSessionsMax_Visible")
            Case "AllowRequestWithdrawal" 'Clear the Withdrawal Request Text if Allowing Withdrawal Request is switched off
                ' Only switching the option off clears the text. Switching it on leaves the text
                ' empty until it is entered again.
                If AllowRequestWithdrawal = False Then
                    Me.WithdrawalRequestText = ""
                End If
                RaisePropertyChanged("WithdrawalRequestText_Visible")
        End Select
    End Sub

    ''' <summary>
    ''' Returns True once it has written a label into FormattedValue. For any other property, the
    ''' base decides both the label and the result.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "SignTandCsText" ' AUG 2019 Club Builder
                ' The second argument is the text passed with the language key
                ' "SignTandCsText_Label".
                FormattedValue = XperiosLanguage.GetLanguageString("SignTandCsText_Label", "Sign T & C's Text")
                Return True
            Case Else
                Return MyBase.UserGetLabelDsc(PropertyName, FormattedValue)
        End Select
    End Function


    ''' <summary>
    ''' Returns tooltip text for the listed properties and defers to the base for all others.
    ''' </summary>
    Public Overrides Function UserDefinedToolTip(PropertyName As String) As String

        Select Case PropertyName

            Case "DaysEvaluationOffersOpen"
                Return XperiosLanguage.GetLanguageString("DaysEvaluationOffersOpen_ToolTip", "Days an offer made For a Study, Group Membership, Tuition Or a successfull Event evaluation Is kepted open. Offer Is revoked If Not accepted within this period")
            Case "DaysWaitingListInvitesOpen"
                Return XperiosLanguage.GetLanguageString("DaysWaitingListInvitesOpen_ToolTip", "Days an Invite Is kept open after Delegate Is invited from the waiting list. Invite Is revoked If Not accepted within this period")
            Case "InviteOpenPeriodText"
                Return XperiosLanguage.GetLanguageString("InviteOpenPeriodText_ToolTip", "The text displayed On the web portal alongside invitations")
            Case "RequestAdditionalContactsIfAdult"
                Return XperiosLanguage.GetLanguageString("RequestAdditionalContactsIfAdult_ToolTip", "If the applicant Is an adult, Do you want To request an additional contact")
            Case "ProgressActivities"
                ' For the progression tooltips, VenueSpace and Equipment get hire-worded keys and
                ' every other category gets pupil-worded keys. This pairing differs from the
                ' TuitionWeb/Equipment pairing that PropertyModified uses for
                ' ProgressActivitiesAutomatically.
                If Me.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.VenueSpace OrElse Me.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Equipment Then
                    Return XperiosLanguage.GetLanguageString("ProgressHires_ToolTip", "Progress Resource Hires at the end of the year")
                Else
                    Return XperiosLanguage.GetLanguageString("ProgressPupil_ToolTip", "Progress Pupils at the end of the year")
                End If
            Case "ProgressActivitiesAutomatically"
                If Me.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.VenueSpace OrElse Me.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Equipment Then
                    Return XperiosLanguage.GetLanguageString("ProgressHiresAutomatically_ToolTip", "Progress Resource Hires Automaically without the debtor having to confirm")
                Else
                    Return XperiosLanguage.GetLanguageString("ProgressPupilAutomatically_ToolTip", "Progress Pupils Automatically without the debtor having to confirm")
                End If
            Case "ProgressActivitiesDiscountsReApply"
                If Me.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.VenueSpace OrElse Me.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Equipment Then
                    Return XperiosLanguage.GetLanguageString("ProgressHiresDiscountsReApply_ToolTip", "ReApply for any Discounts")
                Else
                    Return XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply_ToolTip", "ReApply for any Discounts")
                End If
            Case "ProgressActivitiesReminderPeriod"
                If Me.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.VenueSpace OrElse Me.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Equipment Then
                    Return XperiosLanguage.GetLanguageString("ProgressHiresReminderPeriod_ToolTip", "Progress Hires Reminder Period")
                Else
                    Return XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod_ToolTip", "Progress Pupils Reminder Period")
                End If
            Case "ProgressActivitiesTimeLimit"
                If Me.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.VenueSpace OrElse Me.ServiceTypeCategory = ServiceTypeModel.ServiceTypeCategoryEnum.Equipment Then
                    Return XperiosLanguage.GetLanguageString("ProgressHireTimeLimit_ToolTip", "Progress Hires Time Limit")
                Else
                    Return XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit_ToolTip", "Progress Pupils Time Limit")
                End If
            Case Else
                Return MyBase.UserDefinedToolTip(PropertyName)
        End Select

    End Function


    ''' <summary>
    ''' Supplies display text for the two multi-activity discount fields and returns True. It
    ''' returns False for every other property and leaves FormattedValue unassigned.
    ''' </summary>
    Public Overrides Function UserGetFormattedValue(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "MultiActivityDiscountValue"
                ' When the type is "V" the value is shown as currency in the current culture.
                ' Otherwise the custom format's % placeholder multiplies the value by 100 and
                ' appends the culture's percent sign, so a stored 0.15 is shown as 15.00%.
                FormattedValue = If(Me.MultiActivityDiscountType = "V", String.Format("{0:c}", Me.MultiActivityDiscountValue), String.Format("{0:##.00}%", Me.MultiActivityDiscountValue))
                Return True
            Case "MultiActivityAdultDiscount"
                ' Uses the same type switch and formats as the discount value above. With a
                ' non-"V" type, a stored 0.1 is shown as 10.00%.
                FormattedValue = If(Me.MultiActivityDiscountType = "V", String.Format("{0:c}", Me.MultiActivityAdultDiscount), String.Format("{0:##.00}%", Me.MultiActivityAdultDiscount))
                Return True
            Case Else
                Return False
        End Select
    End Function


End Class
