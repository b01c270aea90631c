' Exposes the columns of the service type lookup held in PupilConsent6ServiceType_ServiceTypeLK to
' a record card as read-only properties. Each column gets a value getter, a label getter and a
' visibility getter, and two coded columns also get a formatted-text getter. Value getters read
' the lookup through a null-conditional, or return a fixed placeholder when
' Bootstrapper.IsDesignMode is set. Label, formatted and visibility getters ask user code first
' and fall back to built-in rules only when user code gives no answer. Several visibility getters
' read ViewMode and the matching value getter, so their result follows the loaded lookup and the
' card state.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Partial Public Class ConfigurationViewModel

#Region "Set / Get Properties"

    ''' <summary>
    ''' Same rule as the other text fields: user code first, then a locked card hides the field when
    ''' its text is empty.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_ApplicationText_Visible As Boolean
        Get
            ' User code is asked first and its Hide or Show wins outright. Only Notspecified falls
            ' through to the view mode, where a locked card hides an empty value and any other
            ' mode shows the field. A result outside the three cases reaches End Get without a
            ' Return, and the property then yields False.
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_ApplicationText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardState.Locked
                            ' As with the other text fields, Nothing compares equal to "" here, so
                            ' a missing value is hidden on a locked card.
                            If PupilConsent6ServiceType_ApplicationText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property



    ''' <summary>
    ''' The editor attribute names the table and column and caps the text at 4000 characters.
    ''' </summary>
    <VSEditor("tblServiceType", "AcceptedText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent6ServiceType_AcceptedText As String
        Get
            ' In the designer a fixed placeholder is returned instead of reading the lookup, so
            ' the editor has text to show.
            If Bootstrapper.IsDesignMode Then Return "(AcceptedText Value)"
            ' The null-conditional returns Nothing when no service type lookup is loaded. The
            ' Visible property below treats that the same as empty text.
            Return PupilConsent6ServiceType_ServiceTypeLK?.AcceptedText
        End Get
    End Property
    ''' <summary>
    ''' Labels never read the lookup or ViewMode, so a label stays the same whether or not a service
    ''' type is loaded. _tmp starts as "" and is returned only when UserGetLabelDsc reports True.
    ''' After a False result its content is ignored and the language string is used.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_AcceptedText_Label As String
        Get
            Dim _tmp As String = ""
            ' A label from user code takes precedence. Otherwise the language string is looked up
            ' by the bare column name, with the English text as the second argument.
            If UserGetLabelDsc("PupilConsent6ServiceType_AcceptedText", _tmp) Then Return _tmp
            Return XperiosLanguage.GetLanguageString("AcceptedText", "Accepted Text")
        End Get
    End Property
    ''' <summary>
    ''' The locked-card test reads the PupilConsent6ServiceType_AcceptedText getter, which includes
    ''' the design-mode check. In the designer it therefore sees the placeholder "(AcceptedText
    ''' Value)", which is not empty, so the field is visible on a locked card there.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_AcceptedText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_AcceptedText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardState.Locked
                            ' VB string equality treats Nothing as equal to "", so on a locked
                            ' card the field is hidden both when the text is empty and when no
                            ' service type lookup is loaded.
                            If PupilConsent6ServiceType_AcceptedText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same shape as AcceptedText: a 4000-character text column of tblServiceType, read from the
    ''' same lookup, with a designer placeholder named after the column.
    ''' </summary>
    <VSEditor("tblServiceType", "OfferAcceptanceInfo", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent6ServiceType_OfferAcceptanceInfo As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(OfferAcceptanceInfo Value)"
            Return PupilConsent6ServiceType_ServiceTypeLK?.OfferAcceptanceInfo
        End Get
    End Property
    ''' <summary>
    ''' User code is keyed by the full property name, while the language string uses the bare column
    ''' name. A rename has to keep the user-code key, the language key and the attribute column in
    ''' step with each other.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim _tmp As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_OfferAcceptanceInfo", _tmp) Then Return _tmp
            Return XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_OfferAcceptanceInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardState.Locked
                            ' Only a truly empty value or Nothing counts as empty here. Text made
                            ' only of spaces, such as "  ", is not equal to "", so it keeps the
                            ' field visible on a locked card.
                            If PupilConsent6ServiceType_OfferAcceptanceInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The designer shows the placeholder "(WithdrawalEmailText Value)". At run time the text comes
    ''' from the loaded lookup and is capped at 4000 characters by the editor attribute.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent6ServiceType_WithdrawalEmailText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalEmailText Value)"
            Return PupilConsent6ServiceType_ServiceTypeLK?.WithdrawalEmailText
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim _tmp As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_WithdrawalEmailText", _tmp) Then Return _tmp
            Return XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
        End Get
    End Property
    ''' <summary>
    ''' On a card that is not locked, the field is shown even when the text is empty or no lookup is
    ''' loaded. The inner Locked branch is the only place where emptiness matters.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_WithdrawalEmailText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardState.Locked
                            If PupilConsent6ServiceType_WithdrawalEmailText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' First of the flag columns. Unlike the text columns above, its attribute carries no
    ''' MaxLength.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property PupilConsent6ServiceType_DirectPurchase As Boolean
        Get
            ' Flag properties return False in the designer so no lookup is read.
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent6ServiceType_ServiceTypeLK?.DirectPurchase
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_DirectPurchase_Label As String
        Get
            Dim _tmp As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_DirectPurchase", _tmp) Then Return _tmp
            Return XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
        End Get
    End Property
    ''' <summary>
    ''' For the three known user-code results, this returns False only for Hide. The DirectPurchase
    ''' value is never read here, so a True flag and a False flag are shown alike.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardState.Locked
                            ' A Boolean has no empty value, so a locked card shows the field as
                            ' well. Only user code can hide it.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Same designer default as DirectPurchase: False, with no read of the lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property PupilConsent6ServiceType_UseOfferProcess As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent6ServiceType_ServiceTypeLK?.UseOfferProcess
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_UseOfferProcess_Label As String
        Get
            Dim _tmp As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_UseOfferProcess", _tmp) Then Return _tmp
            Return XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardState.Locked
                            ' Locked and Case Else both return True. A per-mode rule for this flag
                            ' would go in the Locked branch, and at present that branch matches
                            ' every other mode.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A flag column read from the lookup like the ones above. The designer gets False.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property PupilConsent6ServiceType_ProgressSchedules As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent6ServiceType_ServiceTypeLK?.ProgressSchedules
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_ProgressSchedules_Label As String
        Get
            Dim _tmp As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_ProgressSchedules", _tmp) Then Return _tmp
            Return XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
        End Get
    End Property
    ''' <summary>
    ''' Visible unless user code returns Hide, or returns a value outside the three known cases.
    ''' Such a value falls out of the outer Select and yields False.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardState.Locked
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' ProgressActivities and ProgressActivitiesAutomatically below are separate columns with
    ''' separate user-code keys, so hiding one through user code leaves the other visible.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivities")>
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivities As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent6ServiceType_ServiceTypeLK?.ProgressActivities
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivities_Label As String
        Get
            Dim _tmp As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_ProgressActivities", _tmp) Then Return _tmp
            Return XperiosLanguage.GetLanguageString("ProgressActivities", "Progress Activities")
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivities_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_ProgressActivities")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardState.Locked
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "ProgressActivitiesAutomatically")>
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivitiesAutomatically As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent6ServiceType_ServiceTypeLK?.ProgressActivitiesAutomatically
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivitiesAutomatically_Label As String
        Get
            Dim _tmp As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_ProgressActivitiesAutomatically", _tmp) Then Return _tmp
            ' As with the other labels shown, the language key is the column name and the English
            ' fallback is that name split into words at each capital.
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesAutomatically", "Progress Activities Automatically")
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivitiesAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_ProgressActivitiesAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardState.Locked
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' An Integer column with no MaxLength. The designer sees 1 rather than a value from the
    ''' lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesReminderPeriod")>
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivitiesReminderPeriod As Integer
        Get
            ' Design value 1 is nonzero, so the locked-card rule counts it as set and keeps the
            ' field visible.
            If Bootstrapper.IsDesignMode Then Return 1
            Return PupilConsent6ServiceType_ServiceTypeLK?.ProgressActivitiesReminderPeriod
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivitiesReminderPeriod_Label As String
        Get
            Dim _tmp As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_ProgressActivitiesReminderPeriod", _tmp) Then Return _tmp
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesReminderPeriod", "Progress Activities Reminder Period")
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivitiesReminderPeriod_Visible As Boolean
        Get
            ' With Notspecified, the only way to get False apart from Hide is a locked card with a
            ' period of 0. For example, 0 on a locked card is hidden, while 3 on a locked card, or
            ' 0 on an editable card, is shown.
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_ProgressActivitiesReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardState.Locked
                            ' For the reminder period, zero counts as empty. A locked card hides
                            ' it at 0 and shows any other value, negatives included.
                            If PupilConsent6ServiceType_ProgressActivitiesReminderPeriod = 0 Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Outside a locked card the period is shown at any value, 0 included.
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Byte column, so the time limit lies in 0 to 255. The designer value 1 puts a nonzero
    ''' number in the editor.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesTimeLimit")>
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivitiesTimeLimit As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return PupilConsent6ServiceType_ServiceTypeLK?.ProgressActivitiesTimeLimit
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivitiesTimeLimit_Label As String
        Get
            Dim _tmp As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_ProgressActivitiesTimeLimit", _tmp) Then Return _tmp
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesTimeLimit", "Progress Activities Time Limit")
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivitiesTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_ProgressActivitiesTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardState.Locked
                            ' Unlike the reminder period, a zero time limit stays visible on a
                            ' locked card.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property PupilConsent6ServiceType_StartDateOption As Byte
        Get
            ' Design value 1 sets only the first bit, so the formatted text reads "Start ASAP".
            If Bootstrapper.IsDesignMode Then Return 1
            ' The stored byte is the bit set that StartDateOption_Formatted decodes below. Any
            ' value from 0 to 255 fits, but only bits 1, 2 and 4 produce text.
            Return PupilConsent6ServiceType_ServiceTypeLK?.StartDateOption
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_StartDateOption_Formatted As String
        Get
            ' _fmt is both the slot that UserGetFormattedValue fills and the accumulator for the
            ' bit labels. It is not reset between the two uses, so any text the call leaves in it
            ' while returning False becomes the start of the result.
            Dim _fmt As String = ""
            ' A formatted value from user code replaces the whole flag text. The bit checks run
            ' only when that call returns False.
            If UserGetFormattedValue("PupilConsent6ServiceType_StartDateOption", _fmt) Then Return _fmt

            ' StartDateOption is a bit set: 1 is Start ASAP, 2 is Start of Term or Half Term, 4 is
            ' Start Next Term. Labels are appended in that bit order and joined with " And ", so 5
            ' gives "Start ASAP And Start Next Term", 7 gives all three, and 0 gives "". Bits
            ' above 4 have no label and are ignored, so 8 also gives "".
            If (PupilConsent6ServiceType_StartDateOption And 1) <> 0 Then
                ' The separator is added only when a label is already in _fmt, so the text never
                ' starts with " And ".
                If _fmt <> "" Then _fmt &= " And "
                _fmt &= "Start ASAP"
            End If


            ' Bit 2. Take a value of 6: bit 1 is clear, so _fmt is still "" here and no separator
            ' is written, which gives "Start of Term or Half Term". Bit 4 then appends " And Start
            ' Next Term".
            If (PupilConsent6ServiceType_StartDateOption And 2) <> 0 Then
                If _fmt <> "" Then _fmt &= " And "
                _fmt &= "Start of Term or Half Term"
            End If


            ' Bit 4 is checked last, so when it is set its label ends the text. A value of 4 alone
            ' gives "Start Next Term".
            If (PupilConsent6ServiceType_StartDateOption And 4) <> 0 Then
                If _fmt <> "" Then _fmt &= " And "
                _fmt &= "Start Next Term"
            End If


            ' A stored value such as 0 or 8 gives an empty result while the field itself stays
            ' visible, because the Visible getter below does not test the bits.
            Return _fmt
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_StartDateOption_Label As String
        Get
            Dim _tmp As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_StartDateOption", _tmp) Then Return _tmp
            Return XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' StartDateOption is a Byte, so there is no empty text to test. A locked
                        ' card shows the field even at 0, when the formatted text is "".
                        Case RecordCardState.Locked
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each start date choice has its own visibility key. Only user code decides, and Notspecified
    ''' shows the choice whatever the view mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            ' There is no ViewMode check here, so a locked card and an editable card give the same
            ' answer for this choice.
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' The key is a separate string literal, so renaming this property leaves the key that user
    ''' code matches unchanged.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            ' None of these per-choice getters is read by StartDateOption_Formatted. Hiding a
            ' choice here therefore leaves its text in the formatted value whenever its bit is
            ' set.
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_StartDateOption_StartNextHalfTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            ' Same three-way result as the other choice getters. A user-code result outside Hide,
            ' Show and Notspecified leaves the Select without a Return and gives False.
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_StartDateOption_StartNextTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A Byte column read from the lookup. The designer gets 1.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property PupilConsent6ServiceType_StartDateOverrun As Byte
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return PupilConsent6ServiceType_ServiceTypeLK?.StartDateOverrun
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_StartDateOverrun_Label As String
        Get
            Dim _tmp As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_StartDateOverrun", _tmp) Then Return _tmp
            Return XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardState.Locked
                            ' A zero overrun stays visible on a locked card as well. Only user
                            ' code can hide it.
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' MaxLength 1 keeps the stored code to one character, such as "T" or "Y".
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property PupilConsent6ServiceType_InvoiceFrequency As String
        Get
            ' "T" in the designer makes the formatted text read "Termly".
            If Bootstrapper.IsDesignMode Then Return "T"
            ' The code is returned unchanged, with no trimming or case change. Its text comes only
            ' from InvoiceFrequency_Formatted below.
            Return PupilConsent6ServiceType_ServiceTypeLK?.InvoiceFrequency
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim _fmt As String = ""
            ' As for StartDateOption, a True result from user code returns its text and skips the
            ' code table.
            If UserGetFormattedValue("PupilConsent6ServiceType_InvoiceFrequency", _fmt) Then Return _fmt

            ' Nothing is returned as "" before the Select, the same result as for an unknown code.
            If PupilConsent6ServiceType_InvoiceFrequency Is Nothing Then Return ""

            ' Only "T" and "Y" have a text. Any other code, including "", formats as "". The
            ' column holds a single character.
            Select Case PupilConsent6ServiceType_InvoiceFrequency

                ' Matching is by whole string. Under binary comparison, the VB default, a
                ' lowercase "t" or "T " with a trailing space falls to Case Else and formats as
                ' "".
                Case "T"
                    Return "Termly"
                Case "Y"
                    Return "Yearly"

                ' Case Else covers every code other than "T" and "Y", so a new frequency code
                ' needs its own Case to get a text.
                Case Else
                    Return ""

            End Select
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_InvoiceFrequency_Label As String
        Get
            Dim _tmp As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_InvoiceFrequency", _tmp) Then Return _tmp
            Return XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardState.Locked
                            ' An empty or Nothing frequency hides the field on a locked card. An
                            ' unknown code such as "X" is still shown, but its formatted text is
                            ' "".
                            If PupilConsent6ServiceType_InvoiceFrequency = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Each invoice frequency choice has its own visibility key. Notspecified shows it whatever the
    ''' view mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            ' These choice keys are independent of the stored code. Hiding Termly here does not
            ' change InvoiceFrequency_Formatted, which still returns "Termly" for "T".
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_InvoiceFrequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Yearly follows the same rule, and Notspecified shows it in every view mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_InvoiceFrequency_Yearly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A flag column with the designer value False.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property PupilConsent6ServiceType_AutoSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent6ServiceType_ServiceTypeLK?.AutoSchedule
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_AutoSchedule_Label As String
        Get
            Dim _tmp As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_AutoSchedule", _tmp) Then Return _tmp
            Return XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
        End Get
    End Property
    ''' <summary>
    ''' Only user code can hide Auto Schedule, since both view-mode branches return True.
    ''' </summary>
    Public ReadOnly Property PupilConsent6ServiceType_AutoSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardState.Locked
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property


    <VSEditor("tblServiceType", "ProgressActivitiesDiscountsReApply")>
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivitiesDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent6ServiceType_ServiceTypeLK?.ProgressActivitiesDiscountsReApply
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivitiesDiscountsReApply_Label As String
        Get
            Dim _tmp As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_ProgressActivitiesDiscountsReApply", _tmp) Then Return _tmp
            ' The English fallback splits the column name at each capital, which turns "ReApply"
            ' into the two words "Re Apply".
            Return XperiosLanguage.GetLanguageString("ProgressActivitiesDiscountsReApply", "Progress Activities Discounts Re Apply")
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_ProgressActivitiesDiscountsReApply_Visible As Boolean
        Get
            ' As with the other flags, the ProgressActivitiesDiscountsReApply value is not
            ' consulted. The answer depends on user code alone.
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_ProgressActivitiesDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case RecordCardState.Locked
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A flag column read from the same lookup, False in the designer.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property PupilConsent6ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent6ServiceType_ServiceTypeLK?.IncludeTimeInOfferEmails
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim _tmp As String = ""
            If UserGetLabelDsc("PupilConsent6ServiceType_IncludeTimeInOfferEmails", _tmp) Then Return _tmp
            Return XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
        End Get
    End Property
    Public ReadOnly Property PupilConsent6ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("PupilConsent6ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' This matches Case Else, so with Notspecified the flag is visible in
                        ' every view mode.
                        Case RecordCardState.Locked
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Like the other flag columns, this returns False in the designer without reading any lookup.
    ''' Otherwise it returns the lookup's AllowOrganisations value.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property PupilConsent6ServiceType_AllowOrganisations As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return PupilConsent6ServiceType_ServiceTypeLK?.AllowOrganisations
        End Get
    End Property


#End Region
End Class
