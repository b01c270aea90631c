Imports System.ComponentModel
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel
    Inherits PupilActivityViewModel


    '-------------------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property ServiceType_DirectPurchase_Visible As Boolean
        Get
            ' Every _Visible property in this class follows this order. Off and On from the user
            ' hook override everything, Auto applies the view-mode rules, and any other result
            ' hides the field. Under Auto this field is shown in every view mode.
            Select Case UserCodeCheckVisibility("ServiceType_DirectPurchase")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Change
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "UseOfferProcess")>
    Public ReadOnly Property ServiceType_UseOfferProcess As Boolean
        Get
            ' In design mode a fixed value is returned and the service type lookup is never read.
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.UseOfferProcess
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseOfferProcess_Label As String
        Get
            Dim sResult = ""
            ' A label from the user hook wins. Otherwise the language string is used, with the
            ' English text as its default. The language key drops the ServiceType_ prefix that the
            ' hook key keeps.
            If Me.UserGetLabelDsc("ServiceType_UseOfferProcess", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("UseOfferProcess", "Use Offer Process")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_UseOfferProcess_Visible As Boolean
        Get
            ' The hook key is the property name written as a literal, so renaming the property
            ' does not change the key. The key must be updated by hand.
            Select Case UserCodeCheckVisibility("ServiceType_UseOfferProcess")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Change
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "ProgressSchedules")>
    Public ReadOnly Property ServiceType_ProgressSchedules As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.ProgressSchedules
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressSchedules_Label As String
        Get
            Dim sResult = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressSchedules", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("ProgressSchedules", "Progress Schedules")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressSchedules_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressSchedules")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Change
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "ProgressPupils")>
    Public ReadOnly Property ServiceType_ProgressPupils As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.ProgressPupils
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupils_Label As String
        Get
            Dim sResult = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressPupils", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("ProgressPupils", "Progress Pupils")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Change
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "ProgressPupilsAutomatically")>
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.ProgressPupilsAutomatically
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Label As String
        Get
            Dim sResult = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressPupilsAutomatically", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("ProgressPupilsAutomatically", "Progress Pupils Automatically")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsAutomatically")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Change
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "ProgressPupilsReminderPeriod")>
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod As Integer
        Get
            ' In design mode the period is fixed at 1 and the lookup is not read.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.ServiceType_ServiceTypeLK?.ProgressPupilsReminderPeriod
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Label As String
        Get
            Dim sResult = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressPupilsReminderPeriod", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("ProgressPupilsReminderPeriod", "Progress Pupils Reminder Period")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsReminderPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' For an Integer, comparing with Nothing compares with 0. So in View
                            ' mode a reminder period of 0 hides the field, while Create and Change
                            ' still show it so it can be entered.
                            If Me.ServiceType_ProgressPupilsReminderPeriod = Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "ProgressPupilsTimeLimit")>
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit As Byte
        Get
            ' In design mode the time limit is fixed at 1. As a Byte, the value is limited to 0 to
            ' 255.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.ServiceType_ServiceTypeLK?.ProgressPupilsTimeLimit
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Label As String
        Get
            Dim sResult = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressPupilsTimeLimit", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("ProgressPupilsTimeLimit", "Progress Pupils Time Limit")
            Return sResult
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsTimeLimit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Change
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "ShowSLAsByTerm")>
    Public ReadOnly Property ServiceType_ShowSLAsByTerm As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.ShowSLAsByTerm
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowSLAsByTerm_Label As String
        Get
            Dim sResult = ""
            If Me.UserGetLabelDsc("ServiceType_ShowSLAsByTerm", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("ShowSLAsByTerm", "Show SLAs By Term")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_ShowSLAsByTerm_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ShowSLAsByTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Change
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "StartDateOption")>
    Public ReadOnly Property ServiceType_StartDateOption As Byte
        Get
            ' The design value 1 has only the Start ASAP bit set, so in design mode the formatted
            ' text is "Start ASAP".
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.ServiceType_ServiceTypeLK?.StartDateOption
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property ServiceType_StartDateOption_Formatted As String
        Get
            Dim sResult = ""
            ' When the user hook reports that it handled the value, the flag text below is not
            ' built.
            If Me.UserGetFormattedValue("ServiceType_StartDateOption", sResult) = False Then
                ' StartDateOption is a bit set. 1 is Start ASAP, 2 is Start of Term or Half Term,
                ' and 4 is Start Next Term. Each set bit adds its text in that fixed order, joined
                ' by " And ". For example, 5 gives "Start ASAP And Start Next Term", 7 gives all
                ' three, and 0 gives an empty string. Bits above 4 add no text.
                If (Me.ServiceType_StartDateOption And 1) = 1 Then
                    ' The separator is added only after an earlier part, so a single set bit gives
                    ' its text with no leading " And ".
                    If sResult <> "" Then sResult = sResult & " And "
                    sResult = sResult & "Start ASAP"
                End If
                If (Me.ServiceType_StartDateOption And 2) = 2 Then
                    If sResult <> "" Then sResult = sResult & " And "
                    sResult = sResult & "Start of Term or Half Term"
                End If
                If (Me.ServiceType_StartDateOption And 4) = 4 Then
                    If sResult <> "" Then sResult = sResult & " And "
                    sResult = sResult & "Start Next Term"
                End If
            End If

            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOption_Label As String
        Get
            Dim sResult = ""
            If Me.UserGetLabelDsc("ServiceType_StartDateOption", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("StartDateOption", "Start Date Option")
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ServiceType_StartDateOption_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Change
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property ServiceType_StartDateOption_StartASAP_Visible As Boolean
        Get
            ' This per-option flag does not look at ViewMode. Under Auto it is always shown, so
            ' only the user hook can hide it.
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartASAP")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property ServiceType_StartDateOption_StartNextHalfTerm_Visible As Boolean
        Get
            ' Like the other start option flags, under Auto this is always shown, whatever the
            ' view mode.
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextHalfTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property ServiceType_StartDateOption_StartNextTerm_Visible As Boolean
        Get
            ' Like the other start option flags, under Auto this is always shown, whatever the
            ' view mode.
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOption_StartNextTerm")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "StartDateOverrun")>
    Public ReadOnly Property ServiceType_StartDateOverrun As Byte
        Get
            ' In design mode the overrun is fixed at 1. As a Byte, the value is limited to 0 to
            ' 255.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Me.ServiceType_ServiceTypeLK?.StartDateOverrun
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Label As String
        Get
            Dim sResult = ""
            If Me.UserGetLabelDsc("ServiceType_StartDateOverrun", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("StartDateOverrun", "Start Date Overrun")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_StartDateOverrun_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_StartDateOverrun")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Change
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "InvoiceFrequency", maxlength:=1)>
    Public ReadOnly Property ServiceType_InvoiceFrequency As String
        Get
            ' In design mode the value is "T", so the formatted text there is "Termly".
            If Bootstrapper.IsDesignMode Then Return "T"
            Return Me.ServiceType_ServiceTypeLK?.InvoiceFrequency
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Formatted As String
        Get
            Dim sResult = ""
            If Me.UserGetFormattedValue("ServiceType_InvoiceFrequency", sResult) = False Then
                ' A missing frequency formats as an empty string rather than reaching the Select.
                If Me.ServiceType_InvoiceFrequency Is Nothing Then
                    sResult = ""
                Else
                    ' Only the codes T and Y have display text, and any other code formats as an
                    ' empty string. The editor attribute limits the value to one character, which
                    ' matches these codes.
                    Select Case Me.ServiceType_InvoiceFrequency
                        Case Is = "T"
                            sResult = "Termly"
                        Case Is = "Y"
                            sResult = "Yearly"
                        Case Else
                            sResult = ""
                    End Select
                End If
            End If
            Return sResult
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrequency_Label As String
        Get
            Dim sResult = ""
            If Me.UserGetLabelDsc("ServiceType_InvoiceFrequency", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("InvoiceFrequency", "Invoice Frequency")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_InvoiceFrequency_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' VB string equality treats Nothing as equal to "". So in View mode
                            ' the field is hidden both when the frequency is missing and when it
                            ' is empty, while other modes keep it visible for entry.
                            If Me.ServiceType_InvoiceFrequency = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property ServiceType_InvoiceFrequency_Termly_Visible As Boolean
        Get
            ' This per-option flag does not look at ViewMode. Under Auto it is always shown, so
            ' only the user hook can hide it.
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Termly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property ServiceType_InvoiceFrequency_Yearly_Visible As Boolean
        Get
            ' Like the Termly flag, under Auto this is always shown, whatever the view mode.
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrequency_Yearly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "AutoSchedule")>
    Public ReadOnly Property ServiceType_AutoSchedule As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.AutoSchedule
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoSchedule_Label As String
        Get
            Dim sResult = ""
            If Me.UserGetLabelDsc("ServiceType_AutoSchedule", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("AutoSchedule", "Auto Schedule")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoSchedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoSchedule")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Change
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "ProgressPupilsDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.ProgressPupilsDiscountsReApply
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Label As String
        Get
            Dim sResult = ""
            If Me.UserGetLabelDsc("ServiceType_ProgressPupilsDiscountsReApply", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("ProgressPupilsDiscountsReApply", "Progress Pupils Discounts Re Apply")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupilsDiscountsReApply")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Change
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "IncludeTimeInOfferEmails")>
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.IncludeTimeInOfferEmails
        End Get
    End Property
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Label As String
        Get
            Dim sResult = ""
            If Me.UserGetLabelDsc("ServiceType_IncludeTimeInOfferEmails", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("IncludeTimeInOfferEmails", "Include Time In Offer Emails")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_IncludeTimeInOfferEmails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_IncludeTimeInOfferEmails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Change
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "AllowOrganisations")>
    Public ReadOnly Property ServiceType_AllowOrganisations As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.AllowOrganisations
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowOrganisations_Label As String
        Get
            Dim sResult = ""
            If Me.UserGetLabelDsc("ServiceType_AllowOrganisations", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("AllowOrganisations", "Allow Organisations")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Change
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Me.ServiceType_ServiceTypeLK?.AllowIndividuals
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim sResult = ""
            If Me.UserGetLabelDsc("ServiceType_AllowIndividuals", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Change
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As System.Guid?
        Get
            ' In design mode a fixed Guid is returned and the lookup is not read.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Me.ServiceType_ServiceTypeLK?.TeacherActivityType
        End Get
    End Property
    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim sResult = ""
            If Me.UserGetLabelDsc("ServiceType_TeacherActivityType", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' In View mode the field is hidden when no activity type is set. Every
                            ' other mode shows it so one can be chosen.
                            If Me.ServiceType_TeacherActivityType Is Nothing Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------

End Class
