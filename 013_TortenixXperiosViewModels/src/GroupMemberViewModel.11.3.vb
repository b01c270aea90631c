Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Xperios.Shared.ViewModels
Imports TortenixCoreVM = Tortenix.Core.ViewModels

Partial Public Class GroupMemberViewModel
    Inherits PupilActivityViewModel

#Region "ActivityRate"

#Region "ActivityRate.ActivityRateType"

    ''' <summary>
    ''' Visibility of the direct tuition charge option of the activity rate type choice. The
    ''' getter returns its value by assigning to the property name, so each Case branch has to
    ''' assign it; a branch that assigned nothing would return False.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_DirectTuitionCharge_Visible As Boolean
        Get

            ' The key passed to the hook repeats the property name. Rename both together,
            ' since the hook identifies the option only by this string.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityRateType_DirectTuitionCharge_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityRateType_DirectTuitionCharge_Visible = True
                ' VisibleDynamic shows an option exactly as Visible does, because a single
                ' option has no value of its own to test for emptiness.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityRateType_DirectTuitionCharge_Visible = True

                ' Any result not listed above hides the option.
                Case Else

                    ActivityRate_ActivityRateType_DirectTuitionCharge_Visible = False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the group membership charge option, with the same rules as the direct
    ''' tuition charge option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_GroupMembershipCharge_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_GroupMembershipCharge")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityRateType_GroupMembershipCharge_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityRateType_GroupMembershipCharge_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityRateType_GroupMembershipCharge_Visible = True

                Case Else

                    ActivityRate_ActivityRateType_GroupMembershipCharge_Visible = False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the hire charge option, with the same rules as the direct tuition charge
    ''' option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_HireCharge_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_HireCharge")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityRateType_HireCharge_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityRateType_HireCharge_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityRateType_HireCharge_Visible = True

                Case Else

                    ActivityRate_ActivityRateType_HireCharge_Visible = False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the indirect tuition charge option, with the same rules as the direct
    ''' tuition charge option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_IndirectTuitionCharge")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible = True

                Case Else

                    ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible = False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the workshop option, with the same rules as the direct tuition charge
    ''' option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Workshop_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_Workshop")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityRateType_Workshop_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityRateType_Workshop_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityRateType_Workshop_Visible = True

                Case Else

                    ActivityRate_ActivityRateType_Workshop_Visible = False

            End Select
        End Get
    End Property

#End Region


    ''' <summary>
    ''' Single-letter charge basis code of the linked activity rate. MaxLength 1 matches the
    ''' one-character codes mapped in the formatted property below.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis As String
        Get
            ' Design mode returns "H", so the designer shows a filled field that formats as
            ' "Charge per Hour".
            If TortenixCoreVM.Bootstrapper.IsDesignMode = True Then Return "H"

            ' The null-conditional chain returns Nothing when there is no linked rate. The
            ' formatted and visibility properties both treat that as empty.
            Return Me?.ActivityRate_ActivityRateLK?.ActivityRateChargeBasis

        End Get
    End Property

    ''' <summary>
    ''' Readable text for the charge basis code. When the UserGetFormattedValue hook returns
    ''' True, the built-in mapping is skipped and the hook's value is returned as it stands.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted As String
        Get
            Dim formattedValue As String = ""

            If UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", formattedValue) = False Then

                ' A missing code gives an empty string.
                If Me.ActivityRate_ActivityRateChargeBasis Is Nothing Then

                    formattedValue = ""

                Else
                    ' Each code is one exact letter; for example "H" gives "Charge per Hour"
                    ' and "Y" gives "Charge per Year/Provision". These texts are literals and
                    ' do not pass through XperiosLanguage, unlike the label.
                    Select Case Me.ActivityRate_ActivityRateChargeBasis
                        Case "H"

                            formattedValue = "Charge per Hour"
                        Case "M"

                            formattedValue = "Monthly"
                        Case "P"

                            formattedValue = "ProvisionRate"
                        Case "S"

                            formattedValue = "Charge per Session"
                        Case "T"

                            formattedValue = "Charge per Term"
                        Case "Y"

                            formattedValue = "Charge per Year/Provision"
                        ' An unrecognised code shows as empty text, not as the raw letter. A
                        ' new code needs its own Case here before it can be read.
                        Case Else

                            formattedValue = ""
                    End Select
                End If
            End If

            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for the charge basis field. The UserGetLabelDsc hook wins when it returns True.
    ''' Otherwise the language string keyed "ActivityRateChargeBasis" is used, with the English
    ''' text as its default.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", label) = False Then
                label = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If

            Return label
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the charge basis field as a whole. The per-option visibility properties
    ''' below are separate.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    Return True
                ' VisibleDynamic hides the field only in View mode and only when it holds no
                ' value. In every other view mode it stays visible so a value can be entered.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        ' The VB string = operator treats Nothing as equal to "", so a missing
                        ' rate hides the field here as well.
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
    ''' Visibility of the hourly rate option, code "H". Option visibility does not depend on
    ''' ViewMode or on the current value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_HourlyRate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible = True

                Case Else

                    ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible = False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the monthly option, code "M", with the same rules as the hourly rate
    ''' option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Monthly_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Monthly")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityRateChargeBasis_Monthly_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityRateChargeBasis_Monthly_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityRateChargeBasis_Monthly_Visible = True

                Case Else

                    ActivityRate_ActivityRateChargeBasis_Monthly_Visible = False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the option for code "P", with the same rules as the hourly rate option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_ProvisionRate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible = True

                Case Else

                    ActivityRate_ActivityRateChargeBasis_ProvisionRate_Visible = False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the session rate option, code "S", with the same rules as the hourly rate
    ''' option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_SessionRate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_SessionRate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityRateChargeBasis_SessionRate_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityRateChargeBasis_SessionRate_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityRateChargeBasis_SessionRate_Visible = True

                Case Else

                    ActivityRate_ActivityRateChargeBasis_SessionRate_Visible = False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the term rate option, code "T", with the same rules as the hourly rate
    ''' option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_TermRate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_TermRate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityRateChargeBasis_TermRate_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityRateChargeBasis_TermRate_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityRateChargeBasis_TermRate_Visible = True

                Case Else

                    ActivityRate_ActivityRateChargeBasis_TermRate_Visible = False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the year rate option, code "Y", with the same rules as the hourly rate
    ''' option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_YearRate_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_YearRate")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityRateChargeBasis_YearRate_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityRateChargeBasis_YearRate_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityRateChargeBasis_YearRate_Visible = True

                Case Else

                    ActivityRate_ActivityRateChargeBasis_YearRate_Visible = False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Single-letter lesson plan type code of the linked activity rate. It is Nothing when
    ''' there is no linked rate.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityPlanType As String
        Get
            ' Design mode returns "C", so the designer shows "Classroom Lesson".
            If TortenixCoreVM.Bootstrapper.IsDesignMode = True Then Return "C"

            Return Me?.ActivityRate_ActivityRateLK?.ActivityPlanType

        End Get
    End Property

    ''' <summary>
    ''' Readable text for the plan type code, using the same hook-then-mapping order as the
    ''' charge basis. "M" means "Misc" here but "Monthly" for the charge basis, so each field
    ''' keeps its own mapping.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Formatted As String
        Get
            Dim formattedValue As String = ""

            If UserGetFormattedValue("ActivityRate_ActivityPlanType", formattedValue) = False Then

                If Me.ActivityRate_ActivityPlanType Is Nothing Then

                    formattedValue = ""

                Else
                    Select Case Me.ActivityRate_ActivityPlanType
                        Case "C"

                            formattedValue = "Classroom Lesson"
                        Case "F"

                            formattedValue = "First Period"
                        Case "G"

                            formattedValue = "Group Lesson"
                        Case "I"

                            formattedValue = "Individual Lesson"
                        Case "M"

                            formattedValue = "Misc"
                        Case "S"

                            formattedValue = "Shared Lesson"
                        Case "U"

                            formattedValue = "Undefined"
                        ' An unrecognised code gives empty text.
                        Case Else

                            formattedValue = ""
                    End Select
                End If
            End If

            Return formattedValue
        End Get
    End Property

    ''' <summary>
    ''' Caption for the plan type field. It uses the label hook first, then the language string
    ''' keyed "ActivityPlanType".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("ActivityRate_ActivityPlanType", label) = False Then
                label = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    Return True
                ' This follows the same VisibleDynamic rule as the charge basis: the field is
                ' hidden only in View mode when the code is empty or Nothing.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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
    ''' Visibility of the classroom lesson option, code "C". Options ignore ViewMode and the
    ''' current value.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_ClassroomLesson")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityPlanType_ClassroomLesson_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityPlanType_ClassroomLesson_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityPlanType_ClassroomLesson_Visible = True

                Case Else

                    ActivityRate_ActivityPlanType_ClassroomLesson_Visible = False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the first period option, code "F", with the same rules as the classroom
    ''' lesson option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_FirstPeriod_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_FirstPeriod")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityPlanType_FirstPeriod_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityPlanType_FirstPeriod_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityPlanType_FirstPeriod_Visible = True

                Case Else

                    ActivityRate_ActivityPlanType_FirstPeriod_Visible = False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the group lesson option, code "G", with the same rules as the classroom
    ''' lesson option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_GroupLesson_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_GroupLesson")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityPlanType_GroupLesson_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityPlanType_GroupLesson_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityPlanType_GroupLesson_Visible = True

                Case Else

                    ActivityRate_ActivityPlanType_GroupLesson_Visible = False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the individual lesson option, code "I", with the same rules as the
    ''' classroom lesson option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_IndividualLesson")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityPlanType_IndividualLesson_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityPlanType_IndividualLesson_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityPlanType_IndividualLesson_Visible = True

                Case Else

                    ActivityRate_ActivityPlanType_IndividualLesson_Visible = False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the misc option, code "M", with the same rules as the classroom lesson
    ''' option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Misc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Misc")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityPlanType_Misc_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityPlanType_Misc_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityPlanType_Misc_Visible = True

                Case Else

                    ActivityRate_ActivityPlanType_Misc_Visible = False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the shared lesson option, code "S", with the same rules as the classroom
    ''' lesson option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_SharedLesson_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_SharedLesson")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityPlanType_SharedLesson_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityPlanType_SharedLesson_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityPlanType_SharedLesson_Visible = True

                Case Else

                    ActivityRate_ActivityPlanType_SharedLesson_Visible = False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Visibility of the undefined option, code "U", with the same rules as the classroom
    ''' lesson option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Undefined_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Undefined")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    ActivityRate_ActivityPlanType_Undefined_Visible = False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    ActivityRate_ActivityPlanType_Undefined_Visible = True
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    ActivityRate_ActivityPlanType_Undefined_Visible = True

                Case Else

                    ActivityRate_ActivityPlanType_Undefined_Visible = False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Duration from the linked activity rate. It has a label and visibility but no formatted
    ''' property.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")>
    Public ReadOnly Property ActivityRate_Duration As Integer
        Get
            ' Design mode returns 1, a non-zero value, so the VisibleDynamic rule below does
            ' not treat it as empty.
            If TortenixCoreVM.Bootstrapper.IsDesignMode = True Then Return 1

            Return Me?.ActivityRate_ActivityRateLK?.Duration

        End Get
    End Property

    ''' <summary>
    ''' Caption for the duration field. It uses the label hook first, then the language string
    ''' keyed "Duration".
    ''' </summary>
    Public ReadOnly Property ActivityRate_Duration_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("ActivityRate_Duration", label) = False Then
                label = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Duration_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_Duration")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    Return True
                ' In View mode, VisibleDynamic treats 0 as empty and hides the field. A
                ' genuine duration of 0 is only shown when the hook returns Visible.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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

    ''' <summary>
    ''' Band time equivalence flag of the linked activity rate. Design mode returns False.
    ''' </summary>
    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property ActivityRate_BandTimeEquivType As Boolean
        Get
            If TortenixCoreVM.Bootstrapper.IsDesignMode = True Then Return False

            Return Me?.ActivityRate_ActivityRateLK?.BandTimeEquivType

        End Get
    End Property

    ''' <summary>
    ''' Caption for the band time flag. It uses the label hook first, then the language string
    ''' keyed "BandTimeEquivType".
    ''' </summary>
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("ActivityRate_BandTimeEquivType", label) = False Then
                label = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_BandTimeEquivType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_BandTimeEquivType")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    Return True
                ' VisibleDynamic always shows this field. Both branches return True because
                ' False is a real value for a Boolean, not an empty one.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then

                        Return True

                    Else
                        Return True
                    End If

                Case Else

                    Return False

            End Select
        End Get
    End Property

    ''' <summary>
    ''' Contact time equivalent from the linked activity rate. Design mode returns 1 so the
    ''' field is not treated as empty.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv As Integer
        Get
            If TortenixCoreVM.Bootstrapper.IsDesignMode = True Then Return 1

            Return Me?.ActivityRate_ActivityRateLK?.ContactTimeEquiv

        End Get
    End Property

    ''' <summary>
    ''' Caption for the contact time equivalent. It uses the label hook first, then the language
    ''' string keyed "ContactTimeEquiv".
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("ActivityRate_ContactTimeEquiv", label) = False Then
                label = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeEquiv")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    Return True
                ' Same zero rule as the duration: in View mode under VisibleDynamic, 0 hides
                ' the field.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ActivityRate_ContactTimeEquiv = 0 Then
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
    ''' Pupil count for contact time band 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Pupils")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils As Integer
        Get
            If TortenixCoreVM.Bootstrapper.IsDesignMode = True Then Return 1

            Return Me?.ActivityRate_ActivityRateLK?.ContactTimeBand1Pupils

        End Get
    End Property

    ''' <summary>
    ''' The default caption is "Pupil Number Band", which is not derived from the property name,
    ''' although the language key still is.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("ActivityRate_ContactTimeBand1Pupils", label) = False Then
                label = XperiosLanguage.GetLanguageString("ContactTimeBand1Pupils", "Pupil Number Band")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Pupils_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Pupils")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    Return True
                ' A pupil count of 0 counts as empty and hides the field in View mode under
                ' VisibleDynamic.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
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

    ''' <summary>
    ''' Duration of contact time band 1. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand1Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration As Integer
        Get
            If TortenixCoreVM.Bootstrapper.IsDesignMode = True Then Return 1

            Return Me?.ActivityRate_ActivityRateLK?.ContactTimeBand1Duration

        End Get
    End Property

    ''' <summary>
    ''' Caption keyed "ContactTimeBand1Duration", with "Band 1 Duration" as the default text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("ActivityRate_ContactTimeBand1Duration", label) = False Then
                label = XperiosLanguage.GetLanguageString("ContactTimeBand1Duration", "Band 1 Duration")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand1Duration_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand1Duration")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    Return True
                ' A band 1 duration of 0 hides the field in View mode under VisibleDynamic.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ActivityRate_ContactTimeBand1Duration = 0 Then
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
    ''' Duration of contact time band 2. Design mode returns 1.
    ''' </summary>
    <VSEditor("tblActivityRate", "ContactTimeBand2Duration")>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration As Integer
        Get
            If TortenixCoreVM.Bootstrapper.IsDesignMode = True Then Return 1

            Return Me?.ActivityRate_ActivityRateLK?.ContactTimeBand2Duration

        End Get
    End Property

    ''' <summary>
    ''' Caption keyed "ContactTimeBand2Duration", with "Band 2 Duration" as the default text.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Label As String
        Get
            Dim label As String = ""

            If UserGetLabelDsc("ActivityRate_ContactTimeBand2Duration", label) = False Then
                label = XperiosLanguage.GetLanguageString("ContactTimeBand2Duration", "Band 2 Duration")
            End If

            Return label
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeBand2Duration_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityRate_ContactTimeBand2Duration")

                Case TortenixCoreEnums.CheckVisibilityEnum.Hide

                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible

                    Return True
                ' A band 2 duration of 0 hides the field in View mode under VisibleDynamic.
                Case TortenixCoreEnums.CheckVisibilityEnum.VisibleDynamic

                    If Me.ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If ActivityRate_ContactTimeBand2Duration = 0 Then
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
    ''' Whether the linked activity rate offers instalments. It is a Boolean like the band time
    ''' flag, so it has no empty state, and design mode returns False.
    ''' </summary>
    <VSEditor("tblActivityRate", "OfferInstallments")>
    Public ReadOnly Property ActivityRate_OfferInstallments As Boolean
        Get
            If TortenixCoreVM.Bootstrapper.IsDesignMode = True Then Return False

            Return Me?.ActivityRate_ActivityRateLK?.OfferInstallments

        End Get
    End Property

#End Region

End Class
