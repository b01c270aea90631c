' Exposes the selected service type's settings to the view as read-only properties, most of them
' paired with a label and a visibility flag, and two also with formatted text. Outside design
' mode, value getters read ServiceType_ServiceTypeLK afresh on each call. Labels go through
' UserGetLabelDsc, then XperiosLanguage. Visibility starts from UserCodeCheckVisibility, and the
' text, status, area and date fields also weigh ViewMode and whether the value is empty. Nothing
' is cached, so results follow the lookup at the moment of reading. The only writable member,
' RestrictToSchoolYear_IsChecked, rewrites FromSchoolYear and ToSchoolYear from the school-year
' lookups, sets Modified and raises change notifications.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class RemissionViewModel

    ''' <summary>
    ''' Each service-type setting is a read-only mirror of the selected ServiceType_ServiceTypeLK
    ''' and comes as a value, a _Label and a _Visible property. VSEditor names the tblServiceType
    ''' column behind the value.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail As Boolean
        Get
            ' Result starts as False by VB default, and each branch below assigns it, so the
            ' single Return always sees a value that was chosen on purpose.
            Dim result As Boolean
            ' In design mode a fixed placeholder is returned and the lookup is never read.
            If Bootstrapper.IsDesignMode Then
                ' Design mode gives the same False as a missing lookup, so the designer shows the
                ' unchecked state of a record with no service type.
                result = False
            Else
                ' The lookup is read once into a local, so the null check and the member read use
                ' the same instance. With no service type selected, every flag reads False.
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    ' The flag passes through exactly as the lookup holds it. Boolean settings in
                    ' this class get no user-formatted override, unlike ProgressPlansStatus and
                    ' InvoiceFrom.
                    result = lookup.SendScheduleChangeEmail
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the flag above. Its keys are plain strings, so renaming the property or the column
    ''' does not update them; they must be edited by hand to follow.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label As String
        Get
            ' Starting at "" matters only if UserGetLabelDsc returns True without setting
            ' anything. On False the language text replaces whatever the call left. On True its
            ' output is returned as is, even if empty.
            Dim result As String = ""
            ' When UserGetLabelDsc returns True, the ByRef result already holds the user's label.
            ' Otherwise the text comes from XperiosLanguage, keyed by the bare field name with the
            ' English text as fallback. The override key carries the ServiceType_ prefix; the
            ' language key does not.
            If Not UserGetLabelDsc("ServiceType_SendScheduleChangeEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Visibility for this flag reads only the user setting. The flag's own value is never
    ''' consulted, so a False flag is still shown under Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            Dim result As Boolean
            ' Explicit Show and an unspecified setting both show the field. Hide, and any enum
            ' value outside the three handled here, hide it. Every _Visible property in this class
            ' uses this mapping.
            Select Case UserCodeCheckVisibility("ServiceType_SendScheduleChangeEmail")
                ' The three named cases are mutually exclusive, so their order does not change the
                ' outcome. Only Case Else catches anything beyond them.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same shape as ServiceType_SendScheduleChangeEmail: design mode and a missing lookup both
    ''' give False, and only the lookup member read differs.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ServiceType_SendCancelEmail As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    ' Read from the local captured above, not from ServiceType_ServiceTypeLK
                    ' again, so one call makes a single lookup read.
                    result = lookup.SendCancelEmail
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Each call asks UserGetLabelDsc, and possibly XperiosLanguage, again. No label text is kept
    ''' between reads, so a changed override or language shows on the next read.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendCancelEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_SendCancelEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown unless the user setting is Hide or an unhandled enum value. The cancel-email flag
    ''' itself plays no part.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendCancelEmail_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_SendCancelEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Follows the same pattern as the other Boolean settings: False in design mode, False with no
    ''' lookup, otherwise the lookup's SendNewApplicationEmail.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.SendNewApplicationEmail
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Like every label in this class except RestrictToSchoolYear_Label, the override key is the
    ''' full property name and the language key is the column name.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_SendNewApplicationEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Plain user-setting mapping. Notspecified shows the field whatever the flag holds.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=4000 is only declared in the attribute. This getter neither trims nor checks the
    ''' length of what the lookup returns.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is non-empty, so in the designer the Notspecified branch of
                ' _Visible finds a value and shows the field even at ViewMode 0.
                result = "(WithdrawalRequestText Value)"
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    ' Without a service type the text is Nothing rather than "". The _Visible
                    ' check below treats both as empty.
                    result = Nothing
                Else
                    ' A lookup that is present but holds Nothing or "" passes that straight
                    ' through. _Visible then treats it like a missing lookup.
                    result = lookup.WithdrawalRequestText
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the withdrawal text, resolved on each read like the other labels.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_WithdrawalRequestText", result) Then
                result = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean settings, visibility here also depends on the text. It can therefore
    ''' change when the selected service type changes, even if the user setting does not.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only when ViewMode's numeric value is 0 does an unspecified setting hide the
                    ' field for an empty value; every other mode shows it even when blank. In VB,
                    ' comparing with "" treats Nothing as equal, so a missing service-type lookup
                    ' hides the field the same way.
                    If CInt(ViewMode) = 0 Then
                        ' Example at ViewMode 0: text "Write to us" gives True, while "" or
                        ' Nothing gives False. "   " gives True, because spaces do not equal "".
                        ' At any non-zero ViewMode the text is not read at all.
                        If ServiceType_WithdrawalRequestText = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as ServiceType_WithdrawalRequestText: a designer placeholder, Nothing without a
    ''' lookup, and the lookup's text otherwise.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' A non-empty placeholder, so the designer shows this field under Notspecified at
                ' every ViewMode.
                result = "(SignTandCsText Value)"
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    ' Whatever text the lookup holds is returned untouched, including Nothing.
                    result = lookup.SignTandCsText
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the terms text. It is resolved on each read with no caching, user override first.
    ''' </summary>
    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_SignTandCsText", result) Then
                result = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The Notspecified branch reads ServiceType_SignTandCsText, which in turn reads the lookup,
    ''' and it does so only at ViewMode 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_SignTandCsText_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_SignTandCsText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same empty-value rule as ServiceType_WithdrawalRequestText_Visible,
                    ' including Nothing counting as empty.
                    If CInt(ViewMode) = 0 Then
                        ' Example: at ViewMode 0 a lookup text of "" gives False. The same lookup
                        ' at any other ViewMode gives True.
                        If ServiceType_SignTandCsText = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Boolean mirror of the lookup's Requires2ndContact. A missing lookup reads as not required.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    ' The lookup's value is returned as is. This getter only reports the setting
                    ' and enforces nothing.
                    result = lookup.Requires2ndContact
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the second-contact flag: the user override comes first, then the language store.
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_Requires2ndContact", result) Then
                result = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Shown under Notspecified regardless of the flag, as with every Boolean setting in this
    ''' class.
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_Requires2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Boolean mirror of RequiresDoctorDetails. Design mode and a missing lookup both report False.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.RequiresDoctorDetails
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label resolved on each read from the user override or else the language store.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_RequiresDoctorDetails", result) Then
                result = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Plain user-setting mapping with no ViewMode test.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_RequiresDoctorDetails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Boolean mirror of AutoGenerateCredits. This getter only reports the setting and generates
    ''' nothing.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.AutoGenerateCredits
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label resolved through the user override first, then XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_AutoGenerateCredits", result) Then
                result = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Plain user-setting mapping with no ViewMode test and no read of the value.
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_AutoGenerateCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Byte setting mirrored from the lookup, so the exposed value ranges from 0 to 255.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                ' The designer shows 1. Without a lookup the value is 0, which cannot be told
                ' apart from a configured 0.
                result = 1
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = 0
                Else
                    ' The lookup's value is returned as is. No range check or default is applied
                    ' beyond what the Byte type allows.
                    result = lookup.PupilAbsentSessionsEmailsTrigger
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the trigger, resolved on each read.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_PupilAbsentSessionsEmailsTrigger", result) Then
                result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' A 0 trigger does not hide the field. Unlike the text, status, area and date fields,
    ''' visibility here ignores the value entirely.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Byte setting with the same design-mode and missing-lookup values as
    ''' PupilAbsentSessionsEmailsTrigger.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                ' Same placeholders as PupilAbsentSessionsEmailsTrigger: 1 in the designer, 0
                ' without a lookup.
                result = 1
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = 0
                Else
                    ' No relation between this maximum and the trigger above is checked here. Each
                    ' is read from the lookup independently.
                    result = lookup.PupilAbsentSessionsMax
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_PupilAbsentSessionsMax", result) Then
                result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Plain mapping. A 0 maximum is still shown under Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsMax")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Boolean mirror of RequestDOBIfAdult. Design mode and a missing lookup both report False.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.RequestDOBIfAdult
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label resolved through the user override first, then the language store.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestDOBIfAdult", result) Then
                result = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Plain user-setting mapping with no ViewMode test.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_RequestDOBIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 matches the single-letter codes decoded in
    ''' ServiceType_ProgressPlansStatus_Formatted.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property ServiceType_ProgressPlansStatus As String
        Get
            ' Without a lookup the result is Nothing, not "". _Formatted and _Visible both handle
            ' Nothing.
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is one of the codes _Formatted knows, so the designer shows
                ' "Confirmed" instead of a blank.
                result = "C"
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    ' Any code the lookup holds passes through unchanged here, including codes
                    ' that _Formatted does not map.
                    result = lookup.ProgressPlansStatus
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter code into display text. The user override is checked first through
    ''' UserGetFormattedValue, keyed by the full property name.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim result As String = ""
            ' A user-supplied formatted value wins. Only otherwise are the codes mapped: "C" gives
            ' "Confirmed", "P" gives "Pending", and any other code, or Nothing, gives "".
            If Not UserGetFormattedValue("ServiceType_ProgressPlansStatus", result) Then
                ' ServiceType_ProgressPlansStatus is read here and again in the Select, and each
                ' read goes back to the lookup.
                If ServiceType_ProgressPlansStatus Is Nothing Then
                    result = ""
                Else
                    ' Even without the Nothing test above, VB string comparison would treat
                    ' Nothing as "" and land in Case Else, giving the same "". The test therefore
                    ' changes no result.
                    Select Case ServiceType_ProgressPlansStatus
                        Case "C"
                            result = "Confirmed"
                        Case "P"
                            result = "Pending"
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the status field, independent of the formatted text.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_ProgressPlansStatus", result) Then
                result = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Emptiness here is judged on the raw code, not on the formatted text.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same empty-value rule as ServiceType_WithdrawalRequestText_Visible. A
                    ' Nothing status hides the field when ViewMode is 0.
                    If CInt(ViewMode) = 0 Then
                        ' Example at ViewMode 0: code "X" is non-empty, so the field is shown even
                        ' though _Formatted gives "" for it. Code "" or Nothing hides it.
                        If ServiceType_ProgressPlansStatus = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The Confirmed choice has its own visibility key, separate from the field's, so it can be
    ''' hidden while the field stays shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            Dim result As Boolean
            ' This choice's flag reads neither the current status nor the field's own visibility;
            ' it consults only its own user setting.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Confirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The Pending choice has its own visibility key, separate from the field's, so it can be
    ''' hidden while the field stays shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Pending_Visible As Boolean
        Get
            Dim result As Boolean
            ' Shown under Notspecified even when the status is Confirmed, Nothing or unrecognised,
            ' because the status is never read here.
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Long text setting with the same design-mode and missing-lookup handling as
    ''' ServiceType_WithdrawalRequestText.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_RequestChangeInfoText As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' Non-empty placeholder, so the designer shows the field at every ViewMode.
                result = "(RequestChangeInfoText Value)"
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = Nothing
                Else
                    result = lookup.RequestChangeInfoText
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the info text, resolved on each read.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_RequestChangeInfoText", result) Then
                result = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Depends on the text as well as on the user setting, so a blank info text can hide the field
    ''' when ViewMode is 0.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_RequestChangeInfoText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same empty-value rule as ServiceType_WithdrawalRequestText_Visible.
                    If CInt(ViewMode) = 0 Then
                        ' Example: at ViewMode 0, Nothing from a missing lookup gives False, while
                        ' any non-empty text, even a single space, gives True.
                        If ServiceType_RequestChangeInfoText = "" Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Boolean mirror of SendServiceRequestAndChangeEmail. Design mode and a missing lookup both
    ''' report False.
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.SendServiceRequestAndChangeEmail
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label resolved through the user override first, then XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_SendServiceRequestAndChangeEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Plain user-setting mapping. The flag's value is not read.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_SendServiceRequestAndChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Boolean mirror of AllowRequestWithdrawal. It only reports the setting; neither
    ''' WithdrawalRequestText nor its visibility reads it.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.AllowRequestWithdrawal
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the withdrawal permission flag, resolved on each read.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_AllowRequestWithdrawal", result) Then
                result = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Plain user-setting mapping with no ViewMode test.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_AllowRequestWithdrawal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Boolean mirror of SLABased with the usual False defaults for design mode and a missing
    ''' lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ServiceType_SLABased As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    result = False
                Else
                    result = lookup.SLABased
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLABased_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_SLABased", result) Then
                ' The language key and the fallback text are both the bare column name; only the
                ' override key adds the ServiceType_ prefix.
                result = XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Plain user-setting mapping. The flag's value is not read.
    ''' </summary>
    Public ReadOnly Property ServiceType_SLABased_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_SLABased")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The result is a nullable Guid, so a missing lookup can be told apart from any stored value.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area As Guid?
        Get
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                ' The designer gets a value, so HasValue is True there and _Visible shows the
                ' field under Notspecified.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    ' Without a service type the area is Nothing, which ServiceType_Area_Visible
                    ' treats as empty.
                    result = Nothing
                Else
                    ' The lookup's Area is passed through into the nullable result.
                    result = lookup.Area
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the area, resolved on each read.
    ''' </summary>
    Public ReadOnly Property ServiceType_Area_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_Area", result) Then
                result = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property ServiceType_Area_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Here emptiness means no value, so Nothing from a missing lookup hides the
                    ' field when ViewMode is 0.
                    If CInt(ViewMode) = 0 Then
                        ' Only HasValue is tested. Any Guid that is present counts as a value,
                        ' whatever it holds.
                        If Not ServiceType_Area.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ServiceType_InvoiceFrom As Date?
        Get
            ' The result is a nullable Date, so a missing lookup gives no value instead of a
            ' default date.
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                ' The designer gets a value, so _Formatted produces text and _Visible shows the
                ' field there.
                result = CDate("01-Jan-2000")
            Else
                Dim lookup As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
                If lookup Is Nothing Then
                    ' Without a service type the date is Nothing, so _Formatted returns "" and
                    ' _Visible may hide the field.
                    result = Nothing
                Else
                    ' The lookup's InvoiceFrom is passed through into the nullable result.
                    result = lookup.InvoiceFrom
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Display text for InvoiceFrom. The user override is checked first through
    ''' UserGetFormattedValue, keyed by the full property name.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim result As String = ""
            ' A user-supplied formatted value wins; otherwise a missing date leaves the text as
            ' "".
            If Not UserGetFormattedValue("ServiceType_InvoiceFrom", result) Then
                ' Only the date part reaches the text. The pattern has no time fields, so any time
                ' of day is dropped, and the two-digit year loses the century.
                If ServiceType_InvoiceFrom.HasValue Then
                    ' The UI culture supplies the month abbreviation, so it follows the user's
                    ' language. The pattern is a two-digit day, the abbreviated month name and a
                    ' two-digit year, joined by hyphens.
                    result = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ServiceType_InvoiceFrom)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Label for the invoice start, resolved on each read.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_InvoiceFrom", result) Then
                result = XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Emptiness here means no date, so any date that is present counts, whatever its value.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_InvoiceFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same rule as ServiceType_Area_Visible: no date hides the field when ViewMode
                    ' is 0, and any other mode shows it.
                    If CInt(ViewMode) = 0 Then
                        ' Example: at ViewMode 0, no lookup gives False and any date gives True.
                        ' Other ViewModes give True without reading the date.
                        If Not ServiceType_InvoiceFrom.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Archive is exposed here only as a label and a visibility flag.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("ServiceType_Archive", result) Then
                result = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Plain user-setting mapping. No value is read, since this class exposes no Archive value.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This is fixed English text and is not looked up through UserGetLabelDsc or XperiosLanguage
    ''' like the other labels.
    ''' </summary>
    Public ReadOnly Property RestrictToSchoolYear_Label As String = "Restrict To School Year"

    ''' <summary>
    ''' The restriction is kept in its own flag, and FromSchoolYear and ToSchoolYear are rewritten
    ''' from it on every set. The setter never compares with the old value, so assigning the same
    ''' value again still marks the record modified and, for True, re-copies the lookup keys.
    ''' </summary>
    Public Property RestrictToSchoolYear_IsChecked As Boolean
        Get
            ' Returns only the stored flag. It is not recomputed from FromSchoolYear or
            ' ToSchoolYear, so writing those directly leaves this reading unchanged.
            Return m_RestrictToSchoolYear_IsChecked
        End Get
        Set(value As Boolean)
            ' The flag is stored before the years are changed. If the conversion below throws, the
            ' flag keeps the new value, but Modified is not set and no change notification is
            ' raised.
            m_RestrictToSchoolYear_IsChecked = value

            ' Unchecking stores 0 in both years instead of keeping the last range, so a cleared
            ' restriction always reads back as 0 to 0.
            If Not value Then
                Me.FromSchoolYear = 0
                ' Both years are cleared before Modified is set and the notifications are raised,
                ' so listeners see the cleared values.
                Me.ToSchoolYear = 0
            Else
                ' Checking copies the keys of the currently selected school-year lookup items.
                ' CByte throws when a key cannot become a Byte (for example 300), and a Nothing
                ' lookup item throws NullReferenceException. ToSchoolYear is written before
                ' FromSchoolYear.
                Me.ToSchoolYear = CByte(Me.ToSchoolYear_SchoolYearLK.Key)
                ' If the ToSchoolYear line throws, FromSchoolYear keeps its old value. If this
                ' line throws, ToSchoolYear has already changed.
                Me.FromSchoolYear = CByte(Me.FromSchoolYear_SchoolYearLK.Key)
            End If

            ' Set on both branches after the years are written, so unchecking marks the record
            ' changed even when both years were already 0.
            Modified = True
            ' The lookup notifications follow the flag's so that bound views re-read both
            ' school-year lookups after the year fields were written above.
            RaisePropertyChanged("RestrictToSchoolYear_IsChecked")
            RaisePropertyChanged("ToSchoolYear_SchoolYearLK")
            RaisePropertyChanged("FromSchoolYear_SchoolYearLK")
        End Set
    End Property


End Class
