' Exposes fields of a related service type record as read-only properties for a view. Each field
' gets a small family of properties: the value itself, a display label, a visibility flag and, for
' the status code, a formatted text. Every value getter first checks Bootstrapper.IsDesignMode and
' returns a fixed value there. Otherwise it reads ServiceType_ServiceTypeLK once and returns
' Nothing when that object is missing. Label and visibility getters first ask per-field hooks
' (UserGetLabelDsc, UserCodeCheckVisibility, UserGetFormattedValue) keyed by the property name,
' and use built-in behaviour only when the hook gives no answer.
Imports System
Imports System.ComponentModel
Imports Microsoft.VisualBasic
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class PurchaseViewModel

    ''' <summary>
    ''' The hook's answer decides visibility: Hide gives False and Show gives True. Notspecified
    ''' gives True in both read-only and editable modes, so the field stays visible unless a hook
    ''' rule hides it. Any enum value outside these three cases falls through to the final Return
    ''' False.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowOrganisations_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_AllowOrganisations")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute records the table name tblServiceType and the column AllowIndividuals
    ''' for this property. The property is ReadOnly and has no setter in this class.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowIndividuals")>
    Public ReadOnly Property ServiceType_AllowIndividuals As Boolean
        Get
            ' Design mode returns before ServiceType_ServiceTypeLK is evaluated, so a designer
            ' preview shows False without reading the lookup at all.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' The lookup is read once into a local, so the null test and the field read below use
            ' the same object instead of evaluating ServiceType_ServiceTypeLK twice.
            Dim currentViewModel = ServiceType_ServiceTypeLK
            ' Nothing converted to Boolean is False, so a missing service type reads exactly like
            ' an unset flag; a caller cannot tell the two apart from this value alone.
            If currentViewModel Is Nothing Then Return Nothing

            Return currentViewModel.AllowIndividuals
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowIndividuals_Label As String
        Get
            Dim labelValue = ""
            ' UserGetLabelDsc is tried first with the full property name. Only when it returns
            ' False does the label come from XperiosLanguage.GetLanguageString, keyed by the bare
            ' column name with the spaced English wording as the second argument. For example,
            ' with no override the call is GetLanguageString("AllowIndividuals", "Allow
            ' Individuals").
            If UserGetLabelDsc("ServiceType_AllowIndividuals", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("AllowIndividuals", "Allow Individuals")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowIndividuals_Visible As Boolean
        Get
            ' The hook key is the value property's name without the _Visible suffix. Renaming the
            ' value property therefore means renaming this string too, or existing hook rules stop
            ' matching and the default branch applies.
            Select Case UserCodeCheckVisibility("ServiceType_AllowIndividuals")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean and Byte fields, this is a nullable Guid, so Return Nothing below gives a
    ''' real null that the _Visible getter can test.
    ''' </summary>
    <VSEditor("tblServiceType", "TeacherActivityType")>
    Public ReadOnly Property ServiceType_TeacherActivityType As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a non-null parsed Guid, so a designer preview takes the
                ' visible branch of the read-only check.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            ' A missing service type returns a null Guid?, which the read-only visibility rule
            ' below treats as "no value".
            If currentViewModel Is Nothing Then Return Nothing

            Return currentViewModel.TeacherActivityType
        End Get
    End Property
    Public ReadOnly Property ServiceType_TeacherActivityType_Label As String
        Get
            Dim labelValue = ""
            If UserGetLabelDsc("ServiceType_TeacherActivityType", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_TeacherActivityType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_TeacherActivityType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        ' In read-only mode a null value hides the field. This covers both a
                        ' missing service type and one with no teacher activity type set. In edit
                        ' mode the field is shown regardless of its value.
                        If Me.ServiceType_TeacherActivityType Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "SendNewApplicationToTeacherEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            ' Same single read of the lookup as the other getters; the design-mode guard above
            ' must stay first so the designer never evaluates it.
            Dim currentViewModel = ServiceType_ServiceTypeLK
            If currentViewModel Is Nothing Then Return Nothing

            Return currentViewModel.SendNewApplicationToTeacherEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Label As String
        Get
            Dim labelValue = ""
            ' The two lookups use different keys. The label hook uses the prefixed name
            ' ServiceType_SendNewApplicationToTeacherEmail, while the language table uses
            ' SendNewApplicationToTeacherEmail without the prefix.
            If UserGetLabelDsc("ServiceType_SendNewApplicationToTeacherEmail", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("SendNewApplicationToTeacherEmail", "Send New Application To Teacher Email")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationToTeacherEmail_Visible As Boolean
        Get
            ' With no hook rule, this Boolean flag is shown in read-only and edit modes alike.
            ' Only TeacherActivityType and the text fields in this file test their value before
            ' deciding.
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationToTeacherEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            ' Returning Nothing from a Boolean property yields False, never a null, so bindings to
            ' this property always receive a definite value.
            If currentViewModel Is Nothing Then Return Nothing

            Return currentViewModel.SendScheduleChangeEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label As String
        Get
            Dim labelValue = ""
            ' A translation entry keyed SendScheduleChangeEmail changes this label for every view
            ' using that key. A UserGetLabelDsc override is instead per property name and takes
            ' precedence over it.
            If UserGetLabelDsc("ServiceType_SendScheduleChangeEmail", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible As Boolean
        Get
            ' Show and Hide from the hook win over ViewMode; ViewMode is consulted only when the
            ' hook answers Notspecified.
            Select Case UserCodeCheckVisibility("ServiceType_SendScheduleChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ServiceType_SendCancelEmail As Boolean
        Get
            ' Every value getter in this file performs the design-mode check before touching
            ' ServiceType_ServiceTypeLK, keeping designer previews independent of loaded data.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            If currentViewModel Is Nothing Then Return Nothing

            ' The value is passed through as stored on the looked-up object; nothing here caches
            ' it, so each read reflects the current ServiceType_ServiceTypeLK.
            Return currentViewModel.SendCancelEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendCancelEmail_Label As String
        Get
            Dim labelValue = ""
            ' If UserGetLabelDsc returns True, labelValue is returned as the hook left it and the
            ' language lookup is skipped entirely.
            If UserGetLabelDsc("ServiceType_SendCancelEmail", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendCancelEmail_Visible As Boolean
        Get
            ' Hide returns False even in edit mode, so a hook can remove this flag from an editing
            ' screen as well as from a read-only one.
            Select Case UserCodeCheckVisibility("ServiceType_SendCancelEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            If currentViewModel Is Nothing Then Return Nothing

            ' Read-only here means the property has no setter; the attribute above only names the
            ' source column and does not make it writable.
            Return currentViewModel.SendNewApplicationEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label As String
        Get
            Dim labelValue = ""
            If UserGetLabelDsc("ServiceType_SendNewApplicationEmail", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible As Boolean
        Get
            ' The order of the cases does not matter for correctness, since each enum value
            ' matches exactly one case and returns at once.
            Select Case UserCodeCheckVisibility("ServiceType_SendNewApplicationEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a maximum length of 4000 for this column. The getter returns whatever
    ''' text the underlying object holds and does not trim or check its length.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a bracketed text naming the column, so the designer shows
                ' which field is bound where.
                Return "(WithdrawalRequestText Value)"
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            ' For String, Return Nothing gives a null reference rather than an empty string. Code
            ' that reads this property directly must handle both.
            If currentViewModel Is Nothing Then Return Nothing

            Return currentViewModel.WithdrawalRequestText
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label As String
        Get
            Dim labelValue = ""
            If UserGetLabelDsc("ServiceType_WithdrawalRequestText", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        ' VB's = operator treats Nothing and "" as equal, so both a missing
                        ' service type and empty text hide the field in read-only mode. For
                        ' example, text containing only a space is not equal to "" and stays
                        ' visible.
                        If Me.ServiceType_WithdrawalRequestText = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SignTandCsText Value)"
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            If currentViewModel Is Nothing Then Return Nothing

            ' The text comes straight from the looked-up object; any line breaks or markup in it
            ' reach the view unchanged.
            Return currentViewModel.SignTandCsText
        End Get
    End Property
    Public ReadOnly Property ServiceType_SignTandCsText_Label As String
        Get
            Dim labelValue = ""
            ' The English fallback is the column name split at capitals, here "Sign Tand Cs Text".
            ' Changing that displayed text without a hook means changing this argument or the
            ' matching translation entry.
            If UserGetLabelDsc("ServiceType_SignTandCsText", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_SignTandCsText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SignTandCsText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        ' Same rule as the withdrawal request text: in read-only mode the field is
                        ' hidden when the value is Nothing or empty, and in edit mode it is always
                        ' shown.
                        If Me.ServiceType_SignTandCsText = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            ' A missing service type makes this flag read False, the same as a service type that
            ' does not require a second contact.
            If currentViewModel Is Nothing Then Return Nothing

            Return currentViewModel.Requires2ndContact
        End Get
    End Property
    Public ReadOnly Property ServiceType_Requires2ndContact_Label As String
        Get
            Dim labelValue = ""
            ' The fallback wording keeps the digit as written in the column name, giving "Requires
            ' 2nd Contact".
            If UserGetLabelDsc("ServiceType_Requires2ndContact", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_Requires2ndContact_Visible As Boolean
        Get
            ' No value test is made for this Boolean in read-only mode, so a False value is still
            ' displayed rather than hidden.
            Select Case UserCodeCheckVisibility("ServiceType_Requires2ndContact")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            ' Reads the flag from the same looked-up object as every other field here, so all
            ' ServiceType_ properties change together when that lookup changes.
            If currentViewModel Is Nothing Then Return Nothing

            Return currentViewModel.RequiresDoctorDetails
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label As String
        Get
            Dim labelValue = ""
            If UserGetLabelDsc("ServiceType_RequiresDoctorDetails", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequiresDoctorDetails")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits As Boolean
        Get
            ' The fixed design-mode result of False means a designer preview always shows this
            ' flag unset.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            If currentViewModel Is Nothing Then Return Nothing

            Return currentViewModel.AutoGenerateCredits
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label As String
        Get
            Dim labelValue = ""
            If UserGetLabelDsc("ServiceType_AutoGenerateCredits", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible As Boolean
        Get
            ' Only a hook rule can hide this field; with Notspecified it is shown in both view
            ' modes.
            Select Case UserCodeCheckVisibility("ServiceType_AutoGenerateCredits")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' Byte column, so values range from 0 to 255 and no nullable form is available here.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' Both Byte fields return 1 in design mode rather than 0.
                Return 1
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            ' Nothing converted to Byte is 0, so a missing service type reads as 0 and cannot be
            ' told apart from a stored 0.
            If currentViewModel Is Nothing Then Return Nothing

            ' The value is returned as stored; nothing here compares it with
            ' ServiceType_PupilAbsentSessionsMax or checks any range narrower than Byte's.
            Return currentViewModel.PupilAbsentSessionsEmailsTrigger
        End Get
    End Property
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label As String
        Get
            Dim labelValue = ""
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsEmailsTrigger", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible As Boolean
        Get
            ' A value of 0 does not hide this field, because only the hook and the mode decide,
            ' and both modes return True when the hook is silent.
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            If currentViewModel Is Nothing Then Return Nothing

            ' Returned unchanged from the looked-up object, like the trigger value above; Byte
            ' arithmetic on it elsewhere would overflow past 255.
            Return currentViewModel.PupilAbsentSessionsMax
        End Get
    End Property
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label As String
        Get
            Dim labelValue = ""
            If UserGetLabelDsc("ServiceType_PupilAbsentSessionsMax", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsMax")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            ' A missing service type reads as False here, so code acting on this flag treats "no
            ' service type" like "not requested".
            If currentViewModel Is Nothing Then Return Nothing

            Return currentViewModel.RequestDOBIfAdult
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label As String
        Get
            Dim labelValue = ""
            ' The fallback is split at capitals, so the uppercase run gives "Request DOBIf Adult"
            ' rather than separate words.
            If UserGetLabelDsc("ServiceType_RequestDOBIfAdult", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestDOBIfAdult")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' The attribute records a maximum length of 1 for this status code. The formatted property
    ''' below gives meaning only to the codes "C" and "P".
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property ServiceType_ProgressPlansStatus As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns "C", so in the designer the formatted property shows
                ' "Confirmed" and the read-only visibility check sees a non-empty value.
                Return "C"
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            If currentViewModel Is Nothing Then Return Nothing

            Return currentViewModel.ProgressPlansStatus
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted As String
        Get
            Dim formatValue = ""
            ' A UserGetFormattedValue hook overrides the built-in mapping completely. Its output
            ' is returned as is, even for codes the mapping below does not know.
            If UserGetFormattedValue("ServiceType_ProgressPlansStatus", formatValue) = False Then
                ' The null guard returns an empty string before the Select Case, so a missing
                ' service type formats as "".
                If Me.ServiceType_ProgressPlansStatus Is Nothing Then Return ""
                ' Maps the stored code to display text: "C" gives "Confirmed" and "P" gives
                ' "Pending". Any other code, for example "X", falls through to the empty string
                ' below. These texts are not passed through XperiosLanguage, unlike the labels.
                Select Case Me.ServiceType_ProgressPlansStatus
                    Case "C"
                        Return "Confirmed"
                    Case "P"
                        Return "Pending"
                End Select
                Return ""
            End If
            ' Reached only when the hook returned True, so formatValue holds the hook's text.
            Return formatValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label As String
        Get
            Dim labelValue = ""
            If UserGetLabelDsc("ServiceType_ProgressPlansStatus", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_ProgressPlansStatus")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        ' Tests the raw code, not the formatted text, so an unknown code such as
                        ' "X" stays visible in read-only mode even though it formats as "".
                        If Me.ServiceType_ProgressPlansStatus = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Visibility for the "C" option alone, keyed ServiceType_ProgressPlansStatus_Confirmed. It
    ''' ignores ViewMode and is shown unless a hook hides it.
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
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same rule for the "P" option under its own key, so each choice can be hidden separately from
    ''' the other and from the field itself.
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
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_RequestChangeInfoText As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a bracketed text naming the column, which also keeps the
                ' read-only visibility check on its visible branch.
                Return "(RequestChangeInfoText Value)"
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            If currentViewModel Is Nothing Then Return Nothing

            Return currentViewModel.RequestChangeInfoText
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label As String
        Get
            Dim labelValue = ""
            If UserGetLabelDsc("ServiceType_RequestChangeInfoText", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_RequestChangeInfoText")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        ' Hidden in read-only mode when the text is Nothing or empty, using the
                        ' same VB string comparison as the other text fields.
                        If Me.ServiceType_RequestChangeInfoText = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            If currentViewModel Is Nothing Then Return Nothing

            ' A missing service type gives False through the Nothing-to-Boolean conversion rather
            ' than an error.
            Return currentViewModel.SendServiceRequestAndChangeEmail
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label As String
        Get
            Dim labelValue = ""
            ' The language key here is the bare column name; a hook override uses the prefixed
            ' property name instead.
            If UserGetLabelDsc("ServiceType_SendServiceRequestAndChangeEmail", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ServiceType_SendServiceRequestAndChangeEmail")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            If currentViewModel Is Nothing Then Return Nothing

            ' Read with the same single lookup as the other fields, so it is never evaluated in
            ' design mode.
            Return currentViewModel.AllowRequestWithdrawal
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label As String
        Get
            Dim labelValue = ""
            If UserGetLabelDsc("ServiceType_AllowRequestWithdrawal", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible As Boolean
        Get
            ' With no hook rule this flag is shown whether the view is read-only or editable.
            Select Case UserCodeCheckVisibility("ServiceType_AllowRequestWithdrawal")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ServiceType_SLABased As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            If currentViewModel Is Nothing Then Return Nothing

            Return currentViewModel.SLABased
        End Get
    End Property
    Public ReadOnly Property ServiceType_SLABased_Label As String
        Get
            Dim labelValue = ""
            ' Both arguments are "SLABased", since the fallback wording is not split where
            ' capitals run together.
            If UserGetLabelDsc("ServiceType_SLABased", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("SLABased", "SLABased")
            Return labelValue
        End Get
    End Property
    Public ReadOnly Property ServiceType_SLABased_Visible As Boolean
        Get
            ' Hook rules for this field use the key ServiceType_SLABased, matching the value
            ' property's name.
            Select Case UserCodeCheckVisibility("ServiceType_SLABased")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.Read_Only Then
                        Return True
                    Else
                        Return True
                    End If
            End Select

            Return False
        End Get
    End Property

    ''' <summary>
    ''' A nullable Guid like TeacherActivityType, so a missing service type yields a null value here
    ''' rather than a default.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns a non-null parsed Guid instead of Nothing.
                Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If

            Dim currentViewModel = ServiceType_ServiceTypeLK
            If currentViewModel Is Nothing Then Return Nothing

            ' Returned as stored; any mapping of this Guid to display text has to happen outside
            ' this property.
            Return currentViewModel.Area
        End Get
    End Property
    Public ReadOnly Property ServiceType_Area_Label As String
        Get
            Dim labelValue = ""
            ' Uses "Area" for both the language key and the English fallback, after the
            ' UserGetLabelDsc override has been tried with ServiceType_Area.
            If UserGetLabelDsc("ServiceType_Area", labelValue) = False Then labelValue = XperiosLanguage.GetLanguageString("Area", "Area")
            Return labelValue
        End Get
    End Property

End Class
