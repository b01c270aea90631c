' Exposes fields from the booking line's looked-up service type and subject records as read-only
' members. Each field comes with a display label and a visibility flag, and two fields also have
' formatted text. Value getters return fixed samples in design mode; otherwise they read through
' the lookup with null propagation, so a missing lookup gives Nothing, False or 0. Label getters
' ask an override hook first and fall back to a language string with an English default.
' Visibility getters ask a per-field check first and, when it leaves the choice open, decide from
' the view mode and whether the value is empty.
Imports Tortenix.Xperios.Core

Partial Public Class BookingLineViewModel

#Region "Service Type Properties"
    ''' <summary>
    ''' Label for the withdrawal request text field. The hook key comes from NameOf, so renaming
    ''' ServiceType_WithdrawalRequestText changes the key the hook receives. The language key and
    ''' English default are literals and do not follow a rename.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            ' Starts empty so that, when the hook reports False, the language lookup below decides
            ' the text whatever the hook left in returnValue.
            Dim returnValue = ""
            ' When the hook returns True, whatever returnValue holds after the call is returned
            ' unchanged, even an empty string. Only a False result leads to the language lookup.
            If Not UserGetLabelDsc(NameOf(ServiceType_WithdrawalRequestText), returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            ' The per-field check decides first: Hide and Show settle the result outright. Any
            ' enum value other than the three handled here hides the field. Only Notspecified
            ' falls through to the view-mode rule.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_WithdrawalRequestText))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only the Normal view mode looks at the value itself; the Case Else below
                    ' covers every other mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Normal
                            ' VB string equality treats Nothing as equal to the empty string, so a
                            ' missing service type counts as empty here. Example: no lookup, so
                            ' the value is Nothing, Nothing = "" is True, and the field is hidden
                            ' in Normal view.
                            If ServiceType_WithdrawalRequestText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        ' Every view mode other than Normal shows the field even when its value is
                        ' empty or missing.
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute ties the property to the SignTandCsText column of tblServiceType with a
    ''' MaxLength of 4000. The getter itself checks no length.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            ' Design mode returns a bracketed placeholder without touching the lookup. The
            ' designer therefore shows sample text, and the Normal-view emptiness test sees a
            ' non-empty value.
            If Bootstrapper.IsDesignMode Then
                Return "(SignTandCsText Value)"
            End If
            ' The ?. operator yields Nothing instead of throwing when no service type has been
            ' looked up for this line.
            Return ServiceType_ServiceTypeLK?.SignTandCsText
        End Get
    End Property

    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            ' Same label pattern as the withdrawal text. Because the hook is tried first, a label
            ' it supplies is never replaced by the language string.
            Dim returnValue = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_SignTandCsText), returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_SignTandCsText_Visible As Boolean
        Get
            ' Same decision order as the withdrawal text. In Normal view a missing or empty terms
            ' text hides the field; other modes show it.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_SignTandCsText))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Normal
                            If ServiceType_SignTandCsText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Boolean flag taken from the service type lookup; the attribute names its tblServiceType
    ''' column.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns False. The field still shows in the designer, because the
                ' Boolean visibility rule below ignores the value.
                Return False
            End If
            ' The two-argument If turns a null result from the lookup into False. A line without a
            ' service type therefore reads as not requiring a second contact.
            Return If(ServiceType_ServiceTypeLK?.Requires2ndContact, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            Dim returnValue = ""
            ' The hook key is the property name through NameOf, while the language key is the bare
            ' column name without the ServiceType_ prefix.
            If Not UserGetLabelDsc(NameOf(ServiceType_Requires2ndContact), returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            ' The per-field check still decides first, with Hide, Show and unknown values handled
            ' as for the text fields.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_Requires2ndContact))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A Boolean has no empty state, so under Notspecified the flag is shown in
                    ' every view mode. The inner Select holds only a Case Else and always returns
                    ' True.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' A missing lookup gives False, which cannot be told apart from a service type whose
            ' doctor-details flag is switched off.
            Return If(ServiceType_ServiceTypeLK?.RequiresDoctorDetails, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_RequiresDoctorDetails), returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            ' Unlike the text fields, a False value is not treated as empty: with no per-field
            ' decision the flag stays visible and displays False.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequiresDoctorDetails))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return If(ServiceType_ServiceTypeLK?.AutoGenerateCredits, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_AutoGenerateCredits), returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            ' Visible under Notspecified in every view mode, whatever the flag's value.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_AutoGenerateCredits))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A Byte field read from the service type lookup and mapped by the attribute to its
    ''' tblServiceType column.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, so the designer shows a non-zero sample instead of the 0
                ' default used when a lookup is missing.
                Return 1
            End If
            ' A missing lookup falls back to 0. The value is returned as stored; nothing here
            ' checks it beyond the Byte range of 0 to 255.
            Return If(ServiceType_ServiceTypeLK?.PupilAbsentSessionsEmailsTrigger, 0)
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_PupilAbsentSessionsEmailsTrigger), returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            ' Numeric visibility does not test for zero. A 0 trigger stays visible under
            ' Notspecified in every view mode, unlike an empty text field.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_PupilAbsentSessionsEmailsTrigger))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Another Byte setting from the service type record, paired with the trigger above in the same
    ''' lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            ' As with the trigger, a missing lookup yields 0 and design mode yields 1.
            Return If(ServiceType_ServiceTypeLK?.PupilAbsentSessionsMax, 0)
        End Get
    End Property

    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_PupilAbsentSessionsMax), returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            ' Shown under Notspecified regardless of view mode, so a 0 maximum is displayed rather
            ' than hidden.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_PupilAbsentSessionsMax))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult As Boolean
        Get
            ' Design mode returns False without reading the lookup, like the other Boolean fields.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' False when either the flag is off or no service type is looked up.
            Return If(ServiceType_ServiceTypeLK?.RequestDOBIfAdult, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_RequestDOBIfAdult), returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            ' Visibility follows the Boolean rule: only the per-field check can hide this flag.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestDOBIfAdult))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A single-character status code; the attribute limits it to one character, and the formatted
    ''' property below maps the known codes.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property ServiceType_ProgressPlansStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns C, which the formatted property renders as Confirmed.
                Return "C"
            End If
            ' Nothing when no service type is looked up. The formatted and visibility getters both
            ' handle that case.
            Return ServiceType_ServiceTypeLK?.ProgressPlansStatus
        End Get
    End Property

    ''' <summary>
    ''' Turns the status code into display text. Example: C gives Confirmed, P gives Pending, and
    ''' any other code, an empty code or a missing lookup gives an empty string. A True result from
    ''' the formatted-value hook skips this mapping entirely.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim returnValue = ""
            If Not UserGetFormattedValue(NameOf(ServiceType_ProgressPlansStatus), returnValue) Then
                ' A missing lookup leaves the code Nothing, and this branch returns the empty
                ' string before any comparison.
                If ServiceType_ProgressPlansStatus Is Nothing Then
                    returnValue = ""
                Else
                    ' The display texts here are literals; they do not go through the language
                    ' lookup used for labels.
                    Select Case ServiceType_ProgressPlansStatus
                        Case "C"
                            returnValue = "Confirmed"
                        Case "P"
                            returnValue = "Pending"
                        Case Else
                            returnValue = ""
                    End Select
                End If
            End If
            Return returnValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_ProgressPlansStatus), returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            ' Visibility tests the raw code, not its formatted text. Example: in Normal view an
            ' unknown code such as X keeps the field visible even though its formatted text is
            ' empty.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ProgressPlansStatus))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Normal
                            If ServiceType_ProgressPlansStatus = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Confirmed option of the status. No property has this name, so the check
    ''' key is a literal string and does not follow a rename of the status property. When the check
    ''' leaves the choice open, the option is shown regardless of view mode or current value.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Confirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same rule as the Confirmed option, keyed by its own literal. Hiding this option affects
    ''' neither the Confirmed option nor the status field.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Pending")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Free text with the same 4000-character attribute limit as the terms text, read from the
    ''' service type lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_RequestChangeInfoText As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder keeps the field visible in the designer under the
                ' Normal-view emptiness test.
                Return "(RequestChangeInfoText Value)"
            End If
            Return ServiceType_ServiceTypeLK?.RequestChangeInfoText
        End Get
    End Property

    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_RequestChangeInfoText), returnValue) Then
                ' Language key and English default are literals; only the hook key follows the
                ' property name.
                returnValue = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_RequestChangeInfoText))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Normal
                            ' In Normal view a missing or empty info text hides the field; in any
                            ' other view mode it stays visible.
                            If ServiceType_RequestChangeInfoText = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' The two-argument If maps a missing service type to False, so the email setting reads
            ' as off for such a line.
            Return If(ServiceType_ServiceTypeLK?.SendServiceRequestAndChangeEmail, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_SendServiceRequestAndChangeEmail), returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            ' Shown under Notspecified in every view mode, since a Boolean is never treated as
            ' empty.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_SendServiceRequestAndChangeEmail))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' False comes both from a disabled flag and from a line with no service type looked
            ' up.
            Return If(ServiceType_ServiceTypeLK?.AllowRequestWithdrawal, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_AllowRequestWithdrawal), returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            ' Only the per-field check can hide this flag; an unknown check result hides it as
            ' well.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_AllowRequestWithdrawal))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "AllowRequestModification")>
    Public ReadOnly Property ServiceType_AllowRequestModification As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Same null-to-False rule as the withdrawal flag above.
            Return If(ServiceType_ServiceTypeLK?.AllowRequestModification, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_AllowRequestModification_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_AllowRequestModification), returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestModification_Visible As Boolean
        Get
            ' Under Notspecified the inner Select has only a Case Else and always returns True.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_AllowRequestModification))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ServiceType_SLABased As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' Null propagation plus the False default gives False for a line with no service type.
            Return If(ServiceType_ServiceTypeLK?.SLABased, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLABased_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_SLABased), returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_SLABased_Visible As Boolean
        Get
            ' Boolean visibility rule: shown unless the per-field check returns Hide or an
            ' unhandled value.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_SLABased))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid read straight from the lookup. Unlike the Boolean and Byte fields, no
    ''' default replaces a missing value, so Nothing reaches the caller.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area As Guid?
        Get
            ' Design mode returns a parsed Guid, which is never Nothing, so the Normal-view test
            ' below shows the field in the designer.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ServiceType_ServiceTypeLK?.Area
        End Get
    End Property

    Public ReadOnly Property ServiceType_Area_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_Area), returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_Area))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Normal
                            ' For this nullable key the emptiness test is Is Nothing; any Guid
                            ' that has a value counts as present.
                            If ServiceType_Area Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable date; Nothing passes through when either the lookup or its stored value is
    ''' missing.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ServiceType_InvoiceFrom As Date?
        Get
            If Bootstrapper.IsDesignMode Then
                ' CDate parses the sample text under the current culture's rules.
                Return CDate("01-Jan-2000")
            End If
            Return ServiceType_ServiceTypeLK?.InvoiceFrom
        End Get
    End Property

    ''' <summary>
    ''' Formatted text for the invoice start date. A True result from the formatted-value hook wins.
    ''' Otherwise a missing date gives an empty string, and a present one is written as a two-digit
    ''' day, abbreviated month name and two-digit year.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Formatted As String
        Get
            Dim returnValue = ""
            If Not UserGetFormattedValue(NameOf(ServiceType_InvoiceFrom), returnValue) Then
                If ServiceType_InvoiceFrom IsNot Nothing Then
                    ' The format provider is the current UI culture rather than the formatting
                    ' culture, so the month abbreviation follows the UI language.
                    returnValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ServiceType_InvoiceFrom)
                End If
            End If
            Return returnValue
        End Get
    End Property

    Public ReadOnly Property ServiceType_InvoiceFrom_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_InvoiceFrom), returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_InvoiceFrom))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Normal
                            ' Normal view hides the date only when it has no value; the formatted
                            ' text is not consulted.
                            If ServiceType_InvoiceFrom Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "ProgressActivitiesToNewActivityPlan")>
    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' The two-argument If maps a missing lookup to False, as for the other flags.
            Return If(ServiceType_ServiceTypeLK?.ProgressActivitiesToNewActivityPlan, False)
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc(NameOf(ServiceType_ProgressActivitiesToNewActivityPlan), returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressActivitiesToNewActivityPlan_Visible As Boolean
        Get
            ' Shown under Notspecified in every view mode, whatever the flag's value.
            Select Case UserCodeCheckVisibility(NameOf(ServiceType_ProgressActivitiesToNewActivityPlan))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Label for an archive field of the service type. No value property of that name is declared
    ''' alongside it, so the hook key is a literal. The language key Archive is shared with
    ''' Subject_Archive_Label, so one translation serves both unless the hook overrides either.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc("ServiceType_Archive", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible As Boolean
        Get
            ' Keyed by the same literal as the label. With no value to test, Notspecified shows it
            ' in every view mode.
            Select Case UserCodeCheckVisibility("ServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "Subject Properties"
    ''' <summary>
    ''' The subject description, limited to 30 characters by the attribute, read from the subject
    ''' lookup. It is Nothing when no subject is looked up.
    ''' </summary>
    <VSEditor("tblSubject", "SubjectDsc", MaxLength:=30)>
    Public ReadOnly Property Subject_SubjectDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder keeps the Normal-view emptiness test from hiding the
                ' field in the designer.
                Return "(SubjectDsc Value)"
            End If
            Return Subject_SubjectLK?.SubjectDsc
        End Get
    End Property

    Public ReadOnly Property Subject_SubjectDsc_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc(NameOf(Subject_SubjectDsc), returnValue) Then
                ' The language key is the column name, but the English default is Subject rather
                ' than that name split into words.
                returnValue = XperiosLanguage.GetLanguageString("SubjectDsc", "Subject")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property Subject_SubjectDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subject_SubjectDsc))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Normal
                            ' Nothing equals the empty string in VB comparison, so a line without
                            ' a subject hides the description in Normal view.
                            If Subject_SubjectDsc = "" Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid taken from the subject lookup rather than the service type, with no default
    ''' for a missing value.
    ''' </summary>
    <VSEditor("tblSubject", "ResourceGroup")>
    Public ReadOnly Property Subject_ResourceGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nothing when either the subject lookup or its stored group is missing.
            Return Subject_SubjectLK?.ResourceGroup
        End Get
    End Property

    Public ReadOnly Property Subject_ResourceGroup_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc(NameOf(Subject_ResourceGroup), returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return returnValue
        End Get
    End Property

    ''' <summary>
    ''' Get whether this property should be visible, depending on the view mode and checks, etc
    ''' </summary>
    Public ReadOnly Property Subject_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility(NameOf(Subject_ResourceGroup))
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewMode.Normal
                            ' The Normal-view emptiness test is Is Nothing, as for the service
                            ' type area.
                            If Subject_ResourceGroup Is Nothing Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The hook key is the literal Subject_Archive, distinct from ServiceType_Archive. Each archive
    ''' label can therefore be overridden separately while both share the Archive language entry.
    ''' </summary>
    Public ReadOnly Property Subject_Archive_Label As String
        Get
            Dim returnValue = ""
            If Not UserGetLabelDsc("Subject_Archive", returnValue) Then
                returnValue = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return returnValue
        End Get
    End Property

#End Region
End Class
