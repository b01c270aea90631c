' Surfaces read-only settings of the service type linked to an application line, reached through
' ServiceType_ServiceTypeLK, so a form can show them beside the line's own data. Each setting
' follows the same chain: a value getter, a _Label getter, a _Visible getter and, for coded
' settings, a _Formatted getter that turns the stored code into readable text. Labels and
' formatted text first give the user-code hooks UserGetLabelDsc and UserGetFormattedValue a chance
' to supply the result, and fall back to built-in text only when the hook returns False.
' Visibility asks UserCodeCheckVisibility first and consults ViewMode only when that answer is
' CheckProperty. Nothing is cached, so every getter recomputes from the current linked record each
' time it is read.
Imports System
Imports Tortenix.Core
Imports Tortenix.Core.Search
Imports Tortenix.Core.Tools
Imports Tortenix.Core.ViewModels.TortenixCoreEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.ViewModels.XperiosEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class ApplicationLineViewModel

#Region "ServiceType_OfferAcceptanceInfo"

    ''' <summary>
    ''' Res starts empty and is handed to UserGetLabelDsc under the key
    ''' "ServiceType_OfferAcceptanceInfo". Only when that call returns False is the text fetched
    ''' from XperiosLanguage by the key "OfferAcceptanceInfo", with "Offer Acceptance Info" as the
    ''' default text. Every _Label getter below uses this same two-step lookup with its own keys.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Label As String
        Get
            Dim Res As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_OfferAcceptanceInfo", Res) Then
                Res = XperiosLanguage.GetLanguageString("OfferAcceptanceInfo", "Offer Acceptance Info")
            End If
            Return Res
        End Get
    End Property

    ''' <summary>
    ''' A False or True answer from UserCodeCheckVisibility is final. CheckProperty defers to the
    ''' view mode, and any other enum value hides the field through the final Case Else.
    ''' </summary>
    Public ReadOnly Property ServiceType_OfferAcceptanceInfo_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_OfferAcceptanceInfo")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Visual Basic, = treats Nothing as equal to "". So in Edit mode
                            ' the field is hidden whether the value is empty or missing, while
                            ' every other view mode shows it regardless of content.
                            If ServiceType_OfferAcceptanceInfo = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region


#Region "ServiceType_WithdrawalEmailText"

    ''' <summary>
    ''' Ties the property to column WithdrawalEmailText of tblServiceType with a maximum length of
    ''' 4000. The property has no setter, so the value can only be shown here, not changed.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalEmailText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalEmailText As String
        Get
            ' In design mode there is no loaded record, so a fixed placeholder text is returned
            ' for the designer to display.
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(WithdrawalEmailText Value)"
            ' The ?. operator yields Nothing instead of throwing when no service type is linked.
            ' Callers and the _Visible check below must therefore cope with a Nothing string.
            Return ServiceType_ServiceTypeLK?.WithdrawalEmailText
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalEmailText_Label As String
        Get
            Dim Res As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_WithdrawalEmailText", Res) Then
                Res = XperiosLanguage.GetLanguageString("WithdrawalEmailText", "Withdrawal Email Text")
            End If
            Return Res
        End Get
    End Property

    ''' <summary>
    ''' Same decision as the other text fields. For example, with CheckProperty in Edit mode, an
    ''' empty or Nothing email text gives False, and the text "Dear parent" gives True.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalEmailText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalEmailText")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
                            ' Compares the freshly read value, so visibility follows the linked
                            ' service type at the moment the binding asks, not a stored copy.
                            If ServiceType_WithdrawalEmailText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_WithdrawalRequestText"

    ''' <summary>
    ''' Same table, read-only mapping and 4000-character limit as the email text, but for column
    ''' WithdrawalRequestText.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "(WithdrawalRequestText Value)"
            ' Returns Nothing when ServiceType_ServiceTypeLK is Nothing, which the visibility
            ' check below treats as empty.
            Return ServiceType_ServiceTypeLK?.WithdrawalRequestText
        End Get
    End Property

    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim Res As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_WithdrawalRequestText", Res) Then
                Res = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return Res
        End Get
    End Property

    ''' <summary>
    ''' Follows the same rule as the other text fields: hidden in Edit mode when empty, shown
    ''' otherwise under CheckProperty.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
                            If ServiceType_WithdrawalRequestText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_DirectPurchase"

    ''' <summary>
    ''' Boolean flag read from the linked service type. Design mode returns False so the designer
    ''' renders an unticked box.
    ''' </summary>
    <VSEditor("tblServiceType", "DirectPurchase")>
    Public ReadOnly Property ServiceType_DirectPurchase As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.DirectPurchase
        End Get
    End Property

    Public ReadOnly Property ServiceType_DirectPurchase_Label As String
        Get
            Dim Res As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_DirectPurchase", Res) Then
                Res = XperiosLanguage.GetLanguageString("DirectPurchase", "Direct Purchase")
            End If
            Return Res
        End Get
    End Property

    ''' <summary>
    ''' For Boolean fields, both ViewMode branches return True, so CheckProperty always means
    ''' visible. Unlike the text fields, an unset flag is never hidden in Edit mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_UseOfferProcess"

    ''' <summary>
    ''' Same read-only Boolean pattern as DirectPurchase, for column UseOfferProcess.
    ''' </summary>
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.UseOfferProcess
        End Get
    End Property

    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim Res As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_UseOfferProcess", Res) Then
                Res = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            End If
            Return Res
        End Get
    End Property

    ''' <summary>
    ''' Visible for any view mode unless UserCodeCheckVisibility returns False or a value other than
    ''' True or CheckProperty.
    ''' </summary>
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_ProgressSchedules"

    ''' <summary>
    ''' Same read-only Boolean pattern, for column ProgressSchedules.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.ProgressSchedules
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim Res As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_ProgressSchedules", Res) Then
                Res = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            End If
            Return Res
        End Get
    End Property

    ''' <summary>
    ''' With CheckProperty, both branches return True, so only the user-code answer can hide this
    ''' field.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region








#Region "ServiceType_StartDateOption"

    ''' <summary>
    ''' Byte used as a set of bit flags, decoded by ServiceType_StartDateOption_Formatted below. Bit
    ''' 1, bit 2 and bit 4 each add one phrase to the text.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            ' Design mode returns 1, which the formatted getter renders as "Start ASAP".
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.StartDateOption
        End Get
    End Property

    ''' <summary>
    ''' Tests each flag bit in ascending order and joins the phrases with " And ". For example, a
    ''' value of 5 (1 + 4) gives "Start ASAP And Start Next Term", and a value of 7 gives all three
    ''' phrases in the order 1, 2, 4. Any bits above 4 are ignored.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim Res As String = ""
            ' If UserGetFormattedValue supplies the text, that text is returned unchanged and none
            ' of the bit tests run.
            If Not Me.UserGetFormattedValue("ServiceType_StartDateOption", Res) Then
                If (ServiceType_StartDateOption And 1) <> 0 Then
                    ' The separator is added only when some phrase is already present, so a value
                    ' of 2 on its own gives "Start of Term or Half Term" with no leading " And ".
                    If Res <> "" Then
                        Res &= " And "
                    End If
                    Res &= "Start ASAP"
                End If
                If (ServiceType_StartDateOption And 2) <> 0 Then
                    If Res <> "" Then
                        Res &= " And "
                    End If
                    Res &= "Start of Term or Half Term"
                End If
                If (ServiceType_StartDateOption And 4) <> 0 Then
                    If Res <> "" Then
                        Res &= " And "
                    End If
                    Res &= "Start Next Term"
                End If
            End If
            ' A value of 0, or one with only bits above 4 set, leaves Res as "".
            Return Res
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim Res As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_StartDateOption", Res) Then
                Res = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            End If
            Return Res
        End Get
    End Property

    ''' <summary>
    ''' Visible whenever UserCodeCheckVisibility returns True or CheckProperty. A zero value does
    ''' not hide it in Edit mode, because the comparison against empty applies only to text fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the choices within this setting. It depends only on
    ''' UserCodeCheckVisibility under its own key and never on ViewMode. CheckProperty is treated
    ''' the same as True.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule as above, looked up under the key
    ''' "ServiceType_StartDateOption_StartNextHalfTerm".
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same per-option rule as above, looked up under the key
    ''' "ServiceType_StartDateOption_StartNextTerm".
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_StartDateOverrun"

    ''' <summary>
    ''' Byte value with no formatted text in this file. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return 1
            Return ServiceType_ServiceTypeLK?.StartDateOverrun
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim Res As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_StartDateOverrun", Res) Then
                Res = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            End If
            Return Res
        End Get
    End Property

    ''' <summary>
    ''' With CheckProperty, the field is shown in every view mode, including when the value is 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_InvoiceFrequency"

    ''' <summary>
    ''' Single-character code, at most one character long, that the formatted getter maps to
    ''' readable text. Design mode returns "T", which the formatted getter shows as "Termly".
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrequency", MaxLength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return "T"
            Return ServiceType_ServiceTypeLK?.InvoiceFrequency
        End Get
    End Property

    ''' <summary>
    ''' Maps the stored code to a display word: "T" gives "Termly", "Y" gives "Yearly", and anything
    ''' else gives "". A UserGetFormattedValue override takes precedence over this mapping.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim Res As String = ""
            If Not Me.UserGetFormattedValue("ServiceType_InvoiceFrequency", Res) Then
                ' Handles Nothing before the Select, so a missing service type produces "" rather
                ' than reaching the Case comparisons.
                If ServiceType_InvoiceFrequency Is Nothing Then
                    Res = ""
                Else
                    Select Case ServiceType_InvoiceFrequency
                        Case "T" : Res = "Termly"
                        Case "Y" : Res = "Yearly"
                        ' An unrecognised code shows as empty text rather than the raw character.
                        Case Else : Res = ""
                    End Select
                End If
            End If
            Return Res
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim Res As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_InvoiceFrequency", Res) Then
                Res = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            End If
            Return Res
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
                            ' This check looks at the raw code, not the formatted text. So an
                            ' unrecognised code such as "X" still makes the field visible in Edit
                            ' mode, even though its formatted text is "".
                            If ServiceType_InvoiceFrequency = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the "Termly" choice. It depends only on UserCodeCheckVisibility,
    ''' with CheckProperty treated as True.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the "Yearly" choice, decided the same way as the "Termly" choice.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty : Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "ServiceType_AutoSchedule"

    ''' <summary>
    ''' Same read-only Boolean pattern as the other flags, for column AutoSchedule. Design mode
    ''' returns False.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.AutoSchedule
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim Res As String = ""
            If Not Me.UserGetLabelDsc("ServiceType_AutoSchedule", Res) Then
                Res = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            End If
            Return Res
        End Get
    End Property

    ''' <summary>
    ''' With CheckProperty, this field is always visible, as with the other Boolean fields.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.False : Return False
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.True : Return True
                Case Tortenix.Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckProperty
                    Select Case ViewMode
                        Case Tortenix.Core.ViewModels.TortenixCoreEnums.ViewModeEnum.Edit
                            Return True
                        Case Else : Return True
                    End Select
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region


#Region "ServiceType_IncludeTimeInOfferEmails"

    ''' <summary>
    ''' Only the value getter exists for this flag here. It reads IncludeTimeInOfferEmails from the
    ''' linked service type and returns False in design mode.
    ''' </summary>
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Tortenix.Core.ViewModels.Bootstrapper.IsDesignMode Then Return False
            Return ServiceType_ServiceTypeLK?.IncludeTimeInOfferEmails
        End Get
    End Property

#End Region

End Class
