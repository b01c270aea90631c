' Exposes read-only display values for two activity-rate lookups on the prospectus item,
' ActivityRate2_ActivityRateLK and ActivityRate3_ActivityRateLK, so the view can bind to them.
' Most columns follow the same chain: a raw-value property reads the lookup, or returns a fixed
' sample in design mode; a _Formatted property turns a one-letter code into display text; a _Label
' property resolves the caption; and a _Visible property decides whether the field appears. Label,
' format and visibility each ask a user-level override first (UserGetLabelDsc,
' UserGetFormattedValue, UserCodeCheckVisibility) and use the built-in rule only when that
' override gives nothing. No getter here caches anything, so each read recomputes from the current
' lookup and ViewMode.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

#Region "ActivityRate2 (Modelled on KSE)"
    ''' <summary>
    ''' Caption for the group-discount field. The override is keyed by the full
    ''' ActivityRate2_-prefixed name and the language lookup by the bare column name, so a custom
    ''' caption must use the prefixed key.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_DiscountIfPupilInGroup_Label As String
        Get
            Dim label As String = ""

            ' UserGetLabelDsc fills label by reference and returns True when a user-defined
            ' caption exists. Only on False is the language string used, so a user caption takes
            ' priority over translation.
            If Not UserGetLabelDsc("ActivityRate2_DiscountIfPupilInGroup", label) Then
                ' Falls back to the language string for the bare key, passing the English text as
                ' the second argument.
                label = XperiosLanguage.GetLanguageString("DiscountIfPupilInGroup", "Discount If Pupil In Group")
            End If

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Field visibility is as follows. Custom==>Forced to Show/Hide - otherwise show on create if not default value and always show on edit
    ''' </summary>
    Public ReadOnly Property ActivityRate2_DiscountIfPupilInGroup_Visible As Boolean
        Get
            ' The user-level visibility check comes first. Hide and Show are final, and only
            ' Notspecified falls through to the built-in create/edit rule.
            Select Case UserCodeCheckVisibility("ActivityRate2_DiscountIfPupilInGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then
                        ' On create, a discount of zero counts as the default value and hides the
                        ' field, while any non-zero discount, e.g. 10, shows it. In any view mode
                        ' other than Create the field is shown regardless of its value.
                        If ActivityRate2_DiscountIfPupilInGroup = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any CheckVisibilityEnum value not matched above hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'BillingMethod
    <VSEditor("tblActivityRate", "BillingMethod", MaxLength:=1)>
    Public ReadOnly Property ActivityRate2_BillingMethod As String
        Get
            ' No lookup is loaded in the designer, so a fixed code is returned to give bound
            ' controls sample content; "D" formats as "Diary" below.
            If Bootstrapper.IsDesignMode Then
                Return "D"
            Else
                ' The null-conditional gives Nothing when no ActivityRate2 lookup is attached. The
                ' formatted and visibility properties below both handle that Nothing without
                ' failing.
                Return ActivityRate2_ActivityRateLK?.BillingMethod
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate2_BillingMethod_Formatted As String
        Get
            Dim strFormat = ""
            ' When UserGetFormattedValue returns True, its text replaces the built-in code-to-text
            ' mapping entirely and the raw value is never read.
            If Not UserGetFormattedValue("ActivityRate2_BillingMethod", strFormat) Then
                Dim taValue As String = ActivityRate2_BillingMethod
                ' A missing lookup yields Nothing here, which is shown as an empty string rather
                ' than passed on as Nothing.
                If taValue Is Nothing Then
                    strFormat = ""
                Else

                    ' Maps the single-character stored code to display text, e.g. "S" gives
                    ' "Schedule". Any other code, including an empty string, falls to Case Else.
                    Select Case taValue
                        Case "D"
                            strFormat = "Diary"
                        Case "S"
                            strFormat = "Schedule"
                        ' An unrecognised code shows as blank rather than as the raw letter, so a
                        ' new code needs a Case added here to display.
                        Case Else
                            strFormat = ""
                    End Select

                End If
            End If
            Return strFormat
        End Get
    End Property

    Public ReadOnly Property ActivityRate2_BillingMethod_Label As String
        Get
            Dim label As String = ""

            ' Same override-then-language pattern as the discount caption, keyed by
            ' ActivityRate2_BillingMethod for the override and BillingMethod for the translation.
            If Not UserGetLabelDsc("ActivityRate2_BillingMethod", label) Then
                label = XperiosLanguage.GetLanguageString("BillingMethod", "Billing Method")
            End If

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Field visibility is as follows. Custom==>Forced to Show/Hide - otherwise show on create if not default value and always show on edit
    ''' </summary>
    Public ReadOnly Property ActivityRate2_BillingMethod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_BillingMethod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then
                        ' In VB, comparing a Nothing string with "" using = is True. So on create
                        ' the field is hidden both when no lookup is loaded and when the code is
                        ' blank, while the design-mode sample "D" keeps it visible.
                        If ActivityRate2_BillingMethod = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the Diary choice alone. Unlike the field-level rule it has no default-value
    ''' test, so without a user override it is shown in every view mode.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_BillingMethod_Diary_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_BillingMethod_Diary")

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
    ''' Same rule as the Diary choice, keyed separately so each choice can be hidden on its own
    ''' through the user visibility check.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_BillingMethod_Schedule_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_BillingMethod_Schedule")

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

    Public ReadOnly Property ActivityRate2_Archive_Label As String
        Get
            Dim label As String = ""

            ' The override key carries the ActivityRate2_ prefix, but the language key is the
            ' generic "Archive", so its translation is shared with any other use of that key.
            If Not UserGetLabelDsc("ActivityRate2_Archive", label) Then
                label = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Field visibility is as follows. Custom==>Forced to Show/Hide - otherwise show on create if not default value and always show on edit
    ''' </summary>
    Public ReadOnly Property ActivityRate2_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so with no user override the archive field is
                    ' visible on create and edit alike. Only a Hide result or an unmatched enum
                    ' value hides it.
                    If ViewMode = ViewModeEnum.Create Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

#Region "ActivityRate3 (Modelled on LKP)"
    'ActivityRateDsc
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ActivityRate3_ActivityRateDsc As String
        Get
            ' Placeholder text for the designer. At runtime the description comes from the
            ' ActivityRate3 lookup, a separate object from the ActivityRate2 lookup used in the
            ' region above.
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityRateDsc Value)"
            Else
                ' Returns Nothing when no ActivityRate3 lookup is attached. The visibility rule
                ' below treats that the same as an empty description.
                Return ActivityRate3_ActivityRateLK?.ActivityRateDsc
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate3_ActivityRateDsc_Label As String
        Get
            Dim label As String = ""

            If Not UserGetLabelDsc("ActivityRate3_ActivityRateDsc", label) Then
                ' The language key is ActivityRateDsc, but its English default is "Activity Rate"
                ' rather than the column name.
                label = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Field visibility is as follows. Custom==>Forced to Show/Hide - otherwise show on create if not default value and always show on edit
    ''' </summary>
    Public ReadOnly Property ActivityRate3_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then
                        ' Nothing and "" compare equal here, so a new record with no ActivityRate3
                        ' lookup hides the description. In any other mode it is shown even when
                        ' empty.
                        If ActivityRate3_ActivityRateDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'ActivityRateType
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate3_ActivityRateType As String
        Get
            ' Design-time sample code; "D" formats as "Pupil Billed Tuition Charge" below.
            If Bootstrapper.IsDesignMode Then
                Return "D"
            Else
                Return ActivityRate3_ActivityRateLK?.ActivityRateType
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate3_ActivityRateType_Formatted As String
        Get
            Dim strFormat = ""
            ' A user-formatted value wins here too; the five built-in codes below are used only
            ' when the override returns False.
            If Not UserGetFormattedValue("ActivityRate3_ActivityRateType", strFormat) Then
                Dim taValue As String = ActivityRate3_ActivityRateType
                If taValue Is Nothing Then
                    strFormat = ""
                Else

                    ' Five codes are recognised, e.g. "H" yields "Hire Charge" and "W" yields
                    ' "School Billed Workshop Charge". Any other code gives an empty string.
                    Select Case taValue
                        Case "D"
                            strFormat = "Pupil Billed Tuition Charge"
                        Case "G"
                            strFormat = "Group Membership Charge"
                        Case "H"
                            strFormat = "Hire Charge"
                        Case "S"
                            strFormat = "School Billed Tuition Charge"
                        Case "W"
                            strFormat = "School Billed Workshop Charge"
                        Case Else
                            strFormat = ""
                    End Select

                End If
            End If
            Return strFormat
        End Get
    End Property

    Public ReadOnly Property ActivityRate3_ActivityRateType_Label As String
        Get
            Dim label As String = ""

            If Not UserGetLabelDsc("ActivityRate3_ActivityRateType", label) Then
                label = XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
            End If

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Field visibility is as follows. Custom==>Forced to Show/Hide - otherwise show on create if not default value and always show on edit
    ''' </summary>
    Public ReadOnly Property ActivityRate3_ActivityRateType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then
                        ' On create, a missing lookup (Nothing) or a blank code hides the type; in
                        ' design mode the sample "D" keeps it visible.
                        If ActivityRate3_ActivityRateType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The per-choice keys use descriptive suffixes such as DirectTuitionCharge rather than the
    ''' stored codes. A visibility override must use the exact suffix spelled here to affect this
    ''' choice.
    ''' </summary>
    Public ReadOnly Property ActivityRate3_ActivityRateType_DirectTuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityRateType_DirectTuitionCharge")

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
    ''' Like every per-choice property in this file, Notspecified shows the choice without looking
    ''' at the stored type.
    ''' </summary>
    Public ReadOnly Property ActivityRate3_ActivityRateType_GroupMembershipCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityRateType_GroupMembershipCharge")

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

    Public ReadOnly Property ActivityRate3_ActivityRateType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityRateType_HireCharge")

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

    Public ReadOnly Property ActivityRate3_ActivityRateType_IndirectTuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityRateType_IndirectTuitionCharge")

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

    Public ReadOnly Property ActivityRate3_ActivityRateType_Workshop_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityRateType_Workshop")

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

    'ActivityRateChargeBasis
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate3_ActivityRateChargeBasis As String
        Get
            ' Design-time sample code; "H" formats as "Charge per Hour".
            If Bootstrapper.IsDesignMode Then
                Return "H"
            Else
                ' Gives Nothing with no lookup, which the formatter shows as blank and the
                ' visibility rule treats as the default value on create.
                Return ActivityRate3_ActivityRateLK?.ActivityRateChargeBasis
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate3_ActivityRateChargeBasis_Formatted As String
        Get
            Dim strFormat = ""
            If Not UserGetFormattedValue("ActivityRate3_ActivityRateChargeBasis", strFormat) Then
                Dim taValue As String = ActivityRate3_ActivityRateChargeBasis
                If taValue Is Nothing Then
                    strFormat = ""
                Else

                    ' Six codes are recognised, e.g. "T" gives "Charge per Term" and "Y" gives
                    ' "Charge per Year/Provision". Unknown codes give an empty string.
                    Select Case taValue
                        Case "H"
                            strFormat = "Charge per Hour"
                        Case "M"
                            strFormat = "Monthly"
                        Case "P"
                            strFormat = "Provision"
                        Case "S"
                            strFormat = "Charge per Session"
                        Case "T"
                            strFormat = "Charge per Term"
                        Case "Y"
                            strFormat = "Charge per Year/Provision"
                        Case Else
                            strFormat = ""
                    End Select

                End If
            End If
            Return strFormat
        End Get
    End Property

    Public ReadOnly Property ActivityRate3_ActivityRateChargeBasis_Label As String
        Get
            Dim label As String = ""

            If Not UserGetLabelDsc("ActivityRate3_ActivityRateChargeBasis", label) Then
                label = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Field visibility is as follows. Custom==>Forced to Show/Hide - otherwise show on create if not default value and always show on edit
    ''' </summary>
    Public ReadOnly Property ActivityRate3_ActivityRateChargeBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then
                        ' On create, a blank or missing charge basis hides the field, e.g. a new
                        ' record whose lookup is not yet set.
                        If ActivityRate3_ActivityRateChargeBasis = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Per-choice visibility for the hourly basis. Notspecified shows it, so these choices are
    ''' hidden only by an explicit user Hide.
    ''' </summary>
    Public ReadOnly Property ActivityRate3_ActivityRateChargeBasis_HourlyRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityRateChargeBasis_HourlyRate")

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

    Public ReadOnly Property ActivityRate3_ActivityRateChargeBasis_Monthly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityRateChargeBasis_Monthly")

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

    Public ReadOnly Property ActivityRate3_ActivityRateChargeBasis_Provision_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityRateChargeBasis_Provision")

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

    Public ReadOnly Property ActivityRate3_ActivityRateChargeBasis_SessionRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityRateChargeBasis_SessionRate")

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

    Public ReadOnly Property ActivityRate3_ActivityRateChargeBasis_TermRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityRateChargeBasis_TermRate")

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

    Public ReadOnly Property ActivityRate3_ActivityRateChargeBasis_YearRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityRateChargeBasis_YearRate")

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

    'ActivityPlanType
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate3_ActivityPlanType As String
        Get
            ' Design-time sample code; "C" formats as "Classroom Lesson".
            If Bootstrapper.IsDesignMode Then
                Return "C"
            Else
                ' Gives Nothing when the ActivityRate3 lookup is absent, handled downstream the
                ' same way as the other string codes.
                Return ActivityRate3_ActivityRateLK?.ActivityPlanType
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate3_ActivityPlanType_Formatted As String
        Get
            Dim strFormat = ""
            If Not UserGetFormattedValue("ActivityRate3_ActivityPlanType", strFormat) Then
                Dim taValue As String = ActivityRate3_ActivityPlanType
                If taValue Is Nothing Then
                    strFormat = ""
                Else

                    ' Seven codes are recognised. "U" gives the non-empty text "Undefined", which
                    ' differs from an unrecognised code, which gives an empty string.
                    Select Case taValue
                        Case "C"
                            strFormat = "Classroom Lesson"
                        Case "F"
                            strFormat = "First Period"
                        Case "G"
                            strFormat = "Group Lesson"
                        Case "I"
                            strFormat = "Individual Lesson"
                        Case "M"
                            strFormat = "Misc"
                        Case "S"
                            strFormat = "Shared Lesson"
                        Case "U"
                            strFormat = "Undefined"
                        Case Else
                            strFormat = ""
                    End Select

                End If
            End If
            Return strFormat
        End Get
    End Property

    Public ReadOnly Property ActivityRate3_ActivityPlanType_Label As String
        Get
            Dim label As String = ""

            If Not UserGetLabelDsc("ActivityRate3_ActivityPlanType", label) Then
                label = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Field visibility is as follows. Custom==>Forced to Show/Hide - otherwise show on create if not default value and always show on edit
    ''' </summary>
    Public ReadOnly Property ActivityRate3_ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then
                        ' On create, a missing or blank plan type hides the field; "U" is not
                        ' blank, so a stored "U" keeps it visible.
                        If ActivityRate3_ActivityPlanType = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Choice-level visibility ignores the stored plan type; each of the seven choices is
    ''' controlled only by its own user visibility key.
    ''' </summary>
    Public ReadOnly Property ActivityRate3_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityPlanType_ClassroomLesson")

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

    Public ReadOnly Property ActivityRate3_ActivityPlanType_FirstPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityPlanType_FirstPeriod")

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

    Public ReadOnly Property ActivityRate3_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityPlanType_GroupLesson")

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

    Public ReadOnly Property ActivityRate3_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityPlanType_IndividualLesson")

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

    Public ReadOnly Property ActivityRate3_ActivityPlanType_Misc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityPlanType_Misc")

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

    Public ReadOnly Property ActivityRate3_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityPlanType_SharedLesson")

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

    Public ReadOnly Property ActivityRate3_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_ActivityPlanType_Undefined")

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

    'Duration
    <VSEditor("tblActivityRate", "Duration")>
    Public ReadOnly Property ActivityRate3_Duration As Integer
        Get
            ' Design-time sample of 1 is non-zero, so Duration_Visible shows the field in the
            ' designer even in Create mode.
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                ' If(..., 0) turns a missing lookup into 0, so this property never returns
                ' Nothing. That 0 cannot be told apart from a stored zero duration.
                Return If(ActivityRate3_ActivityRateLK?.Duration, 0)
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate3_Duration_Label As String
        Get
            Dim label As String = ""

            If Not UserGetLabelDsc("ActivityRate3_Duration", label) Then
                label = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Field visibility is as follows. Custom==>Forced to Show/Hide - otherwise show on create if not default value and always show on edit
    ''' </summary>
    Public ReadOnly Property ActivityRate3_Duration_Visible As Boolean
        Get
            ' Numeric fields use zero as their default value, where string fields use the empty
            ' string.
            Select Case UserCodeCheckVisibility("ActivityRate3_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModeEnum.Create Then
                        ' On create, a duration of 0, from either a stored zero or a missing
                        ' lookup, hides the field; a duration of 30 shows it.
                        If ActivityRate3_Duration = 0 Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

    'BandTimeEquivType
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property ActivityRate3_BandTimeEquivType As Boolean
        Get
            ' Design-time sample is False, the same value a missing lookup gives at runtime.
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                ' If(..., False) turns a missing lookup into False, so the property always yields
                ' a plain Boolean for binding.
                Return If(ActivityRate3_ActivityRateLK?.BandTimeEquivType, False)
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate3_BandTimeEquivType_Label As String
        Get
            Dim label As String = ""

            If Not UserGetLabelDsc("ActivityRate3_BandTimeEquivType", label) Then
                label = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Field visibility is as follows. Custom==>Forced to Show/Hide - otherwise show on create if not default value and always show on edit
    ''' </summary>
    Public ReadOnly Property ActivityRate3_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate3_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True

                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so unlike the other value fields this Boolean is
                    ' never hidden for holding its default False; only a user Hide or an unmatched
                    ' enum value hides it.
                    If ViewMode = ViewModeEnum.Create Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select
        End Get
    End Property

#End Region

End Class
