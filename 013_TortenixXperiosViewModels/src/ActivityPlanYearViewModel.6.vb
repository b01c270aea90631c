' Exposes fields of the activity rate linked to a yearly activity plan as read-only, bindable
' properties, each read from the ActivityRate_ActivityRateLK lookup object. For each field a value
' getter returns a fixed sample in the designer and otherwise reads the lookup through a
' null-conditional access. Optional _Formatted, _Label and _Visible companions turn that value
' into display text, caption and visibility. Each companion first asks a hook
' (UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility), keyed by the prefixed
' property name, and falls back to built-in rules only when the hook gives no answer. The
' code-type fields also have one visibility flag per option, which the hook alone can turn off.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client

Partial Public Class ActivityPlanYearViewModel


#Region "ActivityRate_ActivityRateDsc Field Property"
    ''' <summary>
    ''' Visibility has a fixed precedence. When UserCodeCheckVisibility answers Hide or Show, that
    ''' answer wins. Only when it answers Notspecified does the view mode decide: in Browse mode a
    ''' blank description hides the field so read-only screens skip empty values, and in any other
    ''' mode the field stays visible so it can be filled in.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Browse Then
                        ' VB's = on strings treats Nothing as equal to "", so a description that
                        ' is Nothing is hidden here too.
                        If ActivityRate_ActivityRateDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value other than the three handled above hides the field rather than
                ' showing it.
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityRate_ActivityRateType Field Property"
    ''' <summary>
    ''' The attribute names the tblActivityRate column ActivityRateType with a maximum length of 1,
    ''' which fits the single-letter codes decoded by the _Formatted property below.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateType() As String
        Get
            ' In the designer a fixed code "D" is returned, so bound controls have something to
            ' show without a loaded record. At run time the code comes from the lookup object, and
            ' the ?. operator yields Nothing when that object is Nothing.
            If Bootstrapper.IsDesignMode Then
                Return "D"
            Else
                Return Me.ActivityRate_ActivityRateLK?.ActivityRateType
            End If
        End Get
    End Property

    ''' <summary>
    ''' When the UserGetFormattedValue hook returns True, its text is used. Otherwise the code is
    ''' mapped to fixed English text: for example, the design-mode code "D" becomes "Pupil Billed
    ''' Tuition Charge", and an unlisted code such as "X" falls through to Case Else and becomes "".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted() As String
        Get
            Dim _formattedString As String = ""
            If UserGetFormattedValue("ActivityRate_ActivityRateType", _formattedString) = False Then
                Select Case ActivityRate_ActivityRateType
                    ' This case is tested before the letter codes. Under VB string comparison it
                    ' matches both Nothing and an empty code, so neither reaches the letter cases.
                    Case Nothing
                        Return ""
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
            End If
            ' Reached only when the hook returned True. If the hook did so without filling the
            ' variable, the initial "" is returned.
            Return _formattedString
        End Get
    End Property

    ''' <summary>
    ''' The UserGetLabelDsc hook is asked with the prefixed property name. The language table is
    ''' consulted only when the hook returns False, and then with the bare column name
    ''' "ActivityRateType" and an English default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ActivityRate_ActivityRateType", strLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Same precedence as the description's visibility. Here a Nothing or empty rate-type code
    ''' hides the field, but only in Browse mode.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Browse Then
                        If ActivityRate_ActivityRateType = "" Then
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
    ''' This per-option flag, like the other four rate-type option flags below, ignores both the
    ''' view mode and the current code. Under Notspecified it is always True, so only a Hide from
    ''' the hook (or an unhandled enum value) can remove the option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_DirectTuitionCharge_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")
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
    ''' Depends only on the hook's answer for its own key,
    ''' "ActivityRate_ActivityRateType_GroupMembershipCharge".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_GroupMembershipCharge_Visible() As Boolean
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
    Public ReadOnly Property ActivityRate_ActivityRateType_HireCharge_Visible() As Boolean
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
    Public ReadOnly Property ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible() As Boolean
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
    ''' The last rate-type option flag. As with the others, the hook key is the property name
    ''' without the _Visible suffix.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Workshop_Visible() As Boolean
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
#End Region

#Region "ActivityRate_ActivityRateChargeBasis Field Property"
    ''' <summary>
    ''' Holds a one-character charge-basis code taken from the same lookup object as the rate type,
    ''' with the same length limit.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis() As String
        Get
            ' The designer sample is "H", which the _Formatted property shows as "Charge per
            ' Hour".
            If Bootstrapper.IsDesignMode Then
                Return "H"
            Else
                Return Me.ActivityRate_ActivityRateLK?.ActivityRateChargeBasis
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook text is used when the hook returns True. Otherwise six letter codes are decoded:
    ''' for example, "T" gives "Charge per Term" and "Y" gives "Charge per Year/Provision". Nothing,
    ''' "" or any other letter gives "".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted() As String
        Get
            Dim _formattedString As String = ""
            If UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", _formattedString) = False Then
                Select Case ActivityRate_ActivityRateChargeBasis
                    Case Nothing
                        Return ""
                    Case "H"
                        Return "Charge per Hour"
                    Case "M"
                        Return "Monthly"
                    Case "P"
                        Return "Provision"
                    Case "S"
                        Return "Charge per Session"
                    Case "T"
                        Return "Charge per Term"
                    Case "Y"
                        Return "Charge per Year/Provision"
                    Case Else
                        Return ""
                End Select
            End If
            ' Only the hook's output arrives here, since the fallback branch returns directly from
            ' inside the Select.
            Return _formattedString
        End Get
    End Property

    ''' <summary>
    ''' The language key is the bare column name "ActivityRateChargeBasis", while the hook key
    ''' carries the "ActivityRate_" prefix.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", strLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' In Browse mode a missing or empty charge basis hides the field. Outside Browse mode the
    ''' field is shown even when empty.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Browse Then
                        If ActivityRate_ActivityRateChargeBasis = "" Then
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
    ''' Six charge-basis option flags follow. Each shows its option unless the hook returns Hide or
    ''' an unhandled value, whatever the current charge basis is.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible() As Boolean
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
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Monthly_Visible() As Boolean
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
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Provision_Visible() As Boolean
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
    ''' Keyed as "ActivityRate_ChargeBasis_SessionRate" with the ActivityRate prefix and the full
    ''' field name, matching the property name minus _Visible.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_SessionRate_Visible() As Boolean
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

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_TermRate_Visible() As Boolean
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
    ''' Last of the charge-basis option flags. It uses the same rule as the five above it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_YearRate_Visible() As Boolean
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
#End Region

#Region "ActivityRate_ActivityPlanType Field Property"
    ''' <summary>
    ''' The single-letter plan-type code comes from the lookup object. The designer sample is "C",
    ''' which is shown as "Classroom Lesson".
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityPlanType() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "C"
            Else
                Return Me.ActivityRate_ActivityRateLK?.ActivityPlanType
            End If
        End Get
    End Property

    ''' <summary>
    ''' Seven codes have fixed English text. Example: "I" gives "Individual Lesson". An unlisted
    ''' code, an empty code or Nothing gives "".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Formatted() As String
        Get
            Dim _formattedString As String = ""
            If UserGetFormattedValue("ActivityRate_ActivityPlanType", _formattedString) = False Then
                Select Case ActivityRate_ActivityPlanType
                    Case Nothing
                        Return ""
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
                    ' "U" is a real code with its own text "Undefined". It is distinct from an
                    ' unknown code, which gives an empty string.
                    Case "U"
                        Return "Undefined"
                    Case Else
                        Return ""
                End Select
            End If
            Return _formattedString
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Label() As String
        Get
            Dim strLabel As String = ""
            ' When the hook declines, the caption comes from the language table under
            ' "ActivityPlanType", defaulting to "Activity Plan Type".
            If UserGetLabelDsc("ActivityRate_ActivityPlanType", strLabel) = False Then
                Return XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Same Browse-mode rule as the other code fields: a blank or Nothing plan type hides the field
    ''' only while browsing.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Browse Then
                        If ActivityRate_ActivityPlanType = "" Then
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
    ''' Seven plan-type option flags follow. Each is controlled only by UserCodeCheckVisibility with
    ''' its own key and defaults to visible.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_ClassroomLesson_Visible() As Boolean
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
    Public ReadOnly Property ActivityRate_ActivityPlanType_FirstPeriod_Visible() As Boolean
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
    Public ReadOnly Property ActivityRate_ActivityPlanType_GroupLesson_Visible() As Boolean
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
    Public ReadOnly Property ActivityRate_ActivityPlanType_IndividualLesson_Visible() As Boolean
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
    Public ReadOnly Property ActivityRate_ActivityPlanType_Misc_Visible() As Boolean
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
    Public ReadOnly Property ActivityRate_ActivityPlanType_SharedLesson_Visible() As Boolean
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
    ''' Last of the plan-type option flags. Under Notspecified it stays visible regardless of the
    ''' current plan type.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Undefined_Visible() As Boolean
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
#End Region

#Region "ActivityRate_Duration Field Property"
    ''' <summary>
    ''' An integer column. The ?. access produces a nullable value, which is converted to the
    ''' Integer result type on return. The design-mode sample is 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")>
    Public ReadOnly Property ActivityRate_Duration() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.ActivityRate_ActivityRateLK?.Duration
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_Duration_Label() As String
        Get
            Dim strLabel As String = ""
            ' No _Formatted property accompanies this field, so only the label goes through a hook
            ' here.
            If UserGetLabelDsc("ActivityRate_Duration", strLabel) = False Then
                Return XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' For numeric fields, "empty" means zero.
    ''' </summary>
    Public ReadOnly Property ActivityRate_Duration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Browse Then
                        ' A duration of 0 is hidden in Browse mode. Any non-zero value, negatives
                        ' included, stays visible.
                        If ActivityRate_Duration = 0 Then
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
#End Region

#Region "ActivityRate_BandTimeEquivType Field Property"
    ''' <summary>
    ''' A Boolean flag read from the lookup object. The designer sample is False.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property ActivityRate_BandTimeEquivType() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            Else
                Return Me.ActivityRate_ActivityRateLK?.BandTimeEquivType
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_BandTimeEquivType_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ActivityRate_BandTimeEquivType", strLabel) = False Then
                Return XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If
            Return strLabel
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other fields, a False value is not hidden while browsing.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' This inner Select has only a Case Else, so under Notspecified the field is
                    ' shown in every view mode.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
#End Region

#Region "ActivityRate_ContactTimeEquiv Field Property"
    ''' <summary>
    ''' A Single column. The designer sample is 1.0F.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                Return Me.ActivityRate_ActivityRateLK?.ContactTimeEquiv
            End If
        End Get
    End Property

    ''' <summary>
    ''' The hook text is preferred. Otherwise the value is formatted with the current culture and no
    ''' fixed decimals: for example, 1.5 displays as "1.5" or "1,5" depending on the culture's
    ''' decimal separator.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Formatted() As String
        Get
            Dim _formattedString As String = ""
            If UserGetFormattedValue("ActivityRate_ContactTimeEquiv", _formattedString) = False Then
                Return String.Format("{0}", ActivityRate_ContactTimeEquiv)
            End If
            Return _formattedString
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeEquiv", strLabel) = False Then
                ' The language key "ContactTimeEquiv" defaults to "Contact Time Equiv".
                Return XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeEquiv")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Browse Then
                        ' This is an exact comparison with zero. Only a value of exactly 0.0 hides
                        ' the field while browsing; a value such as 0.01 is shown.
                        If ActivityRate_ContactTimeEquiv = 0.0F Then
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
#End Region

#Region "ActivityRate_ContactTimeBand1Pupils Field Property"
    ''' <summary>
    ''' An integer pupil count for the first contact-time band. The designer sample is 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1
            Else
                Return Me.ActivityRate_ActivityRateLK?.ContactTimeBand1Pupils
            End If
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeBand1Pupils", strLabel) = False Then
                ' The English default "Pupil Number Band" is not built from the column name,
                ' although the language key still is.
                Return XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Pupils")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Browse Then
                        ' A band-1 pupil count of 0 hides the field in Browse mode. In other modes
                        ' the field is shown so a count can be entered.
                        If ActivityRate_ContactTimeBand1Pupils = 0 Then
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
#End Region

#Region "ActivityRate_ContactTimeBand1Duration Field Property"
    ''' <summary>
    ''' A Single duration for contact-time band 1, read from the lookup object. The designer sample
    ''' is 1.0F.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                Return Me.ActivityRate_ActivityRateLK?.ContactTimeBand1Duration
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Formatted() As String
        Get
            Dim _formattedString As String = ""
            If UserGetFormattedValue("ActivityRate_ContactTimeBand1Duration", _formattedString) = False Then
                ' Culture-dependent default formatting, the same as for ContactTimeEquiv. For
                ' example, 0.75 shows as "0.75" in a culture that uses a period separator.
                Return String.Format("{0}", ActivityRate_ContactTimeBand1Duration)
            End If
            Return _formattedString
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeBand1Duration", strLabel) = False Then
                ' Defaults to "Band 1 Duration" when UserGetLabelDsc gives no caption.
                Return XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
            End If
            Return strLabel
        End Get
    End Property
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible() As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = ViewModes.Browse Then
                        ' Only an exact 0.0 duration is treated as empty here.
                        If ActivityRate_ContactTimeBand1Duration = 0.0F Then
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
#End Region

#Region "ActivityRate_ContactTimeBand2Duration Field Property"
    ''' <summary>
    ''' The band-2 counterpart of the band-1 duration. It reads ContactTimeBand2Duration from the
    ''' same lookup object, and the designer sample is 1.0F.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration() As Single
        Get
            If Bootstrapper.IsDesignMode Then
                Return 1.0F
            Else
                Return Me.ActivityRate_ActivityRateLK?.ContactTimeBand2Duration
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Formatted() As String
        Get
            Dim _formattedString As String = ""
            If UserGetFormattedValue("ActivityRate_ContactTimeBand2Duration", _formattedString) = False Then
                ' The same culture-dependent "{0}" formatting as band 1 is used when the hook
                ' returns False.
                Return String.Format("{0}", ActivityRate_ContactTimeBand2Duration)
            End If
            Return _formattedString
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label() As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeBand2Duration", strLabel) = False Then
                ' The language key is "ContactTimeBand2Duration", with the English default "Band 2
                ' Duration".
                Return XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            End If
            Return strLabel
        End Get
    End Property
#End Region

End Class
