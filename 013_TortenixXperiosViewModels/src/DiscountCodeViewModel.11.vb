' Exposes the fields of the service type lookup held in ServiceType_ServiceTypeLK as read-only
' properties of this view model. Each field has a label property and a visibility property, and
' the status code and the invoice date also have a formatted display string. Every value getter
' returns a fixed placeholder in the designer, reads the lookup once, and falls back to a default
' when no lookup is present. The label, formatting and visibility properties ask the user-code
' hooks (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility) first and only then
' apply built-in rules keyed on ViewMode. The PropertyModified override runs the base handling and
' then raises change notifications, so bound views re-read the visibility flags that depend on the
' service type.
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class DiscountCodeViewModel

#Region "User Functions"

#Region "Properties"

    ''' <summary>
    ''' This is a read-only mirror of the selected service type's setting. It has no setter, so the
    ''' value is never changed from this screen.
    ''' </summary>
    <VSEditor("tblServiceType", "SendScheduleChangeEmail")>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail() As Boolean
        Get
            ' In the designer a fixed placeholder is returned before the lookup is touched.
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' The lookup is read once into a local, so the null test and the read use the same
            ' value.
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' With no service type selected the flag reads as False.
            If webLK Is Nothing Then Return False
            ' Nothing is cached in this view model, so every read returns what the lookup holds at
            ' that moment. A bound control only sees a change when a change notification makes it
            ' read the property again.
            Return webLK.SendScheduleChangeEmail
        End Get
    End Property


    ''' <summary>
    ''' Each _Label property pairs with the value property of the same name. The user hook is asked
    ''' with the prefixed key "ServiceType_SendScheduleChangeEmail", while the language table is
    ''' searched with the bare field name "SendScheduleChangeEmail".
    ''' </summary>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Label() As String
        Get
            ' sLbl starts empty and is passed to the user hook. Its content is returned only when
            ' the hook returns True, so an unfilled buffer never reaches the screen.
            Dim sLbl As String = ""
            ' A label supplied by user code wins. Otherwise the localized string for the key is
            ' used, with the English text as fallback.
            If Me.UserGetLabelDsc("ServiceType_SendScheduleChangeEmail", sLbl) Then Return sLbl
            Return XperiosLanguage.GetLanguageString("SendScheduleChangeEmail", "Send Schedule Change Email")
        End Get
    End Property

    ''' <summary>
    ''' Boolean flags have no blank state, so unlike the text, date and Guid fields further down,
    ''' their visibility never depends on the value itself.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendScheduleChangeEmail_Visible() As Boolean
        Get
            ' An explicit Hide or Show from user code decides. Only Notspecified falls through to
            ' the view mode, and any other result hides the field. This flag is shown in every
            ' view mode.
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendScheduleChangeEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView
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
    ''' The cancel-email flag follows the same three steps as the schedule-change flag: False in the
    ''' designer, False with no service type selected, and otherwise the lookup's own
    ''' SendCancelEmail value.
    ''' </summary>
    <VSEditor("tblServiceType", "SendCancelEmail")>
    Public ReadOnly Property ServiceType_SendCancelEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If webLK Is Nothing Then Return False
            Return webLK.SendCancelEmail
        End Get
    End Property


    ''' <summary>
    ''' The user hook is asked under "ServiceType_SendCancelEmail". If it declines, the language
    ''' string keyed "SendCancelEmail" is used, and "Send Cancel Email" is shown when no translation
    ''' exists.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendCancelEmail_Label() As String
        Get
            Dim sLbl As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendCancelEmail", sLbl) Then Return sLbl
            Return XperiosLanguage.GetLanguageString("SendCancelEmail", "Send Cancel Email")
        End Get
    End Property

    ''' <summary>
    ''' If user code stays silent, this flag is shown in both design and form views. Only an
    ''' explicit Hide, or a hook result outside the three named values, removes it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendCancelEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendCancelEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    ' Both branches of this inner Select return True, so changing ViewMode alone
                    ' never changes this result.
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView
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
    ''' Read-only mirror of the lookup's new-application email setting. A missing lookup and a
    ''' lookup whose flag is off both read as False, and callers cannot tell the two apart from this
    ''' value.
    ''' </summary>
    <VSEditor("tblServiceType", "SendNewApplicationEmail")>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If webLK Is Nothing Then Return False
            Return webLK.SendNewApplicationEmail
        End Get
    End Property


    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Label() As String
        Get
            Dim sLbl As String = ""
            ' User code can replace this label per screen through the prefixed key. The bare key
            ' "SendNewApplicationEmail" is shared with any other screen that asks the language
            ' table for it.
            If Me.UserGetLabelDsc("ServiceType_SendNewApplicationEmail", sLbl) Then Return sLbl
            Return XperiosLanguage.GetLanguageString("SendNewApplicationEmail", "Send New Application Email")
        End Get
    End Property

    ''' <summary>
    ''' The hook key here is the same prefixed name used for the label, so one user-code entry per
    ''' field covers both its label and its visibility.
    ''' </summary>
    Public ReadOnly Property ServiceType_SendNewApplicationEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendNewApplicationEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView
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
    ''' The attribute ties this property to the WithdrawalRequestText column of tblServiceType and
    ''' carries a 4000-character limit. The property has no setter, so nothing in this getter checks
    ''' that limit.
    ''' </summary>
    <VSEditor("tblServiceType", "WithdrawalRequestText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_WithdrawalRequestText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' The placeholder is not blank, so in the designer the design-view test below
                ' keeps the field shown.
                Return "(WithdrawalRequestText Value)"
            End If
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' With no service type selected this returns Nothing, which the design-view visibility
            ' test treats as blank.
            If webLK Is Nothing Then Return Nothing
            ' The lookup's text is passed through unchanged, so an empty string stays empty here
            ' and is then treated as blank by the design-view visibility test.
            Return webLK.WithdrawalRequestText
        End Get
    End Property


    ''' <summary>
    ''' The label follows the same order as the others: the user hook under
    ''' "ServiceType_WithdrawalRequestText", then the language key "WithdrawalRequestText", then the
    ''' English fallback.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Label() As String
        Get
            Dim sLbl As String = ""
            If Me.UserGetLabelDsc("ServiceType_WithdrawalRequestText", sLbl) Then Return sLbl
            Return XperiosLanguage.GetLanguageString("WithdrawalRequestText", "Withdrawal Request Text")
        End Get
    End Property

    ''' <summary>
    ''' Unlike the Boolean flags, this text field can be hidden in design view, because there its
    ''' visibility also depends on whether any text is present.
    ''' </summary>
    Public ReadOnly Property ServiceType_WithdrawalRequestText_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_WithdrawalRequestText")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView ' Design (blank) then hide
                            ' ViewMode DesignView is a separate test from
                            ' Bootstrapper.IsDesignMode. Outside the designer the text comes from
                            ' the lookup, and in Visual Basic Nothing = "" is True, so a missing
                            ' service type hides the field just as an empty text does.
                            If ServiceType_WithdrawalRequestText = "" Then Return False
                            Return True
                        ' Form and read-only views keep the field shown even when the text is
                        ' empty or no service type is selected. Only design view applies the blank
                        ' test.
                        Case Else ' Form or Readonly 
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same shape as the withdrawal text. Inside the designer the placeholder "(SignTandCsText
    ''' Value)" is not blank, so the design-view visibility test below keeps the field shown there.
    ''' </summary>
    <VSEditor("tblServiceType", "SignTandCsText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_SignTandCsText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(SignTandCsText Value)"
            End If
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' With no service type selected this returns Nothing. The visibility test compares it
            ' with "", which counts as blank, so the field hides in design view.
            If webLK Is Nothing Then Return Nothing
            Return webLK.SignTandCsText
        End Get
    End Property


    Public ReadOnly Property ServiceType_SignTandCsText_Label() As String
        Get
            Dim sLbl As String = ""
            If Me.UserGetLabelDsc("ServiceType_SignTandCsText", sLbl) Then Return sLbl
            Return XperiosLanguage.GetLanguageString("SignTandCsText", "Sign Tand Cs Text")
        End Get
    End Property

    ''' <summary>
    ''' The user hook decides first. Otherwise design view hides the field when the terms text is
    ''' blank, and every other view shows it.
    ''' </summary>
    Public ReadOnly Property ServiceType_SignTandCsText_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SignTandCsText")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView ' Design (blank) then hide
                            ' A missing service type and an empty text both count as blank here.
                            If ServiceType_SignTandCsText = "" Then Return False
                            Return True
                        ' In form and read-only views the field stays visible whatever the terms
                        ' text holds.
                        Case Else ' Form or Readonly 
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-only mirror of the lookup's second-contact requirement. The designer and a missing
    ''' lookup both give False.
    ''' </summary>
    <VSEditor("tblServiceType", "Requires2ndContact")>
    Public ReadOnly Property ServiceType_Requires2ndContact() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If webLK Is Nothing Then Return False
            Return webLK.Requires2ndContact
        End Get
    End Property


    Public ReadOnly Property ServiceType_Requires2ndContact_Label() As String
        Get
            Dim sLbl As String = ""
            If Me.UserGetLabelDsc("ServiceType_Requires2ndContact", sLbl) Then Return sLbl
            ' If neither user code nor the language table supplies a label, the English text
            ' "Requires 2nd Contact" is shown.
            Return XperiosLanguage.GetLanguageString("Requires2ndContact", "Requires 2nd Contact")
        End Get
    End Property

    ''' <summary>
    ''' Shown in every view mode unless the hook returns Hide or a value other than Show or
    ''' Notspecified.
    ''' </summary>
    Public ReadOnly Property ServiceType_Requires2ndContact_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Requires2ndContact")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView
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
    ''' Read-only mirror of the lookup's doctor-details requirement. With no service type selected
    ''' it reads as False, the same as a service type that does not require the details.
    ''' </summary>
    <VSEditor("tblServiceType", "RequiresDoctorDetails")>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If webLK Is Nothing Then Return False
            Return webLK.RequiresDoctorDetails
        End Get
    End Property


    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Label() As String
        Get
            Dim sLbl As String = ""
            If Me.UserGetLabelDsc("ServiceType_RequiresDoctorDetails", sLbl) Then Return sLbl
            Return XperiosLanguage.GetLanguageString("RequiresDoctorDetails", "Requires Doctor Details")
        End Get
    End Property

    ''' <summary>
    ''' Visibility follows the same rule as the other Boolean flags: the hook decides, and when it
    ''' is silent the field shows in every view.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequiresDoctorDetails_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_RequiresDoctorDetails")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView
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
    ''' Read-only mirror of the lookup's credit auto-generation setting. The designer and a missing
    ''' lookup both give False.
    ''' </summary>
    <VSEditor("tblServiceType", "AutoGenerateCredits")>
    Public ReadOnly Property ServiceType_AutoGenerateCredits() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If webLK Is Nothing Then Return False
            Return webLK.AutoGenerateCredits
        End Get
    End Property


    Public ReadOnly Property ServiceType_AutoGenerateCredits_Label() As String
        Get
            Dim sLbl As String = ""
            ' The prefixed key lets user code relabel this field on this screen only. Otherwise
            ' the shared language key "AutoGenerateCredits" applies.
            If Me.UserGetLabelDsc("ServiceType_AutoGenerateCredits", sLbl) Then Return sLbl
            Return XperiosLanguage.GetLanguageString("AutoGenerateCredits", "Auto Generate Credits")
        End Get
    End Property

    Public ReadOnly Property ServiceType_AutoGenerateCredits_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AutoGenerateCredits")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView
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
    ''' A numeric setting held as a Byte, so its range is 0 to 255. It carries no formatted
    ''' counterpart, so it reaches the view as the raw number.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsEmailsTrigger")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                ' The designer shows 1 rather than 0, so a preview displays a non-zero number in
                ' the field.
                Return 1
            End If
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' A Byte cannot hold Nothing, so with no service type selected this returns 0. That is
            ' the same as a stored 0, and callers cannot tell the two apart from this value.
            If webLK Is Nothing Then Return Nothing
            ' The lookup's value is returned as is. This property applies no range check or
            ' default beyond the missing-lookup case above.
            Return webLK.PupilAbsentSessionsEmailsTrigger
        End Get
    End Property


    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Label() As String
        Get
            Dim sLbl As String = ""
            If Me.UserGetLabelDsc("ServiceType_PupilAbsentSessionsEmailsTrigger", sLbl) Then Return sLbl
            Return XperiosLanguage.GetLanguageString("PupilAbsentSessionsEmailsTrigger", "Pupil Absent Sessions Emails Trigger")
        End Get
    End Property

    ''' <summary>
    ''' Although a Byte can read as 0 with no service type selected, this visibility has no blank
    ''' test. Design view still shows the field unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsEmailsTrigger_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsEmailsTrigger")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView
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
    ''' A second Byte setting of the lookup. It follows the same rules as the trigger: 1 in the
    ''' designer, 0 with no lookup, otherwise the lookup's value.
    ''' </summary>
    <VSEditor("tblServiceType", "PupilAbsentSessionsMax")>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax() As Byte
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' As with the trigger above, no service type reads as 0, which looks the same as a
            ' stored maximum of 0.
            If webLK Is Nothing Then Return Nothing
            ' Returned without any comparison against the trigger value. This property does not
            ' enforce how the maximum and the trigger relate.
            Return webLK.PupilAbsentSessionsMax
        End Get
    End Property


    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Label() As String
        Get
            Dim sLbl As String = ""
            If Me.UserGetLabelDsc("ServiceType_PupilAbsentSessionsMax", sLbl) Then Return sLbl
            Return XperiosLanguage.GetLanguageString("PupilAbsentSessionsMax", "Pupil Absent Sessions Max")
        End Get
    End Property

    ''' <summary>
    ''' Shown in all view modes unless user code hides it, so a 0 read from a missing lookup is
    ''' still displayed.
    ''' </summary>
    Public ReadOnly Property ServiceType_PupilAbsentSessionsMax_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_PupilAbsentSessionsMax")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView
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
    ''' Read-only mirror of the lookup's RequestDOBIfAdult flag. The designer and a missing lookup
    ''' both give False.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestDOBIfAdult")>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If webLK Is Nothing Then Return False
            Return webLK.RequestDOBIfAdult
        End Get
    End Property


    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Label() As String
        Get
            Dim sLbl As String = ""
            If Me.UserGetLabelDsc("ServiceType_RequestDOBIfAdult", sLbl) Then Return sLbl
            ' The English fallback here is "Request DOBIf Adult", exactly as written in the
            ' literal.
            Return XperiosLanguage.GetLanguageString("RequestDOBIfAdult", "Request DOBIf Adult")
        End Get
    End Property

    ''' <summary>
    ''' The hook decides first. When it is silent, the field shows in every view mode.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestDOBIfAdult_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_RequestDOBIfAdult")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView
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
    ''' A one-character status code; the formatted property below turns it into display text.
    ''' </summary>
    <VSEditor("tblServiceType", "ProgressPlansStatus", MaxLength:=1)>
    Public ReadOnly Property ServiceType_ProgressPlansStatus() As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' "C" is one of the two codes the formatted property recognises, so in the
                ' designer the formatted text reads "Confirmed" and the design-view blank test
                ' keeps the field shown.
                Return "C"
            End If
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If webLK Is Nothing Then Return Nothing
            ' The code is passed through unmapped. Conversion to display text happens only in the
            ' _Formatted property.
            Return webLK.ProgressPlansStatus
        End Get
    End Property


    ''' <summary>
    ''' The display text is worked out in three steps: the user formatter, then a null check, then a
    ''' fixed mapping. For example, "P" with no user formatter becomes "Pending".
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Formatted() As String
        Get
            Dim sDisplayValue As String = ""
            ' A value formatted by user code wins over the built-in code-to-text mapping below.
            If Me.UserGetFormattedValue("ServiceType_ProgressPlansStatus", sDisplayValue) Then Return sDisplayValue
            ' Null, and any code other than "C" or "P", display as empty text.
            If ServiceType_ProgressPlansStatus Is Nothing Then Return ""
            ' ServiceType_ProgressPlansStatus is read again here, so the lookup is consulted once
            ' for the null check and once more for the match.
            Select Case ServiceType_ProgressPlansStatus
                Case "C"
                    Return "Confirmed"
                Case "P"
                    Return "Pending"
                Case Else
                    Return ""
            End Select
        End Get
    End Property


    Public ReadOnly Property ServiceType_ProgressPlansStatus_Label() As String
        Get
            Dim sLbl As String = ""
            ' The label key is the field's own name. It is separate from the option keys
            ' "ServiceType_ProgressPlansStatus_Confirmed" and "..._Pending" used by the option
            ' visibility properties below.
            If Me.UserGetLabelDsc("ServiceType_ProgressPlansStatus", sLbl) Then Return sLbl
            Return XperiosLanguage.GetLanguageString("ProgressPlansStatus", "Progress Plans Status")
        End Get
    End Property

    Public ReadOnly Property ServiceType_ProgressPlansStatus_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPlansStatus")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView ' Design (blank) then hide
                            ' The status is blank both when it is missing and when it is empty,
                            ' and either one hides the field in design view.
                            If ServiceType_ProgressPlansStatus = "" Then Return False
                            ' In design view the field shows for any non-blank code, including
                            ' codes the formatted property turns into empty text.
                            Return True
                        Case Else ' Form or Readonly 
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for a single option has no view-mode rule. Unless user code hides it, the option
    ''' is always shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Confirmed_Visible() As Boolean
        Get
            ' The hook key adds the option name to the field key, so user code can hide
            ' "Confirmed" without affecting "Pending".
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Confirmed")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                ' A hook result other than the three named values hides the option, just as Hide
                ' does.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility for a single option has no view-mode rule. Unless user code hides it, the option
    ''' is always shown.
    ''' </summary>
    Public ReadOnly Property ServiceType_ProgressPlansStatus_Pending_Visible() As Boolean
        Get
            ' Same rule as the Confirmed option, under the key
            ' "ServiceType_ProgressPlansStatus_Pending".
            Select Case Me.UserCodeCheckVisibility("ServiceType_ProgressPlansStatus_Pending")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A 4000-character text column of tblServiceType, mirrored read-only. In the designer it shows
    ''' the placeholder "(RequestChangeInfoText Value)", which is non-blank.
    ''' </summary>
    <VSEditor("tblServiceType", "RequestChangeInfoText", MaxLength:=4000)>
    Public ReadOnly Property ServiceType_RequestChangeInfoText() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(RequestChangeInfoText Value)"
            End If
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If webLK Is Nothing Then Return Nothing
            ' Any string the lookup holds, including an empty one, is returned unchanged.
            Return webLK.RequestChangeInfoText
        End Get
    End Property


    Public ReadOnly Property ServiceType_RequestChangeInfoText_Label() As String
        Get
            Dim sLbl As String = ""
            If Me.UserGetLabelDsc("ServiceType_RequestChangeInfoText", sLbl) Then Return sLbl
            Return XperiosLanguage.GetLanguageString("RequestChangeInfoText", "Request Change Info Text")
        End Get
    End Property

    ''' <summary>
    ''' Design view hides the field when this text is blank. Form and read-only views always show it
    ''' unless user code says otherwise.
    ''' </summary>
    Public ReadOnly Property ServiceType_RequestChangeInfoText_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_RequestChangeInfoText")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView ' Design (blank) then hide
                            ' A missing service type and an empty text both count as blank here.
                            If ServiceType_RequestChangeInfoText = "" Then Return False
                            Return True
                        Case Else ' Form or Readonly 
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Read-only mirror of the lookup's service request and change email flag. It reads as False in
    ''' the designer and when no service type is selected.
    ''' </summary>
    <VSEditor("tblServiceType", "SendServiceRequestAndChangeEmail")>
    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If webLK Is Nothing Then Return False
            Return webLK.SendServiceRequestAndChangeEmail
        End Get
    End Property


    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Label() As String
        Get
            Dim sLbl As String = ""
            If Me.UserGetLabelDsc("ServiceType_SendServiceRequestAndChangeEmail", sLbl) Then Return sLbl
            ' The fallback label splits the field name into words: "Send Service Request And
            ' Change Email".
            Return XperiosLanguage.GetLanguageString("SendServiceRequestAndChangeEmail", "Send Service Request And Change Email")
        End Get
    End Property

    Public ReadOnly Property ServiceType_SendServiceRequestAndChangeEmail_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_SendServiceRequestAndChangeEmail")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView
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
    ''' Read-only mirror of the lookup's AllowRequestWithdrawal flag. Paired text such as the
    ''' withdrawal request text is exposed and shown independently of this flag.
    ''' </summary>
    <VSEditor("tblServiceType", "AllowRequestWithdrawal")>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If webLK Is Nothing Then Return False
            Return webLK.AllowRequestWithdrawal
        End Get
    End Property


    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Label() As String
        Get
            Dim sLbl As String = ""
            If Me.UserGetLabelDsc("ServiceType_AllowRequestWithdrawal", sLbl) Then Return sLbl
            Return XperiosLanguage.GetLanguageString("AllowRequestWithdrawal", "Allow Request Withdrawal")
        End Get
    End Property

    ''' <summary>
    ''' Visibility does not look at this flag or at the withdrawal text. Each field has its own hook
    ''' key and rule.
    ''' </summary>
    Public ReadOnly Property ServiceType_AllowRequestWithdrawal_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_AllowRequestWithdrawal")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView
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
    ''' Read-only mirror of the lookup's SLABased flag, with the usual False for the designer and
    ''' for a missing lookup.
    ''' </summary>
    <VSEditor("tblServiceType", "SLABased")>
    Public ReadOnly Property ServiceType_SLABased() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            If webLK Is Nothing Then Return False
            Return webLK.SLABased
        End Get
    End Property


    Public ReadOnly Property ServiceType_SLABased_Label() As String
        Get
            Dim sLbl As String = ""
            If Me.UserGetLabelDsc("ServiceType_SLABased", sLbl) Then Return sLbl
            ' The fallback text is the field name itself, with no spaces added.
            Return XperiosLanguage.GetLanguageString("SLABased", "SLABased")
        End Get
    End Property

    Public ReadOnly Property ServiceType_SLABased_Visible() As Boolean
        Get
            ' Shown in every view mode unless the hook returns Hide or an unrecognised value.
            Select Case Me.UserCodeCheckVisibility("ServiceType_SLABased")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView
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
    ''' Nullable, so "no area" is represented as an empty value rather than a default Guid.
    ''' </summary>
    <VSEditor("tblServiceType", "Area")>
    Public ReadOnly Property ServiceType_Area() As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' Returning Nothing from a Nullable(Of Guid) getter gives an empty nullable, whose
            ' HasValue is False. The design-view visibility test relies on that.
            If webLK Is Nothing Then Return Nothing
            Return webLK.Area
        End Get
    End Property


    Public ReadOnly Property ServiceType_Area_Label() As String
        Get
            Dim sLbl As String = ""
            If Me.UserGetLabelDsc("ServiceType_Area", sLbl) Then Return sLbl
            Return XperiosLanguage.GetLanguageString("Area", "Area")
        End Get
    End Property

    ''' <summary>
    ''' Design view hides this field whenever HasValue is False. Other views show it regardless.
    ''' </summary>
    Public ReadOnly Property ServiceType_Area_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Area")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView ' Design (blank) then hide
                            ' With no value, which includes no service type being selected, the
                            ' field is hidden in design view.
                            If Not ServiceType_Area.HasValue Then Return False
                            Return True
                        Case Else ' Form or Readonly 
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable date mirrored from the lookup. The formatted and visibility properties both test
    ''' HasValue before using it.
    ''' </summary>
    <VSEditor("tblServiceType", "InvoiceFrom")>
    Public ReadOnly Property ServiceType_InvoiceFrom() As System.Nullable(Of Date)
        Get
            If Bootstrapper.IsDesignMode Then
                ' Visual Basic converts this string to a Date on return, so in the designer the
                ' property has a value and both the formatted text and design-view visibility
                ' treat it as filled.
                Return "01-Jan-2000"
            End If
            Dim webLK As LKServiceTypeViewModel = ServiceType_ServiceTypeLK
            ' No lookup gives an empty nullable, which the formatted property shows as "" and
            ' design view hides.
            If webLK Is Nothing Then Return Nothing
            Return webLK.InvoiceFrom
        End Get
    End Property


    Public ReadOnly Property ServiceType_InvoiceFrom_Formatted() As String
        Get
            ' sDisplayValue is returned only when the user formatter returns True. Otherwise the
            ' built-in date pattern below is used.
            Dim sDisplayValue As String = ""
            If Me.UserGetFormattedValue("ServiceType_InvoiceFrom", sDisplayValue) Then Return sDisplayValue
            ' The pattern is a two-digit day, an abbreviated month name and a two-digit year. The
            ' month name comes from the UI culture, so it follows the user's display language. A
            ' user formatter, when it returns True, wins over this.
            If ServiceType_InvoiceFrom.HasValue Then Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ServiceType_InvoiceFrom)
            ' An empty date displays as empty text, so the view never has to format a missing
            ' value.
            Return ""
        End Get
    End Property


    Public ReadOnly Property ServiceType_InvoiceFrom_Label() As String
        Get
            Dim sLbl As String = ""
            If Me.UserGetLabelDsc("ServiceType_InvoiceFrom", sLbl) Then Return sLbl
            ' With no user label and no translation, "Invoice From" is shown.
            Return XperiosLanguage.GetLanguageString("InvoiceFrom", "Invoice From")
        End Get
    End Property

    ''' <summary>
    ''' The hook decides first. Otherwise design view hides an empty date and every other view shows
    ''' the field.
    ''' </summary>
    Public ReadOnly Property ServiceType_InvoiceFrom_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_InvoiceFrom")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView ' Design (blank) then hide
                            ' With no value, which includes no service type being selected, the
                            ' field is hidden in design view.
                            If Not ServiceType_InvoiceFrom.HasValue Then Return False
                            Return True
                        Case Else ' Form or Readonly 
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Archive exposes only a label here. The hook key "ServiceType_Archive" serves both this label
    ''' and the visibility below.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Label() As String
        Get
            Dim sLbl As String = ""
            If Me.UserGetLabelDsc("ServiceType_Archive", sLbl) Then Return sLbl
            ' The language key and the English fallback are both "Archive".
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' The field is shown in every view mode unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ServiceType_Archive_Visible() As Boolean
        Get
            Select Case Me.UserCodeCheckVisibility("ServiceType_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True
                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DesignView
                            Return True
                        Case Else
                            Return True
                    End Select
                Case Else
                    ' An unrecognised hook result hides the field, as in every other visibility
                    ' property in this file.
                    Return False
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The base handling runs first; the cases below only add refreshes for dependent visibility
    ''' flags. Both the matched names and the raised names are plain strings, so renaming any of
    ''' those properties needs the same change here, or the screen stops refreshing those fields
    ''' without any error.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of T)(PropertyName As String, OldValue As T, Optional SetModified As Boolean = True)
        ' SetModified is passed through untouched, so how a change marks the record as modified is
        ' left to the base implementation.
        MyBase.PropertyModified(Of T)(PropertyName, OldValue, SetModified)
        ' Only these two property names add notifications. Every other name ends after the base
        ' call.
        Select Case PropertyName
            ' Ticking or clearing the service type refreshes all six dependent flags, including
            ' section and level.
            Case "ServiceType_IsChecked"
                RaisePropertyChanged("ActivitySection_Visible")
                RaisePropertyChanged("ActivityLevel_Visible")
                RaisePropertyChanged("ActivityPlan_Visible")
                RaisePropertyChanged("Audition_Visible")
                RaisePropertyChanged("ExamSession_Visible")
                ' Each raised name must match an existing property name exactly, or a bound view
                ' will not re-read that flag.
                RaisePropertyChanged("EventID_Visible")
            ' A different service type refreshes only plan, audition, exam session and event.
            ' Section and level visibility are not re-read on this change.
            Case "ServiceType"
                ' These four are raised on both a checkbox change and a service type change, so
                ' they refresh in either case.
                RaisePropertyChanged("ActivityPlan_Visible")
                RaisePropertyChanged("Audition_Visible")
                RaisePropertyChanged("ExamSession_Visible")
                RaisePropertyChanged("EventID_Visible")
        End Select
    End Sub

#End Region

End Class
