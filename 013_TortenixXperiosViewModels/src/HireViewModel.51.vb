' Exposes the hire's service type settings for pupil progression to the view as groups of three
' read-only properties: a value, a display label and a visibility flag. Each value is read from
' the ServiceType_ServiceTypeLK lookup, where the Pupils names map to the lookup's
' ProgressActivities members; design mode returns fixed defaults without reading the lookup. Each
' label first asks UserGetLabelDsc for a user-defined text and falls back to XperiosLanguage with
' an English default. Each visibility flag asks UserCodeCheckVisibility for an Off, On or Auto
' setting and, under Auto, checks ViewMode; only the reminder period also checks its own value.
Imports System.ComponentModel
Imports Tortenix.Xperios.ClientServices
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels

Partial Public Class HireViewModel


    '-------------------------------------------------------------------------------------------------------------------------
    <VSEditor("tblServiceType", "ProgressPupils")>
    Public ReadOnly Property ServiceType_ProgressPupils As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            ' The null-conditional ?. skips the member access when ServiceType_ServiceTypeLK is
            ' Nothing, so the lookup's ProgressActivities flag is read only when a service type is
            ' set.
            Return Me.ServiceType_ServiceTypeLK?.ProgressActivities
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupils_Label As String
        Get
            Dim sResult = ""
            ' A False result from UserGetLabelDsc means no user text was found, so the language
            ' string for key ProgressPupils is used, with "Progress Pupils" as its default; on
            ' True, sResult is returned as it stands after the call.
            If Me.UserGetLabelDsc("ServiceType_ProgressPupils", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("ProgressPupils", "Progress Pupils")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupils_Visible As Boolean
        Get
            ' The per-field setting decides first: Off hides and On shows regardless of mode, and
            ' only Auto goes on to consult ViewMode.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Off
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.On
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Every branch under Auto returns True, including modes not listed, so Auto
                    ' currently shows the field just as On does.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Create, TortenixCoreEnums.ViewModeEnum.Change
                            Return True
                        Case TortenixCoreEnums.ViewModeEnum.View
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any setting other than Off, On or Auto hides the field.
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
            ' Reads the lookup's ProgressActivitiesAutomatically member, with the same ?. guard
            ' against a missing service type as the flag above.
            Return Me.ServiceType_ServiceTypeLK?.ProgressActivitiesAutomatically
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Label As String
        Get
            Dim sResult = ""
            ' Same label rule as above, keyed on ProgressPupilsAutomatically with default text
            ' "Progress Pupils Automatically".
            If Me.UserGetLabelDsc("ServiceType_ProgressPupilsAutomatically", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("ProgressPupilsAutomatically", "Progress Pupils Automatically")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsAutomatically_Visible As Boolean
        Get
            ' Same visibility rule as ProgressPupils: Off hides, On shows, Auto shows in every
            ' mode, and any other setting hides.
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
            ' The lookup's ProgressActivitiesReminderPeriod is returned as an Integer, and the ?.
            ' guard skips the read when no service type is set.
            Return Me.ServiceType_ServiceTypeLK?.ProgressActivitiesReminderPeriod
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsReminderPeriod_Label As String
        Get
            Dim sResult = ""
            ' Falls back to the language key ProgressPupilsReminderPeriod when no user label is
            ' defined.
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
                    ' Only View is listed under Auto here; every other mode goes to Case Else and
                    ' returns True.
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.View
                            ' For an Integer, comparing with Nothing compares with 0. So in View
                            ' mode a reminder period of 0 hides the field, while Create and Change
                            ' still show it so it can be entered.
                            If Me.ServiceType_ProgressPupilsReminderPeriod = Nothing Then Return False
                            ' Example: a reminder period of 7 is not equal to 0, so it reaches
                            ' this line and the field shows in View mode.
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
            ' The lookup's ProgressActivitiesTimeLimit is returned as a Byte, read through the
            ' same ?. guard.
            Return Me.ServiceType_ServiceTypeLK?.ProgressActivitiesTimeLimit
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Label As String
        Get
            Dim sResult = ""
            ' Falls back to the language key ProgressPupilsTimeLimit with default text "Progress
            ' Pupils Time Limit".
            If Me.UserGetLabelDsc("ServiceType_ProgressPupilsTimeLimit", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("ProgressPupilsTimeLimit", "Progress Pupils Time Limit")
            Return sResult
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------------------------------
    Public ReadOnly Property ServiceType_ProgressPupilsTimeLimit_Visible As Boolean
        Get
            ' Unlike the reminder period, a time limit of 0 does not hide the field, because Auto
            ' returns True in every mode.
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
    <VSEditor("tblServiceType", "ProgressPupilsDiscountsReApply")>
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' Reads the lookup's ProgressActivitiesDiscountsReApply flag; design mode has already
            ' returned False above.
            Return Me.ServiceType_ServiceTypeLK?.ProgressActivitiesDiscountsReApply
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Label As String
        Get
            Dim sResult = ""
            ' The default text keeps the separate words "Re Apply"; a user label found by
            ' UserGetLabelDsc replaces it.
            If Me.UserGetLabelDsc("ServiceType_ProgressPupilsDiscountsReApply", sResult) = False Then sResult = XperiosLanguage.GetLanguageString("ProgressPupilsDiscountsReApply", "Progress Pupils Discounts Re Apply")
            Return sResult
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPupilsDiscountsReApply_Visible As Boolean
        Get
            ' Same rule as the other flags: Off hides, On shows, Auto shows in all modes, and any
            ' other setting hides.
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

End Class
