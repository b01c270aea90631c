' Exposes read-only, display-ready values from two looked-up records on the hire view model: dates
' from an academic year lookup, and description, code and duration fields from an activity rate
' lookup. Each field has a raw value property that reads through the null-conditional lookup, or
' returns a fixed sample value in design mode. Companion _Formatted, _Label and _Visible
' properties first let the hooks UserGetFormattedValue, UserGetLabelDsc or UserCodeCheckVisibility
' override the result, and only then fall back to built-in defaults. Default visibility shows the
' field in filter and new-record views even when it is empty, and otherwise hides empty values.
' Single-letter code fields map each code to a fixed description, and each option of a code also
' has its own _Visible property that only a hook can set to hidden.
Imports System.Drawing.Design
Imports System.Xml.Serialization
Imports VelneNor
Imports Tortenix.Xperios.Core

Partial Public Class HireViewModel

    ''' <summary>
    ''' The attribute arguments name the table and column the value belongs to. The property only
    ''' reads it from the academic year lookup and never stores it, which is why it has no setter.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")> _
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As Date?
        Get
            ' In design mode there is no loaded lookup, so a fixed sample date gives the designer
            ' something to render. CDate parses the literal with the current culture.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            ' The null-conditional read gives Nothing in two cases: when the lookup itself is
            ' Nothing and when the lookup's date is empty. Callers cannot tell these cases apart.
            Return AcademicYear_AcademicYearLK?.OpenIndividualInvoicing
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            ' value_ starts empty. If the hook returns True without filling it, the override
            ' result is an empty string, not the default formatting.
            Dim value_ As String = ""
            If UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", value_) Then Return value_

            ' A missing date gives an empty string rather than formatting Nothing, so bound text
            ' shows blank.
            If AcademicYear_OpenIndividualInvoicing Is Nothing Then Return ""

            ' Formats with the thread's UI culture, so the month abbreviation follows the user's
            ' language. For example, 1 January 2000 under an English culture gives "01-Jan-00".
            ' The property getter runs again here, re-reading the lookup.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim value_ As String = ""
            ' A True result from the label hook wins outright. Otherwise the label comes from the
            ' language table under the key "OpenIndividualInvoicing", with the English text as the
            ' fallback when no translation exists.
            If UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", value_) Then Return value_

            Return XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
        Get
            ' Visibility is decided in a fixed order. An explicit Hide or Show from the hook wins.
            ' Any other result falls through to the view-mode and value checks below.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            ' In filter, new-record and child-new-record views the field must stay visible while
            ' still empty, so the user can enter a value or filter on it.
            Select Case ViewMode
                Case TortenixCoreEnums.ViewMode.FilterView,
                     TortenixCoreEnums.ViewMode.NewRecordView,
                     TortenixCoreEnums.ViewMode.ChildNewRecordView
                    Return True
            End Select
            ' In every other view, an academic year without this date, or no academic year at all,
            ' hides the field.
            If AcademicYear_OpenIndividualInvoicing Is Nothing Then Return False

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as the individual invoicing date, but bound to the organisation application
    ''' invoicing column of the same table.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")> _
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            ' Nothing when the academic year lookup is missing, which the Formatted and Visible
            ' properties turn into blank and hidden.
            Return AcademicYear_AcademicYearLK?.OpenOrganisationApplicationInvoicing
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim value_ As String = ""
            ' The hook is keyed by the full property name, so an override registered for one
            ' academic year date does not affect the others.
            If UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", value_) Then Return value_

            If AcademicYear_OpenOrganisationApplicationInvoicing Is Nothing Then Return ""

            ' Uses the same dd-MMM-yy pattern and UI culture as the other academic year dates, so
            ' all three display alike.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim value_ As String = ""
            ' The language key is the bare column name without the AcademicYear_ prefix, while the
            ' hook key keeps the prefix.
            If UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", value_) Then Return value_

            Return XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            ' Hook override first, then view mode, then emptiness, as for the other date fields.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Select Case ViewMode
                Case TortenixCoreEnums.ViewMode.FilterView,
                     TortenixCoreEnums.ViewMode.NewRecordView,
                     TortenixCoreEnums.ViewMode.ChildNewRecordView
                    Return True
            End Select
            ' Hides the field outside entry views when no organisation application invoicing date
            ' is set.
            If AcademicYear_OpenOrganisationApplicationInvoicing Is Nothing Then Return False

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Third academic year date. It follows the same design-mode, lookup, format, label and
    ''' visibility rules as the two above.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")> _
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")

            ' Nothing when either the lookup or its date is missing.
            Return AcademicYear_AcademicYearLK?.OpenIndividualApplicationInvoicing
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim value_ As String = ""
            If UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", value_) Then Return value_

            ' Returns blank for a missing date before formatting is attempted.
            If AcademicYear_OpenIndividualApplicationInvoicing Is Nothing Then Return ""

            ' For example, 15 March 2021 formats as "15-Mar-21" under an English UI culture.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim value_ As String = ""
            If UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", value_) Then Return value_

            ' Falls back to the English label when the language table has no entry for this key.
            Return XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
        End Get
    End Property

    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            ' Only Hide and Show from the hook short-circuit. Any other value continues to the
            ' checks below.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Select Case ViewMode
                Case TortenixCoreEnums.ViewMode.FilterView,
                     TortenixCoreEnums.ViewMode.NewRecordView,
                     TortenixCoreEnums.ViewMode.ChildNewRecordView
                    Return True
            End Select
            ' Outside entry views, a missing individual application invoicing date hides the
            ' field.
            If AcademicYear_OpenIndividualApplicationInvoicing Is Nothing Then Return False

            Return True
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 500 in the attribute describes the column's width. This property itself does not
    ''' truncate or check length.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)> _
    Public ReadOnly Property ActivityRate_ActivityRateDsc As String
        Get
            ' The design-time placeholder names the field, so it is recognisable in the designer.
            If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"

            ' Returns Nothing when there is no activity rate lookup. There is no _Formatted
            ' companion because the text is shown as-is.
            Return ActivityRate_ActivityRateLK?.ActivityRateDsc
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label As String
        Get
            Dim value_ As String = ""
            ' A label override from the hook replaces the language-table label "Activity Rate"
            ' entirely.
            If UserGetLabelDsc("ActivityRate_ActivityRateDsc", value_) Then Return value_

            Return XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible As Boolean
        Get
            ' Hook override first, then view mode, then emptiness, as for the academic year
            ' fields.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Select Case ViewMode
                Case TortenixCoreEnums.ViewMode.FilterView,
                     TortenixCoreEnums.ViewMode.NewRecordView,
                     TortenixCoreEnums.ViewMode.ChildNewRecordView
                    Return True
            End Select
            ' VB string equality treats Nothing as equal to "", so this one check hides the field
            ' both when the lookup is missing and when the description is empty.
            If ActivityRate_ActivityRateDsc = "" Then Return False

            Return True
        End Get
    End Property

    ''' <summary>
    ''' A one-character code column, decoded into text by the _Formatted property below.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)> _
    Public ReadOnly Property ActivityRate_ActivityRateType As String
        Get
            ' "D" is one of the mapped codes, so in design mode the formatted text shows "Pupil
            ' Billed Tuition Charge".
            If Bootstrapper.IsDesignMode Then Return "D"

            ' Nothing when the activity rate lookup is missing.
            Return ActivityRate_ActivityRateLK?.ActivityRateType
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted As String
        Get
            Dim value_ As String = ""
            ' A formatting hook can replace the built-in code-to-text mapping for this field.
            If UserGetFormattedValue("ActivityRate_ActivityRateType", value_) Then Return value_

            ' A missing code returns blank before the code mapping is consulted.
            If ActivityRate_ActivityRateType Is Nothing Then Return ""

            Select Case ActivityRate_ActivityRateType
                ' Reference: #8 SPR000082 (Enable charging for interventions)
                Case "D" : Return "Pupil Billed Tuition Charge"
                ' Each recognised code maps to one fixed English description. These texts are not
                ' passed through the language table the way labels are.
                Case "G" : Return "Group Membership Charge"
                Case "H" : Return "Hire Charge"
                Case "S" : Return "School Billed Tuition Charge"
                ' Reference: #8 SPR000082 (Enable charging for interventions) End
                Case "W" : Return "School Billed Workshop Charge"
                ' An unrecognised code gives an empty string rather than echoing the raw code.
                Case Else : Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Label As String
        Get
            Dim value_ As String = ""
            ' Label override first, then the language string keyed "ActivityRateType".
            If UserGetLabelDsc("ActivityRate_ActivityRateType", value_) Then Return value_

            Return XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateType_Visible As Boolean
        Get
            ' Hook override first, then view mode, then emptiness.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Select Case ViewMode
                Case TortenixCoreEnums.ViewMode.FilterView,
                     TortenixCoreEnums.ViewMode.NewRecordView,
                     TortenixCoreEnums.ViewMode.ChildNewRecordView
                    Return True
            End Select
            ' Visibility tests the raw code, not the formatted text. So an unrecognised code keeps
            ' the field visible even though its formatted text is blank.
            If ActivityRate_ActivityRateType = "" Then Return False

            Return True
        End Get
    End Property

    ' Reference: #8 SPR000082 (Enable charging for interventions)
    Public ReadOnly Property ActivityRate_ActivityRateType_DirectTuitionCharge_Visible As Boolean
        Get
            ' Per-option visibility for one choice of the rate type. There is no view-mode or
            ' value test, so the option is shown unless the hook says Hide.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            ' Shown by default when the hook returns anything other than Hide or Show.
            Return True
        End Get
    End Property
    ' Reference: #8 SPR000082 (Enable charging for interventions) End

    Public ReadOnly Property ActivityRate_ActivityRateType_GroupMembershipCharge_Visible As Boolean
        Get
            ' Same per-option rule, keyed by the GroupMembershipCharge option name.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_GroupMembershipCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Per-option visibility for the HireCharge option. Only the hook can hide it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_HireCharge_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_HireCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Return True
        End Get
    End Property

    ' Reference: #8 SPR000082 (Enable charging for interventions)
    Public ReadOnly Property ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible As Boolean
        Get
            ' Per-option rule keyed by IndirectTuitionCharge. The key string is passed to the hook
            ' exactly as written.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_IndirectTuitionCharge")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Return True
        End Get
    End Property
    ' Reference: #8 SPR000082 (Enable charging for interventions) End

    Public ReadOnly Property ActivityRate_ActivityRateType_Workshop_Visible As Boolean
        Get
            ' Per-option rule for the Workshop option of the rate type.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateType_Workshop")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            ' The default is visible.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' One-character code saying how the rate is charged. It is decoded by the _Formatted property
    ''' below.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)> _
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis As String
        Get
            ' "H" maps to "Charge per Hour", so the designer shows a valid decoded value.
            If Bootstrapper.IsDesignMode Then Return "H"

            ' Nothing when the activity rate lookup is missing.
            Return ActivityRate_ActivityRateLK?.ActivityRateChargeBasis
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted As String
        Get
            Dim value_ As String = ""
            ' A True result from the hook bypasses the fixed mapping below.
            If UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", value_) Then Return value_

            ' A missing code gives blank text.
            If ActivityRate_ActivityRateChargeBasis Is Nothing Then Return ""

            ' Six codes are recognised. Any other code falls to Case Else and yields an empty
            ' string.
            Select Case ActivityRate_ActivityRateChargeBasis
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

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label As String
        Get
            Dim value_ As String = ""
            ' Label hook first, then the language string keyed "ActivityRateChargeBasis".
            If UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", value_) Then Return value_

            Return XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible As Boolean
        Get
            ' Hook override first, then view mode, then emptiness.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Select Case ViewMode
                Case TortenixCoreEnums.ViewMode.FilterView,
                     TortenixCoreEnums.ViewMode.NewRecordView,
                     TortenixCoreEnums.ViewMode.ChildNewRecordView
                    Return True
            End Select
            ' Nothing and empty both compare equal to "" here, so a missing lookup hides the field
            ' outside entry views.
            If ActivityRate_ActivityRateChargeBasis = "" Then Return False

            Return True
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible As Boolean
        Get
            ' Per-option visibility for the hourly charge basis. The option key names the rate,
            ' not the code letter.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_HourlyRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Monthly_Visible As Boolean
        Get
            ' Per-option rule for the Monthly basis. It defaults to visible.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Monthly")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Provision_Visible As Boolean
        Get
            ' Per-option rule for the Provision basis.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Provision")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_SessionRate_Visible As Boolean
        Get
            ' Per-option rule for the session rate basis.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_SessionRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_TermRate_Visible As Boolean
        Get
            ' Per-option rule for the term rate basis.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_TermRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_YearRate_Visible As Boolean
        Get
            ' Per-option rule for the year rate basis.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_YearRate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            ' Visible unless the hook returns Hide.
            Return True
        End Get
    End Property

    ''' <summary>
    ''' One-character plan type code on the activity rate, decoded by the _Formatted property below.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)> _
    Public ReadOnly Property ActivityRate_ActivityPlanType As String
        Get
            ' "C" decodes to "Classroom Lesson" in design mode.
            If Bootstrapper.IsDesignMode Then Return "C"

            ' Nothing when the activity rate lookup is missing.
            Return ActivityRate_ActivityRateLK?.ActivityPlanType
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Formatted As String
        Get
            Dim value_ As String = ""
            ' A formatting hook can replace the code mapping for this field.
            If UserGetFormattedValue("ActivityRate_ActivityPlanType", value_) Then Return value_

            ' A missing code gives blank text before the mapping is consulted.
            If ActivityRate_ActivityPlanType Is Nothing Then Return ""

            ' Seven codes are recognised, including "U" for Undefined, which still yields visible
            ' text. Any other code gives an empty string.
            Select Case ActivityRate_ActivityPlanType
                Case "C" : Return "Classroom Lesson"
                Case "F" : Return "First Period"
                Case "G" : Return "Group Lesson"
                Case "I" : Return "Individual Lesson"
                Case "M" : Return "Misc"
                Case "S" : Return "Shared Lesson"
                Case "U" : Return "Undefined"
                Case Else : Return ""
            End Select
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Label As String
        Get
            Dim value_ As String = ""
            ' Label hook first, then the language string keyed "ActivityPlanType".
            If UserGetLabelDsc("ActivityRate_ActivityPlanType", value_) Then Return value_

            Return XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Visible As Boolean
        Get
            ' Hook override first, then view mode, then emptiness.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Select Case ViewMode
                Case TortenixCoreEnums.ViewMode.FilterView,
                     TortenixCoreEnums.ViewMode.NewRecordView,
                     TortenixCoreEnums.ViewMode.ChildNewRecordView
                    Return True
            End Select
            ' Tests the raw code, so even "U" keeps the field visible outside entry views.
            If ActivityRate_ActivityPlanType = "" Then Return False

            Return True
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            ' Per-option visibility for the classroom lesson choice. Only the hook can hide it.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_ClassroomLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_FirstPeriod_Visible As Boolean
        Get
            ' Per-option rule for the first period choice.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_FirstPeriod")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            ' Per-option rule for the group lesson choice.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_GroupLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            ' Per-option rule for the individual lesson choice.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_IndividualLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Misc_Visible As Boolean
        Get
            ' Per-option rule for the Misc choice.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Misc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_SharedLesson_Visible As Boolean
        Get
            ' Per-option rule for the shared lesson choice.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_SharedLesson")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Return True
        End Get
    End Property

    Public ReadOnly Property ActivityRate_ActivityPlanType_Undefined_Visible As Boolean
        Get
            ' Per-option rule for the Undefined choice. Like the others, it defaults to visible.
            Select Case UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Undefined")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Return True
        End Get
    End Property

    ''' <summary>
    ''' Integer duration from the activity rate. Unlike the code fields, it has no _Formatted
    ''' companion.
    ''' </summary>
    <VSEditor("tblActivityRate", "Duration")> _
    Public ReadOnly Property ActivityRate_Duration As Integer
        Get
            ' A design-mode sample of 1 is non-zero, so it reads as a present value.
            If Bootstrapper.IsDesignMode Then Return 1

            ' Integer cannot hold Nothing, so a missing lookup is coerced to 0. This makes a
            ' missing rate indistinguishable from a rate whose duration is 0.
            Return If(ActivityRate_ActivityRateLK?.Duration, 0)
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Duration_Label As String
        Get
            Dim value_ As String = ""
            ' Label hook first, then the language string keyed "Duration".
            If UserGetLabelDsc("ActivityRate_Duration", value_) Then Return value_

            Return XperiosLanguage.GetLanguageString("Duration", "Duration")
        End Get
    End Property

    Public ReadOnly Property ActivityRate_Duration_Visible As Boolean
        Get
            ' Hook override first, then view mode, then the zero test.
            Select Case UserCodeCheckVisibility("ActivityRate_Duration")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
            End Select

            Select Case ViewMode
                Case TortenixCoreEnums.ViewMode.FilterView,
                     TortenixCoreEnums.ViewMode.NewRecordView,
                     TortenixCoreEnums.ViewMode.ChildNewRecordView
                    Return True
            End Select
            ' Zero stands in for empty here. Outside entry views, both a zero duration and a
            ' missing activity rate hide the field.
            If ActivityRate_Duration = 0 Then Return False

            Return True
        End Get
    End Property

End Class
