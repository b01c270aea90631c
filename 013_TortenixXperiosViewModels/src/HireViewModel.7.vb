' Exposes one linked activity rate as read-only display properties, each column backed by a value
' getter plus label, visibility and, for most numeric and coded columns, formatted-text
' companions. Every value getter returns a fixed sample in design mode; otherwise it reads
' ActivityRate_ActivityRateLK and falls back to the type's default when no rate is linked. Label,
' formatted and visibility getters first ask user-code hooks (UserGetLabelDsc,
' UserGetFormattedValue, UserCodeCheckVisibility) and apply a built-in rule only when the hook
' gives no answer. The companions call their value getter instead of caching it, so every read
' reflects the current linked rate.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel

#Region "-=[ Activity Rate ]=-"
    ''' <summary>
    ''' Each rate column has a value read from the linked rate, plus optional _Formatted, _Label and
    ''' _Visible companions. Each companion uses the same "ActivityRate_" key when asking user code
    ''' for an override. The key strings must stay in step with the property names, or the overrides
    ''' stop matching.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property ActivityRate_BandTimeEquivType As Boolean
        Get
            ' Design mode returns a fixed sample before the rate lookup runs, so the designer
            ' never reads ActivityRate_ActivityRateLK.
            If IsDesignMode = True Then Return False
            ' Each get reads ActivityRate_ActivityRateLK again, so this class holds no copy of the
            ' rate values.
            Dim costViewModel As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            ' In a Boolean property, Return Nothing yields False. A missing rate therefore reads
            ' the same as a rate with this flag cleared, and callers cannot tell the two apart.
            If costViewModel Is Nothing Then Return Nothing
            ' The flag is passed through unchanged. Visibility and label for this column never
            ' consult it.
            Return costViewModel.BandTimeEquivType
        End Get
    End Property

    ''' <summary>
    ''' Boolean columns in this region get only _Label and _Visible companions; there is no
    ''' formatted text for them.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Label As String
        Get
            ' The empty start value is returned only if the hook reports True without filling it;
            ' on False it is discarded in favour of the language lookup.
            Dim labelText As String = ""
            ' A True result means labelText now holds the user override and is returned as is.
            ' Otherwise the language string is looked up by the bare column name, without the
            ' "ActivityRate_" prefix, with the English text as fallback.
            If UserGetLabelDsc("ActivityRate_BandTimeEquivType", labelText) = True Then Return labelText
            ' The second argument is English text used when the language table has no entry for
            ' "BandTimeEquivType".
            Return XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
        End Get
    End Property

    ''' <summary>
    ''' Resolution order is hook first, then view mode. The stored flag plays no part, so this field
    ''' stays on screen whether it reads True or False.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Visible As Boolean
        Get
            ' User code is asked first and its Hide or Show wins outright. Only Notspecified falls
            ' through to the view-mode rule.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_BandTimeEquivType")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read but every branch returns True, so adding a mode-specific
                    ' Case here is the place to change Boolean visibility.
                    Select Case MyBase.ViewMode
                        ' Every view mode shows a Boolean field. Its value is not checked, so
                        ' False is displayed just like True.
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only when the hook returns a value other than Hide, Show or Notspecified.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Single-valued columns carry a _Formatted companion, and their visibility hides a stored 0
    ''' outside design mode.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv As Single
        Get
            ' The sample 1 gives the formatted text "1" in the designer instead of "0".
            If IsDesignMode = True Then Return 1
            ' The lookup is repeated on each get, so Formatted and Visible each trigger a fresh
            ' read through this property.
            Dim costViewModel As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            ' In a Single property, Return Nothing yields 0. A missing rate and a stored zero both
            ' give 0, and both hide the field outside design (preview) mode.
            If costViewModel Is Nothing Then Return Nothing
            ' Returned as stored, with no rounding; formatting happens only in the _Formatted
            ' companion.
            Return costViewModel.ContactTimeEquiv
        End Get
    End Property

    ''' <summary>
    ''' Display text for the value; the visibility rule checks the numeric value, not this text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Formatted As String
        Get
            ' Only a True result from the hook makes this text the answer, even if the hook leaves
            ' it empty.
            Dim formattedText As String = ""
            ' A True result means formattedText holds the user's own text, which is returned
            ' unchanged. Otherwise the default formatting below applies.
            If UserGetFormattedValue("ActivityRate_ContactTimeEquiv", formattedText) = True Then Return formattedText
            ' "{0}" uses the current culture. For example, 1.5 shows as "1,5" where the culture
            ' uses a decimal comma.
            Return String.Format("{0}", Me.ActivityRate_ContactTimeEquiv)
        End Get
    End Property

    ''' <summary>
    ''' Same two-step label rule as the other columns: prefixed key for the override, bare key for
    ''' the language table.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeEquiv", labelText) = True Then Return labelText
            ' "Contact Time Equiv" is shown only when no translation exists for
            ' "ContactTimeEquiv".
            Return XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
        End Get
    End Property

    ''' <summary>
    ''' Numeric fields add a value test after the view-mode check, unlike the Boolean fields above.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Visible As Boolean
        Get
            ' A hook answer of Show keeps the field visible even when its value is 0 or no rate is
            ' linked.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_ContactTimeEquiv")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        ' Design (preview) mode always shows the field, so fields holding 0 or no rate still
                        ' appear there.
                        Case ViewModeEnum.DesignMode
                            ' Design mode shows the field before the value is read, so the zero
                            ' test never runs there.
                            Return True
                        Case Else
                            ' This is an exact comparison. Outside design mode, a value of exactly 0
                            ' hides the field. Any other value, however small or negative, shows
                            ' it.
                            If Me.ActivityRate_ContactTimeEquiv = 0 Then Return False
                            Return True
                    End Select
            End Select
            ' This final False covers only hook results outside the three handled enum values.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' This Integer column has no _Formatted companion, so a view binds the raw number directly.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils As Integer
        Get
            ' The sample 1 is non-zero, so the zero check in the visibility rule does not hide
            ' this field while designing.
            If IsDesignMode = True Then Return 1
            ' When no rate is linked the Integer default 0 is returned, which the visibility rule
            ' treats the same as a band of 0 pupils.
            Dim costViewModel As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            If costViewModel Is Nothing Then Return Nothing
            Return costViewModel.ContactTimeBand1Pupils
        End Get
    End Property

    ''' <summary>
    ''' The label override key matches the value property name exactly.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeBand1Pupils", labelText) = True Then Return labelText
            ' The English fallback differs from the key. Translations are still looked up under
            ' "ContactTimeBand1Pupils".
            Return XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
        End Get
    End Property

    ''' <summary>
    ''' Hook first, then design mode shows, then a count of 0 hides.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Pupils")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case ViewModeEnum.DesignMode
                            Return True
                        Case Else
                            ' A band of 0 pupils hides the field outside design mode, exactly as a
                            ' missing rate does.
                            If Me.ActivityRate_ContactTimeBand1Pupils = 0 Then Return False
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Single duration with default "{0}" formatting and the same zero-hides rule as the other
    ''' numeric fields.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration As Single
        Get
            ' A non-zero sample keeps the formatted text readable while designing.
            If IsDesignMode = True Then Return 1
            Dim costViewModel As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            If costViewModel Is Nothing Then Return Nothing
            ' A missing rate yields 0 above, and a stored 0 comes through here; both look
            ' identical to callers.
            Return costViewModel.ContactTimeBand1Duration
        End Get
    End Property

    ''' <summary>
    ''' No unit is appended; the text is just the number, so any unit must come from the label or
    ''' the view.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Formatted As String
        Get
            Dim formattedText As String = ""
            ' A user formatter can replace the whole text, including adding a unit.
            If UserGetFormattedValue("ActivityRate_ContactTimeBand1Duration", formattedText) = True Then Return formattedText
            ' For example, 1.25 shows as "1.25" in a culture with a decimal point and 45 shows as
            ' "45".
            Return String.Format("{0}", Me.ActivityRate_ContactTimeBand1Duration)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeBand1Duration", labelText) = True Then Return labelText
            ' The fallback "Band 1 Duration" differs from the key; translations still use
            ' "ContactTimeBand1Duration".
            Return XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
        End Get
    End Property

    ''' <summary>
    ''' Resolution order matches the other numeric fields: hook, design mode, then zero test.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Duration")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case ViewModeEnum.DesignMode
                            Return True
                        Case Else
                            ' Any non-zero duration, including a negative one, keeps the field
                            ' visible.
                            If Me.ActivityRate_ContactTimeBand1Duration = 0 Then Return False
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Band 2 follows the same value, format, label and visibility pattern as band 1, under its own
    ''' keys.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration As Single
        Get
            ' Same sample of 1 as band 1 so both bands appear filled in the designer.
            If IsDesignMode = True Then Return 1
            Dim costViewModel As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            If costViewModel Is Nothing Then Return Nothing
            ' Read from the linked rate without any relation to band 1's value.
            Return costViewModel.ContactTimeBand2Duration
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Formatted As String
        Get
            Dim formattedText As String = ""
            ' Override key "ActivityRate_ContactTimeBand2Duration" must match exactly for a user
            ' formatter to apply.
            If UserGetFormattedValue("ActivityRate_ContactTimeBand2Duration", formattedText) = True Then Return formattedText
            ' Uses the current culture, so the decimal separator follows the user's settings.
            Return String.Format("{0}", Me.ActivityRate_ContactTimeBand2Duration)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeBand2Duration", labelText) = True Then Return labelText
            ' "Band 2 Duration" is the fallback only; the lookup key is
            ' "ContactTimeBand2Duration".
            Return XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_ContactTimeBand2Duration")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case ViewModeEnum.DesignMode
                            Return True
                        Case Else
                            ' Band 2 hides on 0 independently of band 1, so one band can show
                            ' while the other is hidden.
                            If Me.ActivityRate_ContactTimeBand2Duration = 0 Then Return False
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from the linked rate, shown in every view mode unless user code hides it.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property ActivityRate_OfferInstallments As Boolean
        Get
            ' The design sample is False. This does not affect visibility, since Boolean fields
            ' are shown in every view mode.
            If IsDesignMode = True Then Return False
            Dim costViewModel As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            ' With no rate linked this yields False, the same as an unset flag.
            If costViewModel Is Nothing Then Return Nothing
            Return costViewModel.OfferInstallments
        End Get
    End Property

    ''' <summary>
    ''' Label for the flag; there is no formatted companion.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferInstallments_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ActivityRate_OfferInstallments", labelText) = True Then Return labelText
            ' English fallback text matches the spaced form of the key.
            Return XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the other Boolean fields: hook, then always shown.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferInstallments_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_OfferInstallments")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        ' Every view mode shows the field regardless of the flag's value.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 matches the single-character codes mapped in the formatted text below.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_FreePeriods As String
        Get
            ' "A" is one of the codes mapped in the formatted text, so the designer shows
            ' "Academic Year" rather than empty text.
            If IsDesignMode = True Then Return "A"
            ' The rate reference is fetched once per get and used only for the null check and the
            ' read below.
            Dim costViewModel As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            ' Unlike the numeric and Boolean fields, this returns a real Nothing when there is no
            ' rate. Code reading the String value directly must allow for it.
            If costViewModel Is Nothing Then Return Nothing
            ' The code is returned untrimmed, so the mapping below sees exactly the stored text.
            Return costViewModel.FreePeriods
        End Get
    End Property

    ''' <summary>
    ''' Turns the stored single-character code into fixed English text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Formatted As String
        Get
            Dim formattedText As String = ""
            ' A user formatter bypasses both the Nothing check and the code mapping.
            If UserGetFormattedValue("ActivityRate_FreePeriods", formattedText) = True Then Return formattedText
            ' A missing rate gives empty text here before the code mapping is tried.
            If Me.ActivityRate_FreePeriods Is Nothing Then Return ""
            ' Any code other than these four falls through to empty text. A new code needs a Case
            ' here and, if it has its own option, a matching _Visible property.
            Select Case Me.ActivityRate_FreePeriods
                ' These texts are returned as written and do not pass through XperiosLanguage the
                ' way labels do.
                Case "A" : Return "Academic Year"
                ' "N" maps to a visible "None" text, so a field holding "N" still shows because
                ' its code is non-empty.
                Case "N" : Return "None"
                ' "T" maps to "Term".
                Case "T" : Return "Term"
                ' "Y" maps to "Year".
                Case "Y" : Return "Year"
            End Select
            ' Unmapped codes reach this line and show as empty text while the field stays visible.
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The label does not depend on the code held.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ActivityRate_FreePeriods", labelText) = True Then Return labelText
            ' "Free Periods" is the English fallback for key "FreePeriods".
            Return XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the field as a whole; each option has its own _Visible property below.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreePeriods")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case ViewModeEnum.DesignMode
                            Return True
                        Case Else
                            ' VB string equality treats Nothing as equal to "". This test hides
                            ' the field both for an empty code and when no rate was found.
                            If Me.ActivityRate_FreePeriods = "" Then Return False
                            ' Any non-empty code shows the field, including codes the formatted
                            ' text cannot map.
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Option keys are the field key plus the option name. View mode and stored value are ignored,
    ''' so only the user hook can hide a single option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_AcademicYear_Visible As Boolean
        Get
            ' Key is the field key plus "_AcademicYear", the option for code "A".
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreePeriods_AcademicYear")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified returns True directly; no view-mode or value check applies to
                ' options.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            ' Other enum values land here and hide the option.
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_None_Visible As Boolean
        Get
            ' Key for the "N" option; only the hook can hide it.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreePeriods_None")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Term_Visible As Boolean
        Get
            ' Key for the "T" option; only the hook can hide it.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreePeriods_Term")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Year_Visible As Boolean
        Get
            ' Key for the "Y" option; only the hook can hide it.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreePeriods_Year")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag, shown in every view mode unless user code hides it.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart As Boolean
        Get
            ' The sample False matches the other Boolean columns.
            If IsDesignMode = True Then Return False
            Dim costViewModel As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            ' No rate linked yields False.
            If costViewModel Is Nothing Then Return Nothing
            Return costViewModel.OfferTermBreakStart
        End Get
    End Property

    ''' <summary>
    ''' Label follows the prefixed-override, bare-key-lookup pattern.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ActivityRate_OfferTermBreakStart", labelText) = True Then Return labelText
            Return XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
        End Get
    End Property

    ''' <summary>
    ''' Hook answer wins; otherwise the field is always shown.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_OfferTermBreakStart")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        ' The flag's value is not consulted here.
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from the rate, with label and visibility companions only.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property ActivityRate_OfferDelivery As Boolean
        Get
            If IsDesignMode = True Then Return False
            Dim costViewModel As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            ' Missing rate reads as False.
            If costViewModel Is Nothing Then Return Nothing
            Return costViewModel.OfferDelivery
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferDelivery_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ActivityRate_OfferDelivery", labelText) = True Then Return labelText
            ' English fallback for key "OfferDelivery".
            Return XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
        End Get
    End Property

    ''' <summary>
    ''' Always visible unless the hook returns Hide or an unhandled value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferDelivery_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_OfferDelivery")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag read from the rate, with label and visibility companions only.
    ''' </summary>
    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property ActivityRate_RequestDeposit As Boolean
        Get
            If IsDesignMode = True Then Return False
            Dim costViewModel As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            ' Missing rate reads as False, indistinguishable from a rate that does not request a
            ' deposit.
            If costViewModel Is Nothing Then Return Nothing
            Return costViewModel.RequestDeposit
        End Get
    End Property

    Public ReadOnly Property ActivityRate_RequestDeposit_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ActivityRate_RequestDeposit", labelText) = True Then Return labelText
            ' English fallback for key "RequestDeposit".
            Return XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
        End Get
    End Property

    ''' <summary>
    ''' Same hook-then-show rule as the other Boolean fields.
    ''' </summary>
    Public ReadOnly Property ActivityRate_RequestDeposit_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_RequestDeposit")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case Else : Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' One of four discount fractions that share the P2 format and the zero-hides visibility rule.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition As Single
        Get
            ' The design sample 1 formats as 100.00 % under P2.
            If IsDesignMode = True Then Return 1
            Dim costViewModel As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            ' Missing rate gives 0, which the formatted text shows as 0.00 with a percent sign and
            ' the visibility rule hides.
            If costViewModel Is Nothing Then Return Nothing
            Return costViewModel.DiscountIfPupilInCentreTuition
        End Get
    End Property

    ''' <summary>
    ''' Percent text for the fraction; a user formatter may replace it entirely.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Formatted As String
        Get
            Dim formattedText As String = ""
            If UserGetFormattedValue("ActivityRate_DiscountIfPupilInCentreTuition", formattedText) = True Then Return formattedText
            ' P2 multiplies by 100 and shows two decimals in the current culture, so the stored
            ' value is a fraction. For example, 0.125 shows as 12.50 % and 1 shows as 100.00 %.
            ' Spacing and separators depend on the culture.
            Return String.Format("{0:P2}", Me.ActivityRate_DiscountIfPupilInCentreTuition)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ActivityRate_DiscountIfPupilInCentreTuition", labelText) = True Then Return labelText
            ' Long English fallback text matching the spaced key.
            Return XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
        End Get
    End Property

    ''' <summary>
    ''' A discount of exactly 0 hides the field outside design mode.
    ''' </summary>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInCentreTuition_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInCentreTuition")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case ViewModeEnum.DesignMode
                            Return True
                        Case Else
                            ' A value above 1, such as 1.5, still shows and formats as 150.00 with
                            ' a percent sign; no range is enforced here.
                            If Me.ActivityRate_DiscountIfPupilInCentreTuition = 0 Then Return False
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Discount fraction for direct school tuition, same pattern as the centre tuition discount.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition As Single
        Get
            ' The sample 1 shows as 100.00 percent in the designer.
            If IsDesignMode = True Then Return 1
            Dim costViewModel As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            If costViewModel Is Nothing Then Return Nothing
            Return costViewModel.DiscountIfPupilInDirectSchoolTuition
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Formatted As String
        Get
            Dim formattedText As String = ""
            If UserGetFormattedValue("ActivityRate_DiscountIfPupilInDirectSchoolTuition", formattedText) = True Then Return formattedText
            ' For example, 0.05 shows as 5.00 with the percent sign placed by the current culture.
            Return String.Format("{0:P2}", Me.ActivityRate_DiscountIfPupilInDirectSchoolTuition)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ActivityRate_DiscountIfPupilInDirectSchoolTuition", labelText) = True Then Return labelText
            ' English fallback for key "DiscountIfPupilInDirectSchoolTuition".
            Return XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInDirectSchoolTuition")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case ViewModeEnum.DesignMode
                            Return True
                        Case Else
                            ' Exact comparison on the Single, so only a stored 0 or a missing rate
                            ' hides it.
                            If Me.ActivityRate_DiscountIfPupilInDirectSchoolTuition = 0 Then Return False
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Discount fraction for indirect school tuition, same pattern as the other discounts.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition As Single
        Get
            If IsDesignMode = True Then Return 1
            Dim costViewModel As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            If costViewModel Is Nothing Then Return Nothing
            Return costViewModel.DiscountIfPupilInIndirectSchoolTuition
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Formatted As String
        Get
            Dim formattedText As String = ""
            If UserGetFormattedValue("ActivityRate_DiscountIfPupilInIndirectSchoolTuition", formattedText) = True Then Return formattedText
            ' Formatting multiplies by 100; the stored value itself is a fraction.
            Return String.Format("{0:P2}", Me.ActivityRate_DiscountIfPupilInIndirectSchoolTuition)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ActivityRate_DiscountIfPupilInIndirectSchoolTuition", labelText) = True Then Return labelText
            ' English fallback for key "DiscountIfPupilInIndirectSchoolTuition".
            Return XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInIndirectSchoolTuition")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case ViewModeEnum.DesignMode
                            Return True
                        Case Else
                            ' Zero or a missing rate hides the field outside design mode.
                            If Me.ActivityRate_DiscountIfPupilInIndirectSchoolTuition = 0 Then Return False
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Discount fraction applied when the pupil is in a group, same pattern as the other discounts.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")>
    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup As Single
        Get
            If IsDesignMode = True Then Return 1
            Dim costViewModel As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            If costViewModel Is Nothing Then Return Nothing
            Return costViewModel.DiscountIfPupilInGroup
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Formatted As String
        Get
            Dim formattedText As String = ""
            If UserGetFormattedValue("ActivityRate_DiscountIfPupilInGroup", formattedText) = True Then Return formattedText
            ' A negative fraction formats too, for example -0.1 as -10.00 with a percent sign.
            Return String.Format("{0:P2}", Me.ActivityRate_DiscountIfPupilInGroup)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ActivityRate_DiscountIfPupilInGroup", labelText) = True Then Return labelText
            ' English fallback for key "DiscountIfPupilInGroup".
            Return XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_DiscountIfPupilInGroup_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_DiscountIfPupilInGroup")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case ViewModeEnum.DesignMode
                            Return True
                        Case Else
                            ' Exact zero hides; any other value shows.
                            If Me.ActivityRate_DiscountIfPupilInGroup = 0 Then Return False
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 matches the single-character codes "D" and "S" mapped below.
    ''' </summary>
    <VSEditor("tblActivityRate", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_BillingMethod As String
        Get
            ' "D" is mapped to "Diary" in the formatted text, so the designer shows a filled-in
            ' billing method.
            If IsDesignMode = True Then Return "D"
            Dim costViewModel As LKActivityRateViewModel = Me.ActivityRate_ActivityRateLK
            ' Returns a real Nothing with no rate, which the formatted text and visibility rule
            ' both handle.
            If costViewModel Is Nothing Then Return Nothing
            Return costViewModel.BillingMethod
        End Get
    End Property

    Public ReadOnly Property ActivityRate_BillingMethod_Formatted As String
        Get
            Dim formattedText As String = ""
            If UserGetFormattedValue("ActivityRate_BillingMethod", formattedText) = True Then Return formattedText
            ' A missing rate gives empty text here, as with FreePeriods.
            If Me.ActivityRate_BillingMethod Is Nothing Then Return ""
            ' Only "D" and "S" are mapped. Any other code shows as empty text while the field
            ' itself stays visible, because the visibility rule only checks for "".
            Select Case Me.ActivityRate_BillingMethod
                ' "D" maps to "Diary"; the text is not translated.
                Case "D" : Return "Diary"
                ' "S" maps to "Schedule".
                Case "S" : Return "Schedule"
            End Select
            ' Unmapped codes give empty text.
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' The label does not depend on the method held.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Label As String
        Get
            Dim labelText As String = ""
            If UserGetLabelDsc("ActivityRate_BillingMethod", labelText) = True Then Return labelText
            ' English fallback for key "BillingMethod".
            Return XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
        End Get
    End Property

    ''' <summary>
    ''' Whole-field visibility; the per-option checks follow.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_BillingMethod")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        Case ViewModeEnum.DesignMode
                            Return True
                        Case Else
                            ' Nothing compares equal to "" here, so an absent rate hides the field
                            ' outside design mode.
                            If Me.ActivityRate_BillingMethod = "" Then Return False
                            ' Any non-empty code shows the field, including unmapped codes.
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Key is the field key plus "_Diary"; view mode and stored value are not consulted.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Diary_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_BillingMethod_Diary")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified shows the option directly.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Key is the field key plus "_Schedule"; only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BillingMethod_Schedule_Visible As Boolean
        Get
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_BillingMethod_Schedule")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified shows the option directly.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Archive has only a label and a visibility check in this region. No value property is read
    ''' from the rate for it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Label As String
        Get
            Dim labelText As String = ""
            ' The override key "ActivityRate_Archive" follows the same prefix rule as the other
            ' columns.
            If UserGetLabelDsc("ActivityRate_Archive", labelText) = True Then Return labelText
            ' Key and English fallback are both "Archive".
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' Like the Boolean fields, Archive is shown in every view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Archive_Visible As Boolean
        Get
            ' Hook first; without an answer the field is always shown.
            Dim CheckVisibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_Archive")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case MyBase.ViewMode
                        ' No view mode hides Archive, and no value is checked.
                        Case Else : Return True
                    End Select
            End Select
            ' Reached only for hook results outside Hide, Show and Notspecified.
            Return False
        End Get
    End Property

#End Region

End Class
