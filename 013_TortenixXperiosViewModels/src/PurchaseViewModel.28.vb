' Exposes columns of the service type linked to a purchase as read-only properties, most of them
' paired with a label property and a visibility property, and two with a formatted text. Each
' value getter here returns a fixed sample in design mode and otherwise reads
' ServiceType_ServiceTypeLK through a null-conditional. Labels try a user-defined text first and
' then XperiosLanguage. Visibility asks UserCodeCheckVisibility and, when nothing is configured,
' looks at ViewMode and sometimes at the field's value. No field is declared in this part, so
' every getter works out its result again on each read from the linked object and the user
' configuration.
Imports System.ComponentModel
Imports Microsoft.VisualBasic.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class PurchaseViewModel

    ''' <summary>
    ''' A user-defined label for the key "ServiceType_AssignmentInfo" wins. Otherwise the
    ''' "AssignmentInfo" language string is used, with the English text as the fallback. Every
    ''' _Label property below follows this order.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Label() As String
        Get
            ' Starts empty because UserGetLabelDsc fills it by reference. It is only replaced with
            ' the translated text when that call returns False.
            Dim label As String = ""
            ' The user key is the same string this field's visibility property passes to
            ' UserCodeCheckVisibility, while the language key drops the ServiceType_ prefix and is
            ' just the column name.
            If Not UserGetLabelDsc("ServiceType_AssignmentInfo", label) Then
                label = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            End If

            ' When UserGetLabelDsc returns True, the label comes back exactly as that call filled
            ' it, so a user label set to "" gives an empty caption rather than the translated one.
            Return label
        End Get
    End Property 'ServiceType_AssignmentInfo_Label

    ''' <summary>
    ''' Visibility rule shared by the _Visible properties. An explicit Show or Hide from user
    ''' configuration always wins. With no setting, Display mode hides the field when it holds
    ''' nothing, and every other view mode shows it. Any other enum value hides the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_AssignmentInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AssignmentInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' VB string comparison treats Nothing as equal to "", so a missing text
                        ' hides the field in Display mode just like an empty one.
                        Return (ServiceType_AssignmentInfo <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_AssignmentInfo_Visible

    ''' <summary>
    ''' Read-only view of the selected service type. The VSEditor attribute binds it to the
    ''' ApplicationText column of tblServiceType with a 4000-character limit.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_ApplicationText() As String
        Get
            ' The design-time placeholder names the bound field, so the designer shows layout
            ' without reading ServiceType_ServiceTypeLK.
            If Bootstrapper.IsDesignMode Then
                Return "(ApplicationText Value)"
            Else
                ' When ServiceType_ServiceTypeLK is Nothing, the null-conditional yields Nothing,
                ' which the visibility check counts as empty.
                Return ServiceType_ServiceTypeLK?.ApplicationText
            End If
        End Get
    End Property 'ServiceType_ApplicationText

    ''' <summary>
    ''' Same lookup order as ServiceType_AssignmentInfo_Label; the translation key "ApplicationText"
    ''' is the column name given in the VSEditor attribute of the value property above.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_ApplicationText", label) Then
                label = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            End If

            Return label
        End Get
    End Property 'ServiceType_ApplicationText_Label

    ''' <summary>
    ''' With no user setting in Display mode, the field shows only when the linked service type has
    ''' a non-empty ApplicationText. At design time the placeholder "(ApplicationText Value)" is
    ''' non-empty, so the field shows there.
    ''' </summary>
    Public ReadOnly Property ServiceType_ApplicationText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Nothing and "" are both treated as empty here, as for AssignmentInfo.
                        Return (ServiceType_ApplicationText <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_ApplicationText_Visible

    ''' <summary>
    ''' Built like ServiceType_ApplicationText: a named placeholder in design mode, otherwise
    ''' AcceptedText of the linked service type. The attribute caps that column at 4000 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_AcceptedText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(AcceptedText Value)"
            Else
                ' Gives Nothing when no service type is linked, which the visibility property
                ' below treats as empty in Display mode.
                Return ServiceType_ServiceTypeLK?.AcceptedText
            End If
        End Get
    End Property 'ServiceType_AcceptedText

    ''' <summary>
    ''' The user key "ServiceType_AcceptedText" is the one the visibility property below also uses,
    ''' so a renamed field needs both strings changed together.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_AcceptedText", label) Then
                label = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            End If

            Return label
        End Get
    End Property 'ServiceType_AcceptedText_Label

    ''' <summary>
    ''' Example in Display mode with no user setting: AcceptedText "" or Nothing hides the field,
    ''' while any non-empty text such as "x" shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_AcceptedText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Nothing and "" are both treated as empty here, as for AssignmentInfo.
                        Return (ServiceType_AcceptedText <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_AcceptedText_Visible

    ''' <summary>
    ''' Same shape as the other text fields: placeholder in design mode, else OfferAcceptanceInfo of
    ''' the linked service type, limited by the attribute to 4000 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(OfferAcceptanceInfo Value)"
            Else
                ' Returns Nothing without a linked service type, so the Display-mode visibility
                ' check hides the field in that case.
                Return ServiceType_ServiceTypeLK?.OfferAcceptanceInfo
            End If
        End Get
    End Property 'ServiceType_OfferAcceptanceInfo

    ''' <summary>
    ''' Translation key "OfferAcceptanceInfo" matches the column name in the attribute; the user key
    ''' adds the ServiceType_ prefix.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", label) Then
                label = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If

            Return label
        End Get
    End Property 'ServiceType_OfferAcceptanceInfo_Label

    ''' <summary>
    ''' Follows the shared rule; in Display mode the value property is read, so an empty
    ''' OfferAcceptanceInfo hides the field unless the user configuration says Show.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Nothing and "" are both treated as empty here, as for AssignmentInfo.
                        Return (ServiceType_OfferAcceptanceInfo <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_OfferAcceptanceInfo_Visible

    ''' <summary>
    ''' WithdrawalEmailText of the linked service type, 4000 characters at most per the attribute;
    ''' design mode returns a placeholder naming the column.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(WithdrawalEmailText Value)"
            Else
                ' Nothing when ServiceType_ServiceTypeLK is Nothing, as with the other text
                ' fields.
                Return ServiceType_ServiceTypeLK?.WithdrawalEmailText
            End If
        End Get
    End Property 'ServiceType_WithdrawalEmailText

    ''' <summary>
    ''' Same label order; the English fallback is used only if both the user label and the language
    ''' string lookup give no text of their own.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_WithdrawalEmailText", label) Then
                label = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If

            Return label
        End Get
    End Property 'ServiceType_WithdrawalEmailText_Label

    ''' <summary>
    ''' An explicit Hide from user configuration removes this field in every view mode; otherwise
    ''' Display mode depends on whether WithdrawalEmailText is empty.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Nothing and "" are both treated as empty here, as for AssignmentInfo.
                        Return (ServiceType_WithdrawalEmailText <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_WithdrawalEmailText_Visible

    ''' <summary>
    ''' Boolean column with no MaxLength on the attribute; the value comes from DirectPurchase of
    ''' the linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase() As Boolean
        Get
            ' Boolean fields show False at design time.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The null-conditional yields a nullable Boolean, which is converted to the
                ' Boolean return type here.
                Return ServiceType_ServiceTypeLK?.DirectPurchase
            End If
        End Get
    End Property 'ServiceType_DirectPurchase

    ''' <summary>
    ''' Translation key "DirectPurchase" follows the attribute's column name, as for the text
    ''' fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_DirectPurchase", label) Then
                label = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If

            Return label
        End Get
    End Property 'ServiceType_DirectPurchase_Label

    Public ReadOnly Property ServiceType_DirectPurchase_Visible() As Boolean
        Get
            ' For this field only a Hide setting or an enum value outside the three listed cases
            ' hides it, because the Notspecified branch returns True in every view mode.
            Select Case UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For this and the other Boolean fields, both branches return True. A False
                    ' value therefore stays visible in Display mode instead of counting as empty.
                    If Me.ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_DirectPurchase_Visible

    ''' <summary>
    ''' UseOfferProcess of the linked service type; False in design mode, like the other Boolean
    ''' fields.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The nullable Boolean from the null-conditional is converted to the Boolean
                ' return type.
                Return ServiceType_ServiceTypeLK?.UseOfferProcess
            End If
        End Get
    End Property 'ServiceType_UseOfferProcess

    ''' <summary>
    ''' Label for UseOfferProcess with the usual user-then-language order.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_UseOfferProcess", label) Then
                label = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If

            Return label
        End Get
    End Property 'ServiceType_UseOfferProcess_Label

    Public ReadOnly Property ServiceType_UseOfferProcess_Visible() As Boolean
        Get
            ' Same outcome as the DirectPurchase check: with no user setting the field is always
            ' visible, whatever its value.
            Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_UseOfferProcess_Visible

    ''' <summary>
    ''' ProgressSchedules of the linked service type, returned as Boolean; False in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return ServiceType_ServiceTypeLK?.ProgressSchedules
            End If
        End Get
    End Property 'ServiceType_ProgressSchedules

    ''' <summary>
    ''' User key "ServiceType_ProgressSchedules", else translation by the bare column name.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressSchedules", label) Then
                label = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If

            Return label
        End Get
    End Property 'ServiceType_ProgressSchedules_Label

    Public ReadOnly Property ServiceType_ProgressSchedules_Visible() As Boolean
        Get
            ' As for the other Boolean fields, only Hide or an unexpected enum value makes this
            ' False.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_ProgressSchedules_Visible

    ''' <summary>
    ''' ProgressActivities of the linked service type; the column name stays ProgressActivities even
    ''' though its English label text differs.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property ServiceType_ProgressActivities() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return ServiceType_ServiceTypeLK?.ProgressActivities
            End If
        End Get
    End Property 'ServiceType_ProgressActivities

    ''' <summary>
    ''' Both keys keep the ProgressActivities name, so user configuration and translations are
    ''' addressed by the column name rather than by the English caption.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivities_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivities", label) Then
                ' Translations are looked up by the first argument, so the key stays
                ' "ProgressActivities" while the English fallback reads "Progress Pupils". The
                ' same split applies to the other ProgressActivities labels.
                label = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Pupils")
            End If

            Return label
        End Get
    End Property 'ServiceType_ProgressActivities_Label

    Public ReadOnly Property ServiceType_ProgressActivities_Visible() As Boolean
        Get
            ' The visibility key also uses ProgressActivities, matching the label's user key.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivities")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_ProgressActivities_Visible

    ''' <summary>
    ''' ProgressActivitiesAutomatically of the linked service type, Boolean, False at design time.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return ServiceType_ServiceTypeLK?.ProgressActivitiesAutomatically
            End If
        End Get
    End Property 'ServiceType_ProgressActivitiesAutomatically

    ''' <summary>
    ''' The user key and translation key follow the column name; only the English fallback uses the
    ''' Pupils wording.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesAutomatically", label) Then
                label = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Pupils Automatically")
            End If

            Return label
        End Get
    End Property 'ServiceType_ProgressActivitiesAutomatically_Label

    Public ReadOnly Property ServiceType_ProgressActivitiesAutomatically_Visible() As Boolean
        Get
            ' With no user setting the field is shown in all view modes, as for the other Boolean
            ' fields.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_ProgressActivitiesAutomatically_Visible

    ''' <summary>
    ''' Integer column; the design-time sample 1 is non-zero, so the Display-mode check below shows
    ''' the field in designer previews.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod() As Integer
        Get
            ' Numeric fields show 1 at design time.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The null-conditional result is converted to Integer on return.
                Return ServiceType_ServiceTypeLK?.ProgressActivitiesReminderPeriod
            End If
        End Get
    End Property 'ServiceType_ProgressActivitiesReminderPeriod

    ''' <summary>
    ''' Label for the reminder period; the fallback text uses the Pupils wording while the keys keep
    ''' ProgressActivities.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesReminderPeriod", label) Then
                label = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Pupils Reminder Period")
            End If

            Return label
        End Get
    End Property 'ServiceType_ProgressActivitiesReminderPeriod_Label

    Public ReadOnly Property ServiceType_ProgressActivitiesReminderPeriod_Visible() As Boolean
        Get
            ' This is the only numeric field in this part whose Display-mode check looks at the
            ' value; the time limit, start-date option and overrun always show.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' Unlike the Boolean fields, zero counts as empty here, so a reminder
                        ' period of 0 is hidden in Display mode.
                        Return (ServiceType_ProgressActivitiesReminderPeriod <> 0)
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_ProgressActivitiesReminderPeriod_Visible

    ''' <summary>
    ''' Returned as a Byte, so the time limit lies in the range 0 to 255 by type; design mode
    ''' returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The null-conditional result is converted to Byte on return.
                Return ServiceType_ServiceTypeLK?.ProgressActivitiesTimeLimit
            End If
        End Get
    End Property 'ServiceType_ProgressActivitiesTimeLimit

    ''' <summary>
    ''' Translation key "ProgressActivitiesTimeLimit"; fallback text with the Pupils wording.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesTimeLimit", label) Then
                label = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Pupils Time Limit")
            End If

            Return label
        End Get
    End Property 'ServiceType_ProgressActivitiesTimeLimit_Label

    Public ReadOnly Property ServiceType_ProgressActivitiesTimeLimit_Visible() As Boolean
        Get
            ' Unlike the reminder period, a time limit of 0 is not treated as empty; with no user
            ' setting the field shows in every view mode.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_ProgressActivitiesTimeLimit_Visible

    ''' <summary>
    ''' Holds StartDateOptionEnum values as bits, so several start-date options can be set at once.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption() As Byte
        Get
            ' The design-time sample 1 goes through the same bit tests in
            ' ServiceType_StartDateOption_Formatted as a real stored value.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return ServiceType_ServiceTypeLK?.StartDateOption
            End If
        End Get
    End Property 'ServiceType_StartDateOption

    ''' <summary>
    ''' Turns the set StartDateOptionEnum bits into readable text, joined with " And " in a fixed
    ''' order: ASAP, half term, next term. With the StartASAP and StartNextTerm bits set, the result
    ''' is "Start ASAP And Start Next Term". With none of the three bits set, it is "". A value
    ''' supplied through UserGetFormattedValue replaces the whole list.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted() As String
        Get
            ' Starts empty so the separator tests below can tell whether any option text has been
            ' written yet; UserGetFormattedValue may also fill it by reference.
            Dim ret As String = ""
            ' When this call returns False, the option names are appended to ret as it then
            ' stands.
            If Not UserGetFormattedValue("ServiceType_StartDateOption", ret) Then
                ' Each test reads ServiceType_StartDateOption again, which goes back to the linked
                ' service type on every read. A bit that is none of the three flags adds no text.
                If (ServiceType_StartDateOption() And PurchaseServiceLink.StartDateOptionEnum.StartASAP) <> PurchaseServiceLink.StartDateOptionEnum.None Then
                    ' The separator is added only after a name is already present, so a single
                    ' option has no leading " And ".
                    If ret <> "" Then ret &= " And "
                    ret &= "Start ASAP"
                End If
                ' Tested after StartASAP, so with both of those bits set the result is "Start ASAP
                ' And Start of Term or Half Term".
                If (ServiceType_StartDateOption() And PurchaseServiceLink.StartDateOptionEnum.StartNextHalfTerm) <> PurchaseServiceLink.StartDateOptionEnum.None Then
                    If ret <> "" Then ret &= " And "
                    ' The text covers both term and half-term starts, although the flag is named
                    ' StartNextHalfTerm. The other two texts follow their flag names.
                    ret &= "Start of Term or Half Term"
                End If
                ' Tested last; with all three bits set the text is "Start ASAP And Start of Term
                ' or Half Term And Start Next Term", with two separators.
                If (ServiceType_StartDateOption() And PurchaseServiceLink.StartDateOptionEnum.StartNextTerm) <> PurchaseServiceLink.StartDateOptionEnum.None Then
                    If ret <> "" Then ret &= " And "
                    ret &= "Start Next Term"
                End If
            End If
            ' With only the StartNextTerm bit set, ret is "Start Next Term", because no earlier
            ' name triggered a separator.
            Return ret
        End Get
    End Property 'ServiceType_StartDateOption_Formatted

    ''' <summary>
    ''' Label for the start-date option field; the per-option visibility keys below extend the same
    ''' "ServiceType_StartDateOption" key.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_StartDateOption", label) Then
                label = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If

            Return label
        End Get
    End Property 'ServiceType_StartDateOption_Label

    Public ReadOnly Property ServiceType_StartDateOption_Visible() As Boolean
        Get
            ' A value of 0 gives an empty formatted text, yet with no user setting the field still
            ' shows in Display mode, because no value test is made here.
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_StartDateOption_Visible

    ''' <summary>
    ''' Per-option visibility for the start-date choices. Unlike the field-level checks, view mode
    ''' is ignored, so with no user setting each option is shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible() As Boolean
        Get
            ' The key is the field key plus the flag name, so this option has its own user setting
            ' apart from the one that controls the whole field.
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ServiceType_StartDateOption_Visible is not consulted, so this option can
                    ' report visible while its field is hidden; code combining them has to check
                    ' both.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_StartDateOption_StartASAP_Visible

    ''' <summary>
    ''' Same rule as the StartASAP option.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible() As Boolean
        Get
            ' Keyed by the flag name StartNextHalfTerm, not by the "Start of Term or Half Term"
            ' text that the formatter shows.
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_StartDateOption_StartNextHalfTerm_Visible

    ''' <summary>
    ''' Same rule as the StartASAP option.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible() As Boolean
        Get
            ' Keyed by StartNextTerm; its result does not depend on the other two option
            ' properties or on ViewMode.
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_StartDateOption_StartNextTerm_Visible

    ''' <summary>
    ''' Byte column with no formatted property; design mode returns 1 and the value is limited to 0
    ''' to 255 by type.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' The null-conditional result is converted to Byte on return.
                Return ServiceType_ServiceTypeLK?.StartDateOverrun
            End If
        End Get
    End Property 'ServiceType_StartDateOverrun

    ''' <summary>
    ''' Label for the overrun field, looked up by user key first and then by the column name.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_StartDateOverrun", label) Then
                label = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If

            Return label
        End Get
    End Property 'ServiceType_StartDateOverrun_Label

    Public ReadOnly Property ServiceType_StartDateOverrun_Visible() As Boolean
        Get
            ' With no user setting an overrun of 0 still shows in Display mode, since no value
            ' test is made.
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_StartDateOverrun_Visible

    ''' <summary>
    ''' One-character code. The formatted property below recognises only "T" and "Y".
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency() As String
        Get
            ' The design-time sample "T" is formatted as "Termly".
            If Bootstrapper.IsDesignMode Then
                Return "T"
            Else
                ' Returns the stored code unchanged; turning "T" or "Y" into words happens only in
                ' ServiceType_InvoiceFrequency_Formatted.
                Return ServiceType_ServiceTypeLK?.InvoiceFrequency
            End If
        End Get
    End Property 'ServiceType_InvoiceFrequency

    ''' <summary>
    ''' Maps the stored code to display text. These texts do not go through XperiosLanguage, unlike
    ''' the labels. A value supplied through UserGetFormattedValue is returned as is.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted() As String
        Get
            ' Type inferred as String from the "" initialiser; its content is only returned when
            ' UserGetFormattedValue reports True and fills it.
            Dim ret = ""
            If Not UserGetFormattedValue("ServiceType_InvoiceFrequency", ret) Then
                ' Each branch returns at once, so the Return ret below is reached only when a
                ' user-formatted value exists.
                Select Case ServiceType_InvoiceFrequency
                    ' Case Nothing also matches "", because VB compares Nothing equal to an empty
                    ' string. Both therefore give "".
                    Case Nothing : Return ""
                    Case "T" : Return "Termly"
                    Case "Y" : Return "Yearly"
                    ' Any unrecognised code also gives "".
                    Case Else : Return ""
                End Select
            End If
            ' For example, when a user-formatted value exists, a stored "T" returns that value and
            ' never "Termly".
            Return ret
        End Get
    End Property 'ServiceType_InvoiceFrequency_Formatted

    ''' <summary>
    ''' Label for the invoice frequency, user key first and then the column-name translation.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_InvoiceFrequency", label) Then
                label = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If

            Return label
        End Get
    End Property 'ServiceType_InvoiceFrequency_Label

    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible() As Boolean
        Get
            ' The key matches the label's user key and is the prefix of the Termly and Yearly
            ' option keys below.
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If Me.ViewMode = ViewModeEnum.Display Then
                        ' A Nothing or empty code hides the field in Display mode. An unrecognised
                        ' non-empty code still shows it, even though its formatted text is "".
                        Return (ServiceType_InvoiceFrequency <> "")
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_InvoiceFrequency_Visible

    ''' <summary>
    ''' Per-option visibility for the Termly choice. As with the start-date options, view mode is
    ''' ignored.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible() As Boolean
        Get
            ' Keyed by the display word Termly rather than the stored code "T".
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_InvoiceFrequency_Termly_Visible

    ''' <summary>
    ''' Same rule as the Termly option.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible() As Boolean
        Get
            ' Keyed by Yearly; the two option checks are independent of each other and of the
            ' field's own visibility.
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_InvoiceFrequency_Yearly_Visible

    ''' <summary>
    ''' AutoSchedule of the linked service type, returned as Boolean; no MaxLength on the attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule() As Boolean
        Get
            ' Boolean fields show False at design time, as for DirectPurchase.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The nullable Boolean from the null-conditional is converted to the return type.
                Return ServiceType_ServiceTypeLK?.AutoSchedule
            End If
        End Get
    End Property 'ServiceType_AutoSchedule

    ''' <summary>
    ''' Label for AutoSchedule, user key first and then translation by the column name.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_AutoSchedule", label) Then
                label = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If

            Return label
        End Get
    End Property 'ServiceType_AutoSchedule_Label

    Public ReadOnly Property ServiceType_AutoSchedule_Visible() As Boolean
        Get
            ' Only Hide or an enum value outside the listed cases hides this field.
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so a False value stays visible in Display mode.
                    If Me.ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_AutoSchedule_Visible

    ''' <summary>
    ''' ProgressActivitiesDiscountsReApply of the linked service type, Boolean, False at design
    ''' time.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The nullable Boolean from the null-conditional is converted to the return type.
                Return ServiceType_ServiceTypeLK?.ProgressActivitiesDiscountsReApply
            End If
        End Get
    End Property 'ServiceType_ProgressActivitiesDiscountsReApply

    ''' <summary>
    ''' Keys keep the column name; the English fallback uses the Pupils wording and splits ReApply
    ''' into "Re Apply".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressActivitiesDiscountsReApply", label) Then
                label = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Pupils Discounts Re Apply")
            End If

            Return label
        End Get
    End Property 'ServiceType_ProgressActivitiesDiscountsReApply_Label

    Public ReadOnly Property ServiceType_ProgressActivitiesDiscountsReApply_Visible() As Boolean
        Get
            ' Visible in every view mode unless the user configuration says Hide or gives an
            ' unexpected value.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressActivitiesDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so a False value stays visible in Display mode.
                    If Me.ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_ProgressActivitiesDiscountsReApply_Visible

    ''' <summary>
    ''' IncludeTimeInOfferEmails of the linked service type, Boolean, False at design time.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The nullable Boolean from the null-conditional is converted to the return type.
                Return ServiceType_ServiceTypeLK?.IncludeTimeInOfferEmails
            End If
        End Get
    End Property 'ServiceType_IncludeTimeInOfferEmails

    ''' <summary>
    ''' Label with the usual user-then-language order and the column name as translation key.
    ''' </summary>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label() As String
        Get
            Dim label As String = ""
            If Not UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", label) Then
                label = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            End If

            Return label
        End Get
    End Property 'ServiceType_IncludeTimeInOfferEmails_Label

    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible() As Boolean
        Get
            ' Same Boolean rule: with no user setting the field is shown whatever its value.
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so a False value stays visible in Display mode.
                    If Me.ViewMode = ViewModeEnum.Display Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property 'ServiceType_IncludeTimeInOfferEmails_Visible

    ''' <summary>
    ''' AllowOrganisations of the linked service type, Boolean, False at design time.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' The nullable Boolean from the null-conditional is converted to the return type.
                Return ServiceType_ServiceTypeLK?.AllowOrganisations
            End If
        End Get
    End Property 'ServiceType_AllowOrganisations

    Public ReadOnly Property ServiceType_AllowOrganisations_Label() As String
        Get
            Dim label As String = ""
            ' Same label order as the others: user label for "ServiceType_AllowOrganisations"
            ' first, then the "AllowOrganisations" language string.
            If Not UserGetLabelDsc("ServiceType_AllowOrganisations", label) Then
                label = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            End If

            Return label
        End Get
    End Property 'ServiceType_AllowOrganisations_Label

End Class
