' Exposes read-only display properties for the activity rate record linked to a booking line, each
' read through ActivityRate_ActivityRateLK, with fixed sample values returned instead while
' Bootstrapper.IsDesignMode is set. Companion properties sit around each value: _Formatted turns a
' stored code or number into display text, _Label yields a caption, _Visible decides whether the
' field is shown, and per-option _Visible flags cover individual code choices. Every companion
' first asks an override hook (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility)
' keyed by a property-name string, and falls back to built-in logic only when the hook gives no
' answer. For text and numeric fields the visibility fallback hides empty or zero values, but only
' while ViewMode is the view-only mode.
Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports SkiaSharp

Partial Public Class BookingLineViewModel

    ''' <summary>
    ''' Per-option flag decided by the override hook alone: Hide gives False, while Show and
    ''' Notspecified both give True. With no user rule the option is therefore visible. The string
    ''' key is this property's name without the _Visible suffix, and it must stay in step with the
    ''' property name for the hook to match it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_DirectTuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
                ' Any enum value beyond the three named ones falls here, so an unrecognised
                ' visibility answer hides the option instead of showing it.
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule as the other activity-rate-type options; nothing here reads the record's
    ''' own data.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_GroupMembershipCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_GroupMembershipCharge")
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
    ''' Hook-only option flag; with no user rule it returns True.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_HireCharge")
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
    ''' Hook-only option flag; its key differs from the DirectTuitionCharge one by a single word, so
    ''' renaming one must not touch the other's string.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_IndirectTuitionCharge")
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
    ''' Last of the activity-rate-type option flags, following the same Hide/Show/Notspecified
    ''' mapping.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Workshop_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_Workshop")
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
    ''' The attribute ties this property to the ActivityRateChargeBasis column of tblActivityRate
    ''' with a one-character limit, matching the single-letter codes decoded by the _Formatted
    ''' property below.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis As String
        Get
            ' In design mode no record is loaded, so a fixed sample code is returned; through the
            ' _Formatted mapping "H" shows as "Charge per Hour".
            If Bootstrapper.IsDesignMode Then

                Return "H"

            Else
                ' The null-conditional yields Nothing when no linked rate record is set, rather
                ' than throwing; the _Formatted and _Visible properties both handle that Nothing.
                Return Me.ActivityRate_ActivityRateLK?.ActivityRateChargeBasis
            End If

        End Get
    End Property

    ''' <summary>
    ''' Display text for the charge basis code: an override from user code wins, otherwise a fixed
    ''' English table decodes the letter.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted As String
        Get
            Dim _result As String = ""

            ' A True return means the hook has supplied the text and the built-in table below is
            ' skipped entirely.
            If Not UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", _result) Then

                ' No linked record (or no stored code) gives an empty display string.
                If ActivityRate_ActivityRateChargeBasis Is Nothing Then
                    _result = ""

                Else
                    ' Each known letter maps to a fixed English phrase, for example "T" becomes
                    ' "Charge per Term". Any unlisted code, including an empty string, falls to
                    ' Case Else and shows as "".
                    Select Case ActivityRate_ActivityRateChargeBasis

                        Case "H"
                            _result = "Charge per Hour"

                        Case "M"
                            _result = "Monthly"

                        Case "P"
                            _result = "Provision"

                        Case "S"
                            _result = "Charge per Session"

                        Case "T"
                            _result = "Charge per Term"

                        Case "Y"
                            _result = "Charge per Year/Provision"

                        Case Else
                            _result = ""

                    End Select

                End If

            End If

            Return _result

        End Get
    End Property

    ''' <summary>
    ''' Caption for the charge basis field: a user-code label wins, otherwise the language lookup
    ''' supplies it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label As String
        Get
            Dim _result As String = ""

            If Not UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", _result) Then
                ' The language key is the bare column name without the "ActivityRate_" prefix,
                ' whereas the override hook above is asked with the prefixed name. The second
                ' argument is the text passed along with the key.
                _result = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If

            Return _result

        End Get
    End Property

    ''' <summary>
    ''' Unlike the per-option flags, Notspecified here falls through to a data-driven rule: in view
    ''' mode an empty code hides the field, and in any other mode it is always shown.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            Select Case ActivityRate_ActivityRateChargeBasis
                                ' In Visual Basic a Nothing string compares equal to "", so a
                                ' missing linked record (code Nothing) also hides the field in
                                ' view mode, the same as a stored empty code.
                                Case Is = ""
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select

                ' Unknown visibility answers hide the field.
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' This per-basis flag consults only the hook and never compares against
    ''' ActivityRate_ActivityRateChargeBasis, so it stays True whichever basis is actually stored
    ''' unless user code hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_HourlyRate")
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
    ''' Hook-only flag; like the others in this group it ignores ViewMode and the stored value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Monthly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Monthly")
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
    ''' Hook-only flag; Notspecified shows it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Provision_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Provision")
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
    ''' Hook-only flag; returns True unless the hook answers Hide or an unrecognised value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_SessionRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_SessionRate")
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
    ''' Hook-only flag for the term option, same mapping as its siblings.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_TermRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_TermRate")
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
    ''' Final charge-basis option flag; same hook-only rule.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_YearRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_YearRate")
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
    ''' Bound to the single-character ActivityPlanType column of tblActivityRate, whose letters are
    ''' decoded by ActivityRate_ActivityPlanType_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityPlanType As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time sample code; it renders as "Classroom Lesson" through the _Formatted
                ' table.
                Return "C"
            Else
                ' Nothing when no linked rate record exists.
                Return Me.ActivityRate_ActivityRateLK?.ActivityPlanType
            End If

        End Get
    End Property

    ''' <summary>
    ''' Decodes the plan type letter to English text unless the override hook supplies its own.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Formatted As String
        Get
            Dim _result As String = ""

            If Not UserGetFormattedValue("ActivityRate_ActivityPlanType", _result) Then

                ' A Nothing code returns "" before the table is consulted.
                If ActivityRate_ActivityPlanType Is Nothing Then
                    _result = ""

                Else
                    ' Example: "G" yields "Group Lesson" and "U" yields "Undefined". A letter
                    ' outside C, F, G, I, M, S, U yields "", which is indistinguishable from
                    ' having no record.
                    Select Case ActivityRate_ActivityPlanType

                        Case "C"
                            _result = "Classroom Lesson"

                        Case "F"
                            _result = "First Period"

                        Case "G"
                            _result = "Group Lesson"

                        Case "I"
                            _result = "Individual Lesson"

                        Case "M"
                            _result = "Misc"

                        Case "S"
                            _result = "Shared Lesson"

                        Case "U"
                            _result = "Undefined"

                        Case Else
                            _result = ""

                    End Select

                End If

            End If

            Return _result

        End Get
    End Property

    ''' <summary>
    ''' Caption from the user-code override if present, else the language lookup keyed by
    ''' "ActivityPlanType".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Label As String
        Get
            Dim _result As String = ""

            If Not UserGetLabelDsc("ActivityRate_ActivityPlanType", _result) Then
                _result = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If

            Return _result

        End Get
    End Property

    ''' <summary>
    ''' Same view-mode rule as the charge basis: hidden in view mode only when the code is empty or
    ''' Nothing, shown in every other mode.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            Select Case ActivityRate_ActivityPlanType
                                ' Nothing equals "" under Visual Basic string comparison, so an
                                ' unset plan type is also hidden here.
                                Case Is = ""
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Hook-only option flag for one plan type; it does not check whether the stored plan type is
    ''' "C".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_ClassroomLesson")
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
    ''' Hook-only option flag; visible by default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_FirstPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_FirstPeriod")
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
    ''' Hook-only option flag; visible by default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_GroupLesson")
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
    ''' Hook-only option flag; visible by default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_IndividualLesson")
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
    ''' Hook-only option flag; visible by default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Misc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Misc")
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
    ''' Hook-only option flag; visible by default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_SharedLesson")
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
    ''' Last plan-type option flag; same Hide/Show/Notspecified mapping as its siblings.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Undefined")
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
    ''' Integer column with no MaxLength, so the attribute carries only the table and column names.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")>
    Public ReadOnly Property ActivityRate_Duration As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time sample of 1, non-zero so the field stays visible in view mode at
                ' design time.
                Return 1
            Else
                ' The null-conditional produces a nullable Integer; If(..., 0) turns a missing
                ' record into 0, so "no record" and "stored zero" read the same.
                Return If(Me.ActivityRate_ActivityRateLK?.Duration, 0)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption from user code or the language lookup keyed by "Duration".
    ''' </summary>
    Public ReadOnly Property ActivityRate_Duration_Label As String
        Get
            Dim _result As String = ""

            If Not UserGetLabelDsc("ActivityRate_Duration", _result) Then
                _result = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If

            Return _result

        End Get
    End Property

    ''' <summary>
    ''' In view mode a zero duration hides the field; other modes always show it when the hook gives
    ''' no answer.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' Example: with no linked record the property returns 0, so in view
                            ' mode the field is hidden; a stored 45 shows it.
                            Select Case ActivityRate_Duration
                                Case Is = 0
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Boolean column; its design-time sample and missing-record default are both False.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property ActivityRate_BandTimeEquivType As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing linked record reads as False, the same as a stored False.
                Return If(Me.ActivityRate_ActivityRateLK?.BandTimeEquivType, False)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption from user code or the language key "BandTimeEquivType".
    ''' </summary>
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Label As String
        Get
            Dim _result As String = ""

            If Not UserGetLabelDsc("ActivityRate_BandTimeEquivType", _result) Then
                _result = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If

            Return _result

        End Get
    End Property

    ''' <summary>
    ''' With no hook answer the field is shown in every view mode; unlike the numeric fields, a
    ''' False value does not hide it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' The inner Select has only Case Else, so ViewMode never changes the result
                    ' here.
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
    ''' Single-precision column; a missing record reads as 0.0.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                ' If(..., 0.0F) converts the nullable Single from the null-conditional, so a
                ' missing record and a stored zero both give 0.
                Return If(Me.ActivityRate_ActivityRateLK?.ContactTimeEquiv, 0.0F)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Display text for a Single: user-code formatting if provided, else plain conversion.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Formatted As String
        Get
            Dim _result As String = ""

            If Not UserGetFormattedValue("ActivityRate_ContactTimeEquiv", _result) Then
                ' Composite formatting of a Single uses the current culture, so 1.5 shows as "1.5"
                ' or "1,5" depending on the decimal separator, with no fixed number of decimals.
                _result = String.Format("{0}", ActivityRate_ContactTimeEquiv)
            End If

            Return _result

        End Get
    End Property

    ''' <summary>
    ''' Caption from user code or the language key "ContactTimeEquiv".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Label As String
        Get
            Dim _result As String = ""

            If Not UserGetLabelDsc("ActivityRate_ContactTimeEquiv", _result) Then
                _result = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If

            Return _result

        End Get
    End Property

    ''' <summary>
    ''' In view mode a value of exactly zero hides the field; any non-zero value, including a
    ''' fraction, keeps it visible.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeEquiv")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' The Single is compared with Integer 0 after widening, so 0.0 hides
                            ' the field while 0.25 shows it.
                            Select Case ActivityRate_ContactTimeEquiv
                                Case Is = 0
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Integer column; design mode shows 1, and a missing record reads as 0.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' Nullable Integer collapsed to 0 when no rate record is linked.
                Return If(Me.ActivityRate_ActivityRateLK?.ContactTimeBand1Pupils, 0)
            End If

        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label As String
        Get
            Dim _result As String = ""

            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand1Pupils", _result) Then
                ' The default caption text differs from the column name: the key is
                ' "ContactTimeBand1Pupils" and the text passed with it is "Pupil Number Band".
                _result = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
            End If

            Return _result

        End Get
    End Property

    ''' <summary>
    ''' Hidden in view mode when the pupil count is 0, which includes the missing-record case.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            Select Case ActivityRate_ContactTimeBand1Pupils
                                Case Is = 0
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Single column; sample 1.0 at design time, 0.0 when no record is linked.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                ' Missing record gives 0.0F through If(..., 0.0F).
                Return If(Me.ActivityRate_ActivityRateLK?.ContactTimeBand1Duration, 0.0F)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Same culture-dependent "{0}" conversion as ContactTimeEquiv, unless the hook formats it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Formatted As String
        Get
            Dim _result As String = ""

            If Not UserGetFormattedValue("ActivityRate_ContactTimeBand1Duration", _result) Then
                _result = String.Format("{0}", ActivityRate_ContactTimeBand1Duration)
            End If

            Return _result

        End Get
    End Property

    ''' <summary>
    ''' Caption from user code or the language key "ContactTimeBand1Duration".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label As String
        Get
            Dim _result As String = ""

            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand1Duration", _result) Then
                _result = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
            End If

            Return _result

        End Get
    End Property

    ''' <summary>
    ''' View-mode rule: exactly zero hides the field, any other value shows it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            Select Case ActivityRate_ContactTimeBand1Duration
                                Case Is = 0
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Second band duration, read the same way as the first; the two are separate columns with
    ''' separate hooks and labels.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                ' Missing record gives 0.0F, which hides the field in view mode.
                Return If(Me.ActivityRate_ActivityRateLK?.ContactTimeBand2Duration, 0.0F)
            End If

        End Get
    End Property

    ''' <summary>
    ''' User-code formatting or culture-dependent "{0}" conversion.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Formatted As String
        Get
            Dim _result As String = ""

            If Not UserGetFormattedValue("ActivityRate_ContactTimeBand2Duration", _result) Then
                _result = String.Format("{0}", ActivityRate_ContactTimeBand2Duration)
            End If

            Return _result

        End Get
    End Property

    ''' <summary>
    ''' Caption from user code or the language key "ContactTimeBand2Duration".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label As String
        Get
            Dim _result As String = ""

            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand2Duration", _result) Then
                _result = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            End If

            Return _result

        End Get
    End Property

    ''' <summary>
    ''' Same zero-hides rule in view mode as the first band duration.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand2Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            Select Case ActivityRate_ContactTimeBand2Duration
                                Case Is = 0
                                    Return False
                                Case Else
                                    Return True
                            End Select
                        Case Else
                            Return True
                    End Select

                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Boolean column; False both at design time and when no record is linked.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property ActivityRate_OfferInstallments As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' A missing linked record reads as False.
                Return If(Me.ActivityRate_ActivityRateLK?.OfferInstallments, False)
            End If

        End Get
    End Property

    ''' <summary>
    ''' Caption from user code or the language key "OfferInstallments".
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferInstallments_Label As String
        Get
            Dim _result As String = ""

            If Not UserGetLabelDsc("ActivityRate_OfferInstallments", _result) Then
                _result = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If

            Return _result

        End Get
    End Property

    ''' <summary>
    ''' Shown in all modes when the hook gives no answer; a False value is never hidden.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified

                    ' Only Case Else exists, so ViewMode has no effect on this field.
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
    ''' One-character code column decoded by ActivityRate_FreePeriods_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_FreePeriods As String
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design-time sample that renders as "Academic Year".
                Return "A"
            Else
                ' Nothing when no linked rate record is set.
                Return Me.ActivityRate_ActivityRateLK?.FreePeriods
            End If

        End Get
    End Property

    ''' <summary>
    ''' Decodes the free-periods letter unless the override hook supplies text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Formatted As String
        Get
            Dim _result As String = ""

            If Not UserGetFormattedValue("ActivityRate_FreePeriods", _result) Then

                ' Nothing short-circuits to "" before the table.
                If ActivityRate_FreePeriods Is Nothing Then
                    _result = ""

                Else
                    ' Known letters are A, N, T and Y. Example: "N" shows as "None", which is
                    ' different from the "" produced for Nothing or an unknown code.
                    Select Case ActivityRate_FreePeriods

                        Case "A"
                            _result = "Academic Year"

                        Case "N"
                            _result = "None"

                        Case "T"
                            _result = "Term"

                        Case "Y"
                            _result = "Year"

                        Case Else
                            _result = ""

                    End Select

                End If

            End If

            Return _result

        End Get
    End Property

    ''' <summary>
    ''' Caption from user code or the language key "FreePeriods". Unlike its neighbours, this field
    ''' has no _Visible property here.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Label As String
        Get
            Dim _result As String = ""

            If Not UserGetLabelDsc("ActivityRate_FreePeriods", _result) Then
                _result = XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            End If

            Return _result

        End Get
    End Property

End Class
