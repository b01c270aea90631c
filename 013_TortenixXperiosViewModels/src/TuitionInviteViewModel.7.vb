' Exposes read-only display properties for the activity rate linked to a tuition invite: raw
' values read from TuitionActivityRate_ActivityRateLK, or fixed sample values when
' Bootstrapper.IsDesignMode is set, plus formatted text, captions and visibility flags built on
' top of them. Each derived property first calls a User* method keyed by a property name. The
' built-in fallback runs only when that call returns False (formatted text and labels) or reports
' Notspecified (visibility). The built-in fallbacks are the letter-code decoding, the
' language-string lookup and the view-mode rules. All members are getters that recompute on every
' read, share only ViewMode and the linked rate object, and need no particular call order.
Imports Tortenix.Xperios.Core

Partial Public Class TuitionInviteViewModel
    Inherits ListModifyItemBaseViewModel

    ''' <summary>
    ''' The activity rate charge basis
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateChargeBasis_Formatted As String
        Get
            ' s starts empty and is handed to UserGetFormattedValue; when that call returns True,
            ' whatever s holds afterwards is returned as is and the code table below is skipped
            ' entirely.
            Dim s As String = ""

            ' NameOf yields the literal text "TuitionActivityRate_ActivityRateChargeBasis", so the
            ' key passed to the formatting call follows the property if it is renamed.
            If UserGetFormattedValue(NameOf(TuitionActivityRate_ActivityRateChargeBasis), s) = False Then
                ' Decodes the single-letter charge basis into display text, e.g. "S" becomes
                ' "Charge per Session" and "Y" becomes "Charge per Year/Provision".
                Select Case TuitionActivityRate_ActivityRateChargeBasis
                    ' VB string comparison treats Nothing and "" as equal, so this branch catches
                    ' both a missing rate and an empty code.
                    Case Nothing
                        s = ""
                    Case "H"
                        s = "Charge per Hour"
                    Case "M"
                        s = "Monthly"
                    Case "P"
                        s = "Provision"
                    Case "S"
                        s = "Charge per Session"
                    Case "T"
                        s = "Charge per Term"
                    Case "Y"
                        s = "Charge per Year/Provision"
                    ' Any code not listed, including a lower-case letter under binary comparison,
                    ' yields an empty string rather than echoing the raw code back.
                    Case Else
                        s = ""
                End Select
            End If
            ' The result is never Nothing: every path leaves s as a string, at worst "".
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Returns the label dsc for 'Tuition: Activity Rate: ActivityRateChargeBasis'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateChargeBasis_Label As String
        Get
            ' Same pattern as the formatted value: the label call may supply the caption,
            ' otherwise the language lookup below does.
            Dim s As String = ""

            ' The label key is the property name, while the language key below is the shorter
            ' column name "ActivityRateChargeBasis"; the two lookups use different key spaces.
            If UserGetLabelDsc(NameOf(TuitionActivityRate_ActivityRateChargeBasis), s) = False Then
                ' Passes a resource key together with English fallback text, so a caption is
                ' produced even where no entry exists for the key.
                s = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ActivityRateChargeBasis'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateChargeBasis_Visible As Boolean
        Get
            ' Visibility is decided in two tiers: an explicit Hide or Show from
            ' UserCodeCheckVisibility wins outright, and only Notspecified falls through to the
            ' view-mode rule.
            Dim visibility = UserCodeCheckVisibility(NameOf(TuitionActivityRate_ActivityRateChargeBasis))
            ' Each enum member is tested explicitly so that any unrecognised member lands in Case
            ' Else and hides the field.
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' With no explicit instruction, the field's own value decides, but only while the
                ' view is in display mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' In display mode an empty charge basis hides the field; because Nothing =
                        ' "" is True in VB, a rate that is not linked at all also hides it.
                        Case ViewModeEnum.DisplayMode
                            If Me.TuitionActivityRate_ActivityRateChargeBasis = "" Then
                                Return False
                            End If
                        ' Every other view mode shows the field even when empty, so a user can
                        ' still see it while working on the record.
                        Case Else
                            Return True
                    End Select
                    ' Reached only in display mode with a non-empty code, e.g. "M", which keeps
                    ' the field visible.
                    Return True
                ' Covers any enum member other than Hide, Show and Notspecified; such values hide
                ' the field.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ActivityRateChargeBasis-HourlyRate'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateChargeBasis_HourlyRate_Visible As Boolean
        Get
            ' The key is a literal string built from the field name plus the option suffix, so the
            ' compiler does not check it and renaming the field does not change it.
            Dim visibility = UserCodeCheckVisibility("TuitionActivityRate_ActivityRateChargeBasis_HourlyRate")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                ' Unlike the field-level flag, this option flag ignores ViewMode and the current
                ' value: without an explicit Hide it is visible in every mode.
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' An unrecognised visibility value hides this option.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ActivityRateChargeBasis-Monthly'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateChargeBasis_Monthly_Visible As Boolean
        Get
            ' Key for the "M" (Monthly) option of the charge basis; same two-tier resolution as
            ' the other option flags.
            Dim visibility = UserCodeCheckVisibility("TuitionActivityRate_ActivityRateChargeBasis_Monthly")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' No display-mode test here, so the Monthly option stays visible even when the
                    ' current basis is a different code.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ActivityRateChargeBasis-Provision'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateChargeBasis_Provision_Visible As Boolean
        Get
            ' Key for the "P" (Provision) option, again a literal string rather than NameOf.
            Dim visibility = UserCodeCheckVisibility("TuitionActivityRate_ActivityRateChargeBasis_Provision")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified defaults to visible.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ActivityRateChargeBasis-SessionRate'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateChargeBasis_SessionRate_Visible As Boolean
        Get
            ' Key for the "S" (Session) option; only an explicit Hide from UserCodeCheckVisibility
            ' removes it.
            Dim visibility = UserCodeCheckVisibility("TuitionActivityRate_ActivityRateChargeBasis_SessionRate")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Defaults to visible when nothing is specified.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ActivityRateChargeBasis-TermRate'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateChargeBasis_TermRate_Visible As Boolean
        Get
            ' Key for the "T" (Term) option of the charge basis.
            Dim visibility = UserCodeCheckVisibility("TuitionActivityRate_ActivityRateChargeBasis_TermRate")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visible by default regardless of ViewMode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ActivityRateChargeBasis-YearRate'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityRateChargeBasis_YearRate_Visible As Boolean
        Get
            ' Key for the "Y" option, whose text in the code table is "Charge per Year/Provision".
            Dim visibility = UserCodeCheckVisibility("TuitionActivityRate_ActivityRateChargeBasis_YearRate")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visible by default; an unknown enum value still hides it via Case Else.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The activity plan type
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property TuitionActivityRate_ActivityPlanType As String
        Get
            ' Design mode returns "C", so the formatted property shows "Classroom Lesson" and the
            ' display-mode visibility check sees a non-empty value.
            If Bootstrapper.IsDesignMode = True Then
                Return "C"
            Else
                ' The null-conditional access returns Nothing when no rate is linked, which the
                ' formatted property maps to "" and the visibility rule treats as empty.
                Return TuitionActivityRate_ActivityRateLK?.ActivityPlanType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter plan type into readable text, unless UserGetFormattedValue supplies the
    ''' text first.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityPlanType_Formatted As String
        Get
            ' Starts empty so that a declined formatting call followed by an unknown code still
            ' returns "".
            Dim s As String = ""

            ' The key is the raw property's name, so one formatting call can serve any field by
            ' name.
            If UserGetFormattedValue(NameOf(TuitionActivityRate_ActivityPlanType), s) = False Then
                ' Worked example: "G" gives "Group Lesson" and "I" gives "Individual Lesson"; the
                ' comparison is an exact string match against each single letter.
                Select Case TuitionActivityRate_ActivityPlanType
                    ' Matches both Nothing and "" under VB string equality, so an unlinked rate
                    ' formats as an empty string.
                    Case Nothing
                        s = ""
                    Case "C"
                        s = "Classroom Lesson"
                    Case "F"
                        s = "First Period"
                    Case "G"
                        s = "Group Lesson"
                    Case "I"
                        s = "Individual Lesson"
                    Case "M"
                        s = "Misc"
                    Case "S"
                        s = "Shared Lesson"
                    ' "U" is a real code with its own text, "Undefined", distinct from an unknown
                    ' code, which yields "".
                    Case "U"
                        s = "Undefined"
                    ' Unlisted codes produce an empty string instead of the raw letter.
                    Case Else
                        s = ""
                End Select
            End If
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Returns the label dsc for 'Tuition: Activity Rate: ActivityPlanType'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityPlanType_Label As String
        Get
            ' Caption lookup with the same fallback order as the other labels: the label call
            ' first, then the language string.
            Dim s As String = ""

            ' If UserGetLabelDsc returns True, the value it left in s is used as the caption.
            If UserGetLabelDsc(NameOf(TuitionActivityRate_ActivityPlanType), s) = False Then
                ' Language key "ActivityPlanType" with English fallback text "Activity Plan Type".
                s = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ActivityPlanType'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityPlanType_Visible As Boolean
        Get
            ' Same resolution as the other field flags: explicit Show or Hide wins, Notspecified
            ' defers to ViewMode.
            Dim visibility = UserCodeCheckVisibility(NameOf(TuitionActivityRate_ActivityPlanType))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only display mode inspects the value; editing modes always show the field.
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayMode
                            ' Hides an empty or missing plan type in display mode; in design mode
                            ' the sample "C" keeps it shown.
                            If Me.TuitionActivityRate_ActivityPlanType = "" Then
                                Return False
                            End If
                        Case Else
                            Return True
                    End Select
                    ' Display mode with a non-empty plan type ends here and shows the field.
                    Return True
                Case Else
                    ' Unrecognised visibility values hide the field.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ActivityPlanType-ClassroomLesson'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            ' Option key for "C" (Classroom Lesson); as a literal it is not tied to any member
            ' name.
            Dim visibility = UserCodeCheckVisibility("TuitionActivityRate_ActivityPlanType_ClassroomLesson")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Option flags default to visible and do not look at ViewMode or the current
                    ' plan type.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ActivityPlanType-FirstPeriod'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityPlanType_FirstPeriod_Visible As Boolean
        Get
            ' Option key for "F" (First Period).
            Dim visibility = UserCodeCheckVisibility("TuitionActivityRate_ActivityPlanType_FirstPeriod")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visible unless explicitly hidden.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ActivityPlanType-GroupLesson'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            ' Option key for "G" (Group Lesson).
            Dim visibility = UserCodeCheckVisibility("TuitionActivityRate_ActivityPlanType_GroupLesson")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified keeps the option visible.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ActivityPlanType-IndividualLesson'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            ' Option key for "I" (Individual Lesson).
            Dim visibility = UserCodeCheckVisibility("TuitionActivityRate_ActivityPlanType_IndividualLesson")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visible by default in every view mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ActivityPlanType-Misc'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityPlanType_Misc_Visible As Boolean
        Get
            ' Option key for "M", whose text in the plan-type table is "Misc".
            Dim visibility = UserCodeCheckVisibility("TuitionActivityRate_ActivityPlanType_Misc")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Defaults to visible.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ActivityPlanType-SharedLesson'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            ' Option key for "S" (Shared Lesson); note that "S" means Charge per Session in the
            ' charge-basis table, so letters are only meaningful per field.
            Dim visibility = UserCodeCheckVisibility("TuitionActivityRate_ActivityPlanType_SharedLesson")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visible unless explicitly hidden.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ActivityPlanType-Undefined'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ActivityPlanType_Undefined_Visible As Boolean
        Get
            ' Option key for "U" (Undefined); it is governed like any other option and is shown by
            ' default.
            Dim visibility = UserCodeCheckVisibility("TuitionActivityRate_ActivityPlanType_Undefined")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Defaults to visible.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The duration
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")>
    Public ReadOnly Property TuitionActivityRate_Duration As Integer
        Get
            ' Design mode returns 1, so a designer preview shows a non-zero duration and the field
            ' stays visible in display mode.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Otherwise the duration comes from the linked rate object through
                ' null-conditional access.
                Return TuitionActivityRate_ActivityRateLK?.Duration
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label dsc for 'Tuition: Activity Rate: Duration'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_Duration_Label As String
        Get
            ' Caption for the duration field; no formatted counterpart is defined here, so the
            ' integer is shown as is.
            Dim s As String = ""

            ' Label call first; when it returns False, the language lookup supplies the caption.
            If UserGetLabelDsc(NameOf(TuitionActivityRate_Duration), s) = False Then
                ' Here the language key and the English fallback are the same word, "Duration".
                s = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: Duration'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_Duration_Visible As Boolean
        Get
            ' Two-tier resolution: explicit Show or Hide first, then the view-mode rule.
            Dim visibility = UserCodeCheckVisibility(NameOf(TuitionActivityRate_Duration))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayMode
                            ' In display mode a zero duration counts as empty and hides the field,
                            ' e.g. 0 is hidden and 45 is shown; negative values are not zero and
                            ' stay visible.
                            If Me.TuitionActivityRate_Duration = 0 Then
                                Return False
                            End If
                        Case Else
                            ' Non-display modes show the field even when the duration is 0.
                            Return True
                    End Select
                    ' Reached for a non-zero duration in display mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The band time equiv type
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property TuitionActivityRate_BandTimeEquivType As Boolean
        Get
            ' Design mode returns False for this Boolean, which the visibility rule below does not
            ' use to hide the field.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' Reads the flag from the linked rate object when not in design mode.
                Return TuitionActivityRate_ActivityRateLK?.BandTimeEquivType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label dsc for 'Tuition: Activity Rate: BandTimeEquivType'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_BandTimeEquivType_Label As String
        Get
            ' Caption for the BandTimeEquivType flag; there is no formatted text, the Boolean is
            ' bound directly.
            Dim s As String = ""

            ' The label call may replace the caption; otherwise the language lookup runs.
            If UserGetLabelDsc(NameOf(TuitionActivityRate_BandTimeEquivType), s) = False Then
                ' Language key "BandTimeEquivType" with fallback "Band Time Equiv Type".
                s = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: BandTimeEquivType'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_BandTimeEquivType_Visible As Boolean
        Get
            ' Flag visibility follows the same Hide/Show precedence as the other fields.
            Dim visibility = UserCodeCheckVisibility(NameOf(TuitionActivityRate_BandTimeEquivType))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' The display-mode branch is empty, so control falls through to the Return
                        ' True below; a False value does not hide this field, unlike a zero number
                        ' or an empty code.
                        Case ViewModeEnum.DisplayMode
                        Case Else
                            Return True
                    End Select
                    ' Both display mode and the fall-through end here, so Notspecified always
                    ' means visible for this Boolean field.
                    Return True
                Case Else
                    ' Unknown visibility values hide the field.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The contact time equiv
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property TuitionActivityRate_ContactTimeEquiv As Single
        Get
            ' Design mode returns 1, giving the formatted property the text "1" and keeping the
            ' field visible in display mode.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' The Single value comes from the linked rate object.
                Return TuitionActivityRate_ActivityRateLK?.ContactTimeEquiv
            End If
        End Get
    End Property

    ''' <summary>
    ''' Renders the contact-time equivalent as text unless UserGetFormattedValue supplies it.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ContactTimeEquiv_Formatted As String
        Get
            Dim s As String = ""

            ' Key is the raw property name, matching the key used by the visibility check.
            If UserGetFormattedValue(NameOf(TuitionActivityRate_ContactTimeEquiv), s) = False Then
                ' Interpolation uses the current culture and no fixed decimal places, so 1.5
                ' renders as "1.5" or "1,5" depending on culture and 2 renders as "2".
                s = $"{TuitionActivityRate_ContactTimeEquiv}"
            End If
            ' Returns the formatted-value call's text or the interpolated value; never Nothing.
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Returns the label dsc for 'Tuition: Activity Rate: ContactTimeEquiv'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ContactTimeEquiv_Label As String
        Get
            ' Caption lookup in the same two steps as the other labels.
            Dim s As String = ""

            If UserGetLabelDsc(NameOf(TuitionActivityRate_ContactTimeEquiv), s) = False Then
                ' Language key "ContactTimeEquiv" with fallback "Contact Time Equiv".
                s = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ContactTimeEquiv'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ContactTimeEquiv_Visible As Boolean
        Get
            ' Explicit Show or Hide decides first; Notspecified falls back to the value test.
            Dim visibility = UserCodeCheckVisibility(NameOf(TuitionActivityRate_ContactTimeEquiv))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayMode
                            ' Compares a Single with the Double literal 0.00, so only an exact
                            ' zero hides the field in display mode; a small value such as 0.001
                            ' stays visible.
                            If Me.TuitionActivityRate_ContactTimeEquiv = 0.00 Then
                                Return False
                            End If
                        Case Else
                            ' Editing modes show the field whatever its value.
                            Return True
                    End Select
                    ' Display mode with a non-zero value ends here.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The contact time band 1 pupils
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property TuitionActivityRate_ContactTimeBand1Pupils As Integer
        Get
            ' Design mode returns 1, a non-zero pupil count that keeps the field visible in
            ' display mode.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Pupil count for band 1, read from the linked rate object.
                Return TuitionActivityRate_ActivityRateLK?.ContactTimeBand1Pupils
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label dsc for 'Tuition: Activity Rate: ContactTimeBand1Pupils'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ContactTimeBand1Pupils_Label As String
        Get
            ' Caption for band 1 pupils; the fallback text below reads differently from the
            ' property name.
            Dim s As String = ""

            If UserGetLabelDsc(NameOf(TuitionActivityRate_ContactTimeBand1Pupils), s) = False Then
                ' Language key "ContactTimeBand1Pupils" but fallback caption "Pupil Number Band",
                ' so the default UI text does not mention band 1.
                s = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ContactTimeBand1Pupils'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ContactTimeBand1Pupils_Visible As Boolean
        Get
            ' Same visibility resolution as the other numeric fields.
            Dim visibility = UserCodeCheckVisibility(NameOf(TuitionActivityRate_ContactTimeBand1Pupils))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayMode
                            ' A pupil count of 0 hides the field in display mode; any other
                            ' integer shows it.
                            If Me.TuitionActivityRate_ContactTimeBand1Pupils = 0 Then
                                Return False
                            End If
                        Case Else
                            ' Outside display mode the field is always shown.
                            Return True
                    End Select
                    ' Display mode with a non-zero count.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The contact time band 1 duration
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property TuitionActivityRate_ContactTimeBand1Duration As Single
        Get
            ' Design mode returns 1, which the formatted property renders as "1".
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Band 1 duration as a Single from the linked rate object.
                Return TuitionActivityRate_ActivityRateLK?.ContactTimeBand1Duration
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formats the band 1 duration as text unless UserGetFormattedValue supplies it.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ContactTimeBand1Duration_Formatted As String
        Get
            Dim s As String = ""

            If UserGetFormattedValue(NameOf(TuitionActivityRate_ContactTimeBand1Duration), s) = False Then
                ' Culture-dependent rendering with no rounding, e.g. 0.75 shows as "0.75" in an
                ' English culture.
                s = $"{TuitionActivityRate_ContactTimeBand1Duration}"
            End If
            ' Returns either the formatted-value call's text or the interpolated number.
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Returns the label dsc for 'Tuition: Activity Rate: ContactTimeBand1Duration'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ContactTimeBand1Duration_Label As String
        Get
            ' Caption lookup in the usual two steps.
            Dim s As String = ""

            If UserGetLabelDsc(NameOf(TuitionActivityRate_ContactTimeBand1Duration), s) = False Then
                ' Language key "ContactTimeBand1Duration" with fallback "Band 1 Duration".
                s = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ContactTimeBand1Duration'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ContactTimeBand1Duration_Visible As Boolean
        Get
            ' Explicit Show or Hide first, then the display-mode zero test.
            Dim visibility = UserCodeCheckVisibility(NameOf(TuitionActivityRate_ContactTimeBand1Duration))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayMode
                            ' Exact comparison with zero; a Single of 0 hides the field in display
                            ' mode, any non-zero value shows it.
                            If Me.TuitionActivityRate_ContactTimeBand1Duration = 0.00 Then
                                Return False
                            End If
                        Case Else
                            ' Editing modes show the field regardless of value.
                            Return True
                    End Select
                    ' Non-zero band 1 duration in display mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The contact time band 2 duration
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property TuitionActivityRate_ContactTimeBand2Duration As Single
        Get
            ' Design mode returns 1 for band 2 as well.
            If Bootstrapper.IsDesignMode = True Then
                Return 1
            Else
                ' Band 2 duration as a Single from the linked rate object.
                Return TuitionActivityRate_ActivityRateLK?.ContactTimeBand2Duration
            End If
        End Get
    End Property

    ''' <summary>
    ''' Formatted band 2 duration, built the same way as band 1.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ContactTimeBand2Duration_Formatted As String
        Get
            Dim s As String = ""

            If UserGetFormattedValue(NameOf(TuitionActivityRate_ContactTimeBand2Duration), s) = False Then
                ' Same culture-dependent interpolation as band 1, e.g. 1.25 shows as "1.25" or
                ' "1,25".
                s = $"{TuitionActivityRate_ContactTimeBand2Duration}"
            End If
            ' Never Nothing; at worst the text of the number.
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Returns the label dsc for 'Tuition: Activity Rate: ContactTimeBand2Duration'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ContactTimeBand2Duration_Label As String
        Get
            ' Caption for band 2 duration.
            Dim s As String = ""

            If UserGetLabelDsc(NameOf(TuitionActivityRate_ContactTimeBand2Duration), s) = False Then
                ' Language key "ContactTimeBand2Duration" with fallback "Band 2 Duration".
                s = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: ContactTimeBand2Duration'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_ContactTimeBand2Duration_Visible As Boolean
        Get
            ' Same two-tier resolution as band 1.
            Dim visibility = UserCodeCheckVisibility(NameOf(TuitionActivityRate_ContactTimeBand2Duration))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayMode
                            ' A zero band 2 duration hides the field in display mode; band 1 and
                            ' band 2 are judged independently.
                            If Me.TuitionActivityRate_ContactTimeBand2Duration = 0.00 Then
                                Return False
                            End If
                        Case Else
                            ' Shown in every non-display mode.
                            Return True
                    End Select
                    ' Non-zero band 2 duration in display mode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The offer installments
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property TuitionActivityRate_OfferInstallments As Boolean
        Get
            ' Design mode returns False for the installment flag.
            If Bootstrapper.IsDesignMode = True Then
                Return False
            Else
                ' Reads the installment flag from the linked rate object.
                Return TuitionActivityRate_ActivityRateLK?.OfferInstallments
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the label dsc for 'Tuition: Activity Rate: OfferInstallments'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_OfferInstallments_Label As String
        Get
            ' Caption for the installment flag; the flag itself has no formatted text.
            Dim s As String = ""

            ' Label call first, then the language lookup.
            If UserGetLabelDsc(NameOf(TuitionActivityRate_OfferInstallments), s) = False Then
                ' Language key "OfferInstallments" with fallback "Offer Installments".
                s = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: OfferInstallments'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_OfferInstallments_Visible As Boolean
        Get
            ' Boolean field with the same Hide/Show precedence as the others.
            Dim visibility = UserCodeCheckVisibility(NameOf(TuitionActivityRate_OfferInstallments))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Empty display-mode branch: control falls through to Return True, so
                        ' False does not hide the flag.
                        Case ViewModeEnum.DisplayMode
                        Case Else
                            Return True
                    End Select
                    ' Every Notspecified case ends visible for this flag.
                    Return True
                Case Else
                    ' Unknown visibility values hide the flag.
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The free periods
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public ReadOnly Property TuitionActivityRate_FreePeriods As String
        Get
            ' Design mode returns "A", which the formatted property shows as "Academic Year".
            If Bootstrapper.IsDesignMode = True Then
                Return "A"
            Else
                ' The null-conditional read yields Nothing when no rate is linked, shown as "" and
                ' treated as empty by the visibility rule.
                Return TuitionActivityRate_ActivityRateLK?.FreePeriods
            End If
        End Get
    End Property

    ''' <summary>
    ''' Decodes the free-periods code into text unless UserGetFormattedValue supplies it.
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_FreePeriods_Formatted As String
        Get
            ' Starts empty so declined formatting and an unknown code both return "".
            Dim s As String = ""

            ' Key is the raw property name, shared with the label and visibility calls.
            If UserGetFormattedValue(NameOf(TuitionActivityRate_FreePeriods), s) = False Then
                ' Worked example: "T" gives "Term", "Y" gives "Year" and "N" gives "None"; "N" is
                ' a real code, unlike an unknown letter, which yields "".
                Select Case TuitionActivityRate_FreePeriods
                    ' Catches both Nothing and "" under VB string equality.
                    Case Nothing
                        s = ""
                    Case "A"
                        s = "Academic Year"
                    Case "N"
                        s = "None"
                    Case "T"
                        s = "Term"
                    Case "Y"
                        s = "Year"
                    ' Unlisted codes produce an empty string.
                    Case Else
                        s = ""
                End Select
            End If
            ' Returns the decoded text or "".
            Return s
        End Get
    End Property

    ''' <summary>
    ''' Returns the label dsc for 'Tuition: Activity Rate: FreePeriods'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_FreePeriods_Label As String
        Get
            ' Caption lookup for free periods.
            Dim s As String = ""

            ' If the label call returns True, its caption is used as is.
            If UserGetLabelDsc(NameOf(TuitionActivityRate_FreePeriods), s) = False Then
                ' Language key "FreePeriods" with fallback "Free Periods".
                s = XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            End If

            Return s
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: FreePeriods'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_FreePeriods_Visible As Boolean
        Get
            ' Field flag: explicit Show or Hide first, then the view-mode rule.
            Dim visibility = UserCodeCheckVisibility(NameOf(TuitionActivityRate_FreePeriods))
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.DisplayMode
                            ' An empty or missing code hides the field in display mode, while the
                            ' code "N" is not empty and keeps it shown with the text "None".
                            If Me.TuitionActivityRate_FreePeriods = "" Then
                                Return False
                            End If
                        Case Else
                            ' Editing modes always show the field.
                            Return True
                    End Select
                    ' Display mode with a non-empty free-periods code.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: FreePeriods-AcademicYear'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_FreePeriods_AcademicYear_Visible As Boolean
        Get
            ' Option key for "A" (Academic Year), a literal string not checked against any member
            ' name.
            Dim visibility = UserCodeCheckVisibility("TuitionActivityRate_FreePeriods_AcademicYear")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Option flags default to visible and ignore ViewMode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: FreePeriods-None'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_FreePeriods_None_Visible As Boolean
        Get
            ' Option key for "N" (None).
            Dim visibility = UserCodeCheckVisibility("TuitionActivityRate_FreePeriods_None")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Visible unless explicitly hidden.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The visible state of 'Tuition: Activity Rate: FreePeriods-Term'
    ''' </summary>
    Public ReadOnly Property TuitionActivityRate_FreePeriods_Term_Visible As Boolean
        Get
            ' Option key for "T" (Term).
            Dim visibility = UserCodeCheckVisibility("TuitionActivityRate_FreePeriods_Term")
            Select Case visibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Defaults to visible; only an explicit Hide or an unrecognised enum value
                    ' removes this option.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

End Class
