' Exposes settings of the service type linked through PupilConsent3ServiceType_ServiceTypeLK as
' read-only properties that an editor can bind to, with one group of properties per setting. A
' value getter returns a fixed sample in design mode, an empty value when no service type is
' linked, and otherwise the matching member of LKServiceTypeViewModel. Label getters ask
' UserGetLabelDsc first and fall back to XperiosLanguage. Visible getters ask
' UserCodeCheckVisibility first and then apply a built-in rule, which for text, status and Guid
' settings also reads ViewMode and calls the value getter. Formatted getters try
' UserGetFormattedValue before formatting the value themselves, and since none of the getters
' keeps state of its own they can be read in any order.
Imports System.Threading
Imports Tortenix.Xperios.ActionModels
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ConfigurationViewModel

    ''' <summary>
    ''' Each setting has up to three members: the value read from the linked service type, a label,
    ''' and a visibility rule. Some also have formatted text. All of them are read-only, and they
    ''' are worked out again on every get.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_SendScheduleChangeEmail_Label As String
        Get
            ' The result starts as an empty string and is passed to UserGetLabelDsc. When that
            ' call returns True, whatever result then holds is returned, and the language table is
            ' not consulted at all.
            Dim result As String = ""
            ' A label supplied through UserGetLabelDsc wins. Otherwise the translated string for
            ' the key is used, with the English text given here as its default.
            If Not UserGetLabelDsc("PupilConsent3ServiceType_SendScheduleChangeEmail", result) Then
                ' The user-label key is the full field stem
                ' "PupilConsent3ServiceType_SendScheduleChangeEmail", but the translation is
                ' looked up by the bare setting name "SendScheduleChangeEmail". The two lookups
                ' use different keys, so renaming one does not rename the other.
                result = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This rule never reads a setting value. In the default case the field is shown even when no
    ''' service type is linked, or in design mode.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            ' Visual Basic starts a Boolean at False, but every branch of the Select Case below
            ' assigns result, so that starting value never decides the outcome on its own.
            Dim result As Boolean
            ' Visibility is decided by the user-code result first. Only Notspecified falls through
            ' to the rule written here.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_SendScheduleChangeEmail")
                ' Select Case evaluates UserCodeCheckVisibility once and compares that single
                ' result with each case in order. The user-code hook therefore runs once for each
                ' read of this property, not once per case.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' With no user-code decision, boolean and byte settings are always shown, whatever
                ' the view mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                ' Any other CheckVisibilityEnum value hides the field, so a new enum member starts
                ' out hidden until a case is added for it.
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor arguments name the table and column this property stands for. The property has
    ''' no setter, so the value always comes from the linked service type.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property PupilConsent3ServiceType_SendCancelEmail As Boolean
        Get
            ' Every path below assigns result, so the design-mode branch and the
            ' missing-service-type branch both give False explicitly.
            Dim result As Boolean
            ' In design mode the linked service type is never read. Each property returns a fixed
            ' sample value so the designer has something to show.
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                ' The lookup property is read once into a local. The Nothing test and the member
                ' read below then use the same object, even if a second read of
                ' PupilConsent3ServiceType_ServiceTypeLK would give a different one.
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                ' With no linked service type, a boolean reads as False. That cannot be told apart
                ' from a stored False.
                If serviceType Is Nothing Then
                    result = False
                Else
                    ' The flag is copied from the service type on each get. This class keeps no
                    ' copy of it, so a later get reflects whatever the service type holds at that
                    ' moment.
                    result = serviceType.SendCancelEmail
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_SendCancelEmail_Label As String
        Get
            Dim result As String = ""
            ' The label for this setting follows the same two-step lookup as the others.
            ' "PupilConsent3ServiceType_SendCancelEmail" is the key for the user override and
            ' "SendCancelEmail" is the key for the translation.
            If Not UserGetLabelDsc("PupilConsent3ServiceType_SendCancelEmail", result) Then
                result = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The Notspecified branch returns True without reading SendCancelEmail. The checkbox is
    ''' therefore shown in View mode even when its value is False or no service type is linked.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_SendCancelEmail_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_SendCancelEmail")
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
    ''' The column name in this attribute is a plain string that is not tied to the member read
    ''' below. Renaming SendNewApplicationEmail on LKServiceTypeViewModel means changing this
    ''' argument by hand as well.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property PupilConsent3ServiceType_SendNewApplicationEmail As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    ' Trace: a linked service type holding True gives True. No linked service
                    ' type, or design mode, gives False.
                    result = serviceType.SendNewApplicationEmail
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_SendNewApplicationEmail", result) Then
                ' Changing this fallback text changes only what is displayed. It does not rename
                ' the translation key "SendNewApplicationEmail" or the user-label key above.
                result = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            Dim result As Boolean
            ' The key is the same field stem used for the label, so a user-code rule written for
            ' this stem governs this checkbox's visibility.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_SendNewApplicationEmail")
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
    ''' MaxLength here is only metadata on the attribute. The getter does not trim or check the
    ''' length.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent3ServiceType_WithdrawalRequestText As String
        Get
            ' result has no initializer, but each branch below assigns it. An unlinked service
            ' type therefore returns Nothing by an explicit assignment rather than by a missed
            ' path.
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' This design-time text is not empty, so the View-mode rule in the Visible
                ' property shows the field in the designer.
                result = "(WithdrawalRequestText Value)"
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    ' Nothing is returned rather than an empty string. In Visual Basic, Nothing =
                    ' "" is True, so the Visible rule still treats it as empty.
                    result = Nothing
                Else
                    ' The stored text is returned exactly as the service type holds it, including
                    ' any leading or trailing spaces. Those spaces count as content in the
                    ' View-mode test of the Visible property.
                    result = serviceType.WithdrawalRequestText
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_WithdrawalRequestText", result) Then
                ' The fallback reads "Withdrawal Request Text" only when no translation is found
                ' for "WithdrawalRequestText". A user label keyed on the full stem overrides both.
                result = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Dim result As Boolean
            ' Only the Notspecified branch reads the withdrawal text. Hide and Show decide without
            ' touching the service type, so an override also avoids that lookup.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_WithdrawalRequestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only in View mode is an empty value hidden. In other modes the field stays
                    ' visible, so an empty value can still be filled in.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This also covers Nothing, because Visual Basic's string equality treats
                        ' Nothing as equal to "". A value made only of spaces is not empty and
                        ' stays visible.
                        If PupilConsent3ServiceType_WithdrawalRequestText = "" Then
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
    ''' The MaxLength of 4000 matches the one on WithdrawalRequestText and RequestChangeInfoText. It
    ''' is attribute data only, and nothing in this class reads it.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent3ServiceType_SignTandCsText As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' The text in parentheses is a design-time placeholder and is never returned
                ' outside design mode.
                result = "(SignTandCsText Value)"
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = Nothing
                Else
                    ' As with the other text settings, the value is passed through with no
                    ' trimming, so a value of one space is treated as present by the Visible rule.
                    result = serviceType.SignTandCsText
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_SignTandCsText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_SignTandCsText", result) Then
                ' The fallback text is used word for word, so "Sign Tand Cs Text" appears exactly
                ' as spelled here whenever no translation is found for "SignTandCsText".
                result = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_SignTandCsText_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_SignTandCsText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' ViewMode is read only after user code returns Notspecified. With a Hide or
                    ' Show override, neither the mode nor the text is consulted.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Same rule as the withdrawal text: in View mode, Nothing or an empty
                        ' string hides the field, and any other text shows it.
                        If PupilConsent3ServiceType_SignTandCsText = "" Then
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
    ''' The attribute names the Requires2ndContact column, and the getter below reads the member of
    ''' the same name. Both must change together if either is renamed.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property PupilConsent3ServiceType_Requires2ndContact As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    ' Trace: a linked service type holding True gives True. A missing service type
                    ' gives False, the same as a stored False.
                    result = serviceType.Requires2ndContact
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_Requires2ndContact_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_Requires2ndContact", result) Then
                ' The fallback "Requires 2nd Contact" is used only when the translation key
                ' "Requires2ndContact" has no entry.
                result = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_Requires2ndContact_Visible As Boolean
        Get
            Dim result As Boolean
            ' Boolean settings have no empty test, so under Notspecified this field shows in every
            ' view mode, even when its value is False.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_Requires2ndContact")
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
    ''' The column named here, RequiresDoctorDetails, is the member read on the linked service type
    ''' below. The attribute string and that member must match.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property PupilConsent3ServiceType_RequiresDoctorDetails As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    ' The flag is read fresh on each get. The Visible property for this setting
                    ' never reads it.
                    result = serviceType.RequiresDoctorDetails
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_RequiresDoctorDetails", result) Then
                ' The user-label key is the full field stem, while the translation key is the bare
                ' setting name "RequiresDoctorDetails".
                result = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Dim result As Boolean
            ' The user-code result is evaluated once. Hide gives False, Show and Notspecified give
            ' True, and any other value gives False.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_RequiresDoctorDetails")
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
    ''' The attribute maps this property to the AutoGenerateCredits column. The getter exposes the
    ''' value but has no setter, so the value cannot be changed through this property.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property PupilConsent3ServiceType_AutoGenerateCredits As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    ' No other getter in this class reads AutoGenerateCredits. Its value affects
                    ' only what this property returns.
                    result = serviceType.AutoGenerateCredits
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_AutoGenerateCredits", result) Then
                ' The fallback "Auto Generate Credits" is shown when the translation key has no
                ' entry and UserGetLabelDsc returns False.
                result = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Dim result As Boolean
            ' Because the default branch never reads the setting, this Visible property stays
            ' cheap. It makes one user-code call and no service-type read.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_AutoGenerateCredits")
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

    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property PupilConsent3ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            ' result is assigned on every path. The design sample of 1 differs from the unlinked
            ' value of 0, so the designer shows a non-zero trigger.
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                ' The design-time value is 1, but with no linked service type the value is 0. So 0
                ' can mean either "no service type" or a stored zero.
                result = 1
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    ' Byte keeps the value in the range 0 to 255.
                    result = 0
                Else
                    result = serviceType.PupilAbsentSessionsEmailsTrigger
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_PupilAbsentSessionsEmailsTrigger", result) Then
                ' This is the longest fallback text in the class. It is shown as written whenever
                ' "PupilAbsentSessionsEmailsTrigger" has no translation.
                result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Dim result As Boolean
            ' Unlike the text settings, this number has no empty test. In View mode a trigger of 0
            ' is still shown, while an empty text setting would be hidden.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_PupilAbsentSessionsEmailsTrigger")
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
    ''' The column named PupilAbsentSessionsMax is read into a Byte. This class does not relate it
    ''' to the trigger setting above.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property PupilConsent3ServiceType_PupilAbsentSessionsMax As Byte
        Get
            Dim result As Byte
            If Bootstrapper.IsDesignMode Then
                ' As with the trigger, the sample value is 1 in design mode, and a missing service
                ' type gives 0.
                result = 1
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = 0
                Else
                    ' The maximum is returned on its own. Nothing here compares it with
                    ' PupilAbsentSessionsEmailsTrigger, so this class enforces no order between
                    ' the two values.
                    result = serviceType.PupilAbsentSessionsMax
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_PupilAbsentSessionsMax", result) Then
                ' The translation key is the bare name "PupilAbsentSessionsMax", and the
                ' user-label key is the full field stem.
                result = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Dim result As Boolean
            ' As with the trigger, a stored 0 stays visible under Notspecified whatever the view
            ' mode.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_PupilAbsentSessionsMax")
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
    ''' The attribute ties this property to the RequestDOBIfAdult column, which is read from the
    ''' linked service type below.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property PupilConsent3ServiceType_RequestDOBIfAdult As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    ' Trace: a linked service type holding True gives True. Design mode and a
                    ' missing service type both give False.
                    result = serviceType.RequestDOBIfAdult
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_RequestDOBIfAdult", result) Then
                ' The fallback is used exactly as spelled, "Request DOBIf Adult". Changing it
                ' affects only the untranslated display.
                result = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            Dim result As Boolean
            ' The default branch shows the checkbox without reading RequestDOBIfAdult, in any view
            ' mode.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_RequestDOBIfAdult")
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
    ''' The MaxLength of 1 matches the single-letter codes that the Formatted property maps.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressPlansStatus As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' The design sample "C" is one of the codes mapped in the Formatted property, so
                ' the designer shows "Confirmed".
                result = "C"
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    ' Nothing here makes the Formatted property return "" through its Is Nothing
                    ' check. It also hides the field in View mode, because Nothing compares equal
                    ' to "".
                    result = Nothing
                Else
                    ' The stored code is passed through unchanged. This getter does not check it
                    ' against the codes mapped in the Formatted property.
                    result = serviceType.ProgressPlansStatus
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Trace: "C" gives "Confirmed" and "P" gives "Pending". Nothing gives "" through the first
    ''' check, and "" or "X" reach Case Else and also give "".
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressPlansStatus_Formatted As String
        Get
            ' result starts as "" and is passed to UserGetFormattedValue. When that call returns
            ' True, the value then in result is returned unchanged.
            Dim result As String = ""
            ' A user-supplied formatted value takes precedence over the built-in code mapping
            ' below.
            If Not UserGetFormattedValue("PupilConsent3ServiceType_ProgressPlansStatus", result) Then
                ' The Nothing check must come before the Select Case so that a missing status
                ' gives an empty string.
                If PupilConsent3ServiceType_ProgressPlansStatus Is Nothing Then
                    result = ""
                Else
                    ' The match is exact and case-sensitive: "c" or "C " falls to Case Else. These
                    ' display texts are not passed through XperiosLanguage.
                    Select Case PupilConsent3ServiceType_ProgressPlansStatus
                        ' Reaching this Select Case reads the status getter a second time, after
                        ' the Nothing test. The linked service type is therefore consulted twice
                        ' for one formatted value.
                        Case "C"
                            result = "Confirmed"
                        ' Each mapped code returns a fixed English text. Adding a code means
                        ' adding a case here, or the new code shows as blank.
                        Case "P"
                            result = "Pending"
                        ' Unknown codes show as blank text. They are not shown as the raw code.
                        Case Else
                            result = ""
                    End Select
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_ProgressPlansStatus", result) Then
                ' The label fallback is "Progress Plans Status". The user-label key is the field
                ' stem without an option suffix.
                result = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            Dim result As Boolean
            ' The field key here has no option suffix, so hiding the field does not change the
            ' visibility results of the Confirmed and Pending options, and hiding an option does
            ' not hide the field.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_ProgressPlansStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode the raw status decides visibility. Nothing or "" hides the
                    ' field, and any other code, mapped or not, shows it.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' This tests the stored code, not the formatted text. An unknown code such
                        ' as "X" keeps the field visible in View mode even though its formatted
                        ' text is blank.
                        If PupilConsent3ServiceType_ProgressPlansStatus = "" Then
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

    Public ReadOnly Property PupilConsent3ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            Dim result As Boolean
            ' Each option of the status has its own visibility key, made of the field key plus the
            ' option name. These keys are checked separately from the field's own visibility.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_ProgressPlansStatus_Confirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' With no user-code decision, the Confirmed option is shown regardless of the
                ' stored status code or the view mode. This property never reads the status value.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' This uses the same per-option key pattern as Confirmed, so hiding one option does not hide
    ''' the field or the other option.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_ProgressPlansStatus_Pending_Visible As Boolean
        Get
            Dim result As Boolean
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_ProgressPlansStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                ' Option visibility is not tied to the stored code. Hiding Pending does not change
                ' what the Formatted property returns for a stored "P".
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    result = True
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The attribute names the RequestChangeInfoText column with the same 4000 MaxLength as the
    ''' other long text settings.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property PupilConsent3ServiceType_RequestChangeInfoText As String
        Get
            Dim result As String
            If Bootstrapper.IsDesignMode Then
                ' This design-time text is not empty, so the field shows in View mode in the
                ' designer.
                result = "(RequestChangeInfoText Value)"
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = Nothing
                Else
                    ' The text is returned as stored. Whether it is empty decides the View-mode
                    ' visibility below.
                    result = serviceType.RequestChangeInfoText
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_RequestChangeInfoText", result) Then
                ' The fallback "Request Change Info Text" applies only when the translation key
                ' "RequestChangeInfoText" has no entry.
                result = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Dim result As Boolean
            ' Only Notspecified reaches the View-mode test. Under Show the field appears even when
            ' the text is Nothing.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_RequestChangeInfoText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Trace: in View mode, Nothing or "" gives False and any other text gives
                    ' True. In any other view mode the result is True.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' Nothing or an empty string hides the field in View mode. Any other text,
                        ' including whitespace, shows it.
                        If PupilConsent3ServiceType_RequestChangeInfoText = "" Then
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
    ''' The column named here is SendServiceRequestAndChangeEmail, and the getter below reads the
    ''' member of the same name.
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property PupilConsent3ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    ' No other getter in this class reads this flag. It has no effect on the
                    ' visibility of the text settings.
                    result = serviceType.SendServiceRequestAndChangeEmail
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_SendServiceRequestAndChangeEmail", result) Then
                ' The fallback "Send Service Request And Change Email" is shown when neither a
                ' user label nor a translation is found.
                result = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Dim result As Boolean
            ' The default branch shows the checkbox in every view mode without reading its value.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_SendServiceRequestAndChangeEmail")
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
    ''' The attribute maps this property to the AllowRequestWithdrawal column on tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property PupilConsent3ServiceType_AllowRequestWithdrawal As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    ' The WithdrawalRequestText getter and its Visible rule never read this flag.
                    ' A False here does not hide the withdrawal text.
                    result = serviceType.AllowRequestWithdrawal
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_AllowRequestWithdrawal", result) Then
                ' The translation key is "AllowRequestWithdrawal", and the user-label key is the
                ' full field stem.
                result = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            Dim result As Boolean
            ' Under Notspecified the checkbox is shown, whether its value is True or False and
            ' whether a service type is linked.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_AllowRequestWithdrawal")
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
    ''' The attribute maps this property to the AllowRequestModification column.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestModification")>
    Public ReadOnly Property PupilConsent3ServiceType_AllowRequestModification As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    ' AllowRequestModification is returned on its own. No other getter in this
                    ' class reads it, including the RequestChangeInfoText rules.
                    result = serviceType.AllowRequestModification
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_AllowRequestModification_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_AllowRequestModification", result) Then
                ' The fallback "Allow Request Modification" is used only when no translation
                ' exists for the bare setting name.
                result = XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_AllowRequestModification_Visible As Boolean
        Get
            Dim result As Boolean
            ' The user-code result is evaluated once. Only Hide, or an unlisted enum value, hides
            ' this checkbox.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_AllowRequestModification")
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
    ''' The attribute names the SLABased column, which is read from the linked service type below.
    ''' </summary>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property PupilConsent3ServiceType_SLABased As Boolean
        Get
            Dim result As Boolean
            If Bootstrapper.IsDesignMode Then
                result = False
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    result = False
                Else
                    ' Trace: a linked service type holding True gives True. Design mode or a
                    ' missing link gives False.
                    result = serviceType.SLABased
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_SLABased_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_SLABased", result) Then
                ' This fallback text is the same as the key, with no spaces added, unlike the
                ' other labels.
                result = XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_SLABased_Visible As Boolean
        Get
            Dim result As Boolean
            ' The default branch does not read SLABased, so the field shows in every view mode.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_SLABased")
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
    ''' The attribute maps this nullable Guid to the Area column.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property PupilConsent3ServiceType_Area As Guid?
        Get
            ' Guid? can hold no value, and that is the emptiness test the Visible rule uses for
            ' this setting.
            Dim result As Guid?
            If Bootstrapper.IsDesignMode Then
                ' The design value is the all-zero Guid. Because it still has a value, the
                ' View-mode rule below shows the field in the designer.
                result = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    ' A missing service type and a service type with no Area both give an empty
                    ' Guid?. The Visible rule hides either one in View mode.
                    result = Nothing
                Else
                    result = serviceType.Area
                End If
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_Area_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_Area", result) Then
                ' Here the translation key and the fallback text are both "Area". The user-label
                ' key is the full field stem.
                result = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return result
        End Get
    End Property

    Public ReadOnly Property PupilConsent3ServiceType_Area_Visible As Boolean
        Get
            Dim result As Boolean
            ' Only Notspecified reaches the Area test. Show or Hide from user code decides without
            ' reading the service type.
            Select Case UserCodeCheckVisibility("PupilConsent3ServiceType_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    result = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    result = True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' For this Guid? field the emptiness test is HasValue. A non-empty Guid,
                        ' including the all-zero one, keeps the field visible.
                        If Not PupilConsent3ServiceType_Area.HasValue Then
                            result = False
                        Else
                            result = True
                        End If
                    Else
                        ' Outside View mode the field is shown whether or not Area has a value.
                        result = True
                    End If
                Case Else
                    result = False
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' No Visible property is declared for this setting, so any visibility rule for it is not
    ''' decided by this class.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property PupilConsent3ServiceType_InvoiceFrom As Date?
        Get
            ' Date? can hold no value. The Formatted property checks HasValue before formatting
            ' it.
            Dim result As Date?
            If Bootstrapper.IsDesignMode Then
                ' The design sample is a fixed date parsed by CDate. In the designer the Formatted
                ' property then renders it through its dd-MMM-yy pattern.
                result = CDate("01-Jan-2000")
            Else
                Dim serviceType As LKServiceTypeViewModel = PupilConsent3ServiceType_ServiceTypeLK
                If serviceType Is Nothing Then
                    ' With no linked service type HasValue is False, so the Formatted property
                    ' returns its initial "".
                    result = Nothing
                Else
                    ' The stored date is returned as read, including any time of day. The
                    ' Formatted property is where the time is left out.
                    result = serviceType.InvoiceFrom
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The date getter is read twice on the formatting path, once for HasValue and once for
    ''' String.Format. Each read goes back to the linked service type.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim result As String = ""
            ' A user-supplied formatted value takes precedence. Without one, a date with no value
            ' gives an empty string.
            If Not UserGetFormattedValue("PupilConsent3ServiceType_InvoiceFrom", result) Then
                ' When HasValue is False, result keeps the "" it was initialized with, so an empty
                ' date shows as blank text.
                If PupilConsent3ServiceType_InvoiceFrom.HasValue Then
                    ' The pattern gives a two-digit day, the month's abbreviated name and a
                    ' two-digit year, joined by hyphens. The month name comes from the current UI
                    ' culture, so the same date reads differently per language. Any time of day is
                    ' dropped.
                    result = String.Format(Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", PupilConsent3ServiceType_InvoiceFrom)
                End If
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' The fallback "Invoice From" applies when neither a user label keyed on the full stem nor a
    ''' translation for "InvoiceFrom" is found.
    ''' </summary>
    Public ReadOnly Property PupilConsent3ServiceType_InvoiceFrom_Label As String
        Get
            Dim result As String = ""
            If Not UserGetLabelDsc("PupilConsent3ServiceType_InvoiceFrom", result) Then
                result = XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If
            Return result
        End Get
    End Property

End Class
