' Exposes read-only, display-ready views of fields held by two lookup objects,
' AcademicYearTerm_AcademicYearTermLK and ActivityRate_ActivityRateLK. Each field follows the same
' chain: a value property reads through a null-conditional access and returns a fixed value in
' design mode, a _Formatted property turns it into text, a _Label property gives its caption, and
' a _Visible property decides whether it is shown. Formatting, labels and visibility each first
' ask a hook (UserGetFormattedValue, UserGetLabelDsc, UserCodeCheckVisibility), keyed by the
' prefixed field name, and use built-in logic only when the hook returns False or Notspecified. In
' that fallback the shared ViewMode matters: in Editing, a field whose value is empty, Nothing or
' zero is hidden. No field stores anything, so every read recomputes from the lookup objects and
' hooks.
Imports Tortenix.Xperios.Core

Partial Public Class DLAdjustmentViewModel

    ''' <summary>
    ''' Caption for the academic-year-term field; the hook is asked under the prefixed name, while
    ''' the language lookup gets only the bare column key.
    ''' </summary>
    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim strLabel = ""
            ' strLabel starts empty and is handed to UserGetLabelDsc. A True result returns
            ' whatever strLabel then holds, even an empty string. Only on False is it replaced by
            ' the language lookup, which is passed the bare key and the English wording.
            If UserGetLabelDsc("AcademicYearTerm_OpenOrganisationApplicationInvoicing", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            ' Three-level decision: Hide and Show from the hook win outright, Notspecified falls
            ' through to the view-mode rule, and any other enum value hides the field.
            Select Case UserCodeCheckVisibility("AcademicYearTerm_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Only Editing looks at the value; every other view mode shows the field even
                    ' when it is empty.
                    Select Case ViewMode
                        Case ViewModes.Editing
                            ' A Date? with no value hides the field while editing, so an empty
                            ' date is not offered in the edit layout.
                            If Me.AcademicYearTerm_OpenOrganisationApplicationInvoicing.HasValue = False Then
                                Return False
                            Else
                                Return True
                            End If
                        Case Else
                            Return True
                    End Select
                ' An enum value not matched above hides the field, so a new CheckVisibilityEnum
                ' member is hidden until a case handles it.
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblAcademicYearTerm", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing As Date?
        Get
            ' In design mode a fixed date parsed by CDate is returned and the lookup is never
            ' read.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' `?.` yields Nothing instead of throwing when the lookup is Nothing, so the Date?
            ' simply has no value in that case.
            Return Me.AcademicYearTerm_AcademicYearTermLK?.OpenIndividualApplicationInvoicing
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim strFormatted = ""
            ' A True from UserGetFormattedValue returns strFormatted as the hook left it.
            ' Otherwise a date is formatted, and a missing date leaves the empty string.
            If UserGetFormattedValue("AcademicYearTerm_OpenIndividualApplicationInvoicing", strFormatted) = False Then
                If Me.AcademicYearTerm_OpenIndividualApplicationInvoicing.HasValue Then
                    ' Formats with CurrentUICulture, so the month abbreviation follows the UI
                    ' language. The pattern dd-MMM-yy gives a two-digit day, the culture's short
                    ' month name and a two-digit year, joined by hyphens.
                    strFormatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Me.AcademicYearTerm_OpenIndividualApplicationInvoicing)
                End If
            End If
            Return strFormatted
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim strLabel = ""
            ' Same label chain as the other fields. The override key is prefixed with
            ' AcademicYearTerm_, and the fallback key is the bare column name.
            If UserGetLabelDsc("AcademicYearTerm_OpenIndividualApplicationInvoicing", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("AcademicYearTerm_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Editing
                            ' The value comes through `?.`, so both a missing academic-year-term
                            ' lookup and an empty column read as HasValue = False and hide the
                            ' field while editing.
                            If Me.AcademicYearTerm_OpenIndividualApplicationInvoicing.HasValue = False Then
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
    ''' Text value from the activity-rate lookup. The attribute carries the table, the column and a
    ''' MaxLength of 500.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ActivityRate_ActivityRateDsc As String
        Get
            ' In design mode this fixed text is returned and the lookup is not read.
            If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
            ' Returns Nothing when the activity-rate lookup is Nothing. No _Formatted property
            ' exists for this field, so callers show this value directly.
            Return Me.ActivityRate_ActivityRateLK?.ActivityRateDsc
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("ActivityRate_ActivityRateDsc", strLabel) = False Then
                ' Here the fallback wording differs from the key: the key is ActivityRateDsc, and
                ' the English text is Activity Rate.
                strLabel = XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Editing
                            ' VB's = treats Nothing and "" as equal. Both an empty description and
                            ' a missing lookup therefore hide the field while editing, without a
                            ' separate null check.
                            If Me.ActivityRate_ActivityRateDsc = "" Then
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


    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateType As String
        Get
            ' The design-mode code D is one the formatted property knows, so it is shown as Pupil
            ' Billed Tuition Charge rather than as an empty string.
            If Bootstrapper.IsDesignMode Then Return "D"
            ' A one-character code (MaxLength 1), or Nothing when the lookup is Nothing.
            Return Me.ActivityRate_ActivityRateLK?.ActivityRateType
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted As String
        Get
            Dim strFormatted = ""
            ' When the hook returns False, every branch below returns directly. strFormatted is
            ' therefore returned only for a hook-supplied value.
            If UserGetFormattedValue("ActivityRate_ActivityRateType", strFormatted) = False Then
                ' Nothing gives an empty string before the code is matched.
                If Me.ActivityRate_ActivityRateType Is Nothing Then Return ""
                ' Maps each of the five known codes to fixed English text, which does not go
                ' through XperiosLanguage. For example, H gives Hire Charge and W gives School
                ' Billed Workshop Charge.
                Select Case Me.ActivityRate_ActivityRateType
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
                    ' Any code not listed gives an empty string rather than the raw code, so an
                    ' unexpected stored value shows as blank.
                    Case Else
                        Return ""
                End Select
            End If
            Return strFormatted
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Label As String
        Get
            Dim strLabel = ""
            ' The override key is ActivityRate_ActivityRateType, and the language key is
            ' ActivityRateType.
            If UserGetLabelDsc("ActivityRate_ActivityRateType", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Editing
                            ' Same Nothing-equals-empty comparison as for the description: a
                            ' missing lookup or empty code hides the field while editing.
                            If Me.ActivityRate_ActivityRateType = "" Then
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
    ''' Visibility for one option of the rate type. Only the hook decides, and neither ViewMode nor
    ''' the current value is consulted. The option names are not the code letters used by the
    ''' formatted property, and nothing in this class links an option to a letter.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_DirectTuitionCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Notspecified shows the option straight away, unlike the field-level rule,
                    ' which still checks ViewMode.
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Same hook-only rule under the key ActivityRate_ActivityRateType_GroupMembershipCharge.
    ''' Notspecified shows it, and an unknown enum value hides it.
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
    ''' Same hook-only rule for the HireCharge option.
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
    ''' Same hook-only rule for the IndirectTuitionCharge option. This is a fifth option name
    ''' alongside the other four, while the formatted list also has five codes.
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
    ''' Same hook-only rule for the Workshop option, the last of the rate-type options.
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


    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis As String
        Get
            ' The design-mode code H is shown as Charge per Hour by the formatted property.
            If Bootstrapper.IsDesignMode Then Return "H"
            ' A one-character charge-basis code, or Nothing when the activity-rate lookup is
            ' Nothing.
            Return Me.ActivityRate_ActivityRateLK?.ActivityRateChargeBasis
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted As String
        Get
            Dim strFormatted = ""
            ' The hook gets the first say. If it declines, the value is matched against the six
            ' known codes and each branch returns directly.
            If UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", strFormatted) = False Then
                If Me.ActivityRate_ActivityRateChargeBasis Is Nothing Then Return ""
                ' Six codes map to fixed English text. For example, S gives Charge per Session, T
                ' gives Charge per Term, and Y gives Charge per Year/Provision.
                Select Case Me.ActivityRate_ActivityRateChargeBasis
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
                    ' Unlisted codes show as an empty string.
                    Case Else
                        Return ""
                End Select
            End If
            Return strFormatted
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", strLabel) = False Then
                ' The override key is prefixed with ActivityRate_, and the language key
                ' ActivityRateChargeBasis is the bare column name.
                strLabel = XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Editing
                            ' In Editing, an empty or Nothing charge basis hides the field. Every
                            ' other mode shows it.
                            If Me.ActivityRate_ActivityRateChargeBasis = "" Then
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
    ''' Visibility for the HourlyRate option of the charge basis. Only the hook is consulted, and
    ''' Notspecified shows it in every view mode.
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
    ''' Same hook-only rule for the Monthly option.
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
    ''' Same hook-only rule for the Provision option.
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
    ''' Same hook-only rule for the SessionRate option.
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
    ''' Same hook-only rule for the TermRate option.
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
    ''' Same hook-only rule for the YearRate option. This gives six charge-basis options, matching
    ''' the six codes in the formatted list by count only.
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


    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityPlanType As String
        Get
            ' The design-mode code C is shown as Classroom Lesson by the formatted property.
            If Bootstrapper.IsDesignMode Then Return "C"
            ' A one-character plan-type code, or Nothing when the lookup is Nothing.
            Return Me.ActivityRate_ActivityRateLK?.ActivityPlanType
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Formatted As String
        Get
            Dim strFormatted = ""
            If UserGetFormattedValue("ActivityRate_ActivityPlanType", strFormatted) = False Then
                ' Nothing gives an empty string before the code is matched.
                If Me.ActivityRate_ActivityPlanType Is Nothing Then Return ""
                ' Seven codes map to fixed text. U gives the literal text Undefined, which differs
                ' from an unlisted code: that falls to Case Else and shows as an empty string.
                Select Case Me.ActivityRate_ActivityPlanType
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
            End If
            Return strFormatted
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("ActivityRate_ActivityPlanType", strLabel) = False Then
                ' The override key is ActivityRate_ActivityPlanType, and the language key is
                ' ActivityPlanType.
                strLabel = XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Editing
                            ' In Editing, an empty or Nothing plan type hides the field.
                            If Me.ActivityRate_ActivityPlanType = "" Then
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
    ''' Visibility for the ClassroomLesson option of the plan type. Only the hook decides, and
    ''' Notspecified shows it regardless of ViewMode.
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
    ''' Same hook-only rule for the FirstPeriod option.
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
    ''' Same hook-only rule for the GroupLesson option.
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
    ''' Same hook-only rule for the IndividualLesson option.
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
    ''' Same hook-only rule for the Misc option.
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
    ''' Same hook-only rule for the SharedLesson option.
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
    ''' Same hook-only rule for the Undefined option, the seventh plan-type option.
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


    <VSEditor("tblActivityRate", "Duration")>
    Public ReadOnly Property ActivityRate_Duration As Integer
        Get
            ' Design mode returns 1 without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return 1
            ' `?.` lifts the value to a nullable Integer, and If(..., 0) turns a missing lookup
            ' into 0. Callers and the visibility rule cannot tell a missing lookup from a stored
            ' zero.
            Return If(Me.ActivityRate_ActivityRateLK?.Duration, 0)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Duration_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("ActivityRate_Duration", strLabel) = False Then
                ' Here the language key and the English wording are the same word.
                strLabel = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Duration_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModes.Editing
                            ' Because of the 0 fallback, a zero duration and a missing lookup are
                            ' both hidden while editing. For example, a duration of 45 is shown
                            ' and a duration of 0 is not.
                            If Me.ActivityRate_Duration = 0 Then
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


    <VSEditor("tblActivityRate", "BandTimeEquivType")>
    Public ReadOnly Property ActivityRate_BandTimeEquivType As Boolean
        Get
            ' Design mode returns False without reading the lookup.
            If Bootstrapper.IsDesignMode Then Return False
            ' A missing lookup reads as False, the same as a stored False.
            Return If(Me.ActivityRate_ActivityRateLK?.BandTimeEquivType, False)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_BandTimeEquivType_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("ActivityRate_BandTimeEquivType", strLabel) = False Then
                strLabel = XperiosLanguage.GetLanguageString("BandTimeEquivType", "Band Time Equiv Type")
            End If
            Return strLabel
        End Get
    End Property

    ''' <summary>
    ''' Boolean field, so the value-based hiding used by the other fields does not apply.
    ''' </summary>
    Public ReadOnly Property ActivityRate_BandTimeEquivType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_BandTimeEquivType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The inner Select has only Case Else, so Notspecified shows the field in
                    ' every view mode, including Editing with a False value.
                    Select Case ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property


    <VSEditor("tblActivityRate", "ContactTimeEquiv")>
    Public ReadOnly Property ActivityRate_ContactTimeEquiv As Single
        Get
            ' Design mode returns 1, widened to Single.
            If Bootstrapper.IsDesignMode Then Return 1
            ' A missing lookup reads as 0.0, the same as a stored zero.
            Return If(Me.ActivityRate_ActivityRateLK?.ContactTimeEquiv, 0.0F)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Formatted As String
        Get
            Dim strFormatted = ""
            ' If the hook declines, the number is always formatted. A missing lookup therefore
            ' shows "0", unlike the date field, which shows an empty string.
            If UserGetFormattedValue("ActivityRate_ContactTimeEquiv", strFormatted) = False Then
                ' String.Format without a provider uses CurrentCulture, not the CurrentUICulture
                ' used for the date, together with the default Single format. For example, 1.5
                ' shows as "1,5" under a culture whose decimal separator is a comma.
                strFormatted = String.Format("{0}", Me.ActivityRate_ContactTimeEquiv)
            End If
            Return strFormatted
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ContactTimeEquiv_Label As String
        Get
            Dim strLabel = ""
            If UserGetLabelDsc("ActivityRate_ContactTimeEquiv", strLabel) = False Then
                ' The override key is ActivityRate_ContactTimeEquiv, and the language key is
                ' ContactTimeEquiv with the English wording Contact Time Equiv.
                strLabel = XperiosLanguage.GetLanguageString("ContactTimeEquiv", "Contact Time Equiv")
            End If
            Return strLabel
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
                        Case ViewModes.Editing
                            ' Exact comparison with zero: only a value of 0 hides the field while
                            ' editing. Any nonzero value, such as 0.25, shows it.
                            If Me.ActivityRate_ContactTimeEquiv = 0 Then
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

End Class
