' Exposes the fields of the activity-rate record reached through ActivityRate2_ActivityRateLK as
' read-only view-model properties, each paired with _Label, _Visible and, for numeric or coded
' values, _Formatted companions. Every value getter first checks Bootstrapper.IsDesignMode and
' returns a fixed sample so a designer can render without a loaded record; otherwise it reads the
' matching member of the record. Labels, formatted text and visibility each ask a user hook
' (UserGetLabelDsc, UserGetFormattedValue or UserCodeCheckVisibility) keyed by a name string.
' Built-in behaviour is used only when the hook declines or reports Notspecified. In List mode the
' default visibility of several numeric and coded fields drops a field whose value equals its
' type's default, so empty columns vanish from a list; every getter recomputes on each read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel

#Region "TAB: ActivityRate2 component"

#Region "Public Properties"

#Region "Activity Type"
    ''' <summary>
    ''' Decides whether the FirstPeriod choice of the activity plan type is offered. The hook result
    ''' maps Hide to False and Show to True. Notspecified also gives True, so the option stays
    ''' visible unless the hook hides it, and any other enum value hides it. Unlike the field
    ''' visibilities further down, ViewMode plays no part in these option checks.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityPlanType_FirstPeriod_Visible As Boolean
        Get
            ' The key literal is not tied to the property name by the compiler, so renaming the
            ' property leaves the hook keyed on the old string unless this text is changed by
            ' hand.
            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityPlanType_FirstPeriod")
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
    ''' The GroupLesson option uses the same mapping, so it is hidden only by an explicit Hide or by
    ''' an enum value outside the three handled cases.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityPlanType_GroupLesson")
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
    ''' The IndividualLesson option has the same rule and its own key, so the hook can hide it
    ''' independently of the other plan types.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityPlanType_IndividualLesson")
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
    ''' The Misc option follows the same rule, defaulting to shown when the hook gives no decision.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityPlanType_Misc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityPlanType_Misc")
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
    ''' The SharedLesson option follows the same rule, with its own hook key.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityPlanType_SharedLesson")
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
    ''' Even the Undefined option defaults to visible when the hook returns Notspecified, so hiding
    ''' it needs an explicit Hide from the hook.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_ActivityPlanType_Undefined")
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

#Region "Duration"
    ''' <summary>
    ''' Returns the record's Duration for the column the VSEditor attribute names in
    ''' tblActivityRate. In design mode it returns 1 without touching ActivityRate2_ActivityRateLK.
    ''' Because 1 is non-zero, the List-mode visibility test keeps the column shown in the designer.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")> Public ReadOnly Property ActivityRate2_Duration As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ActivityRate2_ActivityRateLK?.Duration
        End Get
    End Property
    ''' <summary>
    ''' Asks UserGetLabelDsc for a caption keyed on ActivityRate2_Duration. When the hook returns
    ''' False, the caption comes from XperiosLanguage.GetLanguageString with the key Duration and
    ''' the text Duration. When it returns True, whatever _label holds after the call is returned as
    ''' it stands.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_Duration_Label As String
        Get
            ' _label starts as an empty string so it holds a defined value when it is passed to
            ' the hook.
            Dim _label = ""
            If UserGetLabelDsc("ActivityRate2_Duration", _label) = False Then
                _label = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' The hook decision comes first: Hide gives False and Show gives True. For Notspecified the
    ''' result depends on ViewMode. In List mode the field is hidden when Duration is zero, and in
    ''' every other mode it is shown. Any other enum value hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            ' An Integer compared with Nothing is compared with 0, so a Duration
                            ' of 0 hides the column in a list while a Duration of 45 shows it.
                            If ActivityRate2_Duration = Nothing Then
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

#End Region

#Region "Band Time Equiv Type"
    ''' <summary>
    ''' Returns the record's BandTimeEquivType flag; in design mode it returns False without reading
    ''' the lookup record.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")> Public ReadOnly Property ActivityRate2_BandTimeEquivType As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return ActivityRate2_ActivityRateLK?.BandTimeEquivType
        End Get
    End Property
    ''' <summary>
    ''' Uses the same two-step lookup as the other labels: the hook first, then GetLanguageString
    ''' with the key BandTimeEquivType and the text Band Time Equiv Type.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_BandTimeEquivType_Label As String
        Get
            Dim _label = ""
            If UserGetLabelDsc("ActivityRate2_BandTimeEquivType", _label) = False Then
                _label = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' Both ViewMode branches return True, so for Notspecified this flag is shown in every mode. A
    ''' False value does not hide it the way a zero hides a numeric field.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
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

#Region "Contact Time Equiv"
    ''' <summary>
    ''' Returns the record's ContactTimeEquiv as a Single; the design-mode sample of 1 is non-zero,
    ''' so the field stays visible in List mode in the designer.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")> Public ReadOnly Property ActivityRate2_ContactTimeEquiv As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ActivityRate2_ActivityRateLK?.ContactTimeEquiv
        End Get
    End Property
    ''' <summary>
    ''' When UserGetFormattedValue returns False, the value is turned into text by interpolation
    ''' with no format specifier. That uses the current culture, so 1.5 appears as 1.5 or 1,5
    ''' depending on the decimal separator. When the hook returns True, its text is returned
    ''' unchanged.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ContactTimeEquiv_Formatted As String
        Get
            Dim _formatted = ""
            If UserGetFormattedValue("ActivityRate2_ContactTimeEquiv", _formatted) = False Then
                _formatted = $"{ActivityRate2_ContactTimeEquiv}"
            End If
            Return _formatted
        End Get
    End Property
    ''' <summary>
    ''' Label lookup keyed on ActivityRate2_ContactTimeEquiv, falling back to GetLanguageString with
    ''' the key ContactTimeEquiv.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ContactTimeEquiv_Label As String
        Get
            Dim _label = ""
            If UserGetLabelDsc("ActivityRate2_ContactTimeEquiv", _label) = False Then
                _label = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' Notspecified defaults to shown except in List mode, where a zero value hides the field.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_ContactTimeEquiv")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            ' A Single compared with Nothing is compared with 0, so only an exact
                            ' zero hides the field in a list; a small non-zero value such as 0.001
                            ' still shows it.
                            If ActivityRate2_ContactTimeEquiv = Nothing Then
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

#End Region

#Region "Contact Time Band 1 Pupils"
    ''' <summary>
    ''' Returns the record's ContactTimeBand1Pupils count, or 1 in design mode.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")> Public ReadOnly Property ActivityRate2_ContactTimeBand1Pupils As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ActivityRate2_ActivityRateLK?.ContactTimeBand1Pupils
        End Get
    End Property
    ''' <summary>
    ''' The fallback text passed with the key ContactTimeBand1Pupils is Pupil Number Band, which
    ''' does not follow the property name the way most other fallbacks do.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ContactTimeBand1Pupils_Label As String
        Get
            Dim _label = ""
            If UserGetLabelDsc("ActivityRate2_ContactTimeBand1Pupils", _label) = False Then
                _label = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' For Notspecified in List mode a count of 0 hides the field, so a count of 3 shows it; other
    ''' modes always show it.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_ContactTimeBand1Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            If ActivityRate2_ContactTimeBand1Pupils = Nothing Then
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
#End Region

#Region "Contact Time Band 1 Duration"
    ''' <summary>
    ''' Returns the record's ContactTimeBand1Duration as a Single, or 1 in design mode.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")> Public ReadOnly Property ActivityRate2_ContactTimeBand1Duration As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ActivityRate2_ActivityRateLK?.ContactTimeBand1Duration
        End Get
    End Property
    ''' <summary>
    ''' Without a hook value, the text comes from culture-dependent interpolation with no format
    ''' specifier, so 2.25 prints with the current decimal separator.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ContactTimeBand1Duration_Formatted As String
        Get
            Dim _formatted = ""
            If UserGetFormattedValue("ActivityRate2_ContactTimeBand1Duration", _formatted) = False Then
                _formatted = $"{ActivityRate2_ContactTimeBand1Duration}"
            End If
            Return _formatted
        End Get
    End Property
    ''' <summary>
    ''' The fallback passes the key ContactTimeBand1Duration with the text Band 1 Duration.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ContactTimeBand1Duration_Label As String
        Get
            Dim _label = ""
            If UserGetLabelDsc("ActivityRate2_ContactTimeBand1Duration", _label) = False Then
                _label = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' This follows the Duration rule. In List mode with Notspecified, a zero duration hides the
    ''' field, and other modes show it.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_ContactTimeBand1Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            ' The comparison with Nothing on a Single tests for exactly 0.
                            If ActivityRate2_ContactTimeBand1Duration = Nothing Then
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
#End Region

#Region "Contact Time Band 2 Duration"
    ''' <summary>
    ''' Returns the record's ContactTimeBand2Duration as a Single, or 1 in design mode, mirroring
    ''' the band 1 property.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")> Public ReadOnly Property ActivityRate2_ContactTimeBand2Duration As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ActivityRate2_ActivityRateLK?.ContactTimeBand2Duration
        End Get
    End Property
    ''' <summary>
    ''' Uses the same hook-then-interpolation fallback as the band 1 duration, keyed on the band 2
    ''' name.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ContactTimeBand2Duration_Formatted As String
        Get
            Dim _formatted = ""
            If UserGetFormattedValue("ActivityRate2_ContactTimeBand2Duration", _formatted) = False Then
                _formatted = $"{ActivityRate2_ContactTimeBand2Duration}"
            End If
            Return _formatted
        End Get
    End Property
    ''' <summary>
    ''' The fallback passes the key ContactTimeBand2Duration with the text Band 2 Duration.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ContactTimeBand2Duration_Label As String
        Get
            Dim _label = ""
            If UserGetLabelDsc("ActivityRate2_ContactTimeBand2Duration", _label) = False Then
                _label = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' In List mode with Notspecified, a band 2 duration of 0 hides the field independently of band
    ''' 1.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_ContactTimeBand2Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            If ActivityRate2_ContactTimeBand2Duration = Nothing Then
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
#End Region

#Region "Offer Installments"
    ''' <summary>
    ''' Returns the record's OfferInstallments flag, or False in design mode.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")> Public ReadOnly Property ActivityRate2_OfferInstallments As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return ActivityRate2_ActivityRateLK?.OfferInstallments
        End Get
    End Property
    ''' <summary>
    ''' Label lookup keyed on ActivityRate2_OfferInstallments, falling back to the text Offer
    ''' Installments.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_OfferInstallments_Label As String
        Get
            Dim _label = ""
            If UserGetLabelDsc("ActivityRate2_OfferInstallments", _label) = False Then
                _label = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' Both ViewMode branches return True, so only an explicit Hide or an enum value outside the
    ''' three handled cases hides this flag.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_OfferInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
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

#Region "Free Periods"
    ''' <summary>
    ''' Holds a single-letter code, consistent with MaxLength:=1 on the VSEditor attribute; the
    ''' formatted property maps A, N, T and Y to text. In design mode it returns A, which the
    ''' formatted property turns into Academic Year unless the hook supplies its own text.
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)> Public ReadOnly Property ActivityRate2_FreePeriods As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "A"
            End If
            Return ActivityRate2_ActivityRateLK?.FreePeriods
        End Get
    End Property
    ''' <summary>
    ''' Turns the code into display text. UserGetFormattedValue is asked first, and the built-in
    ''' mapping runs only when it returns False. For example, T becomes Term, and a code outside the
    ''' four recognised letters becomes empty text rather than the raw letter.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_FreePeriods_Formatted As String
        Get
            Dim _formatted = ""
            If UserGetFormattedValue("ActivityRate2_FreePeriods", _formatted) = False Then
                ' When the record gives no code, empty text is returned before the Select Case is
                ' reached.
                If ActivityRate2_FreePeriods Is Nothing Then
                    _formatted = ""
                    Return _formatted 'EXIT
                End If
                ' The mapped texts are fixed English strings and are not passed through
                ' XperiosLanguage, unlike the labels.
                Select Case ActivityRate2_FreePeriods
                    Case "A"
                        _formatted = "Academic Year"
                        Return _formatted 'EXIT
                    Case "N"
                        _formatted = "None"
                        Return _formatted 'EXIT
                    Case "T"
                        _formatted = "Term"
                        Return _formatted 'EXIT
                    Case "Y"
                        _formatted = "Year"
                        Return _formatted 'EXIT
                    Case Else
                        _formatted = ""
                        Return _formatted 'EXIT
                End Select
            End If
            ' This is reached only when the hook returned True, because every fallback path
            ' returns inside the Select Case above.
            Return _formatted
        End Get
    End Property
    ''' <summary>
    ''' The fallback passes the key FreePeriods with the text Free Periods.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_FreePeriods_Label As String
        Get
            Dim _label = ""
            If UserGetLabelDsc("ActivityRate2_FreePeriods", _label) = False Then
                _label = XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            End If
            Return _label
        End Get
    End Property

    ''' <summary>
    ''' The hook decision comes first. For Notspecified in List mode, an empty code hides the field,
    ''' and every other mode shows it.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_FreePeriods_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_FreePeriods")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            ' In a Visual Basic string comparison, Nothing counts as equal to "",
                            ' so a missing code and an empty code both hide the field in a list.
                            If ActivityRate2_FreePeriods = "" Then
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
    ''' Decides whether the Academic Year choice of the free-periods setting is offered. Hide gives
    ''' False, while Show and Notspecified give True, with no ViewMode check. This visibility is
    ''' separate from whether A is the current value.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_FreePeriods_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_FreePeriods_AcademicYear")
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
    ''' The None choice follows the same rule, with its own hook key.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_FreePeriods_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_FreePeriods_None")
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
    ''' The Term choice follows the same rule, defaulting to shown.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_FreePeriods_Term_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_FreePeriods_Term")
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
    ''' The Year choice follows the same rule, so each of the four choices can be hidden by the hook
    ''' on its own.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_FreePeriods_Year_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_FreePeriods_Year")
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

#Region "Offer Term Break Start"
    ''' <summary>
    ''' Returns the record's OfferTermBreakStart flag, or False in design mode.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferTermBreakStart")> Public ReadOnly Property ActivityRate2_OfferTermBreakStart As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return ActivityRate2_ActivityRateLK?.OfferTermBreakStart
        End Get
    End Property
    ''' <summary>
    ''' Label lookup keyed on ActivityRate2_OfferTermBreakStart, with the fallback text Offer Term
    ''' Break Start.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_OfferTermBreakStart_Label As String
        Get
            Dim _label = ""
            If UserGetLabelDsc("ActivityRate2_OfferTermBreakStart", _label) = False Then
                _label = XperiosLanguage.GetLanguageString("OfferTermBreakStart", "Offer Term Break Start")
            End If
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' Like the other flags, it is shown in every ViewMode unless the hook hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_OfferTermBreakStart_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_OfferTermBreakStart")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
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

#Region "Offer Delivery"
    ''' <summary>
    ''' Returns the record's OfferDelivery flag, or False in design mode.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferDelivery")> Public ReadOnly Property ActivityRate2_OfferDelivery As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return ActivityRate2_ActivityRateLK?.OfferDelivery
        End Get
    End Property
    ''' <summary>
    ''' The fallback passes the key OfferDelivery with the text Offer Delivery.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_OfferDelivery_Label As String
        Get
            Dim _label = ""
            If UserGetLabelDsc("ActivityRate2_OfferDelivery", _label) = False Then
                _label = XperiosLanguage.GetLanguageString("OfferDelivery", "Offer Delivery")
            End If
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' A False value does not hide this flag in a list; only the hook result can hide it.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_OfferDelivery_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_OfferDelivery")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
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

#Region "Request Deposit"
    ''' <summary>
    ''' Returns the record's RequestDeposit flag, or False in design mode.
    ''' </summary>
    <VSEditor("tblActivityRate", "RequestDeposit")> Public ReadOnly Property ActivityRate2_RequestDeposit As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            Return ActivityRate2_ActivityRateLK?.RequestDeposit
        End Get
    End Property
    ''' <summary>
    ''' The fallback passes the key RequestDeposit with the text Request Deposit.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_RequestDeposit_Label As String
        Get
            Dim _label = ""
            If UserGetLabelDsc("ActivityRate2_RequestDeposit", _label) = False Then
                _label = XperiosLanguage.GetLanguageString("RequestDeposit", "Request Deposit")
            End If
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' This uses the same flag rule: Notspecified shows the field in List and every other mode.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_RequestDeposit_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_RequestDeposit")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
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

#Region "Discount If Pupil In Centre Tuition"
    ''' <summary>
    ''' Returns the record's DiscountIfPupilInCentreTuition as a Single, which the formatted
    ''' property treats as a fraction. In design mode it returns 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInCentreTuition")> Public ReadOnly Property ActivityRate2_DiscountIfPupilInCentreTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ActivityRate2_ActivityRateLK?.DiscountIfPupilInCentreTuition
        End Get
    End Property
    ''' <summary>
    ''' Without a hook value, the P2 format multiplies by 100 and keeps two decimals. A stored 0.1
    ''' reads as 10.00 with the current culture's percent symbol, and the design-mode 1 reads as
    ''' 100.00.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_DiscountIfPupilInCentreTuition_Formatted As String
        Get
            Dim _formatted = ""
            If UserGetFormattedValue("ActivityRate2_DiscountIfPupilInCentreTuition", _formatted) = False Then
                _formatted = $"{ActivityRate2_DiscountIfPupilInCentreTuition:P2}"
            End If
            Return _formatted
        End Get
    End Property

    ''' <summary>
    ''' The fallback passes the key DiscountIfPupilInCentreTuition with matching English text.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_DiscountIfPupilInCentreTuition_Label As String
        Get
            Dim _label = ""
            If UserGetLabelDsc("ActivityRate2_DiscountIfPupilInCentreTuition", _label) = False Then
                _label = XperiosLanguage.GetLanguageString("DiscountIfPupilInCentreTuition", "Discount If Pupil In Centre Tuition")
            End If
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' For Notspecified in List mode, a zero discount hides the field, so 0 is hidden while 0.05
    ''' shows as 5.00 percent; other modes always show it.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_DiscountIfPupilInCentreTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_DiscountIfPupilInCentreTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            If ActivityRate2_DiscountIfPupilInCentreTuition = Nothing Then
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
#End Region

#Region "Discount If Pupil In Direct School Tuition"
    ''' <summary>
    ''' Returns the record's DiscountIfPupilInDirectSchoolTuition fraction, or 1 in design mode.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInDirectSchoolTuition")> Public ReadOnly Property ActivityRate2_DiscountIfPupilInDirectSchoolTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ActivityRate2_ActivityRateLK?.DiscountIfPupilInDirectSchoolTuition
        End Get
    End Property
    ''' <summary>
    ''' Formats with P2 just like the centre-tuition discount, so 0.125 shows as 12.50 with the
    ''' culture's percent symbol.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_DiscountIfPupilInDirectSchoolTuition_Formatted As String
        Get
            Dim _formatted = ""
            If UserGetFormattedValue("ActivityRate2_DiscountIfPupilInDirectSchoolTuition", _formatted) = False Then
                _formatted = $"{ActivityRate2_DiscountIfPupilInDirectSchoolTuition:P2}"
            End If
            Return _formatted
        End Get
    End Property

    ''' <summary>
    ''' Label lookup keyed on ActivityRate2_DiscountIfPupilInDirectSchoolTuition.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_DiscountIfPupilInDirectSchoolTuition_Label As String
        Get
            Dim _label = ""
            If UserGetLabelDsc("ActivityRate2_DiscountIfPupilInDirectSchoolTuition", _label) = False Then
                _label = XperiosLanguage.GetLanguageString("DiscountIfPupilInDirectSchoolTuition", "Discount If Pupil In Direct School Tuition")
            End If
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' In List mode with Notspecified, only an exact zero discount hides the field.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_DiscountIfPupilInDirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_DiscountIfPupilInDirectSchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            If ActivityRate2_DiscountIfPupilInDirectSchoolTuition = Nothing Then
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
#End Region

#Region "Discount If Pupil In Indirect School Tuition"
    ''' <summary>
    ''' Returns the record's DiscountIfPupilInIndirectSchoolTuition fraction, or 1 in design mode.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInIndirectSchoolTuition")> Public ReadOnly Property ActivityRate2_DiscountIfPupilInIndirectSchoolTuition As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ActivityRate2_ActivityRateLK?.DiscountIfPupilInIndirectSchoolTuition
        End Get
    End Property
    ''' <summary>
    ''' P2 formatting turns the fraction into a percentage with two decimals, for example 0.2 into
    ''' 20.00.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_DiscountIfPupilInIndirectSchoolTuition_Formatted As String
        Get
            Dim _formatted = ""
            If UserGetFormattedValue("ActivityRate2_DiscountIfPupilInIndirectSchoolTuition", _formatted) = False Then
                _formatted = $"{ActivityRate2_DiscountIfPupilInIndirectSchoolTuition:P2}"
            End If
            Return _formatted
        End Get
    End Property

    ''' <summary>
    ''' The fallback passes the key DiscountIfPupilInIndirectSchoolTuition with matching English
    ''' text.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_DiscountIfPupilInIndirectSchoolTuition_Label As String
        Get
            Dim _label = ""
            If UserGetLabelDsc("ActivityRate2_DiscountIfPupilInIndirectSchoolTuition", _label) = False Then
                _label = XperiosLanguage.GetLanguageString("DiscountIfPupilInIndirectSchoolTuition", "Discount If Pupil In Indirect School Tuition")
            End If
            Return _label
        End Get
    End Property
    ''' <summary>
    ''' This follows the same zero-hides-in-List rule as the other discount fields.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_DiscountIfPupilInIndirectSchoolTuition_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate2_DiscountIfPupilInIndirectSchoolTuition")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.List
                            If ActivityRate2_DiscountIfPupilInIndirectSchoolTuition = Nothing Then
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
#End Region

#Region "Discount If Pupil In Group"
    ''' <summary>
    ''' Returns the record's DiscountIfPupilInGroup fraction, or 1 in design mode.
    ''' </summary>
    <VSEditor("tblActivityRate", "DiscountIfPupilInGroup")> Public ReadOnly Property ActivityRate2_DiscountIfPupilInGroup As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If
            Return ActivityRate2_ActivityRateLK?.DiscountIfPupilInGroup
        End Get
    End Property
    ''' <summary>
    ''' The hook is asked first; otherwise P2 gives a two-decimal percentage, so 0.15 reads as 15.00
    ''' with the current culture's percent symbol.
    ''' </summary>
    Public ReadOnly Property ActivityRate2_DiscountIfPupilInGroup_Formatted As String
        Get
            Dim _formatted = ""
            If UserGetFormattedValue("ActivityRate2_DiscountIfPupilInGroup", _formatted) = False Then
                _formatted = $"{ActivityRate2_DiscountIfPupilInGroup:P2}"
            End If
            Return _formatted
        End Get
    End Property

#End Region

#End Region

#End Region

End Class
