' Exposes fields of the linked tuition applicant record to the view as read-only properties, most
' fields paired with a translated label, a visibility flag and, for dates, a formatted string.
' Value getters read through TuitionApplicant_TuitionApplicantLK on every access and return
' Nothing when that link is Nothing, or fixed values while Bootstrapper.IsDesignMode is set.
' Label, format and visibility getters first consult hooks reached through Me (UserGetLabelDsc,
' UserGetFormattedValue, UserCodeCheckVisibility), keyed by the full property name as a literal
' string, and fall back to a built-in default only when the hook does not decide. Desktop
' visibility defaults call the value getters, so a field's Visible result follows its current
' value.
Option Explicit On
Option Strict On
Imports Tortenix.Xperios.Core
Partial Public Class RemissionEvidenceViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' Returns the Label (Translated language string) for TuitionApplicant_ActivityPlanType
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Label() As String
        Get
            ' ret_val starts empty and is passed to the label hook; when the hook reports True,
            ' whatever ret_val holds after the call is returned as it stands, even if it is still
            ' empty.
            Dim ret_val = ""
            ' Without an override the label comes from the language table under the short key
            ' ActivityPlanType, with the English text as the fallback; the language key drops the
            ' TuitionApplicant_ prefix that the hook key keeps, so the two lookups use different
            ' names.
            If Me.UserGetLabelDsc("TuitionApplicant_ActivityPlanType", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            ' Returns either the hook's text or the language-table text, never a mix of the two.
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_ActivityPlanType should be visible 
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Visible() As Boolean
        Get
            ' The hook key is a literal string, not derived from the property, so renaming the
            ' property leaves any hook entry keyed on the old name in place.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType")
                ' An explicit Hide from the hook wins over any value-based default below.
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' With no explicit choice, desktop views show the field only when it has a value,
                ' and every other view mode shows it regardless.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Desktop Then
                        ' VB string comparison treats Nothing as equal to "", so a missing link
                        ' (value Nothing) and an empty plan type both hide the field on Desktop;
                        ' example: Desktop, link Nothing, result False.
                        If TuitionApplicant_ActivityPlanType = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled ones hides the field instead of
                ' showing it.
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_ActivityPlanType_ClassroomLesson should be visible.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_ClassroomLesson_Visible() As Boolean
        Get
            ' Unlike the field-level getters, this option-level check ignores both the view mode
            ' and the current value; with no explicit hook choice the option is shown.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_ClassroomLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' Notspecified resolves straight to True here, so only an explicit Hide from the
                ' hook removes the ClassroomLesson option.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_ActivityPlanType_GroupLesson should be visible.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_GroupLesson_Visible() As Boolean
        Get
            ' Same resolution as the ClassroomLesson option: Hide and unknown enum values give
            ' False, Show and Notspecified give True.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_GroupLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                ' No Desktop value check applies, so the GroupLesson option stays visible even
                ' when TuitionApplicant_ActivityPlanType is empty.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_ActivityPlanType_IndividualLesson should be visible.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_IndividualLesson_Visible() As Boolean
        Get
            ' The IndividualLesson option is resolved by the hook alone, with a default of
            ' visible.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_IndividualLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_ActivityPlanType_SharedLesson should be visible.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_SharedLesson_Visible() As Boolean
        Get
            ' The SharedLesson option follows the same hook-first, default-visible rule as its
            ' sibling options.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_SharedLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_ActivityPlanType_Undefined should be visible.
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ActivityPlanType_Undefined_Visible() As Boolean
        Get
            ' The Undefined option is also shown by default; hiding it requires an explicit Hide
            ' from the hook.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ActivityPlanType_Undefined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : Return True
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Change Request Date
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestDate")>
    Public ReadOnly Property TuitionApplicant_ChangeRequestDate() As Date?
        Get
            ' In the designer the getter returns a fixed date without touching the record; CDate
            ' parses the text using the current culture.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                ' The link is fetched again on each access rather than cached in this class, so
                ' every getter reflects the record currently linked.
                Dim lk = Me.TuitionApplicant_TuitionApplicantLK
                ' A missing link gives an empty Date?, which the Formatted getter turns into ""
                ' and the Desktop visibility check turns into hidden.
                If lk Is Nothing Then Return Nothing
                Return lk.ChangeRequestDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the Formatted Value of TuitionApplicant_ChangeRequestDate
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Formatted() As String
        Get
            ' The result stays "" unless the hook supplies text or a date is present.
            Dim ret_val = ""
            ' The hook may supply the display text; only when it reports False does the built-in
            ' date format apply.
            If Me.UserGetFormattedValue("TuitionApplicant_ChangeRequestDate", ret_val) = False Then
                ' Formats with CurrentUICulture, not CurrentCulture, so the abbreviated month name
                ' follows the UI language; the pattern gives a two-digit day, a month abbreviation
                ' and a two-digit year joined by hyphens, and an empty date leaves ret_val as "".
                If TuitionApplicant_ChangeRequestDate.HasValue Then ret_val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_ChangeRequestDate)
            End If
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns the Label (Translated language string) for TuitionApplicant_ChangeRequestDate
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Label() As String
        Get
            Dim ret_val = ""
            ' Falls back to the language key ChangeRequestDate with English default text when the
            ' hook gives no label.
            If Me.UserGetLabelDsc("TuitionApplicant_ChangeRequestDate", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("ChangeRequestDate", "Change Request Date")
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_ChangeRequestDate should be visible 
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ChangeRequestDate_Visible() As Boolean
        Get
            ' Visibility for the date follows the same order as the other fields: hook decision
            ' first, then the view-mode default.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ChangeRequestDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Desktop Then
                        ' Is Nothing on a Date? is True exactly when it holds no value, so on
                        ' Desktop the field hides when the link is missing or the date is unset.
                        If TuitionApplicant_ChangeRequestDate Is Nothing Then Return False
                        Return True
                    Else
                        ' Non-desktop view modes show the date even when it is empty.
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Change Request Information
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ChangeRequestInfo", MaxLength:=1000)>
    Public ReadOnly Property TuitionApplicant_ChangeRequestInfo() As String
        Get
            ' The designer sees a fixed descriptive string instead of reading the record.
            If Bootstrapper.IsDesignMode Then
                Return "(ChangeRequestInfo Value)"
            Else
                Dim lk = Me.TuitionApplicant_TuitionApplicantLK
                ' Returns Nothing rather than "" when there is no link; callers comparing with ""
                ' in VB treat both the same.
                If lk Is Nothing Then Return Nothing
                ' The text is passed through unchanged; the MaxLength given on the attribute is
                ' not enforced by this getter.
                Return lk.ChangeRequestInfo
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the Label (Translated language string) for TuitionApplicant_ChangeRequestInfo
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ChangeRequestInfo_Label() As String
        Get
            Dim ret_val = ""
            ' The language key ChangeRequestInfo, with English fallback text, supplies the label
            ' when no override exists.
            If Me.UserGetLabelDsc("TuitionApplicant_ChangeRequestInfo", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("ChangeRequestInfo", "Change Request Info")
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_ChangeRequestInfo should be visible 
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ChangeRequestInfo_Visible() As Boolean
        Get
            ' Hook-first visibility for the change request text, keyed by the full property name.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ChangeRequestInfo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Desktop Then
                        ' On Desktop an empty or Nothing text hides the field, because VB's =
                        ' treats Nothing as "".
                        If TuitionApplicant_ChangeRequestInfo = "" Then Return False
                        Return True
                    Else
                        Return True
                    End If
                ' Unhandled enum values hide the field.
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Transfered To
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedTo")>
    Public ReadOnly Property TuitionApplicant_TransferedTo() As Guid?
        Get
            ' The designer gets a fixed identifier from Guid.Parse instead of record data.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk = Me.TuitionApplicant_TuitionApplicantLK
                ' A missing link gives an empty Guid?, which the Visible getter below reads as no
                ' value.
                If lk Is Nothing Then Return Nothing
                ' The identifier is returned as stored on the linked record; no lookup of what it
                ' refers to happens here.
                Return lk.TransferedTo
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the Label (Translated language string) for TuitionApplicant_TransferedTo
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TransferedTo_Label() As String
        Get
            Dim ret_val = ""
            ' Label falls back to the language key TransferedTo, spelled as in the property name,
            ' with English default text.
            If Me.UserGetLabelDsc("TuitionApplicant_TransferedTo", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("TransferedTo", "Transfered To")
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_TransferedTo should be visible 
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TransferedTo_Visible() As Boolean
        Get
            ' Visibility for the transfer target follows the shared hook-then-default order.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_TransferedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Desktop Then
                        ' On Desktop the field hides when the Guid? has no value, whether from a
                        ' missing link or an unset column.
                        If TuitionApplicant_TransferedTo Is Nothing Then Return False
                        Return True
                    Else
                        ' Other view modes show the field even without a value.
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Transfered From
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "TransferedFrom")>
    Public ReadOnly Property TuitionApplicant_TransferedFrom() As Guid?
        Get
            ' Fixed design-time identifier, identical to the one used by the other Guid fields in
            ' this class.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk = Me.TuitionApplicant_TuitionApplicantLK
                ' No link means no value, so Desktop visibility and any consumer see the field as
                ' unset.
                If lk Is Nothing Then Return Nothing
                Return lk.TransferedFrom
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the Label (Translated language string) for TuitionApplicant_TransferedFrom
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TransferedFrom_Label() As String
        Get
            Dim ret_val = ""
            ' Label key TransferedFrom with English fallback, used only when the hook declines.
            If Me.UserGetLabelDsc("TuitionApplicant_TransferedFrom", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("TransferedFrom", "Transfered From")
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_TransferedFrom should be visible 
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_TransferedFrom_Visible() As Boolean
        Get
            ' Same resolution as TransferedTo: Hide, Show, or the Desktop value test.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_TransferedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Desktop Then
                        ' An empty Guid? hides the field on Desktop; example: link present but
                        ' TransferedFrom unset gives False.
                        If TuitionApplicant_TransferedFrom Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Academic Year
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AcademicYear")>
    Public ReadOnly Property TuitionApplicant_AcademicYear() As Guid?
        Get
            ' The designer gets the fixed identifier; at run time the academic year identifier
            ' comes from the linked record.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk = Me.TuitionApplicant_TuitionApplicantLK
                ' Returns an empty Guid? rather than throwing when the link is Nothing.
                If lk Is Nothing Then Return Nothing
                Return lk.AcademicYear
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the Label (Translated language string) for TuitionApplicant_AcademicYear
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_AcademicYear_Label() As String
        Get
            Dim ret_val = ""
            ' Language key AcademicYear supplies the label unless the hook overrides it.
            If Me.UserGetLabelDsc("TuitionApplicant_AcademicYear", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_AcademicYear should be visible 
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_AcademicYear_Visible() As Boolean
        Get
            ' Hook-first visibility for the academic year identifier.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Desktop Then
                        ' Desktop hides the field only when the Guid? has no value; any present
                        ' identifier shows it.
                        If TuitionApplicant_AcademicYear Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Accepted Date
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "AcceptedDate")>
    Public ReadOnly Property TuitionApplicant_AcceptedDate() As Date?
        Get
            ' In the designer the accepted date is the same fixed CDate value as the other date
            ' fields.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lk = Me.TuitionApplicant_TuitionApplicantLK
                ' A missing link yields an empty date, giving "" when formatted and hidden on
                ' Desktop.
                If lk Is Nothing Then Return Nothing
                Return lk.AcceptedDate
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the Formatted Value of TuitionApplicant_AcceptedDate
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_AcceptedDate_Formatted() As String
        Get
            Dim ret_val = ""
            ' The hook may supply the display text for the accepted date; otherwise the built-in
            ' pattern applies.
            If Me.UserGetFormattedValue("TuitionApplicant_AcceptedDate", ret_val) = False Then
                ' The getter is read twice, once for HasValue and once to format, so the link is
                ' fetched twice; the output uses the UI culture's month abbreviation.
                If TuitionApplicant_AcceptedDate.HasValue Then ret_val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_AcceptedDate)
            End If
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns the Label (Translated language string) for TuitionApplicant_AcceptedDate
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_AcceptedDate_Label() As String
        Get
            Dim ret_val = ""
            ' Label key AcceptedDate with English fallback.
            If Me.UserGetLabelDsc("TuitionApplicant_AcceptedDate", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("AcceptedDate", "Accepted Date")
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_AcceptedDate should be visible 
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_AcceptedDate_Visible() As Boolean
        Get
            ' Hook-first visibility for the accepted date.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_AcceptedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Desktop Then
                        ' Desktop visibility depends on the date having a value, not on its
                        ' formatted text, so a hook that formats an empty date still leaves the
                        ' field hidden.
                        If TuitionApplicant_AcceptedDate Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Progressed To
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedTo")>
    Public ReadOnly Property TuitionApplicant_ProgressedTo() As Guid?
        Get
            ' Fixed identifier in the designer; the run-time value is read from the linked record.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk = Me.TuitionApplicant_TuitionApplicantLK
                ' An empty Guid? signals both a missing link and an unset column; the two cases
                ' cannot be told apart from this getter.
                If lk Is Nothing Then Return Nothing
                Return lk.ProgressedTo
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the Label (Translated language string) for TuitionApplicant_ProgressedTo
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ProgressedTo_Label() As String
        Get
            Dim ret_val = ""
            ' Language key ProgressedTo with English fallback when the hook gives no label.
            If Me.UserGetLabelDsc("TuitionApplicant_ProgressedTo", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("ProgressedTo", "Progressed To")
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_ProgressedTo should be visible 
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ProgressedTo_Visible() As Boolean
        Get
            ' Visibility for the progression target follows the same hook-then-default rule.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ProgressedTo")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Desktop Then
                        ' On Desktop the field hides when no identifier is present.
                        If TuitionApplicant_ProgressedTo Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Progressed From
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedFrom")>
    Public ReadOnly Property TuitionApplicant_ProgressedFrom() As Guid?
        Get
            ' Fixed identifier in the designer for the progression source.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk = Me.TuitionApplicant_TuitionApplicantLK
                ' No link gives an empty Guid? instead of an exception.
                If lk Is Nothing Then Return Nothing
                Return lk.ProgressedFrom
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the Label (Translated language string) for TuitionApplicant_ProgressedFrom
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ProgressedFrom_Label() As String
        Get
            Dim ret_val = ""
            ' Language key ProgressedFrom supplies the label unless overridden.
            If Me.UserGetLabelDsc("TuitionApplicant_ProgressedFrom", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("ProgressedFrom", "Progressed From")
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_ProgressedFrom should be visible 
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ProgressedFrom_Visible() As Boolean
        Get
            ' Hook-first visibility for the progression source.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ProgressedFrom")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Desktop Then
                        ' Desktop hides the field without an identifier; other view modes show it
                        ' regardless.
                        If TuitionApplicant_ProgressedFrom Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Progressed Notification Date
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "ProgressedNotification")>
    Public ReadOnly Property TuitionApplicant_ProgressedNotification() As Date?
        Get
            ' The notification date uses the same fixed design-time value as the other date
            ' properties.
            If Bootstrapper.IsDesignMode Then
                Return CDate("01-Jan-2000")
            Else
                Dim lk = Me.TuitionApplicant_TuitionApplicantLK
                ' Missing link yields an empty date, so formatting returns "" and Desktop hides
                ' the field.
                If lk Is Nothing Then Return Nothing
                Return lk.ProgressedNotification
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the Formatted Value of TuitionApplicant_ProgressedNotification
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ProgressedNotification_Formatted() As String
        Get
            Dim ret_val = ""
            ' When the hook returns True its text is used as is, even if no date is present.
            If Me.UserGetFormattedValue("TuitionApplicant_ProgressedNotification", ret_val) = False Then
                ' Built-in format: two-digit day, UI-culture month abbreviation and two-digit
                ' year; with no date, ret_val stays "".
                If TuitionApplicant_ProgressedNotification.HasValue Then ret_val = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.TuitionApplicant_ProgressedNotification)
            End If
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns the Label (Translated language string) for TuitionApplicant_ProgressedNotification
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ProgressedNotification_Label() As String
        Get
            Dim ret_val = ""
            ' The language key ProgressedNotification has no "Date" suffix, unlike the property's
            ' summary text.
            If Me.UserGetLabelDsc("TuitionApplicant_ProgressedNotification", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("ProgressedNotification", "Progressed Notification")
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_ProgressedNotification should be visible 
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_ProgressedNotification_Visible() As Boolean
        Get
            ' Hook-first visibility for the notification date.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_ProgressedNotification")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Desktop Then
                        ' On Desktop an unset notification date hides the field.
                        If TuitionApplicant_ProgressedNotification Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Term 1 Invoice Line ID
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term1InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID() As Guid?
        Get
            ' Fixed identifier in the designer for the first term's invoice line.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk = Me.TuitionApplicant_TuitionApplicantLK
                ' Returns an empty Guid? when there is no link.
                If lk Is Nothing Then Return Nothing
                Return lk.Term1InvoiceLineID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the Label (Translated language string) for TuitionApplicant_Term1InvoiceLineID
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID_Label() As String
        Get
            Dim ret_val = ""
            ' Language key Term1InvoiceLineID with English fallback.
            If Me.UserGetLabelDsc("TuitionApplicant_Term1InvoiceLineID", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("Term1InvoiceLineID", "Term 1 Invoice Line ID")
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_Term1InvoiceLineID should be visible 
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term1InvoiceLineID_Visible() As Boolean
        Get
            ' Hook-first visibility for the first term's invoice line.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Term1InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Desktop Then
                        ' Desktop hides the field when no invoice line identifier is stored.
                        If TuitionApplicant_Term1InvoiceLineID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Term 2 Invoice Line ID
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term2InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID() As Guid?
        Get
            ' Term 2 follows the same design-time and link-read pattern as Term 1.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk = Me.TuitionApplicant_TuitionApplicantLK
                ' No link gives an empty Guid?.
                If lk Is Nothing Then Return Nothing
                Return lk.Term2InvoiceLineID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the Label (Translated language string) for TuitionApplicant_Term2InvoiceLineID
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID_Label() As String
        Get
            Dim ret_val = ""
            ' Language key Term2InvoiceLineID supplies the default label.
            If Me.UserGetLabelDsc("TuitionApplicant_Term2InvoiceLineID", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("Term2InvoiceLineID", "Term 2 Invoice Line ID")
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_Term2InvoiceLineID should be visible 
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term2InvoiceLineID_Visible() As Boolean
        Get
            ' Hook-first visibility for the second term's invoice line.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Term2InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Desktop Then
                        ' Desktop hides the field without an identifier.
                        If TuitionApplicant_Term2InvoiceLineID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Term 3 Invoice Line ID
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term3InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID() As Guid?
        Get
            ' Fixed identifier in the designer for Term 3.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk = Me.TuitionApplicant_TuitionApplicantLK
                ' Empty Guid? when the link is missing.
                If lk Is Nothing Then Return Nothing
                Return lk.Term3InvoiceLineID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the Label (Translated language string) for TuitionApplicant_Term3InvoiceLineID
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID_Label() As String
        Get
            Dim ret_val = ""
            ' Language key Term3InvoiceLineID with English fallback.
            If Me.UserGetLabelDsc("TuitionApplicant_Term3InvoiceLineID", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("Term3InvoiceLineID", "Term 3 Invoice Line ID")
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_Term3InvoiceLineID should be visible 
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term3InvoiceLineID_Visible() As Boolean
        Get
            ' Hook-first visibility for the third term's invoice line.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Term3InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Desktop Then
                        ' Desktop hides the field when no identifier is present.
                        If TuitionApplicant_Term3InvoiceLineID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Term 4 Invoice Line ID
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term4InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID() As Guid?
        Get
            ' Term 4 uses the shared design-time identifier.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk = Me.TuitionApplicant_TuitionApplicantLK
                ' Missing link yields an empty Guid?.
                If lk Is Nothing Then Return Nothing
                Return lk.Term4InvoiceLineID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the Label (Translated language string) for TuitionApplicant_Term4InvoiceLineID
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID_Label() As String
        Get
            Dim ret_val = ""
            ' Language key Term4InvoiceLineID with English fallback.
            If Me.UserGetLabelDsc("TuitionApplicant_Term4InvoiceLineID", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("Term4InvoiceLineID", "Term 4 Invoice Line ID")
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_Term4InvoiceLineID should be visible 
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term4InvoiceLineID_Visible() As Boolean
        Get
            ' Hook-first visibility for the fourth term's invoice line.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Term4InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Desktop Then
                        ' On Desktop an unset identifier hides the field.
                        If TuitionApplicant_Term4InvoiceLineID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Term 5 Invoice Line ID
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term5InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID() As Guid?
        Get
            ' Term 5 uses the shared design-time identifier.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk = Me.TuitionApplicant_TuitionApplicantLK
                ' Empty Guid? when the link is Nothing.
                If lk Is Nothing Then Return Nothing
                Return lk.Term5InvoiceLineID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the Label (Translated language string) for TuitionApplicant_Term5InvoiceLineID
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID_Label() As String
        Get
            Dim ret_val = ""
            ' Language key Term5InvoiceLineID with English fallback.
            If Me.UserGetLabelDsc("TuitionApplicant_Term5InvoiceLineID", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("Term5InvoiceLineID", "Term 5 Invoice Line ID")
            Return ret_val
        End Get
    End Property
    ''' <summary>
    ''' Returns true if TuitionApplicant_Term5InvoiceLineID should be visible 
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term5InvoiceLineID_Visible() As Boolean
        Get
            ' Hook-first visibility for the fifth term's invoice line.
            Select Case Me.UserCodeCheckVisibility("TuitionApplicant_Term5InvoiceLineID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Desktop Then
                        ' Desktop hides the field without an identifier; other view modes show it.
                        If TuitionApplicant_Term5InvoiceLineID Is Nothing Then Return False
                        Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Term 6 Invoice Line ID
    ''' </summary>
    <VSEditor("tblTuitionApplicant", "Term6InvoiceLineID")>
    Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID() As Guid?
        Get
            ' Term 6 uses the shared design-time identifier.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                Dim lk = Me.TuitionApplicant_TuitionApplicantLK
                ' Empty Guid? when there is no link.
                If lk Is Nothing Then Return Nothing
                ' The identifier is returned as stored on the linked record.
                Return lk.Term6InvoiceLineID
            End If
        End Get
    End Property
    ''' <summary>
    ''' Returns the Label (Translated language string) for TuitionApplicant_Term6InvoiceLineID
    ''' </summary>
    Public ReadOnly Property TuitionApplicant_Term6InvoiceLineID_Label() As String
        Get
            ' ret_val starts empty and is returned unchanged if the hook reports True without
            ' filling it.
            Dim ret_val = ""
            ' Language key Term6InvoiceLineID supplies the label when the hook declines.
            If Me.UserGetLabelDsc("TuitionApplicant_Term6InvoiceLineID", ret_val) = False Then ret_val = XperiosLanguage.GetLanguageString("Term6InvoiceLineID", "Term 6 Invoice Line ID")
            Return ret_val
        End Get
    End Property

End Class
