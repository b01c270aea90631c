' Exposes each configuration setting of LKConfigurationModel to a view as read-only properties,
' usually grouped as a value, a label and a visibility flag, with a formatted text added for the
' payment allocation option. Every value getter first checks Bootstrapper.IsDesignMode and whether
' a model is attached, and in either case returns a fallback: Nothing (which is False) for Boolean
' settings, 1 for numeric ones and a bracketed text for strings. Labels ask UserGetLabelDsc for an
' override before falling back to XperiosLanguage with the setting name as key. Visibility flags
' map the result of UserCodeCheckVisibility for the same name, and some numeric and text settings
' fall back to whether their value is non-empty. Nothing is cached, so each read goes back to the
' model and the hook methods.
Imports Tortenix.Xperios.Models

Partial Public Class LKConfigurationViewModel
    Inherits LKBaseViewModel
    Implements ILKConfigurationViewModel

#Region "Properties"

#Region "Display name override"

    ''' <summary>
    ''' Computed on every read from two sources in priority order, with nothing stored, so a change
    ''' to either source is seen on the next read.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim strDisplayName = Me.GetDisplayName()

            ' VB string equality treats Nothing as equal to "", so both an empty and a Nothing
            ' name take the BusinessName fallback, while a name made only of spaces does not.
            If strDisplayName = "" Then

                ' BusinessName is used as it stands, so if it is also empty the display name is
                ' empty.
                strDisplayName = Me.BusinessName

            End If

            Return strDisplayName
        End Get
    End Property

#End Region

#End Region

#Region "Portals"

    ''' <summary>
    ''' Read straight from LKConfigurationModel on each access, and the same guarded value is what
    ''' callers see through ILKConfigurationViewModel.
    ''' </summary>
    Public ReadOnly Property SendScheduledPaymentProcessedEmail As Boolean Implements ILKConfigurationViewModel.SendScheduledPaymentProcessedEmail
        Get
            ' OrElse short-circuits, so in design mode the model is never touched, and the Is
            ' Nothing test stops a viewmodel without a model from throwing a
            ' NullReferenceException on the member access below.
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                ' Nothing converted to Boolean is False, so this flag reads as off whenever the
                ' model is unavailable.
                Return Nothing

            Else

                Return Me.LKConfigurationModel.SendScheduledPaymentProcessedEmail

            End If
        End Get
    End Property
    ''' <summary>
    ''' The label is looked up on every read rather than cached, so a language or override change is
    ''' picked up the next time it is read.
    ''' </summary>
    Public ReadOnly Property SendScheduledPaymentProcessedEmail_Label As String
        Get
            ' strLabel starts empty and is handed to UserGetLabelDsc; when that call returns True
            ' the empty Then branch returns whatever strLabel holds afterwards, so an override
            ' that reports success without supplying text gives an empty label.
            Dim strLabel = ""
            If Me.UserGetLabelDsc("SendScheduledPaymentProcessedEmail", strLabel) Then

            Else
                ' The first argument is the lookup key and matches the name used for the override;
                ' the second is the readable default text passed to the language lookup.
                strLabel = XperiosLanguage.GetLanguageString("SendScheduledPaymentProcessedEmail", "Send Scheduled Payment Processed Email")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided on each call by UserCodeCheckVisibility, keyed by the setting name.
    ''' </summary>
    Public ReadOnly Property SendScheduledPaymentProcessedEmail_Visible As Boolean
        Get
            ' Hide and Show are explicit rules and win outright; Notspecified means no rule
            ' applies, and this setting then falls back to visible.
            Select Case Me.UserCodeCheckVisibility("SendScheduledPaymentProcessedEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            ' Reached only when UserCodeCheckVisibility returns a value outside the three listed
            ' cases, which then hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Integer option whose known values are 1 and 2, as mapped in
    ''' AllocatePaymentsOption_Formatted; the model value is passed through unchecked, so other
    ''' numbers can reach the view.
    ''' </summary>
    Public ReadOnly Property AllocatePaymentsOption As Integer Implements ILKConfigurationViewModel.AllocatePaymentsOption
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                ' Numeric settings fall back to 1 rather than 0, so in design mode the formatted
                ' text is the combined-schedule wording and the Notspecified visibility rule shows
                ' the field.
                Return 1

            Else

                Return Me.LKConfigurationModel.AllocatePaymentsOption

            End If
        End Get
    End Property
    ''' <summary>
    ''' Gives the display text for the allocation option: an override from UserGetFormattedValue
    ''' wins when it returns True, otherwise the stored number is mapped to a fixed text.
    ''' </summary>
    Public ReadOnly Property AllocatePaymentsOption_Formatted As String
        Get
            Dim strFormatted = ""
            ' As with labels, strFormatted starts as "" and a True result returns whatever the
            ' override left in it, skipping the mapping below entirely.
            If Me.UserGetFormattedValue("AllocatePaymentsOption", strFormatted) Then

            Else
                ' Reads the guarded property rather than the model, so a missing model still maps
                ' through the fallback value 1.
                Select Case Me.AllocatePaymentsOption
                    Case 1
                        ' These option texts are fixed strings and, unlike the labels, do not pass
                        ' through XperiosLanguage.
                        strFormatted = "Combine Invoices onto single Payment Schedule"

                    Case 2
                        strFormatted = "Payment Schedule Per Invoice"

                    ' Any value other than 1 or 2, for example 0 or 3, gives an empty string
                    ' rather than the raw number.
                    Case Else
                        strFormatted = ""

                End Select
            End If
            Return strFormatted
        End Get
    End Property
    ''' <summary>
    ''' Label for the allocation option, resolved in the same override-then-language-lookup order as
    ''' the other labels.
    ''' </summary>
    Public ReadOnly Property AllocatePaymentsOption_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("AllocatePaymentsOption", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("AllocatePaymentsOption", "Allocate Payments Option")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property AllocatePaymentsOption_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AllocatePaymentsOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no explicit rule the field shows only for a non-zero option: a stored 2
                    ' shows it and a stored 0 hides it. The read goes through
                    ' AllocatePaymentsOption, so its fallback of 1 applies here too.
                    Return AllocatePaymentsOption <> 0
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility of the shared-schedules choice uses its own key and ignores the current
    ''' AllocatePaymentsOption value, so it can be hidden or shown whichever option is selected.
    ''' </summary>
    Public ReadOnly Property AllocatePaymentsOption_SharedPaymentSchedules_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AllocatePaymentsOption_SharedPaymentSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Counterpart for the individual-schedules choice; it is shown by default and hidden only by
    ''' an explicit Hide rule or an unexpected check result.
    ''' </summary>
    Public ReadOnly Property AllocatePaymentsOption_IndividualPaymentSchedules_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AllocatePaymentsOption_IndividualPaymentSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Onboarding flag from the model; it is False when the model is absent or in design mode,
    ''' because Nothing becomes False for a Boolean.
    ''' </summary>
    Public ReadOnly Property OnBoardingRequired As Boolean Implements ILKConfigurationViewModel.OnBoardingRequired
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return Nothing

            Else

                Return Me.LKConfigurationModel.OnBoardingRequired

            End If
        End Get
    End Property
    ''' <summary>
    ''' The default text is the setting name split into words; a label override or a language entry
    ''' under "OnBoardingRequired" replaces it.
    ''' </summary>
    Public ReadOnly Property OnBoardingRequired_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("OnBoardingRequired", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("OnBoardingRequired", "On Boarding Required")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Unlike the numeric settings, a False value does not hide this field; only an explicit Hide
    ''' rule or an unexpected check result does.
    ''' </summary>
    Public ReadOnly Property OnBoardingRequired_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("OnBoardingRequired")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Flag passed through from the model; the guard matches the other Boolean settings, so a
    ''' missing model gives False.
    ''' </summary>
    Public ReadOnly Property InsistOnTaskResults As Boolean Implements ILKConfigurationViewModel.InsistOnTaskResults
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return Nothing

            Else

                Return Me.LKConfigurationModel.InsistOnTaskResults

            End If
        End Get
    End Property
    Public ReadOnly Property InsistOnTaskResults_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("InsistOnTaskResults", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("InsistOnTaskResults", "Insist On Task Results")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Shown unless a rule hides it, whatever the flag's value.
    ''' </summary>
    Public ReadOnly Property InsistOnTaskResults_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("InsistOnTaskResults")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Day count read from the model with no range check, so zero and negative values are returned
    ''' unchanged.
    ''' </summary>
    Public ReadOnly Property AutoGenerateDirectTuitionCreditAfterDays As Integer Implements ILKConfigurationViewModel.AutoGenerateDirectTuitionCreditAfterDays
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                ' Design mode and a missing model give 1, which keeps the field visible by default
                ' under the Notspecified rule.
                Return 1

            Else

                Return Me.LKConfigurationModel.AutoGenerateDirectTuitionCreditAfterDays

            End If
        End Get
    End Property
    Public ReadOnly Property AutoGenerateDirectTuitionCreditAfterDays_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("AutoGenerateDirectTuitionCreditAfterDays", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("AutoGenerateDirectTuitionCreditAfterDays", "Auto Generate Direct Tuition Credit After Days")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property AutoGenerateDirectTuitionCreditAfterDays_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AutoGenerateDirectTuitionCreditAfterDays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' When no rule applies, a count of 0 hides the field and any other number,
                    ' including a negative one, shows it; for example 7 shows it and 0 hides it.
                    ' The read goes through the guarded property, so the design-mode check runs
                    ' again here.
                    Return AutoGenerateDirectTuitionCreditAfterDays <> 0
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Indirect counterpart of the direct credit day count, with the same fallback of 1 and no
    ''' range check.
    ''' </summary>
    Public ReadOnly Property AutoGenerateIndirectTuitionCreditAfterDays As Integer Implements ILKConfigurationViewModel.AutoGenerateIndirectTuitionCreditAfterDays
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return 1

            Else

                Return Me.LKConfigurationModel.AutoGenerateIndirectTuitionCreditAfterDays

            End If
        End Get
    End Property
    Public ReadOnly Property AutoGenerateIndirectTuitionCreditAfterDays_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("AutoGenerateIndirectTuitionCreditAfterDays", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("AutoGenerateIndirectTuitionCreditAfterDays", "Auto Generate Indirect Tuition Credit After Days")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property AutoGenerateIndirectTuitionCreditAfterDays_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AutoGenerateIndirectTuitionCreditAfterDays")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same non-zero rule as the direct day count: when no rule is set, 0 hides the
                    ' field, so the two day-count fields can differ in visibility.
                    Return AutoGenerateIndirectTuitionCreditAfterDays <> 0
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' SMS permission flag; it is False in design mode or without a model.
    ''' </summary>
    Public ReadOnly Property AllowTeachersToSendSMS As Boolean Implements ILKConfigurationViewModel.AllowTeachersToSendSMS
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return Nothing

            Else

                Return Me.LKConfigurationModel.AllowTeachersToSendSMS

            End If
        End Get
    End Property
    Public ReadOnly Property AllowTeachersToSendSMS_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("AllowTeachersToSendSMS", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("AllowTeachersToSendSMS", "Allow Teachers To Send SMS")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Visible unless a rule says Hide, whatever the value of the permission flag.
    ''' </summary>
    Public ReadOnly Property AllowTeachersToSendSMS_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AllowTeachersToSendSMS")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Invoice-combining flag, read separately from AllocatePaymentsOption; this class does not
    ''' derive one from the other.
    ''' </summary>
    Public ReadOnly Property CombineInvoices As Boolean Implements ILKConfigurationViewModel.CombineInvoices
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return Nothing

            Else

                Return Me.LKConfigurationModel.CombineInvoices

            End If
        End Get
    End Property
    Public ReadOnly Property CombineInvoices_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("CombineInvoices", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("CombineInvoices", "Combine Invoices")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property CombineInvoices_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CombineInvoices")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Warning flag from the model; as with the other Boolean settings, its value does not affect
    ''' its own visibility.
    ''' </summary>
    Public ReadOnly Property WarnIfPupilAlreadyInActivity As Boolean Implements ILKConfigurationViewModel.WarnIfPupilAlreadyInActivity
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return Nothing

            Else

                Return Me.LKConfigurationModel.WarnIfPupilAlreadyInActivity

            End If
        End Get
    End Property
    Public ReadOnly Property WarnIfPupilAlreadyInActivity_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("WarnIfPupilAlreadyInActivity", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("WarnIfPupilAlreadyInActivity", "Warn If Pupil Already In Activity")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property WarnIfPupilAlreadyInActivity_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("WarnIfPupilAlreadyInActivity")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Signing requirement flag; SignSLAText holds the related text setting, and each is read from
    ''' the model independently.
    ''' </summary>
    Public ReadOnly Property SLARequireSigning As Boolean Implements ILKConfigurationViewModel.SLARequireSigning
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return Nothing

            Else

                Return Me.LKConfigurationModel.SLARequireSigning

            End If
        End Get
    End Property
    Public ReadOnly Property SLARequireSigning_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("SLARequireSigning", strLabel) Then

            Else
                ' The default text is passed exactly as written, and a language entry under
                ' "SLARequireSigning" replaces it.
                strLabel = XperiosLanguage.GetLanguageString("SLARequireSigning", "SLARequire Signing")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property SLARequireSigning_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SLARequireSigning")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Flag passed straight through from the model, with False as the fallback.
    ''' </summary>
    Public ReadOnly Property AutoApplyServiceRequests As Boolean Implements ILKConfigurationViewModel.AutoApplyServiceRequests
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return Nothing

            Else

                Return Me.LKConfigurationModel.AutoApplyServiceRequests

            End If
        End Get
    End Property
    Public ReadOnly Property AutoApplyServiceRequests_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("AutoApplyServiceRequests", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("AutoApplyServiceRequests", "Auto Apply Service Requests")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property AutoApplyServiceRequests_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AutoApplyServiceRequests")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Absence notification flag; same guard and False fallback as the other Boolean settings.
    ''' </summary>
    Public ReadOnly Property ProcessAbsenceNotifications As Boolean Implements ILKConfigurationViewModel.ProcessAbsenceNotifications
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return Nothing

            Else

                Return Me.LKConfigurationModel.ProcessAbsenceNotifications

            End If
        End Get
    End Property
    Public ReadOnly Property ProcessAbsenceNotifications_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("ProcessAbsenceNotifications", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("ProcessAbsenceNotifications", "Process Absence Notifications")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ProcessAbsenceNotifications_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ProcessAbsenceNotifications")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Portal financials flag, read-only like every property in this class, since none of them has
    ''' a setter.
    ''' </summary>
    Public ReadOnly Property HidePortalFinancials As Boolean Implements ILKConfigurationViewModel.HidePortalFinancials
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return Nothing

            Else

                Return Me.LKConfigurationModel.HidePortalFinancials

            End If
        End Get
    End Property
    Public ReadOnly Property HidePortalFinancials_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("HidePortalFinancials", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("HidePortalFinancials", "Hide Portal Financials")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property HidePortalFinancials_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("HidePortalFinancials")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property


#Region "Not on questions record"

    ''' <summary>
    ''' The settings in this region use the same guard, label and visibility shape as those above.
    ''' </summary>
    Public ReadOnly Property CombineSLAs As Boolean Implements ILKConfigurationViewModel.CombineSLAs
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return Nothing

            Else

                Return Me.LKConfigurationModel.CombineSLAs

            End If
        End Get
    End Property
    Public ReadOnly Property CombineSLAs_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("CombineSLAs", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("CombineSLAs", "Combine SLAs")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property CombineSLAs_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("CombineSLAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Termly flag read from the model; it is independent of CombineSLAs even though both concern
    ''' SLAs.
    ''' </summary>
    Public ReadOnly Property TermlySLAs As Boolean Implements ILKConfigurationViewModel.TermlySLAs
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return Nothing

            Else

                Return Me.LKConfigurationModel.TermlySLAs

            End If
        End Get
    End Property
    Public ReadOnly Property TermlySLAs_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("TermlySLAs", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("TermlySLAs", "Termly SLAs")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property TermlySLAs_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("TermlySLAs")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Reallocation flag; False when no model is attached.
    ''' </summary>
    Public ReadOnly Property AllowCreditReallocation As Boolean Implements ILKConfigurationViewModel.AllowCreditReallocation
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return Nothing

            Else

                Return Me.LKConfigurationModel.AllowCreditReallocation

            End If
        End Get
    End Property
    Public ReadOnly Property AllowCreditReallocation_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("AllowCreditReallocation", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("AllowCreditReallocation", "Allow Credit Reallocation")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property AllowCreditReallocation_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AllowCreditReallocation")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Deletion permission flag, only read here; this class neither enforces nor changes it.
    ''' </summary>
    Public ReadOnly Property AllowTransactionDeletion As Boolean Implements ILKConfigurationViewModel.AllowTransactionDeletion
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return Nothing

            Else

                Return Me.LKConfigurationModel.AllowTransactionDeletion

            End If
        End Get
    End Property
    Public ReadOnly Property AllowTransactionDeletion_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("AllowTransactionDeletion", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("AllowTransactionDeletion", "Allow Transaction Deletion")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property AllowTransactionDeletion_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AllowTransactionDeletion")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Auto-collection flag from the model, with False as the fallback.
    ''' </summary>
    Public ReadOnly Property AutoCollectPayments As Boolean Implements ILKConfigurationViewModel.AutoCollectPayments
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return Nothing

            Else

                Return Me.LKConfigurationModel.AutoCollectPayments

            End If
        End Get
    End Property
    Public ReadOnly Property AutoCollectPayments_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("AutoCollectPayments", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("AutoCollectPayments", "Auto Collect Payments")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property AutoCollectPayments_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AutoCollectPayments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Text setting. When design mode is on or no model is attached it returns a bracketed
    ''' placeholder naming the setting, which is non-empty and so makes SignSLAText_Visible true.
    ''' </summary>
    Public ReadOnly Property SignSLAText As String Implements ILKConfigurationViewModel.SignSLAText
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return "(SignSLAText Value)"

            Else

                ' The model value is returned as it stands and may be Nothing; the visibility
                ' check below still treats Nothing as empty.
                Return Me.LKConfigurationModel.SignSLAText

            End If
        End Get
    End Property
    Public ReadOnly Property SignSLAText_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("SignSLAText", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("SignSLAText", "Sign SLAText")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property SignSLAText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("SignSLAText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no rule, the field shows only for non-empty text. VB compares Nothing
                    ' equal to "", so both Nothing and "" hide it, while a single space shows it.
                    Return Me.SignSLAText <> ""
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Organisations flag; it is read independently of AllowIndividuals, so this class allows both
    ''' to be False at once.
    ''' </summary>
    Public ReadOnly Property AllowOrganisations As Boolean Implements ILKConfigurationViewModel.AllowOrganisations
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return Nothing

            Else

                Return Me.LKConfigurationModel.AllowOrganisations

            End If
        End Get
    End Property
    Public ReadOnly Property AllowOrganisations_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("AllowOrganisations", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property AllowOrganisations_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Individuals flag from the model, with the same False fallback as AllowOrganisations.
    ''' </summary>
    Public ReadOnly Property AllowIndividuals As Boolean Implements ILKConfigurationViewModel.AllowIndividuals
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return Nothing

            Else

                Return Me.LKConfigurationModel.AllowIndividuals

            End If
        End Get
    End Property
    Public ReadOnly Property AllowIndividuals_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("AllowIndividuals", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property AllowIndividuals_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Flag for showing the signed state on schedules; False when no model is attached.
    ''' </summary>
    Public ReadOnly Property ShowSLASignedOnSchedules As Boolean Implements ILKConfigurationViewModel.ShowSLASignedOnSchedules
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return Nothing

            Else

                Return Me.LKConfigurationModel.ShowSLASignedOnSchedules

            End If
        End Get
    End Property
    Public ReadOnly Property ShowSLASignedOnSchedules_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("ShowSLASignedOnSchedules", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("ShowSLASignedOnSchedules", "Show SLASigned On Schedules")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ShowSLASignedOnSchedules_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ShowSLASignedOnSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
            Return False
        End Get
    End Property



    ''' <summary>
    ''' Host text for FTP. Design mode returns a bracketed placeholder, and otherwise the model
    ''' value is returned with no trimming or validation.
    ''' </summary>
    Public ReadOnly Property FTPHost As String Implements ILKConfigurationViewModel.FTPHost
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return "(FTPHost Value)"

            Else

                Return Me.LKConfigurationModel.FTPHost

            End If
        End Get
    End Property
    Public ReadOnly Property FTPHost_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("FTPHost", strLabel) Then

            Else
                ' The key and the default text are the same unspaced string, so without a language
                ' entry the label reads exactly as the key.
                strLabel = XperiosLanguage.GetLanguageString("FTPHost", "FTPHost")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property FTPHost_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FTPHost")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' By default the host field shows only when a host is set; Nothing or "" hides
                    ' it.
                    Return Me.FTPHost <> ""
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The port is a Long. The fallback is 1, and the model value is passed through with no check
    ''' against the valid port range.
    ''' </summary>
    Public ReadOnly Property FTPPort As Long Implements ILKConfigurationViewModel.FTPPort
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return 1

            Else

                Return Me.LKConfigurationModel.FTPPort

            End If
        End Get
    End Property
    Public ReadOnly Property FTPPort_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("FTPPort", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("FTPPort", "FTPPort")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property FTPPort_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FTPPort")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visible by default for any non-zero port, so 21 shows the field and 0 hides
                    ' it; negative numbers also show it.
                    Return Me.FTPPort <> 0
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Username text from the model, or a bracketed placeholder in design mode or when no model is
    ''' attached.
    ''' </summary>
    Public ReadOnly Property FTPUsername As String Implements ILKConfigurationViewModel.FTPUsername
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return "(FTPUsername Value)"

            Else

                Return Me.LKConfigurationModel.FTPUsername

            End If
        End Get
    End Property
    Public ReadOnly Property FTPUsername_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("FTPUsername", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("FTPUsername", "FTPUsername")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property FTPUsername_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FTPUsername")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the host, an empty or Nothing username hides the field when no rule
                    ' is set.
                    Return Me.FTPUsername <> ""
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The password text is returned exactly as the model holds it, and this getter applies no
    ''' masking; in design mode or without a model a bracketed placeholder is returned instead.
    ''' </summary>
    Public ReadOnly Property FTPPassword As String Implements ILKConfigurationViewModel.FTPPassword
        Get
            If Bootstrapper.IsDesignMode OrElse Me.LKConfigurationModel Is Nothing Then

                Return "(FTPPassword Value)"

            Else

                Return Me.LKConfigurationModel.FTPPassword

            End If
        End Get
    End Property
    Public ReadOnly Property FTPPassword_Label As String
        Get
            Dim strLabel = ""
            If Me.UserGetLabelDsc("FTPPassword", strLabel) Then

            Else
                strLabel = XperiosLanguage.GetLanguageString("FTPPassword", "FTPPassword")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property FTPPassword_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("FTPPassword")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the other text settings, the password field shows by default only
                    ' when the stored text is non-empty.
                    Return Me.FTPPassword <> ""
            End Select
            Return False
        End Get
    End Property

#End Region

#End Region

End Class
