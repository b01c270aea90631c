' Exposes the tblServiceType columns of the service-type record held in
' ResourceServiceType_ServiceTypeLK as read-only view-model properties, each with a display label
' and a visibility flag, and for two of them a formatted text. Each value getter returns a fixed
' placeholder while Bootstrapper.IsDesignMode is set, and otherwise reads the matching member of
' the record through a null-conditional access. Labels and formatted values first ask the
' UserGetLabelDsc or UserGetFormattedValue hook and fall back to built-in text only when the hook
' returns False. Visibility first asks UserCodeCheckVisibility, and only when that reports
' Notspecified does it choose a default from ViewMode and sometimes from whether the value is
' empty. The getters keep no state of their own, so every read consults the hooks and the record
' again.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public Class ServiceTypeViewModel


#Region "Resource ServiceType_SendNewApplicationEmail"
    ''' <summary>
    ''' Visibility flag for a field that has no value property in this file, so its default cannot
    ''' depend on whether a value is present.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            ' The hook's answer decides first. Hide and Show are final, and ViewMode is consulted
            ' only for Notspecified. The same three-way switch is repeated for every field below,
            ' keyed by the field's own property name.
            Select Case UserCodeCheckVisibility("ResourceServiceType_SendNewApplicationEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both ViewMode branches return True, so once the hook reports Notspecified
                    ' the field is shown in every mode.
                    Select Case Me.ViewMode
                        Case 0
                            Return True
                        Case Else
                            Return True
                    End Select
                ' Any enum value other than the three handled ones hides the field, so a value
                ' added to the enum later stays hidden until a case is written for it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ResourceServiceType_WithdrawalRequestText"
    ''' <summary>
    ''' The attribute ties the property to table tblServiceType, column WithdrawalRequestText, and a
    ''' maximum length of 4000 characters. The property itself is read-only and does not enforce
    ''' that length.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ResourceServiceType_WithdrawalRequestText As String
        Get
            ' At design time no record is loaded, so the designer gets a non-empty placeholder.
            ' Because the text is non-empty, the ViewMode 0 emptiness test in the matching Visible
            ' getter also lets the field show in the designer.
            If Bootstrapper.IsDesignMode Then Return "(WithdrawalRequestText Value)"

            ' If ResourceServiceType_ServiceTypeLK is Nothing, the null-conditional access yields
            ' Nothing instead of throwing.
            Return ResourceServiceType_ServiceTypeLK?.WithdrawalRequestText
        End Get
    End Property

    ''' <summary>
    ''' The label resolves in two steps: a user-code override keyed by the property name, then a
    ''' language-table lookup keyed by the bare column name.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_WithdrawalRequestText_Label As String
        Get
            Dim res1 As String = ""
            ' When the hook returns True, whatever it left in res1 is returned unchanged, so the
            ' override wins even if the text it supplies is empty.
            If UserGetLabelDsc("ResourceServiceType_WithdrawalRequestText", res1) = False Then
                ' The second argument is the English fallback that GetLanguageString is given for
                ' the WithdrawalRequestText key.
                res1 = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' Unlike the first flag, this one hides an empty value in ViewMode 0 and shows the field in
    ''' every other mode even when it is empty.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_WithdrawalRequestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case 0
                            ' VB string equality treats Nothing as equal to "", so a missing
                            ' record (value Nothing) and an empty column both hide the field. For
                            ' example, ViewMode 0 with text "abc" shows it, while ViewMode 0 with
                            ' Nothing hides it.
                            If ResourceServiceType_WithdrawalRequestText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType_SignTandCsText"
    ''' <summary>
    ''' Same pattern as WithdrawalRequestText: table tblServiceType, column SignTandCsText, maximum
    ''' length 4000.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ResourceServiceType_SignTandCsText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(SignTandCsText Value)"

            ' Yields Nothing when no record is loaded.
            Return ResourceServiceType_ServiceTypeLK?.SignTandCsText
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_SignTandCsText_Label As String
        Get
            Dim res1 As String = ""
            ' The override key is the property name, and the language key below is the column
            ' name. Changing either breaks the lookup it feeds.
            If UserGetLabelDsc("ResourceServiceType_SignTandCsText", res1) = False Then
                res1 = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' Hidden in ViewMode 0 only when the text is Nothing or empty. Other modes show it regardless.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_SignTandCsText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_SignTandCsText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case 0
                            ' Reads the value property again, so in design mode the placeholder
                            ' text keeps the field visible.
                            If ResourceServiceType_SignTandCsText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType_Requires2ndContact"
    ''' <summary>
    ''' Boolean column of tblServiceType. The attribute carries no MaxLength.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ResourceServiceType_Requires2ndContact As Boolean
        Get
            ' Design time reports False, because no record exists to read.
            If Bootstrapper.IsDesignMode Then Return False

            ' The null-conditional makes the expression a nullable Boolean, which is then
            ' converted to the declared Boolean return type.
            Return ResourceServiceType_ServiceTypeLK?.Requires2ndContact
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_Requires2ndContact_Label As String
        Get
            Dim res1 As String = ""
            If UserGetLabelDsc("ResourceServiceType_Requires2ndContact", res1) = False Then
                res1 = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' A Boolean always has a value, so this flag has no emptiness test. The inner Select keeps
    ''' only Case Else, which makes Notspecified mean visible in every ViewMode.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_Requires2ndContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_Requires2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' A single Case Else branch, so ViewMode currently has no effect here.
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType_RequiresDoctorDetails"
    ''' <summary>
    ''' Boolean column RequiresDoctorDetails, read the same way as Requires2ndContact.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ResourceServiceType_RequiresDoctorDetails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            ' The nullable result of the null-conditional is converted to Boolean on return.
            Return ResourceServiceType_ServiceTypeLK?.RequiresDoctorDetails
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim res1 As String = ""
            If UserGetLabelDsc("ResourceServiceType_RequiresDoctorDetails", res1) = False Then
                res1 = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' Same decision as the other Boolean flags: Hide and Show are final, and Notspecified shows
    ''' the field in every mode.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_RequiresDoctorDetails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType_AutoGenerateCredits"
    ''' <summary>
    ''' Boolean column AutoGenerateCredits of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ResourceServiceType_AutoGenerateCredits As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            ' Read straight from the loaded record on every call, with no caching.
            Return ResourceServiceType_ServiceTypeLK?.AutoGenerateCredits
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_AutoGenerateCredits_Label As String
        Get
            Dim res1 As String = ""
            If UserGetLabelDsc("ResourceServiceType_AutoGenerateCredits", res1) = False Then
                res1 = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' No value test, so False is shown rather than hidden when the hook reports Notspecified.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_AutoGenerateCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType_PupilAbsentSessionsEmailsTrigger"
    ''' <summary>
    ''' Byte column, holding 0 to 255. The value comes back as a nullable Byte from the
    ''' null-conditional and is converted to Byte on return.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ResourceServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            ' The design-time placeholder is 1, which gives the designer a non-default number to
            ' render.
            If Bootstrapper.IsDesignMode Then Return 1

            ' Read from the record on each call, so a change to ResourceServiceType_ServiceTypeLK
            ' is seen the next time the property is read.
            Return ResourceServiceType_ServiceTypeLK?.PupilAbsentSessionsEmailsTrigger
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim res1 As String = ""
            If UserGetLabelDsc("ResourceServiceType_PupilAbsentSessionsEmailsTrigger", res1) = False Then
                res1 = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' Numeric fields get no emptiness test, so 0 is shown like any other value when the hook
    ''' reports Notspecified.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_PupilAbsentSessionsEmailsTrigger")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType_PupilAbsentSessionsMax"
    ''' <summary>
    ''' Byte column PupilAbsentSessionsMax, range 0 to 255.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ResourceServiceType_PupilAbsentSessionsMax As Byte
        Get
            ' Design time returns 1, as for the other Byte field.
            If Bootstrapper.IsDesignMode Then Return 1

            Return ResourceServiceType_ServiceTypeLK?.PupilAbsentSessionsMax
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim res1 As String = ""
            If UserGetLabelDsc("ResourceServiceType_PupilAbsentSessionsMax", res1) = False Then
                res1 = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' Always visible unless the hook says Hide or returns a value outside the three handled cases.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_PupilAbsentSessionsMax")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType_RequestDOBIfAdult"
    ''' <summary>
    ''' Boolean column RequestDOBIfAdult of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ResourceServiceType_RequestDOBIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return ResourceServiceType_ServiceTypeLK?.RequestDOBIfAdult
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim res1 As String = ""
            If UserGetLabelDsc("ResourceServiceType_RequestDOBIfAdult", res1) = False Then
                ' The fallback text is what GetLanguageString receives for this key when no
                ' override exists.
                res1 = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            End If
            Return res1
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_RequestDOBIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType_ProgressPlansStatus"
    ''' <summary>
    ''' MaxLength 1 limits the column to a single-character code, which the Formatted property below
    ''' turns into words.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property ResourceServiceType_ProgressPlansStatus As String
        Get
            ' The placeholder "C" is one of the two codes that Formatted recognises, so the
            ' designer shows "Confirmed".
            If Bootstrapper.IsDesignMode Then Return "C"

            Return ResourceServiceType_ServiceTypeLK?.ProgressPlansStatus
        End Get
    End Property

    ''' <summary>
    ''' Display text for the single-character code. A user-code override comes first; otherwise the
    ''' code is mapped to fixed English words.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim res1 As String = ""
            ' When the override succeeds, the Select below is skipped and res1 is returned as the
            ' hook left it.
            If UserGetFormattedValue("ResourceServiceType_ProgressPlansStatus", res1) = False Then
                ' Nothing is caught first and given "" so the code-to-text mapping below only ever
                ' sees a real string.
                If ResourceServiceType_ProgressPlansStatus Is Nothing Then Return ""
                ' Every branch of this Select returns, so the final Return res1 runs only when the
                ' override succeeded.
                Select Case ResourceServiceType_ProgressPlansStatus


                    ' "C" becomes "Confirmed".
                    Case "C"
                        Return "Confirmed"

                    ' "P" becomes "Pending".
                    Case "P"
                        Return "Pending"

                    ' Any other code, including "", lowercase letters or an unknown letter, shows
                    ' as blank rather than as the raw code. For example, "c" returns "".
                    Case Else
                        Return ""
                End Select
            End If
            Return res1
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_ProgressPlansStatus_Label As String
        Get
            Dim res1 As String = ""
            If UserGetLabelDsc("ResourceServiceType_ProgressPlansStatus", res1) = False Then
                res1 = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode 0 an empty or Nothing code hides the field. An unknown code such as "X" stays
    ''' visible even though Formatted renders it as "".
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_ProgressPlansStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case 0
                            ' Tests the raw code, not the formatted text, so visibility and
                            ' display can disagree for unrecognised codes.
                            If ResourceServiceType_ProgressPlansStatus = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option flag for the "C" choice. It never consults ViewMode or the current value, so
    ''' Notspecified always shows the option.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            ' The key adds "_Confirmed" to the field name, so user code can hide this single
            ' option without hiding the field.
            Select Case UserCodeCheckVisibility("ResourceServiceType_ProgressPlansStatus_Confirmed")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No ViewMode test here, unlike the field-level flag.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-option flag for the "P" choice, decided the same way as the Confirmed option and keyed
    ''' "ResourceServiceType_ProgressPlansStatus_Pending".
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressPlansStatus_Pending_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_ProgressPlansStatus_Pending")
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
#End Region

#Region "ResourceServiceType_RequestChangeInfoText"
    ''' <summary>
    ''' Text column RequestChangeInfoText, maximum length 4000.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ResourceServiceType_RequestChangeInfoText As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(RequestChangeInfoText Value)"

            ' Returns Nothing when no record is loaded.
            Return ResourceServiceType_ServiceTypeLK?.RequestChangeInfoText
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_RequestChangeInfoText_Label As String
        Get
            Dim res1 As String = ""
            If UserGetLabelDsc("ResourceServiceType_RequestChangeInfoText", res1) = False Then
                res1 = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' Same emptiness rule as the other text fields: hidden in ViewMode 0 when the text is Nothing
    ''' or "", and shown otherwise.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_RequestChangeInfoText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case 0
                            ' Comparing with "" covers both Nothing and an empty string.
                            If ResourceServiceType_RequestChangeInfoText = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType_SendServiceRequestAndChangeEmail"
    ''' <summary>
    ''' Boolean column SendServiceRequestAndChangeEmail.
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ResourceServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            ' Converted from the nullable result of the null-conditional to Boolean.
            Return ResourceServiceType_ServiceTypeLK?.SendServiceRequestAndChangeEmail
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim res1 As String = ""
            If UserGetLabelDsc("ResourceServiceType_SendServiceRequestAndChangeEmail", res1) = False Then
                res1 = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' Boolean flag, so Notspecified shows it in every ViewMode.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_SendServiceRequestAndChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType_AllowRequestWithdrawal"
    ''' <summary>
    ''' Boolean column AllowRequestWithdrawal.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ResourceServiceType_AllowRequestWithdrawal As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return ResourceServiceType_ServiceTypeLK?.AllowRequestWithdrawal
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim res1 As String = ""
            If UserGetLabelDsc("ResourceServiceType_AllowRequestWithdrawal", res1) = False Then
                res1 = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' Notspecified always yields True here, because the inner Select holds only Case Else.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_AllowRequestWithdrawal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType_AllowRequestModification"
    ''' <summary>
    ''' Boolean column AllowRequestModification.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestModification")>
    Public ReadOnly Property ResourceServiceType_AllowRequestModification As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return ResourceServiceType_ServiceTypeLK?.AllowRequestModification
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_AllowRequestModification_Label As String
        Get
            Dim res1 As String = ""
            If UserGetLabelDsc("ResourceServiceType_AllowRequestModification", res1) = False Then
                res1 = XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' Decided like the other Boolean flags, with no value test.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_AllowRequestModification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_AllowRequestModification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType_SLABased"
    ''' <summary>
    ''' Boolean column SLABased.
    ''' </summary>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ResourceServiceType_SLABased As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return ResourceServiceType_ServiceTypeLK?.SLABased
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_SLABased_Label As String
        Get
            Dim res1 As String = ""
            If UserGetLabelDsc("ResourceServiceType_SLABased", res1) = False Then
                ' The fallback text equals the key, so without a language entry the label reads
                ' exactly as the column name.
                res1 = XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' Always visible under Notspecified.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_SLABased_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_SLABased")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType_Area"
    ''' <summary>
    ''' Nullable Guid column, so no value is distinct from any Guid and the Visible getter can test
    ''' HasValue.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ResourceServiceType_Area As Guid?
        Get
            ' Design time returns a parsed fixed Guid, so HasValue is True and the field stays
            ' visible in the designer.
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")

            ' A missing record produces a Guid? with no value.
            Return ResourceServiceType_ServiceTypeLK?.Area
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_Area_Label As String
        Get
            Dim res1 As String = ""
            If UserGetLabelDsc("ResourceServiceType_Area", res1) = False Then
                res1 = XperiosLanguage.GetLanguageString("Area", "Area")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode 0 the test is HasValue rather than a string comparison, because the value is a
    ''' nullable Guid.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case 0
                            ' No Guid, whether from a null column or a missing record, hides the
                            ' field in ViewMode 0. Any Guid, whatever its value, shows it.
                            If Not ResourceServiceType_Area.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType_InvoiceFrom"
    ''' <summary>
    ''' Nullable Date column InvoiceFrom of tblServiceType.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ResourceServiceType_InvoiceFrom As Date?
        Get
            ' The design-time value is a string literal that VB converts to Date? on return.
            If Bootstrapper.IsDesignMode Then Return "01-Jan-2000"

            Return ResourceServiceType_ServiceTypeLK?.InvoiceFrom
        End Get
    End Property

    ''' <summary>
    ''' Display text for the date. A user-code override comes first; otherwise the date is formatted
    ''' using the current UI culture.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_InvoiceFrom_Formatted As String
        Get
            Dim res1 As String = ""
            ' If the override returns True, res1 is returned as the hook left it and no formatting
            ' happens.
            If UserGetFormattedValue("ResourceServiceType_InvoiceFrom", res1) = False Then
                ' A missing date leaves res1 as "", so no value shows as blank text.
                If ResourceServiceType_InvoiceFrom.HasValue Then
                    ' The dd-MMM-yy pattern gives a two-digit day, the culture's abbreviated month
                    ' name and a two-digit year, so the month part changes with CurrentUICulture
                    ' while the order stays fixed.
                    res1 = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ResourceServiceType_InvoiceFrom)
                End If
            End If
            ' Returns the override text, the formatted date, or "" for no date.
            Return res1
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_InvoiceFrom_Label As String
        Get
            Dim res1 As String = ""
            If UserGetLabelDsc("ResourceServiceType_InvoiceFrom", res1) = False Then
                res1 = XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' In ViewMode 0, visibility follows HasValue on the raw date, not whether the formatted text
    ''' is empty.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_InvoiceFrom_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_InvoiceFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case 0
                            ' A date with no value hides the field in ViewMode 0. Other modes show
                            ' it even when empty.
                            If Not ResourceServiceType_InvoiceFrom.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType_ProgressActivitiesToNewActivityPlan"
    ''' <summary>
    ''' Boolean column ProgressActivitiesToNewActivityPlan.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressActivitiesToNewActivityPlan")>
    Public ReadOnly Property ResourceServiceType_ProgressActivitiesToNewActivityPlan As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return ResourceServiceType_ServiceTypeLK?.ProgressActivitiesToNewActivityPlan
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_ProgressActivitiesToNewActivityPlan_Label As String
        Get
            Dim res1 As String = ""
            If UserGetLabelDsc("ResourceServiceType_ProgressActivitiesToNewActivityPlan", res1) = False Then
                res1 = XperiosLanguage.GetLanguageString("ProgressActivitiesToNewActivityPlan", "Progress Activities To New Activity Plan")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' Notspecified shows this flag in every ViewMode.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressActivitiesToNewActivityPlan_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_ProgressActivitiesToNewActivityPlan")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType_ProgressWhenNoSchool"
    ''' <summary>
    ''' Boolean column ProgressWhenNoSchool.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressWhenNoSchool")>
    Public ReadOnly Property ResourceServiceType_ProgressWhenNoSchool As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False

            Return ResourceServiceType_ServiceTypeLK?.ProgressWhenNoSchool
        End Get
    End Property

    Public ReadOnly Property ResourceServiceType_ProgressWhenNoSchool_Label As String
        Get
            Dim res1 As String = ""
            If UserGetLabelDsc("ResourceServiceType_ProgressWhenNoSchool", res1) = False Then
                res1 = XperiosLanguage.GetLanguageString("ProgressWhenNoSchool", "Progress When No School")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' Decided like the other Boolean flags.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_ProgressWhenNoSchool_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_ProgressWhenNoSchool")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ResourceServiceType_Archive"
    ''' <summary>
    ''' Archive has only a label and a visibility flag here and no value getter, so nothing in this
    ''' file reads an Archive column from the record.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_Archive_Label As String
        Get
            Dim res1 As String = ""
            If UserGetLabelDsc("ResourceServiceType_Archive", res1) = False Then
                res1 = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return res1
        End Get
    End Property

    ''' <summary>
    ''' With no value property to test, Notspecified shows the field in every ViewMode.
    ''' </summary>
    Public ReadOnly Property ResourceServiceType_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ResourceServiceType_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
