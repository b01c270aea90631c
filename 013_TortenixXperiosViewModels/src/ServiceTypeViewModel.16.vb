' Decides which CheckVisibilityEnum state each named property of the service type screen should
' report, by overriding UserCodeCheckVisibility in this partial class. One Select Case on the
' property name hands off to rules keyed mostly on ServiceTypeCategory. Each rule either compares
' the category against literal numbers or classifies it through ServiceTypeModel helpers such as
' IsDirectTuitionServiceType. Several rules also read the current values of sibling properties,
' such as SendWithdrawalEmail, DirectPurchase, UseOfferProcess, BookingType and
' ProgressActivities, or the shared XperiosViewModel.CurrentConfiguration, so one answer can
' change when another field is edited. Names with no rule fall through to NotSpecified.
Imports Tortenix.Xperios.Models

Partial Public Class ServiceTypeViewModel


#Region "View Logic"

#Region " VISIBLE "

    ''' <summary>
    ''' The result is worked out from the view model's state on each call, with no caching, so it
    ''' matches the field values at the moment of asking. Five enum members are used here (Visible,
    ''' Invisible, Show, Hide, NotSpecified), and each property is given a specific one, so swapping
    ''' two that sound alike changes what the caller receives.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(ByVal PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum

        ' Property names are matched as string literals, so a renamed property stops matching and
        ' drops to the NotSpecified default at the end.
        Select Case PropertyName

            Case "WithdrawalEmailText"

                ' A Select Case on a Boolean: True gives Visible and False gives Invisible, so the
                ' email text field follows the SendWithdrawalEmail checkbox.
                Select Case SendWithdrawalEmail
                    Case True
                        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                End Select

            Case "SendWithdrawalEmail"

                ' Categories 10, 8, 15, 16 and 11 hide the withdrawal email option.
                ' SendCancelEmail below repeats the same list, so editing one list without the
                ' other makes the two checkboxes diverge.
                Select Case ServiceTypeCategory
                    Case 10, 8, 15, 16, 11
                        Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                End Select

            Case "SendCancelEmail"
                Select Case ServiceTypeCategory
                    Case 10, 8, 15, 16, 11
                        Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                End Select

            Case "SendTransferEmail"

                ' Visible when ServiceTypeModel classifies the category as direct tuition or as
                ' group. A category that is neither gives Invisible.
                If ServiceTypeModel.IsDirectTuitionServiceType(ServiceTypeCategory) _
                                    OrElse ServiceTypeModel.IsGroupServiceType(ServiceTypeCategory) Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                End If

            Case "SendNextLessonEmail"
                ' Narrower than the transfer email rule above, because group categories are not
                ' included here.
                If ServiceTypeModel.IsDirectTuitionServiceType(ServiceTypeCategory) Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                End If

            Case "SendWithdrawalAndTransferToTeacherEmail", "SendNewApplicationToTeacherEmail"
                ' Both teacher-facing emails share one list of nine excluded categories. For
                ' example, category 3 is not listed and gives Visible, while category 2 gives
                ' Invisible.
                Select Case ServiceTypeCategory
                    Case 10, 8, 6, 15, 16, 5, 9, 2, 11
                        Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                End Select

            Case "SendNewApplicationEmail"
                ' Uses the same nine categories as the teacher emails above in a different order,
                ' so this field and those two currently show and hide together.
                Select Case ServiceTypeCategory
                    Case 10, 8, 6, 15, 5, 9, 2, 11, 16
                        Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                End Select

            Case "SendScheduleChangeEmail"
                Select Case ServiceTypeCategory
                    ' Only categories 6, 9 and 16 suppress the schedule change email. Every other
                    ' value, including unlisted ones, gives Visible.
                    Case 6, 9, 16
                        Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                End Select

            Case "SendResourceAssignedEmail"
                Select Case ServiceTypeCategory
                    ' The pattern is inverted here: the resource assigned email is Visible for
                    ' category 6 alone and Invisible for everything else.
                    Case 6
                        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                End Select

            Case "RequestAdditionalContactsIfAdult"
                Select Case ServiceTypeCategory
                    ' Excludes seven categories. Unlike the teacher email lists, it leaves
                    ' categories 2 and 5 Visible.
                    Case 10, 8, 6, 15, 11, 9, 16
                        Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                End Select

            Case "Area"
                ' UseArea ' Config Variable
                If XperiosViewModel.CurrentConfiguration.UseArea Then

                    Select Case ServiceTypeCategory
                        Case 8, 6, 15, 11, 2, 5, 7, 9, 16
                            Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                        Case Else
                            Return TortenixCoreEnums.CheckVisibilityEnum.Visible

                    End Select

                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If

            Case "SLABased"
                ' SLA-based is offered for categories 10, 8, 15 and 16. The SLA email settings
                ' further down use only 8 and 10.
                Select Case ServiceTypeCategory
                    Case 10, 8, 15, 16
                        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                End Select

            Case "ServiceTypeTitle", "ServiceTypeSubTitle"
                ' Category 11 alone makes both title fields Invisible.
                Select Case ServiceTypeCategory
                    Case 11
                        Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                End Select

            Case "AssignmentInfo"
                Select Case ServiceTypeCategory
                    ' Category 6 returns NotSpecified, the same value as the default for unmatched
                    ' names. All other categories get Hide.
                    Case 6
                        Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "FromEmail", "ReplyEmail", "EnquiryTelNo", "AssistantManager", "Manager"
                ' Category 11 gets Hide for the sender, enquiry and manager fields. Other
                ' categories return NotSpecified.
                Select Case ServiceTypeCategory
                    Case 11
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                End Select

            Case "ServiceTypeFullDsc"
                ' A differently cased ServicetypeFullDsc label near the end carries this same
                ' rule. Under the default binary string comparison, the two labels match different
                ' names.
                Select Case ServiceTypeCategory
                    Case 11
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                End Select

            Case "ShowInCatalog"
                Select Case ServiceTypeCategory
                    ' Categories 9 and 11 make the catalog flag Invisible.
                    Case 9, 11
                        Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                End Select

            Case "OfferDiscountCodes"

                Select Case ServiceTypeCategory
                    ' Discount codes use Show, not Visible, for categories 2, 4, 5 and 7. All
                    ' others get Hide.
                    Case 2, 4, 5, 7
                        Return TortenixCoreEnums.CheckVisibilityEnum.Show
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select


            Case "BookingType"
                Select Case ServiceTypeCategory
                    ' Booking type is shown only for category 2. The DelegateType and OfferBursary
                    ' rules below read BookingType's value.
                    Case 2

                        Return TortenixCoreEnums.CheckVisibilityEnum.Show
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "DaysOffersOpen", "OfferOpenPeriodText", "OfferNotificationFrequency", "OfferAcceptanceInfo"

                ' Both conditions must hold before the category is checked. If DirectPurchase is
                ' True or UseOfferProcess is False, the inner Select is skipped and the Hide after
                ' End If is returned. For example, category 6 with DirectPurchase False and
                ' UseOfferProcess True gives Show, while category 5 with the same flags reaches
                ' Case Else and gives Hide.
                If Not DirectPurchase AndAlso UseOfferProcess Then
                    Select Case ServiceTypeCategory
                        ' These three Show branches are separate Case lines with the same result.
                        ' Together they cover categories 1, 2, 3, 4, 6, 9, 12, 13 and 14.
                        Case 2, 9
                            Return TortenixCoreEnums.CheckVisibilityEnum.Show
                        Case 4
                            Return TortenixCoreEnums.CheckVisibilityEnum.Show
                        Case 1, 3, 6, 12, 13, 14
                            Return TortenixCoreEnums.CheckVisibilityEnum.Show
                        Case Else
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    End Select
                End If
                ' Reached when DirectPurchase is True or UseOfferProcess is False.
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            Case "IncludeTimeInOfferEmails"

                ' Unlike the offer period fields, this rule reads only DirectPurchase and ignores
                ' UseOfferProcess. Only categories 1, 3, 12, 13 and 14 can reach Show. For
                ' example, category 4 with DirectPurchase False still returns Hide from its own
                ' branch.
                If Not DirectPurchase Then
                    Select Case ServiceTypeCategory
                        Case 2, 9
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Case 4
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                        Case 1, 3, 12, 13, 14
                            Return TortenixCoreEnums.CheckVisibilityEnum.Show
                        Case Else
                            Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    End Select
                End If
                ' Reached only when DirectPurchase is True.
                Return TortenixCoreEnums.CheckVisibilityEnum.Hide

            Case "DaysInvitesOpen", "InviteOpenPeriodText", "InviteNotificationFrequency"
                ' Invitation settings apply to category 2 only and do not depend on DirectPurchase
                ' or the offer flags.
                Select Case ServiceTypeCategory
                    Case 2
                        Return TortenixCoreEnums.CheckVisibilityEnum.Show
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select


            Case "ServiceTypeCategory"
                ' The category selector depends on view mode and on whether the record is new. In
                ' EditMode it is Visible only when ItemModel exists and its ObjectState is
                ' Created; an existing record or a Nothing ItemModel gets Invisible. Outside
                ' EditMode the answer is NotSpecified.
                If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                    If ItemModel IsNot Nothing AndAlso ItemModel.ObjectState = Core.DataEnums.ObjectStateEnum.Created Then
                        Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                    End If
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                End If

            Case "DelegateType1", "DelegateType2", "DelegateType3", "DelegateType4"
                ' Delegate types exist only for category 2: BookingType 1 makes them Visible and
                ' any other BookingType makes them Invisible. Other categories get Hide whatever
                ' the BookingType, so category 3 with BookingType 1 still returns Hide.
                Select Case ServiceTypeCategory
                    Case 2
                        Return If(BookingType = 1, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.Invisible)
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "OfferBursary"
                ' Categories 10 and 11 get Hide for the bursary option. For the rest, BookingType
                ' decides: 0 gives Visible and anything else gives Invisible, so category 2 with
                ' BookingType 1 gives Invisible.
                Select Case ServiceTypeCategory
                    Case 10, 11
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Case Else
                        Return If(BookingType = 0, TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.Invisible)
                End Select

            Case "ApplicationText"
                Select Case ServiceTypeCategory
                    ' Application text is Show for ten categories. AcceptedText below uses the
                    ' same list without 5 and 7.
                    Case 1, 2, 3, 4, 5, 6, 7, 12, 13, 14
                        Return TortenixCoreEnums.CheckVisibilityEnum.Show
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "AcceptedText"
                Select Case ServiceTypeCategory

                    Case 1, 2, 3, 4, 6, 12, 13, 14
                        Return TortenixCoreEnums.CheckVisibilityEnum.Show
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "MultiActivityDiscountType"
                Select Case ServiceTypeCategory
                    ' The discount type selector is Show for categories 1, 3, 4, 12, 13 and 14.
                    ' The three detail fields below share this list.
                    Case 1, 3, 4, 12, 13, 14
                        Return TortenixCoreEnums.CheckVisibilityEnum.Show
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "MultiActivityDiscountMaxNo", "MultiActivityDiscountValue", "MultiActivityAdultDiscount"
                Select Case ServiceTypeCategory
                    Case 1, 3, 4, 12, 13, 14
                        ' Within those categories, the detail fields follow the selected type:
                        ' Nothing or the code N gives Invisible, and any other value gives
                        ' Visible. The IsNot Nothing test runs first, so a missing type never
                        ' counts as a real choice.
                        Return If(MultiActivityDiscountType IsNot Nothing AndAlso MultiActivityDiscountType <> "N", TortenixCoreEnums.CheckVisibilityEnum.Visible, TortenixCoreEnums.CheckVisibilityEnum.Invisible)
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "NoteOfInterestArea"
                Select Case ServiceTypeCategory
                    ' This category filter returns NotSpecified rather than Show for the note of
                    ' interest area. Other categories get Hide.
                    Case 1, 3, 12, 13, 14
                        Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "ResourceServiceType"
                Select Case ServiceTypeCategory
                    ' Same pattern as the note of interest area, but category 10 is also included.
                    Case 1, 3, 10, 12, 13, 14
                        Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "RequestChangeInfoText", "SendServiceRequestAndChangeEmail"

                Select Case ServiceTypeCategory
                    ' The request and change text and its email are shown for categories 8, 10 and
                    ' 15.
                    Case 8, 10, 15
                        Return TortenixCoreEnums.CheckVisibilityEnum.Show
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "UseOfferProcess"
                Select Case ServiceTypeCategory
                    ' In these categories the offer process toggle becomes Invisible once
                    ' DirectPurchase is True. This matches the offer period fields above, which
                    ' also return Hide when DirectPurchase is True. For example, category 4 with
                    ' DirectPurchase False gives Show.
                    Case 1, 3, 4, 6, 12, 13, 14
                        Return If(DirectPurchase = True, TortenixCoreEnums.CheckVisibilityEnum.Invisible, TortenixCoreEnums.CheckVisibilityEnum.Show)
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "DirectPurchase"
                Select Case ServiceTypeCategory
                    ' DirectPurchase is Show only for categories 1, 3, 4 and 6, a subset of the
                    ' UseOfferProcess list. In categories 12, 13 and 14 the field is hidden, but
                    ' its stored value still feeds the offer rules above.
                    Case 1, 3, 4, 6
                        Return TortenixCoreEnums.CheckVisibilityEnum.Show
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "StartDateOption"
                ' Start date option and start date overrun (the next case) share the same
                ' six-category list.
                Select Case ServiceTypeCategory
                    Case 1, 3, 4, 12, 13, 14
                        Return TortenixCoreEnums.CheckVisibilityEnum.Show
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "StartDateOverrun"
                Select Case ServiceTypeCategory
                    Case 1, 3, 4, 12, 13, 14
                        Return TortenixCoreEnums.CheckVisibilityEnum.Show
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "ProgressSchedules"
                Select Case ServiceTypeCategory
                    ' Progress schedules adds categories 10 and 11 to the six used for start
                    ' dates.
                    Case 1, 3, 4, 10, 11, 12, 13, 14
                        Return TortenixCoreEnums.CheckVisibilityEnum.Show
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "ProgressActivities"
                ' Two routes are collapsed to a 1 or 0 before matching. ProgressSchedules True
                ' with a category that IsTuitionServiceType accepts gives 1; otherwise categories
                ' 4, 6 and 8 give 1 regardless of ProgressSchedules. For example, category 8 with
                ' ProgressSchedules False gives 1 and Show, and a category matching neither route
                ' gives 0 and Invisible.
                Select Case If(
                        ProgressSchedules AndAlso ServiceTypeModel.IsTuitionServiceType(ServiceTypeCategory),
                        1,
                        If(
                            ServiceTypeCategory = 4 OrElse
                            ServiceTypeCategory = 6 OrElse
                            ServiceTypeCategory = 8,
                            1,
                            0
                        )
                    )
                    Case 1
                        Return TortenixCoreEnums.CheckVisibilityEnum.Show
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                End Select

            Case "ProgressActivitiesToNewActivityPlan"
                ' Needs ProgressActivities, ProgressActivitiesAutomatically and a school direct
                ' tuition category all at once. If any one fails, the result is Invisible.
                If ProgressActivities AndAlso ProgressActivitiesAutomatically AndAlso ServiceTypeModel.IsSchoolDirectTuitionServiceType(ServiceTypeCategory) Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                End If

            Case "ProgressWhenNoSchool"
                ' Uses the same three-part gate as the line above, but calls
                ' IsSchoolTuitionServiceType instead of the direct variant. A pass returns Show
                ' rather than Visible.
                If ProgressActivities AndAlso ServiceTypeModel.IsSchoolTuitionServiceType(ServiceTypeCategory) AndAlso ProgressActivitiesAutomatically Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Show
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                End If

            Case "ProgressActivitiesAutomatically"
                ' The automatic progress flag needs ProgressActivities plus either a direct
                ' tuition category or category 4 or 6. The parentheses make the whole category
                ' test one operand of AndAlso, so categories 4 and 6 also need ProgressActivities.
                If ProgressActivities _
                    AndAlso (ServiceTypeModel.IsDirectTuitionServiceType(ServiceTypeCategory) _
                    OrElse ServiceTypeCategory = 4 _
                        OrElse ServiceTypeCategory = 6) Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Invisible

            Case "ProgressActivitiesDiscountsReApply"
                ' Adds ProgressActivitiesAutomatically to the previous gate, so discount
                ' reapplication appears only once automatic progression is itself switched on.
                If ProgressActivities _
                    AndAlso ProgressActivitiesAutomatically _
                    AndAlso (ServiceTypeModel.IsDirectTuitionServiceType(ServiceTypeCategory) _
                                 OrElse ServiceTypeCategory = 4 _
                                     OrElse ServiceTypeCategory = 6) Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Invisible

            Case "ProgressActivitiesReminderPeriod"
                ' Reminder period and time limit (the next case) use the same gate as
                ' ProgressActivitiesAutomatically, but do not require that flag to be set.
                If ProgressActivities _
                    AndAlso (ServiceTypeModel.IsDirectTuitionServiceType(ServiceTypeCategory) OrElse ServiceTypeCategory = 4 OrElse ServiceTypeCategory = 6) Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Invisible


            Case "ProgressActivitiesTimeLimit"
                If ProgressActivities _
                    AndAlso (ServiceTypeModel.IsDirectTuitionServiceType(ServiceTypeCategory) OrElse ServiceTypeCategory = 4 OrElse ServiceTypeCategory = 6) Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                End If
                Return TortenixCoreEnums.CheckVisibilityEnum.Invisible

            Case "InvoiceFrequency", "InvoiceFrom"
                ' Invoicing fields return NotSpecified for ten categories and Hide for all others.
                Select Case ServiceTypeCategory
                    Case 1, 3, 4, 6, 8, 10, 12, 13, 14, 15
                        Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "AutoSchedule"
                ' Auto scheduling depends only on the direct tuition classification from
                ' ServiceTypeModel.
                If ServiceTypeModel.IsDirectTuitionServiceType(ServiceTypeCategory) Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If


            Case "AllowOrganisations"
                Select Case ServiceTypeCategory
                    ' Organisations and individuals (the next case) share the same seven excluded
                    ' categories.
                    Case 4, 6, 8, 9, 10, 11, 15
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                End Select

            Case "AllowIndividuals"
                Select Case ServiceTypeCategory
                    Case 4, 6, 8, 9, 10, 11, 15
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                End Select

            Case "TeacherActivityType"
                Select Case ServiceTypeCategory
                    ' Categories 6, 8 and 16 hide the teacher activity type. Others return
                    ' NotSpecified.
                    Case 6, 8, 16
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                End Select

            Case "UseGenericEmailForSLA", "SLASignRequestSubject", "SLASignRequestReminderPeriod"
                Select Case ServiceTypeCategory
                    ' The SLA email settings apply only to categories 8 and 10.
                    Case 8, 10
                        Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide

                End Select

            Case "Requires2ndContact", "RequiresDoctorDetails", "RequestDOBIfAdult"
                Select Case ServiceTypeCategory
                    ' The second contact, doctor and adult date-of-birth fields get Hide for seven
                    ' categories.
                    Case 6, 8, 9, 10, 11, 15, 16
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                End Select

            Case "PupilAbsentSessionsEmailsTrigger"
                Select Case ServiceTypeCategory
                    Case 1, 2, 3, 4, 5, 6, 7, 12, 13, 14

                        ' Within the listed categories, the global ProcessAbsenceNotifications
                        ' setting decides: True gives NotSpecified and False gives Hide.
                        Return If(XperiosViewModel.CurrentConfiguration.ProcessAbsenceNotifications = True, TortenixCoreEnums.CheckVisibilityEnum.NotSpecified, TortenixCoreEnums.CheckVisibilityEnum.Hide)

                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "PupilAbsentSessionsMax"
                ' There is no category check here: any positive trigger value gives Show, and zero
                ' or negative gives Invisible. The stored trigger value is read even in categories
                ' where the trigger field itself is hidden.
                Return If(PupilAbsentSessionsEmailsTrigger > 0, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Invisible)

            Case "AutoGenerateCredits"
                Select Case ServiceTypeCategory

                    ' Credit auto-generation uses the same six-category list as the start date
                    ' fields.
                    Case 1, 3, 4, 12, 13, 14
                        Return TortenixCoreEnums.CheckVisibilityEnum.Show
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "AllowRequestWithdrawal", "AllowRequestModification"
                Select Case ServiceTypeCategory
                    ' Withdrawal and modification requests use this seven-category list.
                    ' WithdrawalRequestText below reads AllowRequestWithdrawal's value.
                    Case 1, 3, 4, 6, 12, 13, 14
                        Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End Select

            Case "ProgressPlansStatus"

                ' Needs ProgressSchedules and a category that ServiceTypeModel classifies as
                ' tuition or allowance. Otherwise the result is Hide.
                If ProgressSchedules AndAlso (ServiceTypeModel.IsTuitionServiceType(ServiceTypeCategory) OrElse ServiceTypeModel.IsAllowanceServiceType(ServiceTypeCategory)) Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If

            Case "WithdrawalRequestText"
                ' AllowRequestWithdrawal False gives Hide before the category is checked. When it
                ' is True, categories 10, 8, 15 and 11 give Invisible and the rest give Visible.
                If AllowRequestWithdrawal Then
                    Select Case ServiceTypeCategory
                        Case 10, 8, 15, 11
                            Return TortenixCoreEnums.CheckVisibilityEnum.Invisible
                        Case Else
                            Return TortenixCoreEnums.CheckVisibilityEnum.Visible
                    End Select
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If

            Case "TermsAndConditions"
                Select Case ServiceTypeCategory
                    ' Terms and conditions return NotSpecified for categories 2, 5, 7 and 9 and
                    ' Hide for all others.
                    Case 2, 5, 7, 9

                        Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide

                End Select

            ' Spelled with a lowercase t, unlike ServiceTypeFullDsc earlier. That earlier label is
            ' tested first, so under binary comparison this one is reached only by this exact
            ' spelling, and it gives the same result.
            Case "ServicetypeFullDsc"
                Select Case ServiceTypeCategory
                    Case 11
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Case Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified
                End Select

        End Select

        ' Property names not listed in any Case above reach this NotSpecified.
        Return TortenixCoreEnums.CheckVisibilityEnum.NotSpecified

    End Function

#End Region

#End Region


End Class
