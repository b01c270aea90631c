' Presents the settings of the remission's linked service type as read-only properties, read
' through ServiceType_ServiceTypeLK. Each setting has a value getter, a label getter and a
' visibility getter, and some also have a formatted getter. In design mode each value getter
' returns a fixed sample instead of touching the lookup. In every other mode each call reads the
' lookup again, so nothing is cached and no state is kept in this part of the class. Labels and
' visibility first ask the user hooks UserGetLabelDsc and UserCodeCheckVisibility, and use
' built-in defaults only when those hooks decline.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class RemissionViewModel

#Region "Props"

#Region "Service Type"

#Region "Offer Acceptance Info"
    ''' <summary>
    ''' Visibility is decided in two stages. The hook's Hide or Show answer wins outright. Only
    ''' Notspecified reaches the view-mode rule, which in View mode hides this text when it is
    ''' empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            ' The string passed to the hook is the property name without the _Visible suffix. A
            ' user override must use exactly this key, or it never reaches this field.
            Select Case UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Notspecified is the only result that depends on the view mode and the field's
                ' value. Hide and Show return before either is read.
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' VB's = on strings treats Nothing as equal to "". A missing value and
                            ' an empty string both hide the field in View mode.
                            If ServiceType_OfferAcceptanceInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' In every mode other than View the field is shown even when empty, so an
                        ' empty value can still be entered or edited.
                        Case Else
                            Return True
                    End Select
            End Select

            ' Reached only when the hook returns a value other than Hide, Show or Notspecified.
            ' The field is then hidden.
            Return False
        End Get
    End Property
#End Region

#Region "WithdrawalEmailText"
    ''' <summary>
    ''' The attribute records the tblServiceType column and a MaxLength of 4000. The getter does not
    ''' trim or check the length itself.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get
            ' Design mode returns fixed placeholder text so a designer has something to render
            ' without a loaded lookup.
            If Bootstrapper.IsDesignMode = True Then Return "(WithdrawalEmailText Value)"

            ' The null-conditional access returns Nothing when no service type lookup is loaded,
            ' so callers of this String must accept Nothing.
            Return Me.ServiceType_ServiceTypeLK?.WithdrawalEmailText
        End Get
    End Property

    ''' <summary>
    ''' Label getters share one pattern: a user-supplied description first, then the language
    ''' lookup.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim strRtn As String = ""
            ' The hook gets the prefixed name "ServiceType_WithdrawalEmailText", but the language
            ' fallback uses the bare column key "WithdrawalEmailText" with its English text. A
            ' translation entry must therefore use the unprefixed key.
            If UserGetLabelDsc("ServiceType_WithdrawalEmailText", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            Return strRtn
        End Get
    End Property

    ''' <summary>
    ''' Same two-stage rule as the other text fields. With Notspecified in View mode, the field is
    ''' hidden when the email text is empty or the lookup is missing.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' Example: with no lookup loaded, ServiceType_WithdrawalEmailText is
                            ' Nothing, which equals "" here, so View mode returns False.
                            If ServiceType_WithdrawalEmailText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "DirectPurchase"
    ''' <summary>
    ''' Boolean settings are stored on tblServiceType, and the attribute names the matching column.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get
            ' Return Nothing in a Boolean getter yields False, so design mode reads as an unticked
            ' setting.
            If Bootstrapper.IsDesignMode = True Then Return Nothing

            ' The null-conditional access yields Nothing when no service type lookup is loaded.
            ' The property then reads False, so a missing lookup and an unticked
            ' setting return the same value.
            Return If(Me.ServiceType_ServiceTypeLK?.DirectPurchase, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("ServiceType_DirectPurchase", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            Return strRtn
        End Get
    End Property

    ''' <summary>
    ''' For this flag the view mode never changes the result. Under Notspecified every mode reaches
    ''' Return True, and the flag's value is not read. A False setting is therefore still shown in
    ''' View mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The Update/Insert and Else branches hold no statements. Control leaves
                        ' the inner Select and reaches the Return True after it.
                        Case ViewModeEnum.Update, ViewModeEnum.Insert

                        Case Else

                    End Select
                    Return True
            End Select

            ' Reached only when the hook result matches none of the three listed values.
            Return False
        End Get
    End Property
#End Region

#Region "UseOfferProcess"
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            ' As with the other Boolean settings, design mode reads False.
            If Bootstrapper.IsDesignMode = True Then Return Nothing

            ' Yields False both when the lookup is missing and when the stored setting is False.
            ' Callers cannot tell those apart from this value.
            Return If(Me.ServiceType_ServiceTypeLK?.UseOfferProcess, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("ServiceType_UseOfferProcess", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            Return strRtn
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the same rule as the other flags: Hide and Show override, and otherwise
    ''' the field is shown in every mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Update, ViewModeEnum.Insert

                        Case Else

                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ProgressSchedules"
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing

            ' Falls back to False when ServiceType_ServiceTypeLK is Nothing.
            Return If(Me.ServiceType_ServiceTypeLK?.ProgressSchedules, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("ServiceType_ProgressSchedules", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            Return strRtn
        End Get
    End Property

    ''' <summary>
    ''' The value is not consulted, so a missing lookup does not hide this field.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Update, ViewModeEnum.Insert

                        Case Else

                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ProgressActivities"
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property ServiceType_ProgressActivities As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing

            ' Reads the ProgressActivities column of the loaded lookup. It reads False when no
            ' lookup is present.
            Return If(Me.ServiceType_ServiceTypeLK?.ProgressActivities, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivities_Label As String
        Get
            Dim strRtn As String = ""
            ' The fallback text passed with the key "ProgressActivities" is worded differently
            ' from the column name. The hook still receives "ServiceType_ProgressActivities", so
            ' label overrides must use that name.
            If UserGetLabelDsc("ServiceType_ProgressActivities", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Pupils")
            Return strRtn
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivities_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivities")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Update, ViewModeEnum.Insert

                        Case Else

                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ProgressActivitiesAutomatically"
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing

            ' Reads False when no lookup is loaded, the same as an unset flag.
            Return If(Me.ServiceType_ServiceTypeLK?.ProgressActivitiesAutomatically, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim strRtn As String = ""
            ' The hook and fallback keys follow the same prefixed/unprefixed split as the other
            ' labels.
            If UserGetLabelDsc("ServiceType_ProgressActivitiesAutomatically", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Pupils Automatically")
            Return strRtn
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesAutomatically")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Update, ViewModeEnum.Insert

                        Case Else

                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ProgressActivitiesReminderPeriod"
    ''' <summary>
    ''' Unlike the Boolean and Byte settings nearby, this value is an Integer. Its View-mode
    ''' visibility depends on the number itself.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod As Integer
        Get
            ' Design mode returns 1, which is non-zero, so the View-mode check below keeps the
            ' field visible in a designer.
            If Bootstrapper.IsDesignMode = True Then Return 1

            ' When no service type lookup is loaded, this Integer property reads 0.
            ' A 0 hides the field in View mode.
            Return If(Me.ServiceType_ServiceTypeLK?.ProgressActivitiesReminderPeriod, 0)
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesReminderPeriod", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Pupils Reminder Period")
            Return strRtn
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            ' This is the only numeric setting here whose visibility checks its value.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesReminderPeriod")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A stored 0 and a missing lookup both read 0, so either one hides the
                            ' field in View mode. Any other number, including a negative one,
                            ' falls through to Return True.
                            If ServiceType_ProgressActivitiesReminderPeriod = 0 Then Return False
                        Case Else

                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ProgressActivitiesTimeLimit"
    ''' <summary>
    ''' Stored as a Byte, so the value lies between 0 and 255.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit As Byte
        Get
            ' Design mode returns the sample value 1.
            If Bootstrapper.IsDesignMode = True Then Return 1

            ' With no lookup loaded, this Byte property reads 0.
            Return If(Me.ServiceType_ServiceTypeLK?.ProgressActivitiesTimeLimit, 0)
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("ServiceType_ProgressActivitiesTimeLimit", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Pupils Time Limit")
            Return strRtn
        End Get
    End Property

    ''' <summary>
    ''' Unlike ServiceType_ProgressActivitiesReminderPeriod_Visible, this getter never checks for 0.
    ''' A zero time limit stays visible in View mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesTimeLimit")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Update, ViewModeEnum.Insert

                        Case Else

                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "StartDateOption"
    ''' <summary>
    ''' The Byte holds bit flags that ServiceType_StartDateOption_Formatted decodes. Bits 1, 2 and 4
    ''' are the ones read in this file.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            ' Design mode returns 1, which the formatted getter renders as "Start ASAP".
            If Bootstrapper.IsDesignMode = True Then Return 1

            ' With no lookup loaded this reads 0, which
            ' ServiceType_StartDateOption_Formatted renders as an empty string.
            Return If(Me.ServiceType_ServiceTypeLK?.StartDateOption, 0)
        End Get
    End Property

    ''' <summary>
    ''' Builds a readable list of the set bits unless a user formatting hook supplies the text.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim strRtn As String = ""
            ' When the hook returns True, the built-in decoding is skipped and strRtn is returned
            ' as the call left it.
            If UserGetFormattedValue("ServiceType_StartDateOption", strRtn) = False Then
                ' Each flag is tested separately, so several can be set at once. Example: 3 gives
                ' "Start ASAP And Start of Term or Half Term", and 7 gives all three phrases.
                If (ServiceType_StartDateOption And 1) <> 0 Then
                    ' The separator is added only when text is already present, so a single flag
                    ' has no leading " And ".
                    If strRtn <> "" Then strRtn += " And "
                    strRtn += "Start ASAP"
                End If
                If (ServiceType_StartDateOption And 2) <> 0 Then
                    If strRtn <> "" Then strRtn += " And "
                    strRtn += "Start of Term or Half Term"
                End If
                ' Bits above 4 are never tested. Example: 8 gives "", and 12 gives only "Start
                ' Next Term".
                If (ServiceType_StartDateOption And 4) <> 0 Then
                    If strRtn <> "" Then strRtn += " And "
                    strRtn += "Start Next Term"
                End If
            End If

            ' With no flags set, or with no lookup loaded, this returns "".
            Return strRtn
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("ServiceType_StartDateOption", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            Return strRtn
        End Get
    End Property

    ''' <summary>
    ''' Visibility ignores the value. In View mode the field stays visible even when
    ''' ServiceType_StartDateOption_Formatted is "".
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Update, ViewModeEnum.Insert

                        Case Else

                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Each flag has its own visibility getter with only the hook override. Under Notspecified it
    ''' is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            ' Reached only for a hook result other than the three listed values.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The hook key is exactly "ServiceType_StartDateOption_StartNextHalfTerm", so an override for
    ''' this entry must use that string.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule as the two entries above, keyed on
    ''' "ServiceType_StartDateOption_StartNextTerm".
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "StartDateOverrun"
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            ' Design mode returns the sample 1.
            If Bootstrapper.IsDesignMode = True Then Return 1

            ' Falls back to 0 when no lookup is loaded. The visibility getter below does not check
            ' the value, so a 0 is still shown.
            Return If(Me.ServiceType_ServiceTypeLK?.StartDateOverrun, 0)
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("ServiceType_StartDateOverrun", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            Return strRtn
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Update, ViewModeEnum.Insert

                        Case Else

                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "InvoiceFrequency"
    ''' <summary>
    ''' MaxLength 1 matches the single-letter codes decoded by
    ''' ServiceType_InvoiceFrequency_Formatted.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            ' The design-mode sample "T" renders as "Termly" through the formatted getter.
            If Bootstrapper.IsDesignMode = True Then Return "T"

            ' Returns Nothing when no lookup is loaded. The View-mode check below treats that as
            ' empty.
            Return Me.ServiceType_ServiceTypeLK?.InvoiceFrequency
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim strRtn As String = ""
            ' A user formatting hook can replace the text. Otherwise the stored code is mapped to
            ' a word.
            If UserGetFormattedValue("ServiceType_InvoiceFrequency", strRtn) = False Then
                ' The Nothing guard returns "" before the code match. Nothing and unrecognised
                ' codes both end as "".
                If ServiceType_InvoiceFrequency Is Nothing Then
                    strRtn = ""
                Else
                    ' Example: "Y" gives "Yearly", and any other code, such as "M", reaches Case
                    ' Else and gives "".
                    Select Case ServiceType_InvoiceFrequency
                        Case "T"
                            strRtn = "Termly"
                        Case "Y"
                            strRtn = "Yearly"
                        Case Else
                            strRtn = ""
                    End Select
                End If
            End If

            Return strRtn
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("ServiceType_InvoiceFrequency", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            Return strRtn
        End Get
    End Property

    ''' <summary>
    ''' Visibility depends on the raw code, not on the formatted text. An unrecognised non-empty
    ''' code stays visible in View mode even though ServiceType_InvoiceFrequency_Formatted returns
    ''' "".
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A Nothing code from a missing lookup compares equal to "" here, so
                            ' View mode hides the field.
                            If ServiceType_InvoiceFrequency = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The Termly and Yearly entries each have a hook-only visibility rule, keyed on the property
    ''' name without "_Visible".
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "AutoSchedule"
    ''' <summary>
    ''' A Boolean setting read from the AutoSchedule column.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing

            ' Returns False when the lookup is absent.
            Return If(Me.ServiceType_ServiceTypeLK?.AutoSchedule, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("ServiceType_AutoSchedule", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            Return strRtn
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified this field is shown in every view mode, whatever its value.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Update, ViewModeEnum.Insert

                        Case Else

                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ProgressActivitiesDiscountsReApply"
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing

            ' Returns False when no lookup is loaded.
            Return If(Me.ServiceType_ServiceTypeLK?.ProgressActivitiesDiscountsReApply, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim strRtn As String = ""
            ' The hook receives "ServiceType_ProgressActivitiesDiscountsReApply". The fallback key
            ' is the bare column name with its own English text.
            If UserGetLabelDsc("ServiceType_ProgressActivitiesDiscountsReApply", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Pupils Discounts Re Apply")
            Return strRtn
        End Get
    End Property

    ''' <summary>
    ''' Follows the flag visibility rule: the hook overrides, and otherwise the field is always
    ''' shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesDiscountsReApply")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Update, ViewModeEnum.Insert

                        Case Else

                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "IncludeTimeInOfferEmails"
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing

            ' A missing lookup reads as False, the same as an unset option.
            Return If(Me.ServiceType_ServiceTypeLK?.IncludeTimeInOfferEmails, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            Return strRtn
        End Get
    End Property

    ''' <summary>
    ''' The value is never read here, so the field shows even when the option is False.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Update, ViewModeEnum.Insert

                        Case Else

                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "AllowOrganisations"
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing

            ' Returns False when ServiceType_ServiceTypeLK is Nothing.
            Return If(Me.ServiceType_ServiceTypeLK?.AllowOrganisations, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("ServiceType_AllowOrganisations", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            Return strRtn
        End Get
    End Property

    ''' <summary>
    ''' Same hook-then-show rule as the other flags.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Update, ViewModeEnum.Insert

                        Case Else

                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "AllowIndividuals"
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing

            ' Returns False when no lookup is loaded.
            Return If(Me.ServiceType_ServiceTypeLK?.AllowIndividuals, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("ServiceType_AllowIndividuals", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            Return strRtn
        End Get
    End Property

    ''' <summary>
    ''' The view mode makes no difference under Notspecified. Every mode returns True.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowIndividuals")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Update, ViewModeEnum.Insert

                        Case Else

                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "TeacherActivityType"
    ''' <summary>
    ''' A nullable Guid, so Nothing can mean either no lookup or no type set on the service type.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As Guid?
        Get
            ' Design mode returns a fixed parsed Guid rather than Nothing, so the View-mode check
            ' below keeps the field visible in a designer.
            If Bootstrapper.IsDesignMode = True Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' The null-conditional access passes Nothing through when the lookup is missing.
            Return Me.ServiceType_ServiceTypeLK?.TeacherActivityType
        End Get
    End Property

    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("ServiceType_TeacherActivityType", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            Return strRtn
        End Get
    End Property

    ''' <summary>
    ''' Unlike the flags, this getter hides the field in View mode when there is no value.
    ''' </summary>
    Public ReadOnly Property ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TeacherActivityType")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.View
                            ' A missing lookup and an unset type both give Nothing here, so either
                            ' one hides the field in View mode. Other modes always show it.
                            If ServiceType_TeacherActivityType Is Nothing Then Return False
                        Case Else

                    End Select
                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "SendNewApplicationToTeacherEmail"
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode = True Then Return Nothing

            ' Returns False when no lookup is loaded.
            Return If(Me.ServiceType_ServiceTypeLK?.SendNewApplicationToTeacherEmail, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim strRtn As String = ""
            If UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", strRtn) = False Then strRtn = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            Return strRtn
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified this flag is shown in every view mode regardless of its value.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case Core.TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Update, ViewModeEnum.Insert

                        Case Else

                    End Select
                    Return True
            End Select

            ' Reached only when the hook returns none of Hide, Show or Notspecified. The field is
            ' then hidden.
            Return False
        End Get
    End Property
#End Region

#End Region

#End Region

End Class
