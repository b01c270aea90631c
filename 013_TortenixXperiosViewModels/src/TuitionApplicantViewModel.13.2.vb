Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports Zendevio.Models

Partial Public Class TuitionApplicantViewModel
    Inherits PupilActivityViewModel
#Region "Properties"

#Region "Activity Rate"

#Region "ActivityPlanID"
    ''' <summary>
    ''' The user-code key carries the "ActivityPlan_" prefix, but the language key does not.
    ''' Both must be kept in step with their own stores.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_VenueName_Label As String
        Get
            Dim LabelString As String = ""

            ' When this returns True, LabelString is returned as the call left it. Otherwise
            ' the language string is used, with "Venue Name" as the fallback text.
            If UserGetLabelDsc("ActivityPlan_VenueName", LabelString) = False Then
                LabelString = XperiosLanguage.GetLanguageString("VenueName", "Venue Name")
            End If
            Return LabelString
        End Get
    End Property
    ''' <summary>
    ''' Visibility is decided by user code under the key "ActivityPlan_VenueName". Renaming the
    ''' key stops existing overrides from applying.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_VenueName_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_VenueName")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    ' Return Nothing from a Boolean property gives False, so the default
                    ' setting hides the field just as CheckVisibilityFalse does.
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    ' Under CheckValue an empty field is hidden only in ViewModeNone; in every
                    ' other view mode it shows even when empty.
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNone Then
                        ' In VB string comparison Nothing equals "", so a value that is
                        ' Nothing is hidden here as well.
                        If ActivityPlan_VenueName = "" Then Return False
                    End If

                    Return True
            End Select
            ' Reached only for a result outside the four handled cases, which hides the field.
            Return False
        End Get
    End Property
#End Region

    ''' <summary>
    ''' The attribute ties this read-only value to tblActivityRate.ActivityRateDsc for the
    ''' editor, with the stated maximum length.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ActivityRate_ActivityRateDsc As String
        Get
            ' Design mode returns a placeholder so the designer can render without a lookup
            ' item.
            If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"

            ' Nothing when no lookup item resolves, which the visibility check treats as
            ' empty.
            Return ActivityRate_ActivityRateLK?.ActivityRateDsc
        End Get
    End Property

    ''' <summary>
    ''' Label for the rate description. A user label wins; otherwise the language key
    ''' "ActivityRateDsc" is used, falling back to "Activity Rate".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label As String
        Get
            Dim LabelString As String = ""

            ' The user-code key differs from the language key by the "ActivityRate_" prefix.
            If UserGetLabelDsc("ActivityRate_ActivityRateDsc", LabelString) = False Then
                LabelString = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return LabelString
        End Get
    End Property
    ''' <summary>
    ''' The CheckValue case tests the resolved description, so an unresolved rate hides it in
    ''' ViewModeNone.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNone Then
                        If ActivityRate_ActivityRateDsc = "" Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Codes are single characters, in line with MaxLength 1 and the cases in
    ''' ActivityRate_ActivityRateType_Formatted.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateType As String
        Get
            ' "D" is one of the mapped codes, so in design mode the formatted text and the
            ' option fields show real text too.
            If Bootstrapper.IsDesignMode Then Return "D"

            Return ActivityRate_ActivityRateLK?.ActivityRateType
        End Get
    End Property
    ''' <summary>
    ''' A user override wins. Otherwise Nothing and any code not listed below give "". These
    ''' texts are fixed English and do not go through XperiosLanguage as the labels do.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted As String
        Get
            Dim FormattedString As String = ""

            If UserGetFormattedValue("ActivityRate_ActivityRateType", FormattedString) = False Then
                ' Nothing returns early. An empty string falls through to Case Else and also
                ' gives "".
                If ActivityRate_ActivityRateType Is Nothing Then
                    FormattedString = ""
                    Return FormattedString
                End If
                Select Case ActivityRate_ActivityRateType
                    Case "D" : FormattedString = "Direct Tuition Charge"
                    Case "G" : FormattedString = "Group Membership Charge"
                    Case "H" : FormattedString = "Hire Charge"
                    Case "S" : FormattedString = "Indirect Tuition Charge"
                    Case "W" : FormattedString = "Workshop"
                    Case Else : FormattedString = ""
                End Select
            End If
            Return FormattedString
        End Get
    End Property
    ''' <summary>
    ''' Same pattern as the other labels, with language key "ActivityRateType".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Label As String
        Get
            Dim LabelString As String = ""

            If UserGetLabelDsc("ActivityRate_ActivityRateType", LabelString) = False Then
                LabelString = XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
            End If
            Return LabelString
        End Get
    End Property
    ''' <summary>
    ''' The CheckValue case tests the type code itself, not its formatted text, so an unlisted
    ''' code still counts as present.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNone Then
                        If ActivityRate_ActivityRateType = "" Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the single option "Direct Tuition Charge". Under CheckValue it is always
    ''' shown, since there is no value of its own to test. The key string must stay as written
    ''' for user overrides to match.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_DirectTuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_GroupMembershipCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_GroupMembershipCharge")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_HireCharge")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_IndirectTuitionCharge")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Workshop_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_Workshop")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis As String
        Get
            ' "H" is a mapped charge basis code, so the designer also shows its formatted
            ' text.
            If Bootstrapper.IsDesignMode Then Return "H"

            Return ActivityRate_ActivityRateLK?.ActivityRateChargeBasis
        End Get
    End Property
    ''' <summary>
    ''' Same rules as the activity rate type text: the user override first, then "" for Nothing
    ''' or an unlisted code.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted As String
        Get
            Dim FormattedString As String = ""

            If UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", FormattedString) = False Then
                If ActivityRate_ActivityRateChargeBasis Is Nothing Then
                    FormattedString = ""
                    Return FormattedString
                End If
                Select Case ActivityRate_ActivityRateChargeBasis
                    Case "H" : FormattedString = "Charge per Hour"
                    Case "M" : FormattedString = "Monthly"
                    Case "P" : FormattedString = "ProvisionRate"
                    Case "S" : FormattedString = "Charge per Session"
                    Case "T" : FormattedString = "Charge per Term"
                    Case "Y" : FormattedString = "Charge per Year/Provision"
                    Case Else : FormattedString = ""
                End Select
            End If
            Return FormattedString
        End Get
    End Property
    ''' <summary>
    ''' Same pattern, with language key "ActivityRateChargeBasis".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label As String
        Get
            Dim LabelString As String = ""

            If UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", LabelString) = False Then
                LabelString = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If
            Return LabelString
        End Get
    End Property
    ''' <summary>
    ''' As with the type, the raw charge basis code is tested, not its text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNone Then
                        If ActivityRate_ActivityRateChargeBasis = "" Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The option keys for charge basis use their own wording and differ from the texts in
    ''' ActivityRate_ActivityRateChargeBasis_Formatted. User code has to use these keys as
    ''' written.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_HourlyRate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Monthly_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Monthly")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_ProvisionRate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_SessionRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_SessionRate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_TermRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_TermRate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_YearRate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_YearRate")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property
    ''' <summary>
    ''' The plan type is read from the activity rate lookup item, not from an activity plan.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityPlanType As String
        Get
            ' "C" is a mapped plan type code, so the designer shows its formatted text.
            If Bootstrapper.IsDesignMode Then Return "C"

            Return ActivityRate_ActivityRateLK?.ActivityPlanType
        End Get
    End Property
    ''' <summary>
    ''' Same rules as the other formatted codes. An unlisted plan type gives "", not
    ''' "Undefined"; only "U" maps to that text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Formatted As String
        Get
            Dim FormattedString As String = ""

            If UserGetFormattedValue("ActivityRate_ActivityPlanType", FormattedString) = False Then
                If ActivityRate_ActivityPlanType Is Nothing Then
                    FormattedString = ""
                    Return FormattedString
                End If
                Select Case ActivityRate_ActivityPlanType
                    Case "C" : FormattedString = "Classroom Lesson"
                    Case "F" : FormattedString = "First Period"
                    Case "G" : FormattedString = "Group Lesson"
                    Case "I" : FormattedString = "Individual Lesson"
                    Case "M" : FormattedString = "Misc"
                    Case "S" : FormattedString = "Shared Lesson"
                    Case "U" : FormattedString = "Undefined"
                    Case Else : FormattedString = ""
                End Select
            End If
            Return FormattedString
        End Get
    End Property
    ''' <summary>
    ''' Same pattern, with language key "ActivityPlanType".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Label As String
        Get
            Dim LabelString As String = ""

            If UserGetLabelDsc("ActivityRate_ActivityPlanType", LabelString) = False Then
                LabelString = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return LabelString
        End Get
    End Property
    ''' <summary>
    ''' As above, the raw plan type code decides visibility under CheckValue.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.ViewModeNone Then
                        If ActivityRate_ActivityPlanType = "" Then Return False
                    End If

                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the "Classroom Lesson" option. Under CheckValue it is always shown; only
    ''' an explicit user setting hides it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_ClassroomLesson")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_FirstPeriod_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_FirstPeriod")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_GroupLesson")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_IndividualLesson")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Misc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Misc")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_SharedLesson")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Undefined_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Undefined")
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityDefault
                    Return Nothing
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityTrue
                    Return True
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityFalse
                    Return False
                Case Core.ViewModels.TortenixCoreEnums.CheckVisibilityEnum.CheckVisibilityCheckValue
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' No MaxLength is given, unlike the text fields.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")>
    Public ReadOnly Property ActivityRate_Duration As Integer
        Get
            ' Placeholder duration for the designer only.
            If Bootstrapper.IsDesignMode Then Return 1

            ' 0 when no lookup item resolves, so a missing rate and a stored duration of 0
            ' read the same.
            Return If(ActivityRate_ActivityRateLK?.Duration, 0)
        End Get
    End Property

    '' This is the language based activity rate LOOKUP!
    Private m_ActivityRate_ActivityRateLK As LKActivityRateViewModel
    ''' <summary>
    ''' Resolves the lookup item whose ID matches ActivityRate. Each read searches again instead
    ''' of trusting the cached field, so the result follows ActivityRate when it changes
    ''' elsewhere. With duplicate IDs in the list, the first match wins.
    ''' </summary>
    Public Property ActivityRate_ActivityRateLK As LKActivityRateViewModel
        Get
            ' No ActivityRate means no lookup item, whatever is cached.
            If ActivityRate Is Nothing Then Return Nothing
            ' When the parent collection belongs to an ActivityRateViewModel, that parent's
            ' lookup item is returned as is. The list search and the cache are skipped, and
            ' its ID is not compared with ActivityRate.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel IsNot Nothing AndAlso ParentCollection.ParentUpdateableViewModel.GetType Is GetType(ActivityRateViewModel) Then
                Return DirectCast(ParentCollection.ParentUpdateableViewModel, ActivityRateViewModel).LKActivityRateViewModel
            End If
            ' These checks must return before the For Each loops below, which would throw on a
            ' Nothing list. The parent collection's list is used whenever a parent exists, and
            ' this instance's own ActivityRateLK only when there is none.
            If ParentCollection IsNot Nothing AndAlso ParentCollection.ActivityRateLK Is Nothing Then Return Nothing
            If ParentCollection Is Nothing AndAlso ActivityRateLK Is Nothing Then Return Nothing

            ' Drops a cached item whose ID no longer matches. If the search below then finds
            ' nothing, the getter returns Nothing rather than the stale item.
            If m_ActivityRate_ActivityRateLK IsNot Nothing AndAlso m_ActivityRate_ActivityRateLK.ID <> ActivityRate Then
                ' This probably changed and we are not in sync
                m_ActivityRate_ActivityRateLK = Nothing
            End If

            ' If no item matches, the field keeps what survived the check above: Nothing after
            ' a mismatch, or the cached item whose ID still matches.
            If ParentCollection IsNot Nothing Then
                For Each LKItem In ParentCollection.ActivityRateLK
                    If LKItem.ID = ActivityRate Then
                        m_ActivityRate_ActivityRateLK = LKItem
                        Exit For
                    End If
                Next
            Else
                For Each LKItem In ActivityRateLK
                    If LKItem.ID = ActivityRate Then
                        m_ActivityRate_ActivityRateLK = LKItem
                        Exit For
                    End If
                Next
            End If

            Return m_ActivityRate_ActivityRateLK
        End Get
        Set(value As LKActivityRateViewModel)
            ' Setting Nothing only clears the cache. ActivityRate keeps its value, so the next
            ' read searches again and can find the same item.
            m_ActivityRate_ActivityRateLK = value

            If m_ActivityRate_ActivityRateLK IsNot Nothing Then
                ' The <> test alone can miss an unset ActivityRate, because comparing with
                ' Nothing need not give True. The Is Nothing check makes the first assignment
                ' always copy the ID.
                If ActivityRate <> m_ActivityRate_ActivityRateLK.ID OrElse ActivityRate Is Nothing Then
                    ActivityRate = m_ActivityRate_ActivityRateLK.ID
                    ' Only a real change of ID marks a change, and setting the same item again
                    ' leaves the flags alone. When attached, the flag is set on the parent
                    ' collection rather than on this item.
                    If Attached Then
                        ParentCollection.Modified = True
                    Else
                        Modified = True
                    End If
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property ActivityRate_DisplayName As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(DisplayName)"
            ' Nothing when no lookup item resolves. The design-mode text is only a
            ' placeholder.
            Return ActivityRate_ActivityRateLK?.DisplayName
        End Get
    End Property


#End Region


#End Region


End Class
