' Exposes fields of the plan's linked activity, activity group, teacher activity type and audition
' records to a view, read-only. Each field is a value property with label and visibility
' companions, and the date fields also have formatted text. Value properties read through
' Activity_ActivityLK or Audition_AuditionLK with the null-conditional operator. When
' Bootstrapper.IsDesignMode is set they return fixed placeholders, so a designer can render them
' without loaded data. Labels and formatted text first ask a user hook and then fall back to
' built-in text. Visibility asks UserCodeCheckVisibility first, and only when it answers
' Notspecified does it apply ViewMode and, in Edit mode, whether the field holds a value.
Imports Tortenix.Xperios.Core

Partial Public Class ActivityPlanViewModel

#Region "Activity From tblActivity"

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Activity_ActivityDsc_Visible As Boolean
        Get
            ' Visibility is decided in two stages. The user hook keyed by "Activity_ActivityDsc"
            ' wins when it answers Hide or Show, and only a Notspecified answer reaches the
            ' built-in rule inside.
            Select Case UserCodeCheckVisibility("Activity_ActivityDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In Edit mode an empty description hides the field. Every other view mode
                    ' matches no case in this inner Select and falls through to Return True. For
                    ' example, a description "Swim" is shown in Edit mode, while "" is hidden in
                    ' Edit mode but shown in any other mode.
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' VB string equality treats Nothing and "" as equal, so a Nothing
                            ' description also hides the field here, not only an empty one.
                            If Me.Activity_ActivityDsc = "" Then Return False ' No default value
                    End Select
                    Return True
            End Select
            ' Reached only when the hook returns a CheckVisibilityEnum value other than Hide, Show
            ' or Notspecified, so any such value hides the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' The VSEditor attribute names the source table and column of the value. The getter itself
    ''' reads only from the activity lookup and applies no check taken from the attribute.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityGroup")> Public ReadOnly Property Activity_ActivityGroup As Guid
        Get
            ' In design mode a fixed parsed Guid is returned without touching Activity_ActivityLK,
            ' so a designer can bind to the property with no lookup loaded.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' This property is a plain Guid, unlike the nullable ResourceGroup below, so its
            ' visibility rule has no HasValue test to make.
            Return Activity_ActivityLK?.ActivityGroup
        End Get
    End Property

    ''' <summary>
    ''' Label for: ActivityGroup
    ''' </summary>
    Public ReadOnly Property Activity_ActivityGroup_Label As String
        Get
            ' desc starts empty and is filled by UserGetLabelDsc only when that hook supplies a
            ' label. The hook's Boolean result, not the content of desc, decides whether the text
            ' is used.
            Dim desc As String = ""
            ' The hook key carries the "Activity_" prefix while the language key below is the bare
            ' column name. A per-field override and a shared translation are therefore looked up
            ' under different keys.
            If UserGetLabelDsc("Activity_ActivityGroup", desc) Then
                Return desc
            End If

            ' Without a hook label, the text comes from XperiosLanguage under the key
            ' "ActivityGroup", with "Activity Group" passed alongside as the default wording.
            Return XperiosLanguage.GetLanguageString("ActivityGroup", "Activity Group")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Activity_ActivityGroup_Visible As Boolean
        Get
            ' Follows the same hook-first order as the other visibility properties, but its
            ' Notspecified branch has no emptiness test.
            Select Case UserCodeCheckVisibility("Activity_ActivityGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Case Else catches Edit and every other view mode, so once the hook
                        ' returns Notspecified the activity group is always shown.
                        Case Else 'Edit
                            Return True ' No conditional value
                    End Select
            End Select
            ' Only a hook value outside Hide, Show and Notspecified reaches this line and hides
            ' the field.
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ResourceGroup is a nullable Guid. An unset column and a Nothing Activity_ActivityLK both
    ''' surface as a value whose HasValue is False, which the visibility rule below relies on.
    ''' </summary>
    <VSEditor("tblActivity", "ResourceGroup")> Public ReadOnly Property Activity_ResourceGroup As System.Nullable(Of Guid)
        Get
            ' The design-mode placeholder is a parsed Guid that has a value, so in the designer
            ' the Edit-mode HasValue test never hides this field.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' When Activity_ActivityLK is Nothing, the null-conditional access yields Nothing
            ' rather than reading a member, and the nullable return type carries that through.
            Return Activity_ActivityLK?.ResourceGroup
        End Get
    End Property

    ''' <summary>
    ''' Label for: ResourceGroup
    ''' </summary>
    Public ReadOnly Property Activity_ResourceGroup_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Activity_ResourceGroup", desc) Then
                Return desc
            End If

            ' Falls back to the language key "ResourceGroup" with default wording "Resource Group"
            ' when the hook supplies no label.
            Return XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Activity_ResourceGroup_Visible As Boolean
        Get
            ' Worked case: with the hook at Notspecified, ViewMode Edit and no resource group, the
            ' result is False. The same record in any other mode gives True, because the inner
            ' Select matches nothing and control reaches Return True.
            Select Case UserCodeCheckVisibility("Activity_ResourceGroup")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' HasValue plays the role here that the "" test plays for text fields
                            ' and the Date.MinValue test plays for dates.
                            If Not Activity_ResourceGroup.HasValue Then
                                Return False ' No conditional value
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' RequiresSubjects is a plain Boolean, so False is a real value and the visibility rule never
    ''' treats it as empty.
    ''' </summary>
    <VSEditor("tblActivity", "RequiresSubjects")> Public ReadOnly Property Activity_RequiresSubjects As Boolean
        Get
            ' The design-mode placeholder is False rather than a sample text, because the property
            ' type is Boolean.
            If Bootstrapper.IsDesignMode Then Return False
            Return Activity_ActivityLK?.RequiresSubjects
        End Get
    End Property

    ''' <summary>
    ''' Label for: RequiresSubjects
    ''' </summary>
    Public ReadOnly Property Activity_RequiresSubjects_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Activity_RequiresSubjects", desc) Then
                Return desc
            End If

            ' Language key "RequiresSubjects", default wording "Requires Subjects". The hook key
            ' differs by its "Activity_" prefix.
            Return XperiosLanguage.GetLanguageString("RequiresSubjects", "Requires Subjects")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Activity_RequiresSubjects_Visible As Boolean
        Get
            ' With no hook answer the flag is shown in every mode. It never depends on the flag's
            ' own value.
            Select Case UserCodeCheckVisibility("Activity_RequiresSubjects")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Case Else covers Edit and all other modes alike, so the Notspecified
                        ' result here is True whatever the record holds.
                        Case Else 'Edit
                            Return True ' No conditional value
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ReportDiscipline follows the nullable pattern of ResourceGroup. A missing lookup or an unset
    ''' column gives no value.
    ''' </summary>
    <VSEditor("tblActivity", "ReportDiscipline")> Public ReadOnly Property Activity_ReportDiscipline As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' The null-conditional read stops at a Nothing Activity_ActivityLK and yields Nothing,
            ' which the nullable return type keeps.
            Return Activity_ActivityLK?.ReportDiscipline
        End Get
    End Property

    ''' <summary>
    ''' Label for: ReportDiscipline
    ''' </summary>
    Public ReadOnly Property Activity_ReportDiscipline_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Activity_ReportDiscipline", desc) Then
                Return desc
            End If

            ' Language key "ReportDiscipline", default wording "Report Discipline".
            Return XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Activity_ReportDiscipline_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_ReportDiscipline")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Edit mode a discipline without a value hides the field. Any other
                            ' view mode shows it when the hook returns Notspecified.
                            If Not Activity_ReportDiscipline.HasValue Then
                                Return False ' No conditional value
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Label for: Archive
    ''' </summary>
    Public ReadOnly Property Activity_Archive_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Activity_Archive", desc) Then
                Return desc
            End If

            ' Both the language key and the default wording are "Archive". The hook key is
            ' "Activity_Archive".
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Activity_Archive_Visible As Boolean
        Get
            ' Archive visibility reads no field value. With a Notspecified hook answer it is shown
            ' in every view mode.
            Select Case UserCodeCheckVisibility("Activity_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case Else 'Edit
                            Return True ' No conditional value
                    End Select
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "ActivityGroup From tblActivityGroup"

    ''' <summary>
    ''' Although this region is labelled tblActivityGroup, the value is still read from
    ''' Activity_ActivityLK, so the group description travels on the activity lookup. MaxLength 30
    ''' is carried by the attribute only.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)> Public ReadOnly Property Activity_ActivityGroupDsc As String
        Get
            ' The non-empty placeholder text passes the Edit-mode emptiness test, so the field
            ' stays visible in the designer.
            If Bootstrapper.IsDesignMode Then Return "(ActivityGroupDsc Value)"
            ' Returns Nothing when Activity_ActivityLK is Nothing, and VB string comparison treats
            ' that Nothing as "" in the visibility rule.
            Return Activity_ActivityLK?.ActivityGroupDsc
        End Get
    End Property

    ''' <summary>
    ''' Label for: ActivityGroupDsc
    ''' </summary>
    Public ReadOnly Property Activity_ActivityGroupDsc_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Activity_ActivityGroupDsc", desc) Then
                Return desc
            End If

            ' Uses the same default wording, "Activity Group", as Activity_ActivityGroup_Label,
            ' but under a different language key, "ActivityGroupDsc", so each can be translated
            ' separately.
            Return XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Activity_ActivityGroupDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_ActivityGroupDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Example: in Edit mode a group description "Music" shows the field,
                            ' while "" or Nothing hides it. Non-Edit modes skip this test and show
                            ' it.
                            If Me.Activity_ActivityGroupDsc = "" Then Return False ' No default value
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "TeacherActivityType From tblTeacherActivityType"

    ''' <summary>
    ''' Teacher activity type fields also come from Activity_ActivityLK, not from a lookup of their
    ''' own, so all fields in the first three regions share one source object.
    ''' </summary>
    <VSEditor("tblTeacherActivityType", "TeacherActivityTypeDsc", MaxLength:=100)> Public ReadOnly Property Activity_TeacherActivityTypeDsc As String
        Get
            ' The placeholder is a non-empty string, so in design mode the Edit-mode test leaves
            ' the field visible.
            If Bootstrapper.IsDesignMode Then Return "(TeacherActivityTypeDsc Value)"
            Return Activity_ActivityLK?.TeacherActivityTypeDsc
        End Get
    End Property

    ''' <summary>
    ''' Label for: TeacherActivityTypeDsc
    ''' </summary>
    Public ReadOnly Property Activity_TeacherActivityTypeDsc_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Activity_TeacherActivityTypeDsc", desc) Then
                Return desc
            End If

            ' Language key "TeacherActivityTypeDsc", default wording "Teacher Activity Type".
            Return XperiosLanguage.GetLanguageString("TeacherActivityTypeDsc", "Teacher Activity Type")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Activity_TeacherActivityTypeDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_TeacherActivityTypeDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' An empty or Nothing type description hides the field only when
                            ' ViewMode is Edit.
                            If Me.Activity_TeacherActivityTypeDsc = "" Then Return False ' No default value
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' TeacherActivityCategory is an Integer, and its Edit-mode visibility treats 0 as the empty
    ''' value.
    ''' </summary>
    <VSEditor("tblTeacherActivityType", "TeacherActivityCategory")> Public ReadOnly Property Activity_TeacherActivityCategory As Integer
        Get
            ' The design-mode placeholder 1 is non-zero, so the designer shows the field in Edit
            ' mode too.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Activity_ActivityLK?.TeacherActivityCategory
        End Get
    End Property

    ''' <summary>
    ''' Label for: TeacherActivityCategory
    ''' </summary>
    Public ReadOnly Property Activity_TeacherActivityCategory_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Activity_TeacherActivityCategory", desc) Then
                Return desc
            End If

            ' Language key "TeacherActivityCategory", default wording "Teacher Activity Category".
            Return XperiosLanguage.GetLanguageString("TeacherActivityCategory", "Teacher Activity Category")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Activity_TeacherActivityCategory_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Activity_TeacherActivityCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Worked case: category 0 in Edit mode gives False and category 2
                            ' gives True. In any non-Edit mode both give True, since this test is
                            ' skipped.
                            If Me.Activity_TeacherActivityCategory = 0 Then Return False ' No default value
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

#End Region

#Region "Audition From tblAudition"

    ''' <summary>
    ''' The audition fields read from Audition_AuditionLK, a lookup separate from
    ''' Activity_ActivityLK. Audition fields can therefore be empty or Nothing while the activity
    ''' fields are filled, and the other way round.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionDsc", MaxLength:=100)> Public ReadOnly Property Audition_AuditionDsc As String
        Get
            ' Non-empty placeholder text keeps the field visible in the designer's Edit mode.
            If Bootstrapper.IsDesignMode Then Return "(AuditionDsc Value)"
            ' Yields Nothing when Audition_AuditionLK is Nothing, which the Edit-mode rule below
            ' treats as empty.
            Return Audition_AuditionLK?.AuditionDsc
        End Get
    End Property

    ''' <summary>
    ''' Label for: AuditionDsc
    ''' </summary>
    Public ReadOnly Property Audition_AuditionDsc_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Audition_AuditionDsc", desc) Then
                Return desc
            End If

            ' Language key "AuditionDsc", default wording "Audition". The hook key is
            ' "Audition_AuditionDsc".
            Return XperiosLanguage.GetLanguageString("AuditionDsc", "Audition")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Audition_AuditionDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Edit mode an empty or Nothing audition description hides the
                            ' field. Other modes show it.
                            If Me.Audition_AuditionDsc = "" Then Return False ' No default value
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AuditionCode is text with MaxLength 30 given on the attribute. The getter does not truncate
    ''' or check the length.
    ''' </summary>
    <VSEditor("tblAudition", "AuditionCode", MaxLength:=30)> Public ReadOnly Property Audition_AuditionCode As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(AuditionCode Value)"
            Return Audition_AuditionLK?.AuditionCode
        End Get
    End Property

    ''' <summary>
    ''' Label for: AuditionCode
    ''' </summary>
    Public ReadOnly Property Audition_AuditionCode_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Audition_AuditionCode", desc) Then
                Return desc
            End If

            ' Language key "AuditionCode", default wording "Audition Code".
            Return XperiosLanguage.GetLanguageString("AuditionCode", "Audition Code")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Audition_AuditionCode_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AuditionCode")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Same emptiness rule as the description: "" or Nothing hides the code
                            ' only in Edit mode.
                            If Me.Audition_AuditionCode = "" Then Return False ' No default value
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ServiceType is a plain Guid, so its visibility rule below has no value test.
    ''' </summary>
    <VSEditor("tblAudition", "ServiceType")> Public ReadOnly Property Audition_ServiceType As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Audition_AuditionLK?.ServiceType
        End Get
    End Property

    ''' <summary>
    ''' Label for: ServiceType
    ''' </summary>
    Public ReadOnly Property Audition_ServiceType_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Audition_ServiceType", desc) Then
                Return desc
            End If

            ' Language key "ServiceType", default wording "Service Type".
            Return XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Audition_ServiceType_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ServiceType")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Case Else shows the service type in Edit and every other mode once the
                        ' hook returns Notspecified.
                        Case Else 'Edit
                            Return True ' No conditional value
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' StartDate is a plain Date. Its Edit-mode visibility treats Date.MinValue as the unset value.
    ''' </summary>
    <VSEditor("tblAudition", "StartDate")> Public ReadOnly Property Audition_StartDate As Date
        Get
            ' CDate parses the placeholder text when the property is read, giving the designer a
            ' fixed date that is not Date.MinValue.
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Audition_AuditionLK?.StartDate
        End Get
    End Property

    ''' <summary>
    ''' Formatted Value for: StartDate
    ''' </summary>
    Public ReadOnly Property Audition_StartDate_Formatted As String
        Get
            ' formatted starts empty and is filled by UserGetFormattedValue only when that hook
            ' supplies text. The hook's Boolean result decides which path is taken.
            Dim formatted As String = ""
            ' The hook key "Audition_StartDate" is the same key the label and visibility hooks use
            ' for this field.
            If UserGetFormattedValue("Audition_StartDate", formatted) Then
                Return formatted
            End If

            ' Without a hook, the text is built with pattern dd-MMM-yy, giving a two-digit day,
            ' abbreviated month name and two-digit year. The design-mode value therefore formats
            ' as "01-Jan-00" under an English UI culture. CurrentUICulture, not CurrentCulture,
            ' supplies the month names.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_StartDate)
        End Get
    End Property

    ''' <summary>
    ''' Label for: StartDate
    ''' </summary>
    Public ReadOnly Property Audition_StartDate_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Audition_StartDate", desc) Then
                Return desc
            End If

            ' Language key "StartDate", default wording "Start Date".
            Return XperiosLanguage.GetLanguageString("StartDate", "Start Date")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Audition_StartDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_StartDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' A start date equal to Date.MinValue hides the field in Edit mode.
                            ' Any other date, and every date in other modes, shows it.
                            If Me.Audition_StartDate = Date.MinValue Then Return False ' No default value
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' EndDate mirrors StartDate in type, placeholder and visibility rule, but reads the EndDate
    ''' member of Audition_AuditionLK.
    ''' </summary>
    <VSEditor("tblAudition", "EndDate")> Public ReadOnly Property Audition_EndDate As Date
        Get
            If Bootstrapper.IsDesignMode Then Return CDate("01-Jan-2000")
            Return Audition_AuditionLK?.EndDate
        End Get
    End Property

    ''' <summary>
    ''' Formatted Value for: EndDate
    ''' </summary>
    Public ReadOnly Property Audition_EndDate_Formatted As String
        Get
            ' Same two-step pattern as the start date: hook text first, built-in format second.
            Dim formatted As String = ""
            If UserGetFormattedValue("Audition_EndDate", formatted) Then
                Return formatted
            End If

            ' Uses the same dd-MMM-yy pattern and UI culture as Audition_StartDate_Formatted, so
            ' both dates display alike unless a hook overrides one.
            Return String.Format(Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", Audition_EndDate)
        End Get
    End Property

    ''' <summary>
    ''' Label for: EndDate
    ''' </summary>
    Public ReadOnly Property Audition_EndDate_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Audition_EndDate", desc) Then
                Return desc
            End If

            ' Language key "EndDate", default wording "End Date".
            Return XperiosLanguage.GetLanguageString("EndDate", "End Date")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Audition_EndDate_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_EndDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Date.MinValue hides the end date only in Edit mode. Other modes show
                            ' it.
                            If Me.Audition_EndDate = Date.MinValue Then Return False ' No default value
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AcademicYear is a plain Guid and, like ServiceType, is not tested for a value when deciding
    ''' visibility.
    ''' </summary>
    <VSEditor("tblAudition", "AcademicYear")> Public ReadOnly Property Audition_AcademicYear As Guid
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Audition_AuditionLK?.AcademicYear
        End Get
    End Property

    ''' <summary>
    ''' Label for: AcademicYear
    ''' </summary>
    Public ReadOnly Property Audition_AcademicYear_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Audition_AcademicYear", desc) Then
                Return desc
            End If

            ' Language key "AcademicYear", default wording "Academic Year".
            Return XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Audition_AcademicYear_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_AcademicYear")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        ' Shown in every view mode once the hook returns Notspecified.
                        Case Else 'Edit
                            Return True ' No conditional value
                    End Select
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' FullDsc is long text with MaxLength 10000 on the attribute. The getter returns whatever the
    ''' lookup holds.
    ''' </summary>
    <VSEditor("tblAudition", "FullDsc", MaxLength:=10000)> Public ReadOnly Property Audition_FullDsc As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(FullDsc Value)"
            Return Audition_AuditionLK?.FullDsc
        End Get
    End Property

    ''' <summary>
    ''' Label for: FullDsc
    ''' </summary>
    Public ReadOnly Property Audition_FullDsc_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Audition_FullDsc", desc) Then
                Return desc
            End If

            ' The default wording is "Full" under language key "FullDsc", so a translation or a
            ' hook label is needed for any longer caption.
            Return XperiosLanguage.GetLanguageString("FullDsc", "Full")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Audition_FullDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_FullDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' An empty or Nothing full description hides the field in Edit mode
                            ' only.
                            If Me.Audition_FullDsc = "" Then Return False ' No default value
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Audience is another long-text column with MaxLength 10000, read from the audition lookup.
    ''' </summary>
    <VSEditor("tblAudition", "Audience", MaxLength:=10000)> Public ReadOnly Property Audition_Audience As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Audience Value)"
            Return Audition_AuditionLK?.Audience
        End Get
    End Property

    ''' <summary>
    ''' Label for: Audience
    ''' </summary>
    Public ReadOnly Property Audition_Audience_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Audition_Audience", desc) Then
                Return desc
            End If

            ' Language key and default wording are both "Audience".
            Return XperiosLanguage.GetLanguageString("Audience", "Audience")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Audition_Audience_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Audience")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Edit mode hides an empty or Nothing audience. Other modes show it.
                            If Me.Audition_Audience = "" Then Return False ' No default value
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ActivitySection is a nullable Guid, so a Nothing Audition_AuditionLK and an unset column
    ''' both give no value.
    ''' </summary>
    <VSEditor("tblAudition", "ActivitySection")> Public ReadOnly Property Audition_ActivitySection As System.Nullable(Of Guid)
        Get
            ' The placeholder Guid has a value, so in the designer the Edit-mode HasValue test
            ' passes.
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Audition_AuditionLK?.ActivitySection
        End Get
    End Property

    ''' <summary>
    ''' Label for: ActivitySection
    ''' </summary>
    Public ReadOnly Property Audition_ActivitySection_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Audition_ActivitySection", desc) Then
                Return desc
            End If

            ' Language key "ActivitySection", default wording "Activity Section".
            Return XperiosLanguage.GetLanguageString("ActivitySection", "Activity Section")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Audition_ActivitySection_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ActivitySection")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' In Edit mode a section without a value hides the field. Non-Edit
                            ' modes skip this test and show it.
                            If Not Audition_ActivitySection.HasValue Then
                                Return False ' No conditional value
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' ActivityLevel uses the same nullable pattern as ActivitySection.
    ''' </summary>
    <VSEditor("tblAudition", "ActivityLevel")> Public ReadOnly Property Audition_ActivityLevel As System.Nullable(Of Guid)
        Get
            If Bootstrapper.IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return Audition_AuditionLK?.ActivityLevel
        End Get
    End Property

    ''' <summary>
    ''' Label for: ActivityLevel
    ''' </summary>
    Public ReadOnly Property Audition_ActivityLevel_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Audition_ActivityLevel", desc) Then
                Return desc
            End If

            ' Language key "ActivityLevel", default wording "Activity Level".
            Return XperiosLanguage.GetLanguageString("ActivityLevel", "Activity Level")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Audition_ActivityLevel_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_ActivityLevel")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Worked case: no activity level in Edit mode gives False. A level
                            ' present, or any non-Edit mode, gives True when the hook is
                            ' Notspecified.
                            If Not Audition_ActivityLevel.HasValue Then
                                Return False ' No conditional value
                            End If
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' MinimumRequirements is long text, MaxLength 10000 on the attribute.
    ''' </summary>
    <VSEditor("tblAudition", "MinimumRequirements", MaxLength:=10000)> Public ReadOnly Property Audition_MinimumRequirements As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(MinimumRequirements Value)"
            Return Audition_AuditionLK?.MinimumRequirements
        End Get
    End Property

    ''' <summary>
    ''' Label for: MinimumRequirements
    ''' </summary>
    Public ReadOnly Property Audition_MinimumRequirements_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Audition_MinimumRequirements", desc) Then
                Return desc
            End If

            ' Language key "MinimumRequirements", default wording "Minimum Requirements".
            Return XperiosLanguage.GetLanguageString("MinimumRequirements", "Minimum Requirements")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Audition_MinimumRequirements_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_MinimumRequirements")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' "" or Nothing hides the requirements in Edit mode only.
                            If Me.Audition_MinimumRequirements = "" Then Return False ' No default value
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Instructions is long text, MaxLength 10000 on the attribute, read from Audition_AuditionLK.
    ''' </summary>
    <VSEditor("tblAudition", "Instructions", MaxLength:=10000)> Public ReadOnly Property Audition_Instructions As String
        Get
            If Bootstrapper.IsDesignMode Then Return "(Instructions Value)"
            Return Audition_AuditionLK?.Instructions
        End Get
    End Property

    ''' <summary>
    ''' Label for: Instructions
    ''' </summary>
    Public ReadOnly Property Audition_Instructions_Label As String
        Get
            Dim desc As String = ""
            If UserGetLabelDsc("Audition_Instructions", desc) Then
                Return desc
            End If

            ' Language key and default wording are both "Instructions".
            Return XperiosLanguage.GetLanguageString("Instructions", "Instructions")
        End Get
    End Property

    ''' <summary>
    ''' Field is visible
    ''' </summary>
    Public ReadOnly Property Audition_Instructions_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Audition_Instructions")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.Edit
                            ' Edit mode hides empty or Nothing instructions. Other modes show
                            ' them.
                            If Me.Audition_Instructions = "" Then Return False ' No default value
                    End Select
                    Return True
            End Select
            Return False
        End Get
    End Property

    ''' <summary>
    ''' AgeFrom is a Byte, so by its type it can only hold 0 to 255.
    ''' </summary>
    <VSEditor("tblAudition", "AgeFrom")> Public ReadOnly Property Audition_AgeFrom As Byte
        Get
            ' Design mode returns 1 as a sample age.
            If Bootstrapper.IsDesignMode Then Return 1
            Return Audition_AuditionLK?.AgeFrom
        End Get
    End Property

    ''' <summary>
    ''' Label for: AgeFrom
    ''' </summary>
    Public ReadOnly Property Audition_AgeFrom_Label As String
        Get
            ' The hook key is "Audition_AgeFrom". A True result from UserGetLabelDsc returns desc
            ' as filled by the hook.
            Dim desc As String = ""
            If UserGetLabelDsc("Audition_AgeFrom", desc) Then
                Return desc
            End If

            ' Without a hook label, falls back to language key "AgeFrom" with default wording "Age
            ' From".
            Return XperiosLanguage.GetLanguageString("AgeFrom", "Age From")
        End Get
    End Property

#End Region
End Class
