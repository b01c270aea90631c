' Exposes the columns of the service type linked to a pupil consent as read-only, display-ready
' properties of ConfigurationViewModel, one region per tblServiceType column. Each column has a
' value getter that reads through PupilConsent2ServiceType_ServiceTypeLK, or returns a fixed
' placeholder while Bootstrapper reports design mode. A _Label getter asks the UserGetLabelDsc
' hook first and falls back to XperiosLanguage. A _Visible getter asks UserCodeCheckVisibility
' first and then applies ViewMode rules. Two coded columns also get a _Formatted getter that turns
' the stored code into text unless UserGetFormattedValue supplies one. Nothing here writes state,
' and every getter recomputes on each read.
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.ComponentModel.DataAnnotations

Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.LegacyInterfaces
Imports SQLite
Imports System.ComponentModel

Partial Public Class ConfigurationViewModel

#Region "tblServiceType FIELDS"

#Region " LK FIELD TORTENIX HEADER "

    ''' <summary>
    ''' Caption for the AssignmentInfo field. No value getter for AssignmentInfo is declared here,
    ''' yet both this label and the visibility rule below use that value under the same prefix.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_AssignmentInfo_Label As String
        Get
            Dim sLabel As String = ""
            ' The label hook gets the full prefixed key, while the language lookup gets only the
            ' bare column name plus an English fallback. A customised caption therefore applies to
            ' this view model's field alone, and a translation is shared by every place that uses
            ' the same column key.
            If Not (Me.UserGetLabelDsc("PupilConsent2ServiceType_AssignmentInfo", sLabel)) Then sLabel = XperiosLanguage.GetLanguageString("AssignmentInfo", "Assignment Info")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility is resolved in two stages. An explicit Hide or Show from the user-code hook
    ''' always wins. Only Notspecified reaches the built-in rule, which depends on ViewMode.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_AssignmentInfo_Visible As Boolean
        Get
            ' The Select has no Case Else. Any result other than these three members falls out of
            ' the block, and the getter then returns False, the Boolean default.
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_AssignmentInfo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    ' In find mode a text field is shown only when it already holds text. This
                    ' keeps blank lookup columns from cluttering the search layout.
                    If ViewMode = ViewModeEnum.FindMode Then
                        ' VB's = treats Nothing and "" as equal. A missing lookup, whose value
                        ' getter yields Nothing, is therefore hidden here the same way an empty
                        ' string is.
                        If PupilConsent2ServiceType_AssignmentInfo = "" Then
                            Return False
                        End If
                        Return True ' Find Record Mode
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


#End Region

#Region " LK FIELD TORTENIX HEADER "

    ''' <summary>
    ''' The VSEditor attribute ties the property to its tblServiceType column and declares a
    ''' 4000-character limit for editors that read it. The getter itself enforces no length.
    ''' </summary>
    <VSEditor("tblServiceType", "ApplicationText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent2ServiceType_ApplicationText As String
        Get
            ' In the designer a recognisable placeholder replaces the lookup read, so layouts show
            ' text without a loaded record. At run time, ?. returns Nothing when no service type
            ' is linked, instead of throwing.
            If Bootstrapper.IsDesignMode() Then : Return "(ApplicationText Value)"
            Else : Return PupilConsent2ServiceType_ServiceTypeLK?.ApplicationText
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same label pattern: the per-field override first, then the translated "ApplicationText" with
    ''' an English default.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_ApplicationText_Label As String
        Get
            Dim sLabel As String = ""
            If Not (Me.UserGetLabelDsc("PupilConsent2ServiceType_ApplicationText", sLabel)) Then sLabel = XperiosLanguage.GetLanguageString("ApplicationText", "Application Text")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' For ApplicationText, the same two-stage visibility applies. Under Notspecified the field is
    ''' hidden in find mode only when the value is empty or Nothing.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_ApplicationText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_ApplicationText")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.FindMode Then
                        ' An empty application text, or no linked service type at all, hides the
                        ' field while searching.
                        If PupilConsent2ServiceType_ApplicationText = "" Then
                            Return False
                        End If
                        Return True ' Find Record Mode
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


#End Region

#Region " LK FIELD TORTENIX HEADER "

    ''' <summary>
    ''' AcceptedText follows the ApplicationText pattern: it is read through the service-type lookup
    ''' with a 4000-character editor limit.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent2ServiceType_AcceptedText As String
        Get
            If Bootstrapper.IsDesignMode() Then : Return "(AcceptedText Value)"
            Else : Return PupilConsent2ServiceType_ServiceTypeLK?.AcceptedText
            End If
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_AcceptedText_Label As String
        Get
            Dim sLabel As String = ""
            If Not (Me.UserGetLabelDsc("PupilConsent2ServiceType_AcceptedText", sLabel)) Then sLabel = XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Two-stage visibility again. The hook result overrides everything, and otherwise the field is
    ''' hidden in find mode only when it has no text.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_AcceptedText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_AcceptedText")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.FindMode Then
                        If PupilConsent2ServiceType_AcceptedText = "" Then
                            Return False
                        End If
                        Return True ' Find Record Mode
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


#End Region

#Region " LK FIELD TORTENIX HEADER "

    ''' <summary>
    ''' OfferAcceptanceInfo comes straight from the linked service type. Design mode substitutes the
    ''' "(OfferAcceptanceInfo Value)" placeholder.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent2ServiceType_OfferAcceptanceInfo As String
        Get
            If Bootstrapper.IsDesignMode() Then : Return "(OfferAcceptanceInfo Value)"
            Else : Return PupilConsent2ServiceType_ServiceTypeLK?.OfferAcceptanceInfo
            End If
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim sLabel As String = ""
            If Not (Me.UserGetLabelDsc("PupilConsent2ServiceType_OfferAcceptanceInfo", sLabel)) Then sLabel = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility for OfferAcceptanceInfo. Outside find mode an unspecified hook result always
    ''' shows the field.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_OfferAcceptanceInfo")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.FindMode Then
                        If PupilConsent2ServiceType_OfferAcceptanceInfo = "" Then
                            Return False
                        End If
                        Return True ' Find Record Mode
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


#End Region

#Region " LK FIELD TORTENIX HEADER "

    ''' <summary>
    ''' WithdrawalEmailText is exposed read-only. Any change must be made on the service-type record
    ''' behind PupilConsent2ServiceType_ServiceTypeLK, because this property has no setter.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent2ServiceType_WithdrawalEmailText As String
        Get
            If Bootstrapper.IsDesignMode() Then : Return "(WithdrawalEmailText Value)"
            Else : Return PupilConsent2ServiceType_ServiceTypeLK?.WithdrawalEmailText
            End If
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim sLabel As String = ""
            If Not (Me.UserGetLabelDsc("PupilConsent2ServiceType_WithdrawalEmailText", sLabel)) Then sLabel = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Same find-mode rule as the other text columns: empty or Nothing hides the field while
    ''' searching.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_WithdrawalEmailText")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.FindMode Then
                        If PupilConsent2ServiceType_WithdrawalEmailText = "" Then
                            Return False
                        End If
                        Return True ' Find Record Mode
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


#End Region

#Region " LK FIELD TORTENIX HEADER "

    ''' <summary>
    ''' Boolean column. Design mode returns False. At run time the value comes through ?., so the
    ''' result is converted from the lookup's Boolean read back into the declared Boolean return
    ''' type.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property PupilConsent2ServiceType_DirectPurchase As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then : Return False
            Else : Return PupilConsent2ServiceType_ServiceTypeLK?.DirectPurchase
            End If
        End Get
    End Property

    ''' <summary>
    ''' Caption for DirectPurchase, with "Direct Purchase" as the fallback text when neither the
    ''' hook nor the language table supplies one.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_DirectPurchase_Label As String
        Get
            Dim sLabel As String = ""
            If Not (Me.UserGetLabelDsc("PupilConsent2ServiceType_DirectPurchase", sLabel)) Then sLabel = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' A Boolean has no empty state to test. Under Notspecified, both branches return True, so only
    ''' an explicit Hide from the hook removes the checkbox.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_DirectPurchase")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.FindMode Then
                        Return True ' (find window)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


#End Region

#Region " LK FIELD TORTENIX HEADER "

    ''' <summary>
    ''' UseOfferProcess is another read-only flag from the linked service type, with False as its
    ''' design-time value.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property PupilConsent2ServiceType_UseOfferProcess As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then : Return False
            Else : Return PupilConsent2ServiceType_ServiceTypeLK?.UseOfferProcess
            End If
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_UseOfferProcess_Label As String
        Get
            Dim sLabel As String = ""
            If Not (Me.UserGetLabelDsc("PupilConsent2ServiceType_UseOfferProcess", sLabel)) Then sLabel = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Both find and normal mode show this flag unless the hook says Hide.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_UseOfferProcess")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.FindMode Then
                        Return True ' (find window)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


#End Region

#Region " LK FIELD TORTENIX HEADER "

    ''' <summary>
    ''' ProgressSchedules flag, read through the lookup. It follows the same design-mode and label
    ''' conventions as the other Boolean columns.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property PupilConsent2ServiceType_ProgressSchedules As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then : Return False
            Else : Return PupilConsent2ServiceType_ServiceTypeLK?.ProgressSchedules
            End If
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_ProgressSchedules_Label As String
        Get
            Dim sLabel As String = ""
            If Not (Me.UserGetLabelDsc("PupilConsent2ServiceType_ProgressSchedules", sLabel)) Then sLabel = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Here the mode test is written as a nested Select on ViewMode, but every branch still returns
    ''' True. The hook result alone decides whether the field is hidden.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_ProgressSchedules")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.FindMode : Return True ' (find window)
                        Case Else : Return True
                    End Select
            End Select
        End Get
    End Property


#End Region

#Region " LK FIELD TORTENIX HEADER "

    ''' <summary>
    ''' ProgressActivities flag from the linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivities As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then : Return False
            Else : Return PupilConsent2ServiceType_ServiceTypeLK?.ProgressActivities
            End If
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivities_Label As String
        Get
            Dim sLabel As String = ""
            If Not (Me.UserGetLabelDsc("PupilConsent2ServiceType_ProgressActivities", sLabel)) Then sLabel = XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Activities")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' This getter shows the field in every ViewMode unless UserCodeCheckVisibility returns Hide.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivities_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_ProgressActivities")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.FindMode : Return True ' (find window)
                        Case Else : Return True
                    End Select
            End Select
        End Get
    End Property


#End Region

#Region " LK FIELD TORTENIX HEADER "

    ''' <summary>
    ''' ProgressActivitiesAutomatically flag, read-only through the lookup, False in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then : Return False
            Else : Return PupilConsent2ServiceType_ServiceTypeLK?.ProgressActivitiesAutomatically
            End If
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim sLabel As String = ""
            If Not (Me.UserGetLabelDsc("PupilConsent2ServiceType_ProgressActivitiesAutomatically", sLabel)) Then sLabel = XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' The visibility rule matches the other flags: no find-mode filtering, so the hook is the only
    ''' way to hide the field.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_ProgressActivitiesAutomatically")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.FindMode : Return True ' (find window)
                        Case Else : Return True
                    End Select
            End Select
        End Get
    End Property


#End Region

#Region " LK FIELD TORTENIX HEADER "

    ''' <summary>
    ''' Integer column. Design mode returns 1 rather than 0, so that the find-mode check in the
    ''' _Visible getter below does not hide the field in the designer.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivitiesReminderPeriod As Integer
        Get
            ' At run time the lookup's value is returned as the declared Integer.
            If Bootstrapper.IsDesignMode() Then : Return 1
            Else : Return PupilConsent2ServiceType_ServiceTypeLK?.ProgressActivitiesReminderPeriod
            End If
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim sLabel As String = ""
            If Not (Me.UserGetLabelDsc("PupilConsent2ServiceType_ProgressActivitiesReminderPeriod", sLabel)) Then sLabel = XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Activities Reminder Period")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Numeric counterpart of the text rule. In find mode zero plays the part of the empty string.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_ProgressActivitiesReminderPeriod")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.FindMode Then
                        ' A reminder period of 0 hides the field when searching. Any non-zero
                        ' period, including negative values, keeps it visible.
                        If PupilConsent2ServiceType_ProgressActivitiesReminderPeriod = 0 Then Return False
                        Return True ' Find Record Mode
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


#End Region

#Region " LK FIELD TORTENIX HEADER "

    ''' <summary>
    ''' Byte column, so values range from 0 to 255. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivitiesTimeLimit As Byte
        Get
            If Bootstrapper.IsDesignMode() Then : Return 1
            Else : Return PupilConsent2ServiceType_ServiceTypeLK?.ProgressActivitiesTimeLimit
            End If
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim sLabel As String = ""
            If Not (Me.UserGetLabelDsc("PupilConsent2ServiceType_ProgressActivitiesTimeLimit", sLabel)) Then sLabel = XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Activities Time Limit")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Unlike the reminder period, a zero time limit is still shown in find mode, because every
    ''' branch returns True.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_ProgressActivitiesTimeLimit")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.FindMode : Return True ' (find window)
                        Case Else : Return True
                    End Select
            End Select
        End Get
    End Property


#End Region

#Region " LK FIELD TORTENIX HEADER "

    ''' <summary>
    ''' StartDateOption is a Byte holding combinable flags. The _Formatted getter below reads bits
    ''' 1, 2 and 4, and any higher bits are ignored when building text.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property PupilConsent2ServiceType_StartDateOption As Byte
        Get
            ' The design-time value 1 sets only the first flag, so the designer's formatted text
            ' reads "Start ASAP".
            If Bootstrapper.IsDesignMode() Then : Return 1
            Else : Return PupilConsent2ServiceType_ServiceTypeLK?.StartDateOption
            End If
        End Get
    End Property


    ''' <summary>
    ''' Builds readable text for the start-date flags. It joins the name of each set bit with " And
    ''' ", in fixed order: bit 1, then 2, then 4.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_StartDateOption_Formatted As String
        Get
            Dim sValue As String = ""

            ' A True result from the formatting hook skips the built-in text. Whatever the hook
            ' left in sValue is then returned unchanged.
            If Me.UserGetFormattedValue("PupilConsent2ServiceType_StartDateOption", sValue) = False Then
                ' For example, a value of 5 (bits 1 and 4) gives "Start ASAP And Start Next Term".
                ' A value of 0 sets none of these bits and gives "".
                If (1 And Me.PupilConsent2ServiceType_StartDateOption) = 1 Then
                    If sValue <> "" Then sValue &= " And "
                    sValue &= "Start ASAP"
                End If

                ' The separator is added only when earlier text exists, so a value of 2 alone
                ' gives just "Start of Term or Half Term" with no leading " And ".
                If (2 And Me.PupilConsent2ServiceType_StartDateOption) = 2 Then
                    If sValue <> "" Then sValue &= " And "
                    sValue &= "Start of Term or Half Term"
                End If

                ' Bit 4 is tested last, so its text always ends the string. A value of 7 gives all
                ' three phrases in 1, 2, 4 order.
                If (4 And Me.PupilConsent2ServiceType_StartDateOption) = 4 Then
                    If sValue <> "" Then sValue &= " And "
                    sValue &= "Start Next Term"
                End If
            End If


            ' An empty string here means no known flag was set, or the hook returned empty text.
            Return sValue

        End Get
    End Property

    ''' <summary>
    ''' The caption falls back to "Start Date Option".
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_StartDateOption_Label As String
        Get
            Dim sLabel As String = ""
            If Not (Me.UserGetLabelDsc("PupilConsent2ServiceType_StartDateOption", sLabel)) Then sLabel = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the whole start-date group. Every ViewMode branch is True, so only the hook
    ''' can hide it.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_StartDateOption")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.FindMode : Return True ' (find window)
                        Case Else : Return True
                    End Select
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Each sub-option of the flag group has its own visibility key. Only the hook decides, and
    ''' Notspecified shows the option with no ViewMode check.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_StartDateOption_StartASAP")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The key string passed here is used verbatim. Renaming it would stop any existing hook rule
    ''' for this option from matching.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_StartDateOption_StartNextHalfTerm")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Third start-date sub-option. Same hook-only rule, defaulting to visible.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_StartDateOption_StartNextTerm")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
        End Get
    End Property


#End Region

#Region " LK FIELD TORTENIX HEADER "

    ''' <summary>
    ''' StartDateOverrun is a Byte read from the linked service type, returning 1 in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property PupilConsent2ServiceType_StartDateOverrun As Byte
        Get
            If Bootstrapper.IsDesignMode() Then : Return 1
            Else : Return PupilConsent2ServiceType_ServiceTypeLK?.StartDateOverrun
            End If
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_StartDateOverrun_Label As String
        Get
            Dim sLabel As String = ""
            If Not (Me.UserGetLabelDsc("PupilConsent2ServiceType_StartDateOverrun", sLabel)) Then sLabel = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Under Notspecified the field is always shown, since both ViewMode branches return True.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_StartDateOverrun")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.FindMode : Return True ' (find window)
                        Case Else : Return True
                    End Select
            End Select
        End Get
    End Property


#End Region

#Region " LK FIELD TORTENIX HEADER "

    ''' <summary>
    ''' Single-character code, matching MaxLength 1. The _Formatted getter below recognises "T" and
    ''' "Y".
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property PupilConsent2ServiceType_InvoiceFrequency As String
        Get
            ' The placeholder "T" is a recognised code, so the designer's formatted text shows
            ' "Termly" instead of an empty string.
            If Bootstrapper.IsDesignMode() Then : Return "T"
            Else : Return PupilConsent2ServiceType_ServiceTypeLK?.InvoiceFrequency
            End If
        End Get
    End Property


    ''' <summary>
    ''' Maps the invoice-frequency code to a display word. Unknown codes and a missing value both
    ''' yield "".
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim sValue As String = ""

            ' As with the start-date flags, a True result from the formatting hook bypasses the
            ' built-in mapping and returns sValue as the hook left it.
            If Me.UserGetFormattedValue("PupilConsent2ServiceType_InvoiceFrequency", sValue) = False Then
                ' This explicit Nothing check covers the case where no service type is linked, and
                ' the ?. read yields Nothing.
                If PupilConsent2ServiceType_InvoiceFrequency Is Nothing Then
                    sValue = ""
                Else
                    ' Matched codes return directly from inside the Select. Only the Else path
                    ' falls through to the final Return.
                    Select Case PupilConsent2ServiceType_InvoiceFrequency
                        Case "T" : Return "Termly"
                        Case "Y" : Return "Yearly"
                        ' Any other code, for example "M", produces empty text rather than echoing
                        ' the raw code.
                        Case Else : sValue = ""
                    End Select
                End If
            End If

            ' Reached when no known code matched, when the value is Nothing, or when the hook
            ' supplied the text.
            Return sValue

        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_InvoiceFrequency_Label As String
        Get
            Dim sLabel As String = ""
            If Not (Me.UserGetLabelDsc("PupilConsent2ServiceType_InvoiceFrequency", sLabel)) Then sLabel = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Text-style visibility rule. In find mode an empty or missing frequency code hides the field.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_InvoiceFrequency")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.FindMode Then
                        ' Because of VB string equality, Nothing also counts as "" here, so an
                        ' unlinked service type hides the field while searching.
                        If PupilConsent2ServiceType_InvoiceFrequency = "" Then
                            Return False
                        End If
                        Return True ' Find Record Mode
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Termly" choice, decided only by the hook and shown when Notspecified.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_InvoiceFrequency_Termly")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Yearly" choice, following the same hook-only rule.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_InvoiceFrequency_Yearly")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified : Return True
            End Select
        End Get
    End Property


#End Region

#Region " LK FIELD TORTENIX HEADER "

    ''' <summary>
    ''' AutoSchedule flag from the linked service type, False in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property PupilConsent2ServiceType_AutoSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then : Return False
            Else : Return PupilConsent2ServiceType_ServiceTypeLK?.AutoSchedule
            End If
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_AutoSchedule_Label As String
        Get
            Dim sLabel As String = ""
            If Not (Me.UserGetLabelDsc("PupilConsent2ServiceType_AutoSchedule", sLabel)) Then sLabel = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' Shown in every ViewMode unless the hook returns Hide.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_AutoSchedule_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_AutoSchedule")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.FindMode : Return True ' (find window)
                        Case Else : Return True
                    End Select
            End Select
        End Get
    End Property


#End Region

#Region " LK FIELD TORTENIX HEADER "

    ''' <summary>
    ''' ProgressActivitiesDiscountsReApply flag, read-only through the service-type lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode() Then : Return False
            Else : Return PupilConsent2ServiceType_ServiceTypeLK?.ProgressActivitiesDiscountsReApply
            End If
        End Get
    End Property

    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim sLabel As String = ""
            ' The English fallback "Progress Activities Discounts Re Apply" is used only when
            ' neither the hook nor the language table has a caption for the key.
            If Not (Me.UserGetLabelDsc("PupilConsent2ServiceType_ProgressActivitiesDiscountsReApply", sLabel)) Then sLabel = XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
            Return sLabel
        End Get
    End Property

    ''' <summary>
    ''' The last field follows the Boolean visibility rule: only an explicit Hide from the hook
    ''' removes it.
    ''' </summary>
    Public ReadOnly Property PupilConsent2ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("PupilConsent2ServiceType_ProgressActivitiesDiscountsReApply")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.FindMode : Return True ' (find window)
                        Case Else : Return True
                    End Select
            End Select
        End Get
    End Property


#End Region

#End Region

End Class
