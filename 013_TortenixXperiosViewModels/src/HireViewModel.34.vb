' Exposes the fields of a service-type lookup record as read-only properties of HireViewModel,
' each built from a small group of getters that follow one pattern. A value getter returns a fixed
' placeholder when Bootstrapper.IsDesignMode is set. Otherwise it reads the matching member of the
' object returned by ServiceType_ServiceTypeLK, falling back to Nothing, False or zero when that
' object is Nothing. A _Label getter first offers the caption to UserGetLabelDsc and only then
' asks XperiosLanguage for a translated string with an English default. A _Visible getter lets
' UserCodeCheckVisibility decide first; when that answer is Notspecified, it hides empty Guid and
' text fields in ViewModes.View and shows everything else.
Imports Tortenix.Xperios.Core

''' <summary>
''' Represents view-model extensions for table tblServiceType.
''' </summary>
Partial Public Class HireViewModel

    ''' <summary>
    ''' Tags the property with table tblServiceType and column TeacherActivityType. The getter has
    ''' no setter and keeps no copy, so every read reflects whatever ServiceType_ServiceTypeLK
    ''' returns at that moment.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As Guid?
        Get
            ' In design mode the getter returns a fixed parsed Guid without touching
            ' ServiceType_ServiceTypeLK, so the field can be rendered with no record loaded.
            ' Because that result has a value, the HasValue test in the visibility getter does not
            ' hide the field in design mode.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' The lookup is read once into a local, so the null test and the member read below
                ' see the same object, and the lookup getter runs only once per call.
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' With no service type loaded, the Guid? result is Nothing, which makes HasValue
                ' False in ServiceType_TeacherActivityType_Visible.
                If tmpLK Is Nothing Then Return Nothing
                Return tmpLK.TeacherActivityType
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_TeacherActivityType.</summary>
    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            ' UserGetLabelDsc gets the first say on the caption. When it returns True, tmp is
            ' returned as it stands after the call, even if it is still the empty string it
            ' started as. When it returns False, the translated string for key TeacherActivityType
            ' is used, with the English text as the default argument.
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_TeacherActivityType", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_TeacherActivityType.</summary>
    Public ReadOnly Property ServiceType_TeacherActivityType_Visible As Boolean
        Get
            ' Resolution order: a Hide or Show answer from UserCodeCheckVisibility wins outright,
            ' Notspecified falls through to the mode-based rule, and any other enum value hides
            ' the field.
            Select Case UserCodeCheckVisibility("ServiceType_TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only View mode can hide this field by default, and only when it is empty.
                    ' Add, Edit, List and every other mode reach the Return True below.
                    Select Case ViewMode
                        Case ViewModes.View

                            ' Example: with no service type loaded, the value getter returns
                            ' Nothing, HasValue is False and the field is hidden in View mode, yet
                            ' the same record in Edit mode still shows it.
                            If Not ServiceType_TeacherActivityType.HasValue Then
                                Return False
                            End If
                    End Select

                    Return True
                ' Any CheckVisibilityEnum value other than the three named above lands here and
                ' hides the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean fields follow the same value, label and visibility pattern. A missing lookup reads
    ''' as False, though, so from this property alone an unloaded service type and one with the flag
    ''' switched off look the same.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            ' Design mode returns False as its placeholder, the same result a missing lookup
            ' gives.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                If tmpLK Is Nothing Then Return False
                Return tmpLK.SendNewApplicationToTeacherEmail
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_SendNewApplicationToTeacherEmail.</summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            ' The label key passed to UserGetLabelDsc carries the ServiceType_ prefix, while the
            ' language key on the next line is the bare column name
            ' SendNewApplicationToTeacherEmail.
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_SendNewApplicationToTeacherEmail.</summary>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The listed modes share an empty branch, so for this Boolean field every
                    ' mode, listed or not, ends at the Return True below. Unlike the Guid and text
                    ' fields, a False flag is never hidden for being empty.
                    Select Case ViewMode
                        Case ViewModes.List, ViewModes.Add, ViewModes.Edit, ViewModes.Delete, ViewModes.Clone, ViewModes.View

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' A missing lookup yields False here rather than Nothing because the property type
                ' is a non-nullable Boolean.
                If tmpLK Is Nothing Then Return False
                Return tmpLK.SendScheduleChangeEmail
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_SendScheduleChangeEmail.</summary>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_SendScheduleChangeEmail", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_SendScheduleChangeEmail.</summary>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            ' UserCodeCheckVisibility is keyed by the full property name,
            ' ServiceType_SendScheduleChangeEmail, so a rule set for this flag leaves the other
            ' email flags untouched.
            Select Case UserCodeCheckVisibility("ServiceType_SendScheduleChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' As with the other flags, no mode adds a rule of its own, so Notspecified
                    ' always means visible.
                    Select Case ViewMode
                        Case ViewModes.List, ViewModes.Add, ViewModes.Edit, ViewModes.Delete, ViewModes.Clone, ViewModes.View

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ServiceType_SendCancelEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' The null check must come before the member read; without it, an unloaded service
                ' type would fail on tmpLK.SendCancelEmail instead of returning False.
                If tmpLK Is Nothing Then Return False
                Return tmpLK.SendCancelEmail
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_SendCancelEmail.</summary>
    Public ReadOnly Property ServiceType_SendCancelEmail_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_SendCancelEmail", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_SendCancelEmail.</summary>
    Public ReadOnly Property ServiceType_SendCancelEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendCancelEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same empty mode branch as the other flags: the outcome under Notspecified is
                    ' True in every mode.
                    Select Case ViewMode
                        Case ViewModes.List, ViewModes.Add, ViewModes.Edit, ViewModes.Delete, ViewModes.Clone, ViewModes.View

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                If tmpLK Is Nothing Then Return False
                ' The value comes straight from the lookup object with no conversion; the caller
                ' sees exactly what the lookup holds.
                Return tmpLK.SendNewApplicationEmail
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_SendNewApplicationEmail.</summary>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_SendNewApplicationEmail", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_SendNewApplicationEmail.</summary>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Whatever mode is current, Notspecified leads to True for this flag; only an
                    ' explicit Hide, or an unexpected enum value, makes it invisible.
                    Select Case ViewMode
                        Case ViewModes.List, ViewModes.Add, ViewModes.Edit, ViewModes.Delete, ViewModes.Clone, ViewModes.View

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=4000 is carried only on the attribute. The getter itself returns the stored text
    ''' without trimming it or checking its length.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a bracketed placeholder naming the column. The placeholder
                ' is not empty, so the View-mode emptiness rule keeps the field shown there.
                Return "(WithdrawalRequestText Value)"
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' For String fields, a missing lookup returns Nothing rather than an empty string.
                If tmpLK Is Nothing Then Return Nothing
                Return tmpLK.WithdrawalRequestText
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_WithdrawalRequestText.</summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_WithdrawalRequestText", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_WithdrawalRequestText.</summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.View

                            ' VB's = operator on strings treats Nothing as equal to "", so both a
                            ' missing lookup and a stored empty text hide the field in View mode.
                            ' A text holding only spaces is not equal to "" and stays visible.
                            If ServiceType_WithdrawalRequestText = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            ' As with the other text fields, the design-mode placeholder is a non-empty label
            ' built from the column name.
            If Bootstrapper.IsDesignMode Then
                Return "(SignTandCsText Value)"
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' Returns Nothing, not "", when no service type is loaded; the visibility getter
                ' below treats both alike.
                If tmpLK Is Nothing Then Return Nothing
                Return tmpLK.SignTandCsText
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_SignTandCsText.</summary>
    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_SignTandCsText", tmp) Then Return tmp
            ' The second argument is the English default handed to
            ' XperiosLanguage.GetLanguageString for key SignTandCsText; it is only reached when
            ' UserGetLabelDsc returns False.
            Return XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_SignTandCsText.</summary>
    Public ReadOnly Property ServiceType_SignTandCsText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SignTandCsText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.View

                            ' Same emptiness rule as the withdrawal text: Nothing or "" hides the
                            ' field, and only in View mode.
                            If ServiceType_SignTandCsText = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' Returning False on a missing lookup means any caller that reads this flag to
                ' demand extra contact data asks for none until a service type is loaded.
                If tmpLK Is Nothing Then Return False
                Return tmpLK.Requires2ndContact
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_Requires2ndContact.</summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_Requires2ndContact", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_Requires2ndContact.</summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Requires2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No mode-specific rule: under Notspecified this flag is shown in every mode.
                    Select Case ViewMode
                        Case ViewModes.List, ViewModes.Add, ViewModes.Edit, ViewModes.Delete, ViewModes.Clone, ViewModes.View

                    End Select

                    Return True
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
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' Same guard and fallback as the other flags: no lookup gives False.
                If tmpLK Is Nothing Then Return False
                Return tmpLK.RequiresDoctorDetails
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_RequiresDoctorDetails.</summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_RequiresDoctorDetails", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_RequiresDoctorDetails.</summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequiresDoctorDetails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified always yields True here, whatever ViewMode holds.
                    Select Case ViewMode
                        Case ViewModes.List, ViewModes.Add, ViewModes.Edit, ViewModes.Delete, ViewModes.Clone, ViewModes.View

                    End Select

                    Return True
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
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' The lookup is fetched fresh on each read; nothing in this getter caches the flag
                ' between calls.
                If tmpLK Is Nothing Then Return False
                Return tmpLK.AutoGenerateCredits
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_AutoGenerateCredits.</summary>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_AutoGenerateCredits", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_AutoGenerateCredits.</summary>
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AutoGenerateCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The empty mode list has no effect on the result; Notspecified means visible
                    ' in every mode.
                    Select Case ViewMode
                        Case ViewModes.List, ViewModes.Add, ViewModes.Edit, ViewModes.Delete, ViewModes.Clone, ViewModes.View

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Byte fields follow the same pattern, but the value type cannot be Nothing, which changes the
    ''' fallback in the getter below.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode reports 1, which differs from the fallback when no lookup is loaded.
                Return 1
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' Return Nothing in a Byte property yields 0, so a missing lookup reads as 0 and
                ' cannot be told apart from a stored 0.
                If tmpLK Is Nothing Then Return Nothing
                Return tmpLK.PupilAbsentSessionsEmailsTrigger
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_PupilAbsentSessionsEmailsTrigger.</summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_PupilAbsentSessionsEmailsTrigger", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_PupilAbsentSessionsEmailsTrigger.</summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Byte fields get no View-mode emptiness test, so the 0 returned for a missing
                    ' lookup is still shown.
                    Select Case ViewMode
                        Case ViewModes.List, ViewModes.Add, ViewModes.Edit, ViewModes.Delete, ViewModes.Clone, ViewModes.View

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax As Byte
        Get
            ' As with the trigger field, design mode returns 1, while an unloaded lookup gives 0.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' Nothing converts to 0 for Byte, so this line returns 0 rather than an empty
                ' value.
                If tmpLK Is Nothing Then Return Nothing
                Return tmpLK.PupilAbsentSessionsMax
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_PupilAbsentSessionsMax.</summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_PupilAbsentSessionsMax", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_PupilAbsentSessionsMax.</summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsMax")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Whatever the trigger and maximum hold, including 0, Notspecified shows them
                    ' in every mode.
                    Select Case ViewMode
                        Case ViewModes.List, ViewModes.Add, ViewModes.Edit, ViewModes.Delete, ViewModes.Clone, ViewModes.View

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' A missing lookup gives False, the same as a flag stored as off.
                If tmpLK Is Nothing Then Return False
                Return tmpLK.RequestDOBIfAdult
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_RequestDOBIfAdult.</summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_RequestDOBIfAdult", tmp) Then Return tmp
            ' The English default is used exactly as written, Request DOBIf Adult, when no user
            ' label is supplied.
            Return XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_RequestDOBIfAdult.</summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestDOBIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Under Notspecified this flag is visible in all modes, so only
                        ' UserCodeCheckVisibility can hide it.
                        Case ViewModes.List, ViewModes.Add, ViewModes.Edit, ViewModes.Delete, ViewModes.Clone, ViewModes.View

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength:=1 on the attribute fits the single-letter codes that
    ''' ServiceType_ProgressPlansStatus_Formatted maps, C and P.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property ServiceType_ProgressPlansStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The design-mode placeholder is C, so the formatted getter shows Confirmed in the
                ' designer.
                Return "C"
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' A missing lookup returns Nothing; both the formatted getter and the visibility
                ' getter treat this as empty.
                If tmpLK Is Nothing Then Return Nothing
                Return tmpLK.ProgressPlansStatus
            End If
        End Get
    End Property
    ''' <summary>Returns the expression of property ServiceType_ProgressPlansStatus.</summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted As String
        Get
            ' A True result from UserGetFormattedValue returns tmp unchanged and skips the
            ' built-in code mapping entirely.
            Dim tmp As String = "" : If UserGetFormattedValue("ServiceType_ProgressPlansStatus", tmp) Then Return tmp

            ' Gives an empty display string when no service type is loaded.
            If ServiceType_ProgressPlansStatus Is Nothing Then Return ""

            ' Example: a stored C gives Confirmed and a stored P gives Pending. Any other code,
            ' including a lowercase c under Option Compare Binary, falls through to the empty
            ' string below.
            Select Case ServiceType_ProgressPlansStatus
                Case "C"
                    Return "Confirmed"
                Case "P"
                    Return "Pending"
            End Select

            Return ""
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_ProgressPlansStatus.</summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_ProgressPlansStatus", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_ProgressPlansStatus.</summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.View

                            ' Nothing and "" both compare equal to "" here, so a missing lookup
                            ' hides the status in View mode. An unknown code such as X is not
                            ' empty and stays visible, even though its formatted text is empty.
                            If ServiceType_ProgressPlansStatus = "" Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>Display visibility of option Confirmed.</summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible As Boolean
        Get
            ' Option-level visibility uses its own key ending in _Confirmed and ignores ViewMode.
            ' Hiding this option does not hide the status field, and Notspecified always shows it.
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
    End Property 'ServiceType_ProgressPlansStatus_Confirmed_Visible
    ''' <summary>Display visibility of option Pending.</summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Pending_Visible As Boolean
        Get
            ' Pending follows the same rule under key ServiceType_ProgressPlansStatus_Pending. The
            ' two option getters are independent of each other and of the stored status value.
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
    End Property 'ServiceType_ProgressPlansStatus_Pending_Visible

    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_RequestChangeInfoText As String
        Get
            ' Design mode gives a non-empty placeholder, so the View-mode emptiness test does not
            ' hide this text there.
            If Bootstrapper.IsDesignMode Then
                Return "(RequestChangeInfoText Value)"
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' Returns Nothing when no service type is loaded, which the visibility getter
                ' treats the same as an empty string.
                If tmpLK Is Nothing Then Return Nothing
                Return tmpLK.RequestChangeInfoText
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_RequestChangeInfoText.</summary>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_RequestChangeInfoText", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_RequestChangeInfoText.</summary>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestChangeInfoText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.View

                            ' Nothing or "" hides this text in View mode only; in Edit and the
                            ' other modes it is shown even when empty.
                            If ServiceType_RequestChangeInfoText = "" Then
                                Return False
                            End If
                    End Select

                    Return True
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
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' Same fallback as the other email flags: no lookup means False.
                If tmpLK Is Nothing Then Return False
                Return tmpLK.SendServiceRequestAndChangeEmail
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_SendServiceRequestAndChangeEmail.</summary>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_SendServiceRequestAndChangeEmail", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_SendServiceRequestAndChangeEmail.</summary>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendServiceRequestAndChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified gives True in every mode for this flag.
                    Select Case ViewMode
                        Case ViewModes.List, ViewModes.Add, ViewModes.Edit, ViewModes.Delete, ViewModes.Clone, ViewModes.View

                    End Select

                    Return True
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
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' This flag and ServiceType_WithdrawalRequestText are read independently here.
                ' Neither getter, nor either visibility rule, depends on the other.
                If tmpLK Is Nothing Then Return False
                Return tmpLK.AllowRequestWithdrawal
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_AllowRequestWithdrawal.</summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_AllowRequestWithdrawal", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_AllowRequestWithdrawal.</summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowRequestWithdrawal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The flag stays visible under Notspecified whether it is True or False.
                        Case ViewModes.List, ViewModes.Add, ViewModes.Edit, ViewModes.Delete, ViewModes.Clone, ViewModes.View

                    End Select

                    Return True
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
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' Falls back to False when no service type is loaded, in the same way as
                ' AllowRequestWithdrawal.
                If tmpLK Is Nothing Then Return False
                Return tmpLK.AllowRequestModification
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_AllowRequestModification.</summary>
    Public ReadOnly Property ServiceType_AllowRequestModification_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_AllowRequestModification", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("AllowRequestModification", "Allow Request Modification")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_AllowRequestModification.</summary>
    Public ReadOnly Property ServiceType_AllowRequestModification_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowRequestModification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Notspecified leads to True in every mode.
                        Case ViewModes.List, ViewModes.Add, ViewModes.Edit, ViewModes.Delete, ViewModes.Clone, ViewModes.View

                    End Select

                    Return True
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
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' As with every flag here, the null guard decides between False and the stored
                ' value.
                If tmpLK Is Nothing Then Return False
                Return tmpLK.SLABased
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_SLABased.</summary>
    Public ReadOnly Property ServiceType_SLABased_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_SLABased", tmp) Then Return tmp
            ' The language key and the English default are both SLABased, so the fallback caption
            ' is not split into separate words.
            Return XperiosLanguage.GetLanguageString("SLABased", "SLABased")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_SLABased.</summary>
    Public ReadOnly Property ServiceType_SLABased_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SLABased")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' No mode-specific rule applies, so only UserCodeCheckVisibility can hide
                        ' this flag.
                        Case ViewModes.List, ViewModes.Add, ViewModes.Edit, ViewModes.Delete, ViewModes.Clone, ViewModes.View

                    End Select

                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Area is the second nullable Guid field. Like TeacherActivityType, it is hidden in View mode
    ''' only when HasValue is False.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a fixed parsed Guid, so HasValue is True and the field is
                ' shown in the designer.
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim tmpLK = ServiceType_ServiceTypeLK
                ' With no lookup, the result is Nothing rather than any particular Guid.
                If tmpLK Is Nothing Then Return Nothing
                Return tmpLK.Area
            End If
        End Get
    End Property
    ''' <summary>Caption of Property ServiceType_Area.</summary>
    Public ReadOnly Property ServiceType_Area_Label As String
        Get
            Dim tmp As String = "" : If UserGetLabelDsc("ServiceType_Area", tmp) Then Return tmp
            Return XperiosLanguage.GetLanguageString("Area", "Area")
        End Get
    End Property
    ''' <summary>Display visibility of property ServiceType_Area.</summary>
    Public ReadOnly Property ServiceType_Area_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_Area")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.View

                            ' Each call to this check runs the ServiceType_Area getter again,
                            ' which reads ServiceType_ServiceTypeLK afresh; nothing is cached
                            ' between checks.
                            If Not ServiceType_Area.HasValue Then
                                Return False
                            End If
                    End Select

                    Return True
                Case Else
                    ' As in every visibility getter here, an unexpected CheckVisibilityEnum value
                    ' hides the field.
                    Return False
            End Select
        End Get
    End Property

End Class
