' Exposes read-only, display-ready views of fields from two related lookup records to the view
' model's bindings: an academic year and an activity rate. Each field comes as a raw value, a
' caption, a visibility flag and, for dates and code letters, a formatted string. Every raw getter
' reads through AcademicYear_AcademicYearLK or ActivityRate_ActivityRateLK with ?., so a missing
' record yields Nothing rather than an exception. Caption, formatting and visibility each ask a
' user hook first (UserGetLabelDsc, UserGetFormattedValue, UserCodeCheckVisibility), keyed by the
' property name as a literal string. They fall back to built-in defaults only when the hook
' declines, and default visibility also depends on the shared ViewMode.
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Imports Tortenix.Xperios.Core

Partial Public Class PurchaseViewModel


#Region "AcademicYear"

#Region "AcademicYear OpenOrganisationInvoicing"
    ''' <summary>
    ''' The attribute pairs this property with column OpenOrganisationInvoicing of tblAcademicYear;
    ''' the getter below does not read the attribute itself.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing As Date?
        Get
            ' At design time the getter returns a fixed sample date and never touches the lookup,
            ' so the designer can render the field without data.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' ?. makes the result Nothing when no academic-year record is attached; otherwise the
            ' record's own nullable date is returned as is.
            Return AcademicYear_AcademicYearLK?.OpenOrganisationInvoicing
        End Get
    End Property
    ''' <summary>
    ''' String formatted version of the user's preferred date property
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Formatted As String
        Get
            ' Starts empty, so a declined hook followed by a missing date ends in an empty string
            ' unless the steps below assign something.
            Dim formatted = ""
            ' A user hook keyed by the property name can supply its own text; a True result wins
            ' and the date formatting below is skipped. The key is a literal, so renaming the
            ' property without updating this string silently stops the override from matching.
            If UserGetFormattedValue("AcademicYear_OpenOrganisationInvoicing", formatted) Then Return formatted

            ' No date means no text: formatted is returned as it stands, the empty start value
            ' unless the hook call changed it.
            If Not AcademicYear_OpenOrganisationInvoicing.HasValue Then Return formatted

            ' Day, abbreviated month and two-digit year in the thread's UI culture, so the month
            ' name follows the user's display language; e.g. 5 March 2024 under an English UI
            ' culture gives 05-Mar-24.
            formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationInvoicing)

            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' The label to describe this property
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Label As String
        Get
            Dim label As String = ""
            ' The user hook gets first say on the caption, looked up by the full prefixed property
            ' name; only a False result falls through to the language table.
            If UserGetLabelDsc("AcademicYear_OpenOrganisationInvoicing", label) Then Return label

            ' The language lookup is keyed by the bare column name, not the prefixed property
            ' name, and is passed the English caption alongside the key.
            Return XperiosLanguage.GetLanguageString("OpenOrganisationInvoicing", "Open Organisation Invoicing")
        End Get
    End Property

    ''' <summary>
    ''' Determines if the UI should render the element on the screen. Also takes into account the user's preference.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property AcademicYear_OpenOrganisationInvoicing_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("AcademicYear_OpenOrganisationInvoicing")
            ' An explicit Hide or Show from the user hook is final; only Notspecified lets the
            ' built-in rule below decide.
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' The default rule depends on the shared ViewMode: in Edit mode an empty field
                    ' is hidden, in every other mode it is shown whatever its value.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' A Nothing date hides the field in Edit mode, including when the
                            ' lookup record itself is missing; e.g. ViewMode = Edit with no
                            ' academic-year record gives False.
                            If Not AcademicYear_OpenOrganisationInvoicing.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Reached only when the hook returns a value other than Hide, Show or Notspecified;
            ' the field is then hidden.
            Return False
        End Get
    End Property
#End Region

#Region "AcademicYear OpenIndividualInvoicing"
    ''' <summary>
    ''' Same four-property pattern as the group above, reading OpenIndividualInvoicing from the same
    ''' academic-year record.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing As Date?
        Get
            ' All four academic-year dates use the same design-time sample, so they show identical
            ' placeholders in the designer.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return AcademicYear_AcademicYearLK?.OpenIndividualInvoicing
        End Get
    End Property
    ''' <summary>
    ''' String formatted version of the user's preferred date property
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Formatted As String
        Get
            Dim formatted = ""
            ' This hook key must stay in step with the keys in the _Label and _Visible properties
            ' of this group, which use the same string.
            If UserGetFormattedValue("AcademicYear_OpenIndividualInvoicing", formatted) Then Return formatted

            ' Checked before formatting so the {0} placeholder below is only reached when the
            ' nullable holds a date.
            If Not AcademicYear_OpenIndividualInvoicing.HasValue Then Return formatted

            ' The property is read again here rather than stored in a local, so each call goes
            ' back to the lookup record.
            formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualInvoicing)

            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' The label to describe this property
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Label As String
        Get
            Dim label As String = ""
            ' A user caption, when present, replaces the language-table caption completely; there
            ' is no merging of the two.
            If UserGetLabelDsc("AcademicYear_OpenIndividualInvoicing", label) Then Return label

            ' Hook key and language key differ: the hook uses the AcademicYear_ prefix, the
            ' language table uses only the column name.
            Return XperiosLanguage.GetLanguageString("OpenIndividualInvoicing", "Open Individual Invoicing")
        End Get
    End Property

    ''' <summary>
    ''' Determines if the UI should render the element on the screen. Also takes into account the user's preference.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
            ' The getter keeps no cached result, so on the next read the flag follows changes to
            ' ViewMode, the hook's answer or the lookup record.
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' For dates the Edit-mode test is HasValue; the string fields further
                            ' down compare against an empty string instead.
                            If Not AcademicYear_OpenIndividualInvoicing.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Fallback for any hook result outside the three handled cases; the field is hidden.
            Return False
        End Get
    End Property
#End Region

#Region "AcademicYear OpenOrganisationApplicationInvoicing"
    ''' <summary>
    ''' Maps to column OpenOrganisationApplicationInvoicing of tblAcademicYear; the rest of the
    ''' group follows the same hook-then-default order.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As Date?
        Get
            ' Fixed design-time date, kept apart from real data so designer previews never depend
            ' on a loaded record.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Nothing both when the record is absent and when its date is empty; the callers below
            ' cannot tell these apart.
            Return AcademicYear_AcademicYearLK?.OpenOrganisationApplicationInvoicing
        End Get
    End Property
    ''' <summary>
    ''' String formatted version of the user's preferred date property
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim formatted = ""
            ' When the hook supplies text it is returned even if the underlying date is empty, so
            ' an override can show something for a missing value.
            If UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", formatted) Then Return formatted

            If Not AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then Return formatted

            ' Format string is fixed here; a different date layout for one user has to come
            ' through the hook above, not from this line.
            formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)

            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' The label to describe this property
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", label) Then Return label

            ' English caption passed with the key OpenOrganisationApplicationInvoicing; only used
            ' when UserGetLabelDsc declines.
            Return XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
        End Get
    End Property

    ''' <summary>
    ''' Determines if the UI should render the element on the screen. Also takes into account the user's preference.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Edit mode a missing application-invoicing date hides the field;
                            ' in any other view mode the field stays visible even when empty.
                            If Not AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#End Region

#Region "AcademicYear OpenIndividualApplicationInvoicing"
    ''' <summary>
    ''' Maps to column OpenIndividualApplicationInvoicing of tblAcademicYear, the fourth date read
    ''' from the same academic-year record.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            ' Reads through the same AcademicYear_AcademicYearLK lookup as the other three dates,
            ' so all four become Nothing together when it is missing.
            Return AcademicYear_AcademicYearLK?.OpenIndividualApplicationInvoicing
        End Get
    End Property
    ''' <summary>
    ''' String formatted version of the user's preferred date property
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim formatted = ""
            ' Hook result short-circuits everything below, including the null check.
            If UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", formatted) Then Return formatted

            If Not AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then Return formatted

            ' e.g. 1 September 2023 under an English UI culture gives 01-Sep-23; under another UI
            ' culture the month abbreviation changes with it.
            formatted = String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)

            Return formatted
        End Get
    End Property

    ''' <summary>
    ''' The label to describe this property
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", label) Then Return label

            ' Fallback caption for the bare key OpenIndividualApplicationInvoicing.
            Return XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
        End Get
    End Property

    ''' <summary>
    ''' Determines if the UI should render the element on the screen. Also takes into account the user's preference.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Same Edit-mode rule as the other dates: no value, no field.
                            If Not AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Hook value outside the three handled cases hides the field.
            Return False
        End Get
    End Property
#End Region

#End Region

#Region "ActivityRate"

#Region "ActivityRate ActivityRateDsc"
    ''' <summary>
    ''' MaxLength 500 on the attribute describes the column; this read-only getter enforces no
    ''' length itself.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateDsc", MaxLength:=500)>
    Public ReadOnly Property ActivityRate_ActivityRateDsc As String
        Get
            ' Design-time placeholder is descriptive text in parentheses rather than a sample
            ' description.
            If Bootstrapper.IsDesignMode Then Return "(ActivityRateDsc Value)"
            ' Nothing when no activity-rate record is attached.
            Return ActivityRate_ActivityRateLK?.ActivityRateDsc
        End Get
    End Property
    ''' <summary>
    ''' The label to describe this property
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ActivityRate_ActivityRateDsc_Label As String
        Get
            Dim label As String = ""
            ' This group has no _Formatted companion; the description string from the getter above
            ' is the display value.
            If UserGetLabelDsc("ActivityRate_ActivityRateDsc", label) Then Return label

            ' Language key is ActivityRateDsc while the English caption passed with it is just
            ' Activity Rate.
            Return XperiosLanguage.GetLanguageString("ActivityRateDsc", "Activity Rate")
        End Get
    End Property

    ''' <summary>
    ''' Determines if the UI should render the element on the screen. Also takes into account the user's preference.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ActivityRate_ActivityRateDsc_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityRateDsc")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' VB string equality treats Nothing as equal to an empty string, so
                            ' both a missing record and an empty description hide the field in
                            ' Edit mode.
                            If ActivityRate_ActivityRateDsc = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            ' Fallback for an unhandled hook result; the field is hidden.
            Return False
        End Get
    End Property
#End Region

#Region "ActivityRate ActivityRateType"
    ''' <summary>
    ''' MaxLength 1: the value is a single-letter code, turned into text by the _Formatted property
    ''' below.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateType As String
        Get
            ' Design-time sample D is one of the codes the formatter recognises, so designer
            ' previews show real decoded text.
            If Bootstrapper.IsDesignMode Then Return "D"
            Return ActivityRate_ActivityRateLK?.ActivityRateType
        End Get
    End Property

    ''' <summary>
    ''' Turns the one-letter type code into English display text through a fixed table here; unlike
    ''' the caption, these texts do not go through XperiosLanguage.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Formatted As String
        Get
            Dim formatted = ""
            ' A hook override replaces the decoded text entirely, for any code including unknown
            ' ones.
            If UserGetFormattedValue("ActivityRate_ActivityRateType", formatted) Then Return formatted

            ' Returns an empty string for a missing code before the Select is reached.
            If ActivityRate_ActivityRateType Is Nothing Then
                Return ""
            End If

            ' Matching is exact string comparison; e.g. H gives Hire Charge and X gives an empty
            ' string, and under Option Compare Binary a lower-case d also gives an empty string.
            Select Case ActivityRate_ActivityRateType
                Case "D" : Return "Pupil Billed Tuition Charge"
                Case "G" : Return "Group Membership Charge"
                Case "H" : Return "Hire Charge"
                Case "S" : Return "School Billed Tuition Charge"
                Case "W" : Return "School Billed Workshop Charge"
                Case Else : Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The label to describe this property
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ActivityRate_ActivityRateType_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_ActivityRateType", label) Then Return label

            Return XperiosLanguage.GetLanguageString("ActivityRateType", "Activity Rate Type")
        End Get
    End Property

    ''' <summary>
    ''' Determines if the UI should render the element on the screen. Also takes into account the user's preference.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ActivityRate_ActivityRateType_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityRateType")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Same Nothing-or-empty test as the description; an unrecognised code
                            ' such as X still counts as a value and stays visible even though its
                            ' formatted text is empty.
                            If ActivityRate_ActivityRateType = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#Region "ActivityRate ActivityRateType DirectTuitionCharge"
    ''' <summary>
    ''' Visibility for one option of the type code. Unlike the field flags, Notspecified means
    ''' shown: neither ViewMode nor the record's current code is consulted, so only the user hook
    ''' can hide the option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_DirectTuitionCharge_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityRateType_DirectTuitionCharge")
            ' The hook key is a literal string that must match what the user hook expects; it is
            ' not derived from the code letters used in the formatter.
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            ' Only reached for a hook result outside the three handled cases.
            Return False
        End Get
    End Property
#End Region
#Region "ActivityRate ActivityRateType GroupMembershipCharge"
    ''' <summary>
    ''' Same hook-only rule as the option above, under key
    ''' ActivityRate_ActivityRateType_GroupMembershipCharge.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_GroupMembershipCharge_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityRateType_GroupMembershipCharge")
            Select Case result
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
#Region "ActivityRate ActivityRateType HireCharge"
    ''' <summary>
    ''' Shown unless the user hook returns Hide (or an unhandled value).
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_HireCharge_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityRateType_HireCharge")
            Select Case result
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
#Region "ActivityRate ActivityRateType IndirectTuitionCharge"
    ''' <summary>
    ''' Hook-only visibility; the record's actual type code has no effect on this flag.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_IndirectTuitionCharge_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityRateType_IndirectTuitionCharge")
            Select Case result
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
#Region "ActivityRate ActivityRateType Workshop"
    ''' <summary>
    ''' Last type option in this file; same hook-only rule.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateType_Workshop_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityRateType_Workshop")
            Select Case result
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
#End Region

#Region "ActivityRate ActivityRateChargeBasis"
    ''' <summary>
    ''' One-letter charge-basis code on tblActivityRate, decoded by the _Formatted property below.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityRateChargeBasis", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis As String
        Get
            ' Design-time sample H decodes to Charge per Hour in the formatter.
            If Bootstrapper.IsDesignMode Then Return "H"
            Return ActivityRate_ActivityRateLK?.ActivityRateChargeBasis
        End Get
    End Property

    ''' <summary>
    ''' Decodes the charge-basis letter through a fixed English table after giving the user hook
    ''' first say.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Formatted As String
        Get
            Dim formatted = ""
            If UserGetFormattedValue("ActivityRate_ActivityRateChargeBasis", formatted) Then Return formatted

            ' A missing code returns an empty string before the table lookup.
            If ActivityRate_ActivityRateChargeBasis Is Nothing Then
                Return ""
            End If

            ' e.g. T gives Charge per Term, Y gives Charge per Year/Provision; any letter not
            ' listed, including lower case under Option Compare Binary, gives an empty string.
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

    ''' <summary>
    ''' The label to describe this property
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_ActivityRateChargeBasis", label) Then Return label

            Return XperiosLanguage.GetLanguageString("ActivityRateChargeBasis", "Activity Rate Charge Basis")
        End Get
    End Property

    ''' <summary>
    ''' Determines if the UI should render the element on the screen. Also takes into account the user's preference.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Nothing and an empty string both hide the field in Edit mode; any
                            ' non-empty letter, known or not, keeps it visible.
                            If ActivityRate_ActivityRateChargeBasis = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#Region "ActivityRate ActivityRateChargeBasis HourlyRate"
    ''' <summary>
    ''' Option-level visibility for the hourly basis; Notspecified shows it in every view mode and
    ''' for every stored basis.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_HourlyRate_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_HourlyRate")
            ' Only an explicit Hide from the hook removes this option.
            Select Case result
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
#Region "ActivityRate ActivityRateChargeBasis Monthly"
    ''' <summary>
    ''' Hook-only rule for the monthly basis option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Monthly_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Monthly")
            Select Case result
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
#Region "ActivityRate ActivityRateChargeBasis Provision"
    ''' <summary>
    ''' Hook-only rule for the provision option; it is independent of the Y code whose text also
    ''' mentions provision.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_Provision_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_Provision")
            Select Case result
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
#Region "ActivityRate ActivityRateChargeBasis SessionRate"
    ''' <summary>
    ''' Hook-only rule for the session option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_SessionRate_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_SessionRate")
            Select Case result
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
#Region "ActivityRate ActivityRateChargeBasis TermRate"
    ''' <summary>
    ''' Hook-only rule for the term option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_TermRate_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_TermRate")
            Select Case result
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
#Region "ActivityRate ActivityRateChargeBasis YearRate"
    ''' <summary>
    ''' Hook-only rule for the year option; unhandled hook results fall to the final False as
    ''' elsewhere.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityRateChargeBasis_YearRate_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityRateChargeBasis_YearRate")
            Select Case result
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
#End Region

#Region "ActivityRate ActivityPlanType"
    ''' <summary>
    ''' One-letter plan-type code on tblActivityRate, decoded by the _Formatted property below.
    ''' </summary>
    <VSEditor("tblActivityRate", "ActivityPlanType", MaxLength:=1)>
    Public ReadOnly Property ActivityRate_ActivityPlanType As String
        Get
            ' Design-time sample C decodes to Classroom Lesson.
            If Bootstrapper.IsDesignMode Then Return "C"
            Return ActivityRate_ActivityRateLK?.ActivityPlanType
        End Get
    End Property

    ''' <summary>
    ''' Decodes the plan-type letter; the user hook overrides first, then a fixed English table
    ''' applies.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Formatted As String
        Get
            Dim formatted = ""
            If UserGetFormattedValue("ActivityRate_ActivityPlanType", formatted) Then Return formatted

            ' Missing code gives an empty string without entering the Select.
            If ActivityRate_ActivityPlanType Is Nothing Then
                Return ""
            End If

            Select Case ActivityRate_ActivityPlanType
                Case "C" : Return "Classroom Lesson"
                Case "F" : Return "First Period"
                Case "G" : Return "Group Lesson"
                Case "I" : Return "Individual Lesson"
                Case "M" : Return "Misc"
                Case "S" : Return "Shared Lesson"
                ' U has its own visible text, Undefined, whereas an unlisted letter gives an empty
                ' string.
                Case "U" : Return "Undefined"
                Case Else : Return ""
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The label to describe this property
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Label As String
        Get
            Dim label As String = ""
            If UserGetLabelDsc("ActivityRate_ActivityPlanType", label) Then Return label

            Return XperiosLanguage.GetLanguageString("ActivityPlanType", "Activity Plan Type")
        End Get
    End Property

    ''' <summary>
    ''' Determines if the UI should render the element on the screen. Also takes into account the user's preference.
    ''' </summary>
    ''' <returns></returns>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityPlanType")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Any non-empty code keeps the field visible in Edit mode, including U
                            ' and letters missing from the table.
                            If ActivityRate_ActivityPlanType = "" Then Return False
                            Return True
                        Case Else
                            Return True
                    End Select
            End Select
            Return False
        End Get
    End Property
#Region "ActivityRate ActivityPlanType ClassroomLesson"
    ''' <summary>
    ''' Option-level visibility for the classroom lesson; only the user hook can hide it.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_ClassroomLesson_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityPlanType_ClassroomLesson")
            Select Case result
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
#Region "ActivityRate ActivityPlanType FirstPeriod"
    ''' <summary>
    ''' Hook-only rule for the first period option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_FirstPeriod_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityPlanType_FirstPeriod")
            Select Case result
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
#Region "ActivityRate ActivityPlanType GroupLesson"
    ''' <summary>
    ''' Hook-only rule for the group lesson option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_GroupLesson_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityPlanType_GroupLesson")
            Select Case result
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
#Region "ActivityRate ActivityPlanType IndividualLesson"
    ''' <summary>
    ''' Hook-only rule for the individual lesson option.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_IndividualLesson_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityPlanType_IndividualLesson")
            Select Case result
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
#Region "ActivityRate ActivityPlanType Misc"
    ''' <summary>
    ''' Hook-only rule for the misc option; the key is the literal
    ''' ActivityRate_ActivityPlanType_Misc.
    ''' </summary>
    Public ReadOnly Property ActivityRate_ActivityPlanType_Misc_Visible As Boolean
        Get
            'Check the user control first. This takes priority.
            Dim result = UserCodeCheckVisibility("ActivityRate_ActivityPlanType_Misc")
            Select Case result
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Return True
            End Select

            ' Any hook result outside Hide, Show and Notspecified hides this option.
            Return False
        End Get
    End Property
#End Region
#End Region

#End Region

End Class
