' Exposes the fields of the object returned by ActivityRate_ActivityRateLK (charge basis, plan
' type, durations, contact-time bands, installments, free periods) as read-only values with
' display text, a label and a visibility flag for each. Each value getter returns a fixed sample
' in design mode and otherwise reads the rate object, falling back to Nothing, 0 or False when
' that object is absent. Formatted, label and visibility getters each ask a user hook first
' (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility) with a per-field id string,
' and use built-in rules only when the hook gives no answer. Field visibility for Notspecified
' also depends on ViewMode and on whether the value is empty.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ResourceViewModel
    Implements IActivityServiceViewModel

#Region "ActivityRateChargeBasis"
    ''' <summary>
    ''' Turns the single-letter charge-basis code into fixed English text, e.g. "S" becomes "Charge
    ''' per Session". Unlike the label, this text does not go through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted As String
        Get
            Dim FormattedValue As String = ""

            ' When the hook returns True, the Select is skipped and FormattedValue is returned as
            ' it stands after the call. The id passed must match the one the hook expects for this
            ' field.
            If Not UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", FormattedValue) Then
                Select Case ActivityRate_ActivityRateChargeBasis
                    ' VB string comparison treats Nothing and "" as equal, so both a missing code
                    ' and an empty code land in this branch.
                    Case Nothing
                        FormattedValue = ""
                    Case "H"
                        FormattedValue = "Charge per Hour"
                    Case "M"
                        FormattedValue = "Monthly"
                    Case "P"
                        FormattedValue = "Provision"
                    Case "S"
                        FormattedValue = "Charge per Session"
                    Case "T"
                        FormattedValue = "Charge per Term"
                    Case "Y"
                        FormattedValue = "Charge per Year/Provision"
                    ' Any code not listed, e.g. "Z", yields an empty string rather than the raw
                    ' code, so a new code needs a new Case here to be shown.
                    Case Else
                        FormattedValue = ""
                End Select
            End If

            Return FormattedValue
        End Get
    End Property
    ''' <summary>
    ''' The hook is keyed by the full id "ActivityRate_ActivityRateChargeBasis", while the language
    ''' lookup uses the bare column name with an English default used when no translation is found.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label As String
        Get
            Dim ThisLabel As String = ""

            If Not UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", ThisLabel) Then
                ThisLabel = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If

            Return ThisLabel
        End Get
    End Property
    ''' <summary>
    ''' Maps the three hook outcomes to a Boolean: Hide and Show are final, and Notspecified falls
    ''' back to the ViewMode rule below.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only modeEdit checks for an empty value; every other mode reaches Return
                    ' True. Because "=" treats Nothing as "", a charge basis that is Nothing is
                    ' also hidden in edit mode.
                    Select Case ViewMode
                        Case TortenixEditModes.modeEdit
                            If ActivityRate_ActivityRateChargeBasis = "" Then Return False
                    End Select

                    Return True
            End Select

            ' Reached only when the hook returns a value other than Hide, Show or Notspecified.
            Return False
        End Get
    End Property
    ''' <summary>
    ''' Per-option flag for the "H" choice: only the hook decides, and Notspecified means shown,
    ''' with no ViewMode or value check. The id is the field id with the option name appended.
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
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same hook-only rule for the "M" option; hiding it here has no effect on the Formatted text,
    ''' which still maps "M" to "Monthly".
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
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same hook-only rule for the "P" option, keyed by the "_Provision" suffix.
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
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same hook-only rule for the "S" option; the suffix "SessionRate" differs from the Formatted
    ''' text, so the id must be spelled exactly as here.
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
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same hook-only rule for the "T" option, keyed by "_TermRate".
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
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Same hook-only rule for the "Y" option, keyed by "_YearRate".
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
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ActivityPlanType"
    ''' <summary>
    ''' MaxLength:=1 matches the single-letter plan codes decoded by the Formatted property.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)> Public ReadOnly Property ActivityRate_ActivityPlanType As String
        Get
            ' The design-mode sample "C" is one of the mapped codes, so the Formatted property
            ' shows "Classroom Lesson" without any rate object.
            If Bootstrapper.IsDesignMode Then
                Return "C"
            End If

            ' The null-conditional returns Nothing when no rate object is present, which Formatted
            ' turns into "" and the edit-mode visibility check treats as empty.
            Return ActivityRate_ActivityRateLK?.ActivityPlanType
        End Get
    End Property
    ''' <summary>
    ''' Decodes the plan-type letter into fixed English text, e.g. "I" becomes "Individual Lesson",
    ''' unless the hook supplies the text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Formatted As String
        Get
            Dim FormattedValue As String = ""

            If Not UserGetFormattedValue("ActivityRate_ActivityPlanType", FormattedValue) Then
                Select Case ActivityRate_ActivityPlanType
                    Case Nothing
                        FormattedValue = ""
                    Case "C"
                        FormattedValue = "Classroom Lesson"
                    Case "F"
                        FormattedValue = "First Period"
                    Case "G"
                        FormattedValue = "Group Lesson"
                    Case "I"
                        FormattedValue = "Individual Lesson"
                    Case "M"
                        FormattedValue = "Misc"
                    Case "S"
                        FormattedValue = "Shared Lesson"
                    ' "U" has its own text "Undefined", unlike an unlisted code such as "X", which
                    ' falls to Case Else and shows nothing.
                    Case "U"
                        FormattedValue = "Undefined"
                    Case Else
                        FormattedValue = ""
                End Select
            End If

            Return FormattedValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityPlanType_Label As String
        Get
            Dim ThisLabel As String = ""

            If Not UserGetLabelDsc("ActivityRate_ActivityPlanType", ThisLabel) Then
                ThisLabel = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If

            Return ThisLabel
        End Get
    End Property
    ''' <summary>
    ''' Same three-way rule as the charge basis: in modeEdit a plan type that is Nothing or "" hides
    ''' the field, other modes show it.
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
                        Case TortenixEditModes.modeEdit
                            If ActivityRate_ActivityPlanType = "" Then Return False
                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Per-option flags for the plan-type choices consult only the hook; Notspecified shows the
    ''' option whatever the current value or ViewMode is.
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
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityPlanType_FirstPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_FirstPeriod")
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
    Public ReadOnly Property ActivityRate_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_GroupLesson")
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
    ''' The option name in the id is "IndividualLesson", matching the Formatted text with spaces
    ''' removed, not the code "I".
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
            End Select

            Return False
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ActivityPlanType_Misc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Misc")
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
    Public ReadOnly Property ActivityRate_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_SharedLesson")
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
    ''' The "Undefined" option is shown by default like the others; only the hook can hide it.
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
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "Duration"
    ''' <summary>
    ''' Integer value: If(..., 0) unwraps the nullable result of "?.", so a missing rate object
    ''' reads as 0 rather than Nothing.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")> Public ReadOnly Property ActivityRate_Duration As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Return If(ActivityRate_ActivityRateLK?.Duration, 0)
        End Get
    End Property
    ''' <summary>
    ''' No Formatted property exists for this field in this group, only the label and visibility.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Duration_Label As String
        Get
            Dim ThisLabel As String = ""

            If Not UserGetLabelDsc("ActivityRate_Duration", ThisLabel) Then
                ThisLabel = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If

            Return ThisLabel
        End Get
    End Property
    ''' <summary>
    ''' Same hook and ViewMode rule, using 0 as the empty value.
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
                        Case TortenixEditModes.modeEdit
                            ' A missing rate object also yields 0 through the fallback above, so
                            ' in edit mode the field is hidden both for a real zero duration and
                            ' for no rate at all; other modes show 0.
                            If Me.ActivityRate_Duration = 0 Then Return False
                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "BandTimeEquivType"
    ''' <summary>
    ''' Boolean with False as both the design-mode sample and the fallback for a missing rate
    ''' object, so those two cases cannot be told apart from this property.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")> Public ReadOnly Property ActivityRate_BandTimeEquivType As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return If(ActivityRate_ActivityRateLK?.BandTimeEquivType, False)
        End Get
    End Property
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Label As String
        Get
            Dim ThisLabel As String = ""

            If Not UserGetLabelDsc("ActivityRate_BandTimeEquivType", ThisLabel) Then
                ThisLabel = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If

            Return ThisLabel
        End Get
    End Property
    ''' <summary>
    ''' Visibility never depends on the value here: a False flag is still shown.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches of this Select are empty, so every ViewMode reaches Return
                    ' True for Notspecified.
                    Select Case ViewMode
                        Case TortenixEditModes.modeEdit
                        Case Else
                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ContactTimeEquiv"
    ''' <summary>
    ''' Single value; "?." gives a nullable Single and the fallback 0 is widened to Single.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")> Public ReadOnly Property ActivityRate_ContactTimeEquiv As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Return If(ActivityRate_ActivityRateLK?.ContactTimeEquiv, 0)
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Formatted As String
        Get
            Dim FormattedValue As String = ""

            If Not UserGetFormattedValue("ActivityRate_ContactTimeEquiv", FormattedValue) Then
                ' String interpolation formats the Single with the current culture, e.g. 1.5 shows
                ' as "1.5" or "1,5" depending on the culture's decimal separator.
                FormattedValue = $"{ActivityRate_ContactTimeEquiv}"
            End If

            Return FormattedValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Label As String
        Get
            Dim ThisLabel As String = ""

            If Not UserGetLabelDsc("ActivityRate_ContactTimeEquiv", ThisLabel) Then
                ThisLabel = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If

            Return ThisLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeEquiv")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixEditModes.modeEdit
                            ' Exact comparison with 0: a small non-zero value such as 0.01 keeps
                            ' the field visible in edit mode, while a missing rate object (0 by
                            ' fallback) hides it.
                            If Me.ActivityRate_ContactTimeEquiv = 0 Then Return False
                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ContactTimeBand1Pupils"
    ''' <summary>
    ''' Integer pupil count, 0 when no rate object is present; the design-mode sample is 1 so the
    ''' field is visible in the designer under the edit-mode rule.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")> Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Return If(ActivityRate_ActivityRateLK?.ContactTimeBand1Pupils, 0)
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label As String
        Get
            Dim ThisLabel As String = ""

            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand1Pupils", ThisLabel) Then
                ' The default label text "Pupil Number Band" differs from the column name, so
                ' renaming the language key changes which translation is found, not the fallback.
                ThisLabel = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
            End If

            Return ThisLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixEditModes.modeEdit
                            ' Zero pupils, including the missing-rate fallback, hides the field in
                            ' edit mode only.
                            If Me.ActivityRate_ContactTimeBand1Pupils = 0 Then Return False
                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ContactTimeBand1Duration"
    ''' <summary>
    ''' Single duration for band 1, read and defaulted the same way as ContactTimeEquiv.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")> Public ReadOnly Property ActivityRate_ContactTimeBand1Duration As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Return If(ActivityRate_ActivityRateLK?.ContactTimeBand1Duration, 0)
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Formatted As String
        Get
            Dim FormattedValue As String = ""

            If Not UserGetFormattedValue("ActivityRate_ContactTimeBand1Duration", FormattedValue) Then
                ' Culture-dependent text from interpolation, shown only when the hook returns
                ' False.
                FormattedValue = $"{ActivityRate_ContactTimeBand1Duration}"
            End If

            Return FormattedValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label As String
        Get
            Dim ThisLabel As String = ""

            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand1Duration", ThisLabel) Then
                ThisLabel = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
            End If

            Return ThisLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixEditModes.modeEdit
                            ' Exact Single comparison with 0, as for ContactTimeEquiv.
                            If Me.ActivityRate_ContactTimeBand1Duration = 0 Then Return False
                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "ContactTimeBand2Duration"
    ''' <summary>
    ''' Band 2 duration follows the same rules as band 1; no band 2 pupil count is exposed in this
    ''' group.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")> Public ReadOnly Property ActivityRate_ContactTimeBand2Duration As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            End If

            Return If(ActivityRate_ActivityRateLK?.ContactTimeBand2Duration, 0)
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Formatted As String
        Get
            Dim FormattedValue As String = ""

            If Not UserGetFormattedValue("ActivityRate_ContactTimeBand2Duration", FormattedValue) Then
                ' Same culture-dependent formatting as band 1.
                FormattedValue = $"{ActivityRate_ContactTimeBand2Duration}"
            End If

            Return FormattedValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label As String
        Get
            Dim ThisLabel As String = ""

            If Not UserGetLabelDsc("ActivityRate_ContactTimeBand2Duration", ThisLabel) Then
                ThisLabel = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            End If

            Return ThisLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand2Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixEditModes.modeEdit
                            ' A band 2 duration of 0 hides this field in edit mode independently
                            ' of the band 1 fields.
                            If Me.ActivityRate_ContactTimeBand2Duration = 0 Then Return False
                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "OfferInstallments"
    ''' <summary>
    ''' Boolean flag with False for both design mode and a missing rate object.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")> Public ReadOnly Property ActivityRate_OfferInstallments As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If

            Return If(ActivityRate_ActivityRateLK?.OfferInstallments, False)
        End Get
    End Property
    Public ReadOnly Property ActivityRate_OfferInstallments_Label As String
        Get
            Dim ThisLabel As String = ""

            If Not UserGetLabelDsc("ActivityRate_OfferInstallments", ThisLabel) Then
                ThisLabel = XperiosLanguage.GetLanguageString("OfferInstallments", "Offer Installments")
            End If

            Return ThisLabel
        End Get
    End Property
    ''' <summary>
    ''' As with BandTimeEquivType, the ViewMode Select has no returning branch, so Notspecified
    ''' always yields True and a False flag stays visible.
    ''' </summary>
    Public ReadOnly Property ActivityRate_OfferInstallments_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_OfferInstallments")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixEditModes.modeEdit
                        Case Else
                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property
#End Region

#Region "FreePeriods"
    ''' <summary>
    ''' MaxLength:=1 single-letter code; the design-mode sample "A" decodes to "Academic Year".
    ''' </summary>
    <VSEditor("tblActivityRate", "FreePeriods", MaxLength:=1)> Public ReadOnly Property ActivityRate_FreePeriods As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "A"
            End If

            ' Nothing when no rate object is present, which the Formatted property maps to "".
            Return ActivityRate_ActivityRateLK?.FreePeriods
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Formatted As String
        Get
            Dim FormattedValue As String = ""

            If Not UserGetFormattedValue("ActivityRate_FreePeriods", FormattedValue) Then
                ' Decodes the free-period letter; "N" gives the text "None", which is distinct
                ' from an absent code or an unlisted one, both of which give "".
                Select Case ActivityRate_FreePeriods
                    Case Nothing
                        FormattedValue = ""
                    Case "A"
                        FormattedValue = "Academic Year"
                    Case "N"
                        FormattedValue = "None"
                    Case "T"
                        FormattedValue = "Term"
                    Case "Y"
                        FormattedValue = "Year"
                    Case Else
                        FormattedValue = ""
                End Select
            End If

            Return FormattedValue
        End Get
    End Property
    Public ReadOnly Property ActivityRate_FreePeriods_Label As String
        Get
            Dim ThisLabel As String = ""

            If Not UserGetLabelDsc("ActivityRate_FreePeriods", ThisLabel) Then
                ThisLabel = XperiosLanguage.GetLanguageString("FreePeriods", "Free Periods")
            End If

            Return ThisLabel
        End Get
    End Property
    ''' <summary>
    ''' In modeEdit a free-periods code that is Nothing or "" hides the field; a code of "N" is not
    ''' empty and stays visible.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixEditModes.modeEdit
                            If ActivityRate_FreePeriods = "" Then Return False
                    End Select

                    Return True
            End Select

            Return False
        End Get
    End Property
    ''' <summary>
    ''' Per-option flags for the free-period choices consult only the hook and default to shown.
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_AcademicYear")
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
    Public ReadOnly Property ActivityRate_FreePeriods_None_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_None")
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
    Public ReadOnly Property ActivityRate_FreePeriods_Term_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Term")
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
    ''' The last per-option flag follows the same hook-only rule, keyed by "_Year", which is a
    ''' separate id from "_AcademicYear".
    ''' </summary>
    Public ReadOnly Property ActivityRate_FreePeriods_Year_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_FreePeriods_Year")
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
#End Region

End Class
