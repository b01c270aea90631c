Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class DLInvoiceLineViewModel
    Inherits ContactLedgerViewModel

    ''' <summary>
    ''' Visibility rules in this class all follow this order. Hidden is tested first and gives
    ''' False. CheckLog and EnabledLog give True. Any other CheckVisibilityEnum value falls
    ''' through to False. For this plan-type option, neither the view mode nor the rate's value
    ''' is consulted.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_SharedLesson_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_ActivityPlanType_SharedLesson")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' This option reads its own key, so it can be shown or hidden separately from the
    ''' SharedLesson option above.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Undefined_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Undefined")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Design mode returns 1 rather than 0. Lookup-mode visibility hides a zero value, so the
    ''' field still appears in design mode.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")>
    Public ReadOnly Property ActivityRate_Duration() As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                ' When no rate is selected, this reads as 0. ActivityRate_Duration_Visible
                ' then hides the field in Lookup mode, exactly as it would for a rate whose
                ' duration really is 0.
                If rate Is Nothing = True Then
                    Return 0
                Else
                    Return rate.Duration
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The user label is looked up with the prefixed key "ActivityRate_Duration", while the
    ''' language fallback uses the bare key "Duration". Renaming either key changes which
    ''' configured text is found.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Duration_Label() As String
        Get
            Dim label As String = ""
            ' The language text is used only when UserGetLabelDsc returns False. Otherwise the
            ' label it supplies is returned as is.
            If UserGetLabelDsc("ActivityRate_Duration", label) = False Then
                label = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Duration_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_Duration")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        ' Only in Lookup mode does the value decide visibility under
                        ' EnabledLog. With no rate, Duration is 0 and the field is hidden. In
                        ' every other view mode it is shown whatever the value.
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                            ' This getter goes back through ActivityRate_Duration and so
                            ' re-reads the rate lookup each time visibility is asked.
                            If ActivityRate_Duration = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Boolean settings return False both in design mode and when no rate is selected. An
    ''' invoice line without a rate therefore reads as having the option switched off.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property ActivityRate_BandTimeEquivType() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return False
                Else
                    Return rate.BandTimeEquivType
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' The user-label key carries the "ActivityRate_" prefix. The language key
    ''' "BandTimeEquivType" does not.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_BandTimeEquivType", label) = False Then
                label = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_BandTimeEquivType_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_BandTimeEquivType")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        ' Under EnabledLog, this boolean field is shown in every view mode.
                        ' Unlike the integer fields, a False value never hides it in Lookup
                        ' mode.
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                            Return True
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Same pattern as Duration: 1 in design mode, 0 with no rate. The 0 lets the Lookup
    ''' visibility rule hide the field.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv() As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return 0
                Else
                    Return rate.ContactTimeEquiv
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeEquiv", label) = False Then
                label = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_ContactTimeEquiv")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        ' In Lookup mode a ContactTimeEquiv of 0 hides the field, whether the
                        ' rate holds 0 or no rate is selected. Other view modes always show it
                        ' under EnabledLog.
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                            If ActivityRate_ContactTimeEquiv = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Returns 0 when no rate is selected, which hides the band in Lookup mode. Design mode
    ''' returns 1 so that the band is shown.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils() As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return 0
                Else
                    Return rate.ContactTimeBand1Pupils
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeBand1Pupils", label) = False Then
                ' The language key "ContactTimeBand1Pupils" is paired with the text "Pupil
                ' Number Band". The key and the displayed wording differ, so search by key
                ' when changing it.
                label = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Pupils")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        ' Band 1 pupils and the band durations are each hidden on their own
                        ' value. In Lookup mode one band field can therefore be shown while
                        ' another, at 0, is hidden.
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                            If ActivityRate_ContactTimeBand1Pupils = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Band 1 duration follows the same 1 / 0 / rate value rule as the other integer settings.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration() As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return 0
                Else
                    Return rate.ContactTimeBand1Duration
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeBand1Duration", label) = False Then
                label = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Duration")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                            ' A band 1 duration of 0 hides only this field in Lookup mode. The
                            ' pupil count for the band is tested separately.
                            If ActivityRate_ContactTimeBand1Duration = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Band 2 duration follows the same 1 / 0 / rate value rule as band 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration() As Integer
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return 0
                Else
                    Return rate.ContactTimeBand2Duration
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeBand2Duration", label) = False Then
                label = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_ContactTimeBand2Duration")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                            ' In Lookup mode a band 2 duration of 0 hides this field even when
                            ' band 1 has a value.
                            If ActivityRate_ContactTimeBand2Duration = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' False with no rate, so a line without a rate never reads as offering instalments.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property ActivityRate_OfferInstallments() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return False
                Else
                    Return rate.OfferInstallments
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferInstallments_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_OfferInstallments", label) = False Then
                label = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferInstallments_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_OfferInstallments")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        ' Under EnabledLog the instalment flag is shown in every view mode,
                        ' whether it is True or False.
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                            Return True
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' FreePeriods is a one-character code (MaxLength 1). In design mode "A" is returned: it
    ''' formats to "Academic Year" and is non-empty, so the Lookup visibility rule keeps the
    ''' field.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_FreePeriods() As String
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return "A"
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    ' With no rate this returns Nothing rather than "". Callers that test it
                    ' with VB string "=" against "" still match, because Nothing compares
                    ' equal to "" there.
                    Return Nothing
                Else
                    Return rate.FreePeriods
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' A value from UserGetFormattedValue takes precedence. Only when that call returns False
    ''' is the built-in code map used. For example, "T" gives "Term" and "Y" gives "Year".
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Formatted() As String
        Get
            Dim formatted As String = ""
            If UserGetFormattedValue("ActivityRate_FreePeriods", formatted) = False Then
                ' Select Case compares with "=", so "" matches Case Nothing as well. Both
                ' cases give empty text.
                Select Case ActivityRate_FreePeriods
                    Case Nothing
                        formatted = ""
                    Case "A"
                        formatted = "Academic Year"
                    ' "N" gives "None", which is non-empty text. A rate whose code says there
                    ' are no free periods is therefore still distinguishable from having no
                    ' rate at all.
                    Case "N"
                        formatted = "None"
                    Case "T"
                        formatted = "Term"
                    Case "Y"
                        formatted = "Year"
                    ' Any code other than A, N, T or Y formats as empty text rather than
                    ' raising an error.
                    Case Else
                        formatted = ""
                End Select
            End If
            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' The label does not change with the code. Only the formatted value depends on it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_FreePeriods", label) = False Then
                label = XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreePeriods_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreePeriods")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Lookup Then
                            ' No rate (Nothing) and an empty code both count as "" here, so
                            ' either hides the field in Lookup mode. A rate with code "N" is
                            ' not empty and still shows, formatted as "None".
                            If ActivityRate_FreePeriods = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Each free-period option has its own visibility key. This rule does not look at the
    ''' current FreePeriods code. Hiding an option leaves the main FreePeriods field untouched.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_AcademicYear_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreePeriods_AcademicYear")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' The None option's visibility is read from its own key, separately from the other codes.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_None_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreePeriods_None")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' The Term option follows the same Hidden / CheckLog / EnabledLog rule, with no view-mode
    ''' test.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Term_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreePeriods_Term")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' The Year option is independent of the Academic Year option. The two keys can be
    ''' configured differently.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Year_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreePeriods_Year")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' False in design mode and with no rate, so the term-break-start offer reads as off on a
    ''' line without a rate.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")>
    Public ReadOnly Property ActivityRate_OfferTermBreakStart() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return False
                Else
                    Return rate.OfferTermBreakStart
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_OfferTermBreakStart", label) = False Then
                label = XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferTermBreakStart_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_OfferTermBreakStart")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        ' Under EnabledLog this flag is shown in every view mode. A False
                        ' value does not hide it in Lookup mode.
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                            Return True
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' False with no rate. Delivery is then reported as not offered.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferDelivery")>
    Public ReadOnly Property ActivityRate_OfferDelivery() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return False
                Else
                    Return rate.OfferDelivery
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferDelivery_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_OfferDelivery", label) = False Then
                label = XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_OfferDelivery_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_OfferDelivery")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        ' The delivery flag stays visible under EnabledLog whatever the view
                        ' mode or value.
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                            Return True
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' False in design mode and with no rate, so no deposit request is reported for a line
    ''' without a rate.
    ''' </summary>
    <VSEditor("tblActivityRate", "RequestDeposit")>
    Public ReadOnly Property ActivityRate_RequestDeposit() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return False
                Else
                    Return rate.RequestDeposit
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_RequestDeposit_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_RequestDeposit", label) = False Then
                label = XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_RequestDeposit_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_RequestDeposit")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        ' The deposit flag is shown under EnabledLog in every view mode. Only
                        ' Hidden or an unlisted visibility value hides it.
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                            Return True
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' The three free-tuition flags and the group flag are read separately from the rate. Each
    ''' is False when no rate is selected.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreeIfPupilInCentreTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return False
                Else
                    Return rate.FreeIfPupilInCentreTuition
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_FreeIfPupilInCentreTuition", label) = False Then
                label = XperiosLanguage.GetLanguageString("FreeIfPupilInCentreTuition", "Free If Pupil In Centre Tuition")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInCentreTuition_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreeIfPupilInCentreTuition")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        ' Visibility under EnabledLog does not depend on the flag's value, so
                        ' a False free-tuition option is still displayed.
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                            Return True
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Direct school tuition has its own flag, key and label, separate from centre and indirect
    ''' school tuition.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreeIfPupilInDirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return False
                Else
                    Return rate.FreeIfPupilInDirectSchoolTuition
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_FreeIfPupilInDirectSchoolTuition", label) = False Then
                label = XperiosLanguage.GetLanguageString("FreeIfPupilInDirectSchoolTuition", "Free If Pupil In Direct School Tuition")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInDirectSchoolTuition_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreeIfPupilInDirectSchoolTuition")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                            Return True
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' Indirect school tuition follows the same False-on-no-rate rule as the other free-tuition
    ''' flags.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreeIfPupilInIndirectSchoolTuition")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return False
                Else
                    Return rate.FreeIfPupilInIndirectSchoolTuition
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_FreeIfPupilInIndirectSchoolTuition", label) = False Then
                label = XperiosLanguage.GetLanguageString("FreeIfPupilInIndirectSchoolTuition", "Free If Pupil In Indirect School Tuition")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInIndirectSchoolTuition_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreeIfPupilInIndirectSchoolTuition")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                            Return True
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' False with no rate, so group membership is reported as not making the line free.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreeIfPupilInGroup")>
    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return False
                Else
                    Return rate.FreeIfPupilInGroup
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_FreeIfPupilInGroup", label) = False Then
                label = XperiosLanguage.GetLanguageString("FreeIfPupilInGroup", "Free If Pupil In Group")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_FreeIfPupilInGroup_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_FreeIfPupilInGroup")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                            Return True
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' With no rate, Archive reads as False. A line without a rate is therefore not reported as
    ''' using an archived rate.
    ''' </summary>
    <VSEditor("tblActivityRate", "Archive")>
    Public ReadOnly Property ActivityRate_Archive() As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                Dim rate As LKActivityRateViewModel = ActivityRate_ActivityRateLK
                If rate Is Nothing = True Then
                    Return False
                Else
                    Return rate.Archive
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Archive_Label() As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_Archive", label) = False Then
                ' The language key and fallback text are both "Archive". A user label under
                ' "ActivityRate_Archive" takes precedence.
                label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Archive_Visible() As Boolean
        Get
            Dim visibility As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ActivityRate_Archive")

            If visibility = TortenixCoreEnums.CheckVisibilityEnum.Hidden Then
                Return False
            Else
                If visibility = TortenixCoreEnums.CheckVisibilityEnum.CheckLog Then
                    Return True
                Else
                    If visibility = TortenixCoreEnums.CheckVisibilityEnum.EnabledLog Then
                        ' The archive flag stays visible under EnabledLog in every view mode,
                        ' whether it is True or False.
                        If ViewMode = TortenixCoreEnums.ViewModeEnum.Details Then
                            Return True
                        Else
                            Return True
                        End If
                    Else
                        Return False
                    End If
                End If
            End If

        End Get
    End Property

End Class
