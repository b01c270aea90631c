' Gives the prospectus item view model read-only, display-ready access to the fields of its linked
' activity rate record, reached through the null-conditional ActivityRate4_ActivityRateLK. Each
' field follows the same pattern. A raw value property returns a fixed sample in design mode and
' otherwise reads the record, falling back to Nothing, 0 or False. A _Formatted property turns
' codes or numbers into text. A _Label property supplies the caption, and a _Visible property
' decides whether to show it. Every getter first asks a user hook and keeps its own rule as the
' fallback. Nothing is cached, so each read recomputes from ViewMode and the current linked
' record.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Partial Public Class ProspectusItemViewModel
    Inherits ListModifyItemBaseViewModel
    Implements IDragAndDropCollectionViewModel

#Region "Activity Rate"
#Region "Activity Rate - Activity Rate Dsc"
    ''' <summary>
    ''' Visibility is decided in three tiers. UserCodeCheckVisibility can force Hide or Show. The
    ''' built-in rule runs only when it answers Notspecified. Any other enum value reaches Case Else
    ''' and hides the field.
    ''' </summary>
    Public ReadOnly Property ActivityRate4_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityRateDsc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.DISPLAYVIEW Then
                        ' In display view an empty description hides the field. VB's = treats
                        ' Nothing as equal to "", so a null description also returns False here.
                        ' Every other view mode shows the field whatever its value.
                        If ActivityRate4_ActivityRateDsc = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Activity Rate - Activity Rate Type"
    ''' <summary>
    ''' The attribute links this property to column ActivityRateType of tblActivityRate with a
    ''' maximum length of 1, matching the single-letter codes decoded by the _Formatted property.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate4_ActivityRateType As String
        Get
            ' The designer gets the sample code "D" without touching the linked record. At runtime
            ' the null-conditional read yields Nothing when no record is linked.
            If Bootstrapper.IsDesignMode Then Return "D"
            Return ActivityRate4_ActivityRateLK?.ActivityRateType
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityRateType_Formatted As String
        Get
            Dim userValue As String = ""
            ' The user hook is consulted first. When it returns True, userValue is returned as is
            ' and the code table below is skipped entirely.
            If UserGetFormattedValue("ActivityRate4_ActivityRateType", userValue) = True Then Return userValue

            ' Returns early for a missing value. Select Case on Nothing would also reach Case Else
            ' and give "", so the result is the same.
            If ActivityRate4_ActivityRateType Is Nothing Then Return ""
            ' Maps stored codes to display text, for example "S" gives "School Billed Tuition
            ' Charge". A code not listed yields an empty string, not the raw code.
            Select Case ActivityRate4_ActivityRateType
                Case "D"
                    Return "Pupil Billed Tuition Charge"
                Case "G"
                    Return "Group Membership Charge"
                Case "H"
                    Return "Hire Charge"
                Case "S"
                    Return "School Billed Tuition Charge"
                Case "W"
                    Return "School Billed Workshop Charge"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityRateType_Label As String
        Get
            Dim userValue As String = ""
            ' A True result from the label hook overrides the caption. Note that the hook key
            ' carries the ActivityRate4_ prefix while the language key does not.
            If UserGetLabelDsc("ActivityRate4_ActivityRateType", userValue) = True Then Return userValue

            ' Passes the language resource key together with the English caption text.
            Return XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityRateType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityRateType")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.DISPLAYVIEW Then
                        ' Uses the same display-view rule as the description. In design mode the
                        ' sample "D" is non-empty, so the field shows.
                        If ActivityRate4_ActivityRateType = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityRateType_DirectTuitionCharge_Visible As Boolean
        Get
            ' Per-option visibility key, formed by appending an option name to the field key. Only
            ' the user hook matters here. Notspecified always gives True, whatever the view mode
            ' or the field's current value.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityRateType_DirectTuitionCharge")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityRateType_GroupMembershipCharge_Visible As Boolean
        Get
            ' Same per-option rule: hidden only when the hook for this key answers Hide or an
            ' unexpected enum value.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityRateType_GroupMembershipCharge")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityRateType_HireCharge_Visible As Boolean
        Get
            ' Same per-option rule, keyed on the HireCharge suffix.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityRateType_HireCharge")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityRateType_IndirectTuitionCharge_Visible As Boolean
        Get
            ' Same per-option rule, keyed on the IndirectTuitionCharge suffix.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityRateType_IndirectTuitionCharge")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityRateType_Workshop_Visible As Boolean
        Get
            ' Same per-option rule, keyed on the Workshop suffix.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityRateType_Workshop")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Activity Rate - Activity Rate Charge Basis"
    ''' <summary>
    ''' Ties the charge basis to column ActivityRateChargeBasis of tblActivityRate, again limited to
    ''' one character.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate4_ActivityRateChargeBasis As String
        Get
            ' The design-mode sample "H" formats as "Charge per Hour" below.
            If Bootstrapper.IsDesignMode Then Return "H"
            Return ActivityRate4_ActivityRateLK?.ActivityRateChargeBasis
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityRateChargeBasis_Formatted As String
        Get
            Dim userValue As String = ""
            ' The formatted-value hook can replace the built-in wording for this field.
            If UserGetFormattedValue("ActivityRate4_ActivityRateChargeBasis", userValue) = True Then Return userValue

            If ActivityRate4_ActivityRateChargeBasis Is Nothing Then Return ""
            ' For example, "T" gives "Charge per Term" and "Y" gives "Charge per Year/Provision".
            ' "P" gives just "Provision", and any other letter gives "".
            Select Case ActivityRate4_ActivityRateChargeBasis
                Case "H" : Return "Charge per Hour"
                Case "M" : Return "Monthly"
                Case "P" : Return "Provision"
                Case "S" : Return "Charge per Session"
                Case "T" : Return "Charge per Term"
                Case "Y" : Return "Charge per Year/Provision"
                Case Else : Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityRateChargeBasis_Label As String
        Get
            Dim userValue As String = ""
            If UserGetLabelDsc("ActivityRate4_ActivityRateChargeBasis", userValue) = True Then Return userValue

            ' The fallback caption is looked up under key ActivityRateChargeBasis.
            Return XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityRateChargeBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityRateChargeBasis")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.DISPLAYVIEW Then
                        ' In display view a null or empty charge basis hides the field. Other view
                        ' modes always show it.
                        If ActivityRate4_ActivityRateChargeBasis = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityRateChargeBasis_HourlyRate_Visible As Boolean
        Get
            ' Per-option visibility for the hourly entry. The hook alone decides, defaulting to
            ' shown.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityRateChargeBasis_HourlyRate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityRateChargeBasis_Monthly_Visible As Boolean
        Get
            ' Per-option visibility for the monthly entry, with the same hook-only rule.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityRateChargeBasis_Monthly")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityRateChargeBasis_Provision_Visible As Boolean
        Get
            ' Per-option visibility for the provision entry, with the same hook-only rule.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityRateChargeBasis_Provision")

                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityRateChargeBasis_SessionRate_Visible As Boolean
        Get
            ' Per-option visibility for the session entry, with the same hook-only rule.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityRateChargeBasis_SessionRate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityRateChargeBasis_TermRate_Visible As Boolean
        Get
            ' Per-option visibility for the term entry, with the same hook-only rule.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityRateChargeBasis_TermRate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property


    Public ReadOnly Property ActivityRate4_ActivityRateChargeBasis_YearRate_Visible As Boolean
        Get
            ' Per-option visibility for the year entry, with the same hook-only rule.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityRateChargeBasis_YearRate")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region
#Region "Activity Rate - Activity Plan Type"
    ''' <summary>
    ''' Ties the plan type to column ActivityPlanType of tblActivityRate, one character long.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate4_ActivityPlanType As String
        Get
            ' The design-mode sample "C" formats as "Classroom Lesson".
            If Bootstrapper.IsDesignMode Then Return "C"
            Return ActivityRate4_ActivityRateLK?.ActivityPlanType
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityPlanType_Formatted As String
        Get
            Dim userValue As String = ""
            If UserGetFormattedValue("ActivityRate4_ActivityPlanType", userValue) = True Then Return userValue

            If ActivityRate4_ActivityPlanType Is Nothing Then Return ""
            ' Seven codes are mapped. "U" produces the text "Undefined", which differs from an
            ' unknown code: those return an empty string.
            Select Case ActivityRate4_ActivityPlanType
                Case "C"
                    Return "Classroom Lesson"
                Case "F"
                    Return "First Period"
                Case "G"
                    Return "Group Lesson"
                Case "I"
                    Return "Individual Lesson"
                Case "M"
                    Return "Misc"
                Case "S"
                    Return "Shared Lesson"
                Case "U"
                    Return "Undefined"
                Case Else
                    Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityPlanType_Label As String
        Get
            Dim userValue As String = ""
            If UserGetLabelDsc("ActivityRate4_ActivityPlanType", userValue) = True Then Return userValue

            ' The fallback caption is looked up under key ActivityPlanType.
            Return XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityPlanType")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.DISPLAYVIEW Then
                        ' An empty or null plan type hides the field only in display view.
                        If ActivityRate4_ActivityPlanType = "" Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            ' Each plan-type option has its own hook key. When unspecified, the option is shown in
            ' every view mode.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityPlanType_ClassroomLesson")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityPlanType_FirstPeriod_Visible As Boolean
        Get
            ' Same per-option rule for the FirstPeriod key.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityPlanType_FirstPeriod")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            ' Same per-option rule for the GroupLesson key.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityPlanType_GroupLesson")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            ' Same per-option rule for the IndividualLesson key.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityPlanType_IndividualLesson")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityPlanType_Misc_Visible As Boolean
        Get
            ' Same per-option rule for the Misc key.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityPlanType_Misc")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            ' Same per-option rule for the SharedLesson key.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityPlanType_SharedLesson")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ActivityPlanType_Undefined_Visible As Boolean
        Get
            ' Same per-option rule for the Undefined key. It controls the option's visibility, not
            ' the "Undefined" text.
            Select Case UserCodeCheckVisibility("ActivityRate4_ActivityPlanType_Undefined")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Activity Rate - Duration"
    ''' <summary>
    ''' Numeric column Duration carries no MaxLength, unlike the code columns.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")>
    Public ReadOnly Property ActivityRate4_Duration As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The null-conditional read gives a nullable Integer, and If() coalesces it to 0. A
            ' missing record and a stored zero duration therefore look identical to callers.
            Return If(ActivityRate4_ActivityRateLK?.Duration, 0)
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_Duration_Label As String
        Get
            Dim userValue As String = ""
            If UserGetLabelDsc("ActivityRate4_Duration", userValue) = True Then Return userValue

            ' The resource key and the English caption are both "Duration".
            Return XperiosLanguage.GetLanguageString("Duration", "Duration")
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate4_Duration")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.DISPLAYVIEW Then
                        ' In display view a duration of 0 hides the field, so a missing record
                        ' also hides it. The design-mode value 1 keeps it visible.
                        If ActivityRate4_Duration = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Activity Rate - BandTimeEquivType"
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property ActivityRate4_BandTimeEquivType As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            ' With no linked record the flag reads False. The design-mode sample is False as well.
            Return If(ActivityRate4_ActivityRateLK?.BandTimeEquivType, False)
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_BandTimeEquivType_Label As String
        Get
            Dim userValue As String = ""
            If UserGetLabelDsc("ActivityRate4_BandTimeEquivType", userValue) = True Then Return userValue

            ' The fallback caption is looked up under key BandTimeEquivType.
            Return XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate4_BandTimeEquivType")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                ' Unlike the numeric fields, a False value does not hide this one. When
                ' unspecified, the field is shown in every view mode.
                Case CheckVisibilityEnum.Notspecified
                    Dim dsp = ViewMode
                    Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Activity Rate - Contact Time Equiv"
    ''' <summary>
    ''' Contact time equivalence is a Single, so it can hold fractional values.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property ActivityRate4_ContactTimeEquiv As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The nullable Single is coalesced to 0 when no record is linked.
            Return If(ActivityRate4_ActivityRateLK?.ContactTimeEquiv, 0)
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ContactTimeEquiv_Formatted As String
        Get
            Dim userValue As String = ""
            If UserGetFormattedValue("ActivityRate4_ContactTimeEquiv", userValue) = True Then Return userValue

            ' "{0}" formats with the current culture and no fixed decimals. For example, 1.5 shows
            ' as "1.5" or "1,5" depending on culture, and a missing record shows "0".
            Return String.Format("{0}", ActivityRate4_ContactTimeEquiv)
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ContactTimeEquiv_Label As String
        Get
            Dim userValue As String = ""
            If UserGetLabelDsc("ActivityRate4_ContactTimeEquiv", userValue) = True Then Return userValue

            ' The fallback caption is looked up under key ContactTimeEquiv.
            Return XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate4_ContactTimeEquiv")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.DISPLAYVIEW Then
                        ' Exact comparison against 0: in display view only a value of precisely
                        ' zero hides the field, while 0.01 still shows.
                        If ActivityRate4_ContactTimeEquiv = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Activity Rate - Contact Time Band1 Pupils"
    ''' <summary>
    ''' The pupil count for band 1 is an Integer column.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property ActivityRate4_ContactTimeBand1Pupils As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The count is coalesced to 0 when no record is linked.
            Return If(ActivityRate4_ActivityRateLK?.ContactTimeBand1Pupils, 0)
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ContactTimeBand1Pupils_Label As String
        Get
            Dim userValue As String = ""
            If UserGetLabelDsc("ActivityRate4_ContactTimeBand1Pupils", userValue) = True Then Return userValue

            ' The caption text "Pupil Number Band" differs from the property name. Screens show
            ' this wording, and the user label hook can still override it.
            Return XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate4_ContactTimeBand1Pupils")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.DISPLAYVIEW Then
                        ' In display view a count of 0 hides the field. The design-mode value 1
                        ' keeps it visible.
                        If ActivityRate4_ContactTimeBand1Pupils = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Activity Rate - Contact Time Band1 Duration"
    ''' <summary>
    ''' Band 1 duration is a Single column.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property ActivityRate4_ContactTimeBand1Duration As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The duration is coalesced to 0 when no record is linked.
            Return If(ActivityRate4_ActivityRateLK?.ContactTimeBand1Duration, 0)
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ContactTimeBand1Duration_Formatted As String
        Get
            Dim userValue As String = ""
            If UserGetFormattedValue("ActivityRate4_ContactTimeBand1Duration", userValue) = True Then Return userValue

            ' Same culture-dependent, unpadded formatting as the contact time equivalence.
            Return String.Format("{0}", ActivityRate4_ContactTimeBand1Duration)
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ContactTimeBand1Duration_Label As String
        Get
            Dim userValue As String = ""
            If UserGetLabelDsc("ActivityRate4_ContactTimeBand1Duration", userValue) = True Then Return userValue

            ' The caption is "Band 1 Duration" under key ContactTimeBand1Duration.
            Return XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate4_ContactTimeBand1Duration")
                Case CheckVisibilityEnum.Hide : Return False
                Case CheckVisibilityEnum.Show : Return True
                Case CheckVisibilityEnum.Notspecified
                    If ViewMode = Enums.ViewModeEnum.DISPLAYVIEW Then
                        ' In display view a duration of exactly 0, including one from a missing
                        ' record, hides the field.
                        If ActivityRate4_ContactTimeBand1Duration = 0 Then Return False Else Return True
                    Else
                        Return True
                    End If
                Case Else : Return False
            End Select
        End Get
    End Property
#End Region

#Region "Activity Rate - Contact Time Band2 Duration"
    ''' <summary>
    ''' Band 2 duration is read the same way as band 1, from column ContactTimeBand2Duration.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ActivityRate4_ContactTimeBand2Duration As Single
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            ' The duration falls back to 0 when no record is linked. The design-mode sample is 1.
            Return If(ActivityRate4_ActivityRateLK?.ContactTimeBand2Duration, 0)
        End Get
    End Property

    Public ReadOnly Property ActivityRate4_ContactTimeBand2Duration_Formatted As String
        Get
            Dim userValue As String = ""
            ' A True result from the formatted-value hook replaces the default text for band 2.
            If UserGetFormattedValue("ActivityRate4_ContactTimeBand2Duration", userValue) = True Then Return userValue

            ' Without a hook override, the value is rendered with the current culture, for example
            ' "0" when no record is linked.
            Return String.Format("{0}", ActivityRate4_ContactTimeBand2Duration)
        End Get
    End Property

#End Region
#End Region

End Class
