' Exposes read-only display data for an applicant's academic year, activity and activity plan,
' each value drawn from one of three lookup objects: AcademicYear_AcademicYearLK,
' Activity_ActivityLK or ActivityPlan_ActivityPlanLK. Most fields come as a group: a value
' property that reads the lookup through a null-conditional access and returns a fixed value in
' design mode, plus _Label and _Visible properties, and a _Formatted property for dates. Each
' derived property first asks a user hook keyed by the prefixed field name, and only falls back to
' its built-in rule when the hook returns False or Notspecified. No state is kept here, so every
' getter recomputes from the lookups and ViewMode on each read.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.ViewModels.LookupMethods

Partial Public Class TuitionApplicantViewModel

    ''' <summary>
    ''' Every _Visible property here uses the same three-way rule. The user hook can force Hide or
    ''' Show, and only Notspecified falls through to the built-in check.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualInvoicing_Visible As Boolean
        Get
            ' A hook result that matches none of the three cases reaches End Get without a Return,
            ' so the getter yields the Boolean default, False.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In View mode an unset nullable date hides the field. In any other mode the
                    ' field is shown even when empty.
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return (AcademicYear_OpenIndividualInvoicing.HasValue)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The attribute records the source table and column. The value itself is read from the
    ''' academic-year lookup, not from a field of this class.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenOrganisationApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing As Date?
        Get
            ' Design mode returns before the lookup is touched, so the value is available with no
            ' record loaded.
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            ' The null-conditional read yields Nothing when the lookup is not set. The _Formatted
            ' and _Visible properties below treat that the same as an unset date.
            Return AcademicYear_AcademicYearLK?.OpenOrganisationApplicationInvoicing
        End Get
    End Property
    ''' <summary>
    ''' Formatting order: a per-field user hook wins. Otherwise a set date becomes two-digit day,
    ''' abbreviated month name and two-digit year, and an unset date gives an empty string.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Formatted As String
        Get
            Dim outString As String = ""
            ' When the hook returns True, the text it left in outString is returned as is, even if
            ' the date is set.
            If UserGetFormattedValue("AcademicYear_OpenOrganisationApplicationInvoicing", outString) = False Then
                ' CurrentUICulture, not CurrentCulture, decides the month abbreviation, so the
                ' text follows the user's display language.
                If AcademicYear_OpenOrganisationApplicationInvoicing.HasValue Then outString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenOrganisationApplicationInvoicing)
            End If
            Return outString
        End Get
    End Property
    ''' <summary>
    ''' Labels use the bare column name as the language key, not the prefixed property name. The
    ''' English text is the fallback passed to GetLanguageString.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Label As String
        Get
            Dim Value As String = ""
            ' The hook is keyed by the full prefixed name, so an override can target this one
            ' field without touching the shared language key.
            If UserGetLabelDsc("AcademicYear_OpenOrganisationApplicationInvoicing", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("OpenOrganisationApplicationInvoicing", "Open Organisation Application Invoicing")
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Same rule as the other nullable dates: in View mode the field is shown only when HasValue is
    ''' True.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenOrganisationApplicationInvoicing_Visible As Boolean
        Get
            ' The visibility name string must match the prefixed property name used by the other
            ' hooks for this field, or the hook sees a different field.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenOrganisationApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return (AcademicYear_OpenOrganisationApplicationInvoicing.HasValue)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Mirrors the organisation invoicing date above, but reads OpenIndividualApplicationInvoicing
    ''' from the same academic-year lookup.
    ''' </summary>
    <VSEditor("tblAcademicYear", "OpenIndividualApplicationInvoicing")>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            Return AcademicYear_AcademicYearLK?.OpenIndividualApplicationInvoicing
        End Get
    End Property
    ''' <summary>
    ''' The fallback path never yields Nothing: an unset date leaves outString as the empty string
    ''' it started with.
    ''' </summary>
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Formatted As String
        Get
            Dim outString As String = ""
            ' The hook is tried before HasValue is checked, so a hook can supply text even when
            ' the date is unset.
            If UserGetFormattedValue("AcademicYear_OpenIndividualApplicationInvoicing", outString) = False Then
                If AcademicYear_OpenIndividualApplicationInvoicing.HasValue Then outString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", AcademicYear_OpenIndividualApplicationInvoicing)
            End If
            Return outString
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("AcademicYear_OpenIndividualApplicationInvoicing", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("OpenIndividualApplicationInvoicing", "Open Individual Application Invoicing")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property AcademicYear_OpenIndividualApplicationInvoicing_Visible As Boolean
        Get
            ' Keyed by the same prefixed name as the formatted and label hooks for this field.
            Select Case UserCodeCheckVisibility("AcademicYear_OpenIndividualApplicationInvoicing")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return (AcademicYear_OpenIndividualApplicationInvoicing.HasValue)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The Archive language key is shared with Activity_Archive_Label, so one translation serves
    ''' both unless the hook overrides a single field.
    ''' </summary>
    Public ReadOnly Property AcademicYear_Archive_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("AcademicYear_Archive", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property AcademicYear_Archive_Visible As Boolean
        Get
            ' Only the hook can hide this field, because the Notspecified branch below never tests
            ' a value.
            Select Case UserCodeCheckVisibility("AcademicYear_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so without a hook decision this field is shown in
                    ' every mode.
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' MaxLength 100 is only recorded on the attribute; this getter neither trims nor checks
    ''' length.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public ReadOnly Property Activity_ActivityDsc As String
        Get
            ' The design-mode text names the column in brackets and never touches the activity
            ' lookup.
            If Bootstrapper.IsDesignMode Then Return "(ActivityDsc Value)"
            Return Activity_ActivityLK?.ActivityDsc
        End Get
    End Property
    Public ReadOnly Property Activity_ActivityDsc_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Activity_ActivityDsc", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Visibility for a string field tests for a non-empty value instead of HasValue.
    ''' </summary>
    Public ReadOnly Property Activity_ActivityDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' VB string comparison treats Nothing as equal to an empty string, so a
                    ' missing lookup and a blank description both hide the field in View mode.
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return (Activity_ActivityDsc <> "")
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Design mode returns a Guid parsed from a fixed literal instead of reading the activity
    ''' lookup.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityGroup")>
    Public ReadOnly Property Activity_ActivityGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Activity_ActivityLK?.ActivityGroup
        End Get
    End Property
    Public ReadOnly Property Activity_ActivityGroup_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Activity_ActivityGroup", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ActivityGroup", "Activity Group")
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' A non-nullable Guid has no unset state to test, so this field is never hidden by its value.
    ''' </summary>
    Public ReadOnly Property Activity_ActivityGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_ActivityGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no hook decision, View mode returns True just as edit mode does.
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' ResourceGroup is nullable, unlike ActivityGroup, so a missing lookup comes back as Nothing
    ''' here.
    ''' </summary>
    <VSEditor("tblActivity", "ResourceGroup")>
    Public ReadOnly Property Activity_ResourceGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Activity_ActivityLK?.ResourceGroup
        End Get
    End Property
    Public ReadOnly Property Activity_ResourceGroup_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Activity_ResourceGroup", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' Mirrors the nullable-date rule: in View mode HasValue decides.
    ''' </summary>
    Public ReadOnly Property Activity_ResourceGroup_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both an unset lookup and a null column give HasValue False, which hides the
                    ' field in View mode.
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return (Activity_ResourceGroup.HasValue)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Boolean flags return False in design mode.
    ''' </summary>
    <VSEditor("tblActivity", "RequiresSubjects")>
    Public ReadOnly Property Activity_RequiresSubjects As Boolean
        Get
            If Bootstrapper.IsDesignMode Then Return False
            Return Activity_ActivityLK?.RequiresSubjects
        End Get
    End Property
    Public ReadOnly Property Activity_RequiresSubjects_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Activity_RequiresSubjects", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("RequiresSubjects", "Requires Subjects")
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' A Boolean always holds True or False, so neither branch tests it. Either value is displayed.
    ''' </summary>
    Public ReadOnly Property Activity_RequiresSubjects_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_RequiresSubjects")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' With no hook decision the flag shows in both modes, so only the hook can
                    ' hide it.
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Nullable like ResourceGroup, so the same HasValue rule applies in View mode.
    ''' </summary>
    <VSEditor("tblActivity", "ReportDiscipline")>
    Public ReadOnly Property Activity_ReportDiscipline As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Activity_ActivityLK?.ReportDiscipline
        End Get
    End Property
    Public ReadOnly Property Activity_ReportDiscipline_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Activity_ReportDiscipline", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property Activity_ReportDiscipline_Visible As Boolean
        Get
            ' A hook result of Show displays the field even in View mode with no value set.
            Select Case UserCodeCheckVisibility("Activity_ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return (Activity_ReportDiscipline.HasValue)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Shares the Archive language key with AcademicYear_Archive_Label; only the hook key differs.
    ''' </summary>
    Public ReadOnly Property Activity_Archive_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Activity_Archive", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return Value
        End Get
    End Property
    ''' <summary>
    ''' As with AcademicYear_Archive_Visible, only the hook can hide this field.
    ''' </summary>
    Public ReadOnly Property Activity_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' The attribute names tblActivityGroup with MaxLength 30, yet the value is read from the
    ''' activity lookup's ActivityGroupDsc member.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
    Public ReadOnly Property Activity_ActivityGroupDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityGroupDsc Value)"
            Return Activity_ActivityLK?.ActivityGroupDsc
        End Get
    End Property
    ''' <summary>
    ''' The default text "Activity Group" matches Activity_ActivityGroup_Label. The language keys
    ''' differ (ActivityGroupDsc versus ActivityGroup), so the two can be translated apart.
    ''' </summary>
    Public ReadOnly Property Activity_ActivityGroupDsc_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Activity_ActivityGroupDsc", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property Activity_ActivityGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_ActivityGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Same empty-string test as Activity_ActivityDsc, so Nothing and a blank
                    ' description are both hidden in View mode.
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return (Activity_ActivityGroupDsc <> "")
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Read from the activity lookup, although the attribute names tblTeacherActivityType.
    ''' </summary>
    <VSEditor("tblTeacherActivityType", "TeacherActivityTypeDsc", MaxLength:=100)>
    Public ReadOnly Property Activity_TeacherActivityTypeDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(TeacherActivityTypeDsc Value)"
            Return Activity_ActivityLK?.TeacherActivityTypeDsc
        End Get
    End Property
    Public ReadOnly Property Activity_TeacherActivityTypeDsc_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Activity_TeacherActivityTypeDsc", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("TeacherActivityTypeDsc", "Teacher Activity Type")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property Activity_TeacherActivityTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_TeacherActivityTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Uses the string rule: in View mode a blank or Nothing type description hides
                    ' the field.
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return (Activity_TeacherActivityTypeDsc <> "")
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' Integer fields return 1 in design mode, so the non-zero visibility test below shows them
    ''' there.
    ''' </summary>
    <VSEditor("tblTeacherActivityType", "TeacherActivityCategory")>
    Public ReadOnly Property Activity_TeacherActivityCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return Activity_ActivityLK?.TeacherActivityCategory
        End Get
    End Property
    Public ReadOnly Property Activity_TeacherActivityCategory_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("Activity_TeacherActivityCategory", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("TeacherActivityCategory", "Teacher Activity Category")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property Activity_TeacherActivityCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_TeacherActivityCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' For integers, zero is the only hidden value in View mode. For example, a
                    ' category of 0 hides the field, while 1 or 3 shows it.
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return (Activity_TeacherActivityCategory <> 0)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Awaits the shared helper with four values: the lookup's name, the current lookup object, and
    ''' the name and current value of ActivityPlan_ActivityPlanLK_ActivityPlan. That name is passed
    ''' twice, as the third and fifth arguments. Every ActivityPlan_ value property below reads
    ''' ActivityPlan_ActivityPlanLK, so their results depend on that object when they are read.
    ''' </summary>
    Public Async Function EnsureActivityPlan_ActivityPlanLKLoadedAsync() As Task
        Await TortenixSingleRecordVMBase.EnsureLKVMRecordExistsAsync("ActivityPlan_ActivityPlanLK" _
                                                 , ActivityPlan_ActivityPlanLK _
                                                 , "ActivityPlan_ActivityPlanLK_ActivityPlan" _
                                                 , ActivityPlan_ActivityPlanLK_ActivityPlan _
                                                 , "ActivityPlan_ActivityPlanLK_ActivityPlan"
                                                 )

    End Function


    ''' <summary>
    ''' String fields from ActivityPlan_ActivityPlanLK follow the same Nothing-or-empty rule as the
    ''' activity descriptions.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ActivityPlanDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityPlan_ActivityPlanDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(ActivityPlanDsc Value)"
            Return ActivityPlan_ActivityPlanLK?.ActivityPlanDsc
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ActivityPlan_ActivityPlanDsc", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ActivityPlanDsc_Visible As Boolean
        Get
            ' Hidden in View mode when the plan description is blank or the plan lookup is
            ' Nothing.
            Select Case UserCodeCheckVisibility("ActivityPlan_ActivityPlanDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return (ActivityPlan_ActivityPlanDsc <> "")
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' A non-nullable Guid, so View mode never hides it by value.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ServiceType")>
    Public ReadOnly Property ActivityPlan_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ActivityPlan_ActivityPlanLK?.ServiceType
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ServiceType_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ActivityPlan_ServiceType", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("ActivityPlan_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return True
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Debtor is nullable; in View mode HasValue alone decides visibility.
    ''' </summary>
    <VSEditor("tblActivityPlan", "Debtor")>
    Public ReadOnly Property ActivityPlan_Debtor As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ActivityPlan_ActivityPlanLK?.Debtor
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_Debtor_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ActivityPlan_Debtor", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_Debtor_Visible As Boolean
        Get
            ' Only an explicit Hide from the hook removes Debtor in edit mode, because the
            ' fallback there is always True.
            Select Case UserCodeCheckVisibility("ActivityPlan_Debtor")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return (ActivityPlan_Debtor.HasValue)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' An integer category, hidden in View mode only when it equals 0.
    ''' </summary>
    <VSEditor("tblActivityPlan", "ContactCategory")>
    Public ReadOnly Property ActivityPlan_ContactCategory As Integer
        Get
            If Bootstrapper.IsDesignMode Then Return 1
            Return ActivityPlan_ActivityPlanLK?.ContactCategory
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ContactCategory_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ActivityPlan_ContactCategory", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_ContactCategory_Visible As Boolean
        Get
            ' The hook is consulted first, so a category of 0 can still be shown if the hook
            ' returns Show.
            Select Case UserCodeCheckVisibility("ActivityPlan_ContactCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return (ActivityPlan_ContactCategory <> 0)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property


    ''' <summary>
    ''' The default label "Venue ID" is the spaced form of the column name VenueID, used as the
    ''' language key.
    ''' </summary>
    <VSEditor("tblActivityPlan", "VenueID")>
    Public ReadOnly Property ActivityPlan_VenueID As Guid?
        Get
            If Bootstrapper.IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return ActivityPlan_ActivityPlanLK?.VenueID
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_VenueID_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ActivityPlan_VenueID", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_VenueID_Visible As Boolean
        Get
            ' Nullable key, so View mode shows it only when HasValue is True.
            Select Case UserCodeCheckVisibility("ActivityPlan_VenueID")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return (ActivityPlan_VenueID.HasValue)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' StartDate is a non-nullable Date, unlike EndDate. That changes both its formatting and its
    ''' visibility test.
    ''' </summary>
    <VSEditor("tblActivityPlan", "StartDate")>
    Public ReadOnly Property ActivityPlan_StartDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            Return ActivityPlan_ActivityPlanLK?.StartDate
        End Get
    End Property
    ''' <summary>
    ''' Without a hook result the date is always formatted, since a non-nullable Date has no unset
    ''' state.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_StartDate_Formatted As String
        Get
            Dim outString As String = ""
            ' Here the fallback returns the formatted text directly instead of assigning
            ' outString. The final Return is reached only when the hook supplies text.
            If UserGetFormattedValue("ActivityPlan_StartDate", outString) = False Then
                Return String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlan_StartDate)
            End If
            Return outString
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_StartDate_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ActivityPlan_StartDate", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return Value
        End Get
    End Property
    Public ReadOnly Property ActivityPlan_StartDate_Visible As Boolean
        Get
            ' Unlike the nullable dates, this field cannot use HasValue.
            Select Case UserCodeCheckVisibility("ActivityPlan_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In VB, comparing a Date with Nothing compares it with the Date default
                    ' value, so View mode hides only a start date equal to that default.
                    If ViewMode = TortenixCoreEnums.ViewModeType.View Then
                        'When View only show if it has value
                        Return (ActivityPlan_StartDate <> Nothing)
                    Else
                        Return True
                    End If
            End Select
        End Get
    End Property

    ''' <summary>
    ''' EndDate is nullable, so an unset end date or a missing plan lookup yields Nothing.
    ''' </summary>
    <VSEditor("tblActivityPlan", "EndDate")>
    Public ReadOnly Property ActivityPlan_EndDate As Date?
        Get
            If Bootstrapper.IsDesignMode Then Return CType("01-Jan-2000", Date)
            Return ActivityPlan_ActivityPlanLK?.EndDate
        End Get
    End Property
    ''' <summary>
    ''' Same order as the other nullable dates: hook first, then culture formatting only when a
    ''' value is set, otherwise an empty string.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_EndDate_Formatted As String
        Get
            Dim outString As String = ""
            If UserGetFormattedValue("ActivityPlan_EndDate", outString) = False Then
                If ActivityPlan_EndDate.HasValue Then outString = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ActivityPlan_EndDate)
            End If
            Return outString
        End Get
    End Property
    ''' <summary>
    ''' Uses the language key EndDate with the English fallback "End Date". The override hook is
    ''' keyed by ActivityPlan_EndDate.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_EndDate_Label As String
        Get
            Dim Value As String = ""
            If UserGetLabelDsc("ActivityPlan_EndDate", Value) = False Then
                Value = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return Value
        End Get
    End Property

End Class
