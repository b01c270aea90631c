' Exposes one activity group record to a bound form. Each field is read from the loaded
' ActivityGroupModel, or from the attached lookup view model when no model is loaded. Writes go
' back through ChangePropertyValue with change notification and PropertyModified tracking. Around
' each field sit label, tooltip and visibility properties that first ask the user-code hooks and
' then fall back to language strings or view-mode rules. GetItemAsync loads the faculty and
' teacher activity type lookup lists before it fetches the record through ActivityGroupProxy.
' SaveDataAsync sends changes to the server, then UpdateLKDataAsync mirrors the add, edit or
' delete into the sync store and the console's lookup collection before the model's changes are
' accepted.
Imports System.Security.AccessControl
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

'Auto Generated Class, Placeholder for code
Partial Public Class ActivityGroupViewModel

    Inherits RecordCardBaseViewModel(Of ActivityGroupModel)

    ''' <summary>
    ''' Set only through SetParentExtractViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel As ActivityGroupViewModel

#Region "Property Definitions"


    ''' <summary>
    ''' Record key. The setter is ignored until an ItemModel is loaded. It captures the old value
    ''' before ChangePropertyValue runs, so PropertyModified receives the previous key. The change
    ''' notification is raised only when ChangePropertyValue reports a change, but PropertyModified
    ''' is called on every set that reaches it.
    ''' </summary>
    <VSEditor("tblActivityGroup", "ActivityGroup")>
    Public Property ActivityGroup As Guid
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property

            Dim oldvalue As Guid = ItemModel.ActivityGroup
            If ChangePropertyValue(ItemModel.ActivityGroup, value) Then
                RaisePropertyChanged("ActivityGroup")

            End If
            PropertyModified("ActivityGroup", oldvalue, True)
        End Set
        Get
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityGroup
            Else
                ' With no ItemModel, the key comes from the lookup row's ID column, so a view
                ' model holding only a lookup entry still reports its key.
                If Me.LKActivityGroupViewModel IsNot Nothing Then
                    Return Me.LKActivityGroupViewModel.GetValue(Of Guid)("ID")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' A user-defined label wins when UserGetLabelDsc returns True and fills def. Otherwise the
    ''' language string for the field key is used, with the English text as the default. Every
    ''' _Label property below follows this pattern with its own key.
    ''' </summary>
    Public ReadOnly Property ActivityGroup_Label As String
        Get
            Dim def As String = ""
            If UserGetLabelDsc("ActivityGroup", def) Then Return def
            Return XperiosLanguage.GetLanguageString("ActivityGroup", "Activity Group")
        End Get
    End Property

    ''' <summary>
    ''' An explicit Hide or Show from user code wins. Notspecified falls back to the view mode, and
    ''' any other result hides the field. For this key no view mode hides it, so the empty Edit,
    ''' View and Add cases all fall through to Return True.
    ''' </summary>
    Public ReadOnly Property ActivityGroup_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityGroup")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                        Case ViewModeEnum.Add
                    End Select
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' A non-empty user-defined tooltip wins; otherwise the language string for the _ToolTip key is
    ''' returned. Every _ToolTip property below works the same way.
    ''' </summary>
    Public ReadOnly Property ActivityGroup_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("ActivityGroup")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("ActivityGroup_ToolTip", "Enter Activity Group")
            Else
                Return s
            End If

        End Get
    End Property

    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
    Public Property ActivityGroupDsc As String
        Set(value As String)
            ' A Nothing value is dropped before anything else is checked, so the description can't
            ' be set to Nothing through this property; an empty string is still accepted and
            ' stored.
            If value Is Nothing Then Exit Property
            If ItemModel Is Nothing Then Exit Property

            Dim oldvalue As String = ItemModel.ActivityGroupDsc
            If ChangePropertyValue(ItemModel.ActivityGroupDsc, value) Then
                RaisePropertyChanged("ActivityGroupDsc")

            End If
            PropertyModified("ActivityGroupDsc", oldvalue, True)
        End Set
        Get
            If IsDesignMode Then Return "(ActivityGroupDsc Value)"
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityGroupDsc
            Else
                If Me.LKActivityGroupViewModel IsNot Nothing Then
                    Return Me.LKActivityGroupViewModel.GetValue(Of String)("ActivityGroupDsc")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property ActivityGroupDsc_Label As String
        Get
            Dim def As String = ""
            If UserGetLabelDsc("ActivityGroupDsc", def) Then Return def
            Return XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
        End Get
    End Property

    Public ReadOnly Property ActivityGroupDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("ActivityGroupDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                            ' In View mode an empty description hides the field. VB string
                            ' comparison treats Nothing as equal to "", so an unset description
                            ' hides it too.
                            If Me.ActivityGroupDsc = "" Then Return False
                        Case ViewModeEnum.Add
                    End Select
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property ActivityGroupDsc_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("ActivityGroupDsc")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("ActivityGroupDsc_ToolTip", "Enter Activity Group")
            Else
                Return s
            End If

        End Get
    End Property

    ''' <summary>
    ''' Optional faculty link. A change also notifies Faculty_Visible and Faculty_FacultyLK, so
    ''' bindings on values that follow this link refresh with it.
    ''' </summary>
    <VSEditor("tblActivityGroup", "Faculty")>
    Public Property Faculty As Nullable(Of Guid)
        Set(value As Nullable(Of Guid))
            If ItemModel Is Nothing Then Exit Property

            Dim oldvalue As Nullable(Of Guid) = ItemModel.Faculty
            If ChangePropertyValue(ItemModel.Faculty, value) Then
                RaisePropertyChanged("Faculty")

                RaisePropertyChanged("Faculty_Visible")
                RaisePropertyChanged("Faculty_FacultyLK")

            End If
            PropertyModified("Faculty", oldvalue, True)
        End Set
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                ' Returns the stored nullable as it is; the HasValue test only spells out the
                ' empty case.
                If ItemModel.Faculty.HasValue Then
                    Return ItemModel.Faculty
                Else
                    Return Nothing
                End If
            Else
                If Me.LKActivityGroupViewModel IsNot Nothing Then
                    Return Me.LKActivityGroupViewModel.GetValue(Of Nullable(Of Guid))("Faculty")
                Else
                    Return Nothing
                End If

            End If
        End Get
    End Property

    Public ReadOnly Property Faculty_Label As String
        Get
            Dim def As String = ""
            If UserGetLabelDsc("Faculty", def) Then Return def
            Return XperiosLanguage.GetLanguageString("Faculty", "Faculty")
        End Get
    End Property

    ''' <summary>
    ''' Checkbox view of the optional faculty link with no backing field: the getter is
    ''' Faculty.HasValue. Checking it selects the first entry of AvailableFacultyLK, or shows a
    ''' message and leaves Faculty unchanged when that list is empty. Unchecking sets Faculty to
    ''' Nothing through its setter. Example: with faculties [A, B] available, checking sets
    ''' Faculty_FacultyLK to A.
    ''' </summary>
    Public Property Faculty_IsChecked As Boolean
        Set(value As Boolean)

            ' Captured before any change so PropertyModified receives the previous checked state.
            Dim oldvalue As Boolean = Faculty.HasValue
            Select Case value
                Case True
                    If AvailableFacultyLK.Count = 0 Then
                        DisplayMessage("Select " & Faculty_Label, "No 'Facultys' found. Please close this form and define at least one 'Faculty' in order to select this option")
                    Else
                        Faculty_FacultyLK = AvailableFacultyLK(0)
                        RaisePropertyChanged("Faculty_FacultyLK")
                    End If

                Case False
                    Faculty = Nothing

            End Select

            ' Raised on every set, even when only the message was shown. The checkbox therefore
            ' rebinds to the actual Faculty.HasValue.
            RaisePropertyChanged("Faculty_IsChecked")
            RaisePropertyChanged("Faculty_Visible")
            PropertyModified("Faculty_IsChecked", oldvalue, True)
        End Set
        Get
            Return Faculty.HasValue
        End Get
    End Property


    Public ReadOnly Property Faculty_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Faculty")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                            ' In View mode an unset faculty hides the field; Edit and Add always
                            ' show it.
                            If Me.Faculty Is Nothing Then Return False
                        Case ViewModeEnum.Add
                    End Select
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property Faculty_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("Faculty")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("Faculty_ToolTip", "Enter Faculty")
            Else
                Return s
            End If

        End Get
    End Property

    ''' <summary>
    ''' Required teacher activity type link held as a non-nullable Guid. A change also notifies
    ''' TeacherActivityType_TeacherActivityTypeLK, so bindings that show the linked type refresh.
    ''' </summary>
    <VSEditor("tblActivityGroup", "TeacherActivityType")>
    Public Property TeacherActivityType As Guid
        Set(value As Guid)
            If ItemModel Is Nothing Then Exit Property

            Dim oldvalue As Guid = ItemModel.TeacherActivityType
            If ChangePropertyValue(ItemModel.TeacherActivityType, value) Then
                RaisePropertyChanged("TeacherActivityType")

                RaisePropertyChanged("TeacherActivityType_TeacherActivityTypeLK")

            End If
            PropertyModified("TeacherActivityType", oldvalue, True)
        End Set
        Get
            If IsDesignMode Then Return System.Guid.Parse("00000000-0000-0000-0000-000000000000")
            If ItemModel IsNot Nothing Then
                Return ItemModel.TeacherActivityType
            Else
                If Me.LKActivityGroupViewModel IsNot Nothing Then
                    Return Me.LKActivityGroupViewModel.GetValue(Of Guid)("TeacherActivityType")
                Else
                    Return Nothing
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_Label As String
        Get
            Dim def As String = ""
            If UserGetLabelDsc("TeacherActivityType", def) Then Return def
            Return XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherActivityType")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                        Case ViewModeEnum.Add
                    End Select
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_ToolTip As String
        Get
            Dim s As String = UserDefinedToolTip("TeacherActivityType")
            If s = "" Then
                Return XperiosLanguage.GetLanguageString("TeacherActivityType_ToolTip", "Enter Teacher Activity Type")
            Else
                Return s
            End If

        End Get
    End Property

    ''' <summary>
    ''' Resolves the abbreviation in this order: the user-supplied GetAbbrv, then the attached
    ''' lookup view model's abbreviation, then CoreFunctions.GetAbbreviation applied to DisplayName.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc As String
        Get
            If IsDesignMode Then Return "AB"

            Dim a As String = GetAbbrv()
            If a = "" Then
                If Me.LKViewModel Is Nothing Then
                    a = Core.CoreFunctions.GetAbbreviation(Me.DisplayName)
                Else
                    a = Me.LKViewModel.AbbrvDsc
                End If

            End If
            Return a

        End Get

    End Property

    ''' <summary>
    ''' Resolves the name in this order: the GetDisplayName override, then the attached lookup view
    ''' model's name, then the description. If the description is also empty, a newly added
    ''' ItemModel shows "Adding New Record"; otherwise the result stays empty. Example: with no
    ''' override or lookup and description "Strings", the result is "Strings". An added record with
    ''' no description gives "Adding New Record".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim a As String = GetDisplayName()
            If a = "" Then
                If Me.LKViewModel Is Nothing Then

                    ' Nothing is turned into "" so the emptiness test below has a single case to
                    ' handle.
                    a = If(ActivityGroupDsc Is Nothing, "", ActivityGroupDsc)
                    If a = "" Then
                        If ItemModel Is Nothing OrElse ItemModel.IsAdded = False Then

                        Else
                            a = "Adding New Record"
                        End If
                    End If
                Else
                    a = Me.LKViewModel.DisplayName
                End If
            End If
            Return a

        End Get
    End Property


    ''' <summary>
    ''' Typed view of the base LKViewModel. The field getters above read their values from it when
    ''' no ItemModel is loaded.
    ''' </summary>
    Public ReadOnly Property LKActivityGroupViewModel As LKActivityGroupViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property


#End Region

    Public Sub New()


    End Sub

    ''' <summary>
    ''' The root, parent and complex flag are assigned before InitialiseViewModel, so they are
    ''' already in place when base initialisation runs.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal ComplexViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        MyBase.InitialiseViewModel()
    End Sub

#Region "Views and Base Functions"

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    Protected Overrides Sub ClearDependencyLists()



    End Sub

    ''' <summary>
    ''' Sets the ID 
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        ' Goes through the ActivityGroup setter. It therefore does nothing before an ItemModel
        ' exists, and otherwise records the change through PropertyModified.
        Me.ActivityGroup = ID
    End Sub


#End Region

#Region "Lookup Lists"

    Public Property FacultyLK As List(Of LKFacultyViewModel)

    Public ReadOnly Property AvailableFacultyLK As List(Of LKFacultyViewModel)
        Get
            ' Nothing until LoadLookupsAsync has filled FacultyLK. A failed load stores an empty
            ' list instead, so callers see Nothing only before loading. FilterLookup is keyed by
            ' the field name "Faculty".
            If FacultyLK Is Nothing Then Return Nothing
            Return FilterLookup("Faculty", FacultyLK)

        End Get
    End Property

    Public Property TeacherActivityTypeLK As List(Of LKTeacherActivityTypeViewModel)

    Public ReadOnly Property AvailableTeacherActivityTypeLK As List(Of LKTeacherActivityTypeViewModel)
        Get
            If TeacherActivityTypeLK Is Nothing Then Return Nothing
            ' Same rule as AvailableFacultyLK, filtered under the key "TeacherActivityType".
            Return FilterLookup("TeacherActivityType", TeacherActivityTypeLK)

        End Get
    End Property

#End Region

#Region "Links to parent tables"

    Private m_Faculty_FacultyLK As LKFacultyViewModel

    <VSEditor("tblFaculty", "FacultyDsc", MaxLength:=50)>
    Public ReadOnly Property Faculty_FacultyDsc As String
        Get
            If IsDesignMode Then Return "(FacultyDsc Value)"
            ' The null-conditional yields Nothing when no faculty entry is selected, and the
            ' View-mode visibility below treats that as empty.
            Return Me.Faculty_FacultyLK?.FacultyDsc
        End Get
    End Property

    Public ReadOnly Property Faculty_FacultyDsc_Label As String
        Get
            Dim def As String = ""
            If UserGetLabelDsc("Faculty_FacultyDsc", def) Then Return def
            Return XperiosLanguage.GetLanguageString("FacultyDsc", "Faculty")
        End Get
    End Property

    Public ReadOnly Property Faculty_FacultyDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Faculty_FacultyDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                            If Me.Faculty_FacultyDsc = "" Then Return False
                        Case ViewModeEnum.Add
                    End Select
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    <VSEditor("tblFaculty", "Manager")>
    Public ReadOnly Property Faculty_Manager As Nullable(Of Guid)
        Get
            If IsDesignMode Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ' Nothing when no faculty entry is selected; Faculty_Manager_Visible hides the field
            ' in View mode in that case.
            Return Me.Faculty_FacultyLK?.Manager
        End Get
    End Property

    Public ReadOnly Property Faculty_Manager_Label As String
        Get
            Dim def As String = ""
            If UserGetLabelDsc("Faculty_Manager", def) Then Return def
            Return XperiosLanguage.GetLanguageString("Manager", "Manager")
        End Get
    End Property

    Public ReadOnly Property Faculty_Manager_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Faculty_Manager")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                            If Me.Faculty_Manager Is Nothing Then Return False
                        Case ViewModeEnum.Add
                    End Select
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

    ''' <summary>
    ''' Archive has only a label and a visibility here. Its visibility never depends on the view
    ''' mode or on a value.
    ''' </summary>
    Public ReadOnly Property Faculty_Archive_Label As String
        Get
            Dim def As String = ""
            If UserGetLabelDsc("Faculty_Archive", def) Then Return def
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    Public ReadOnly Property Faculty_Archive_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("Faculty_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                        Case ViewModeEnum.Add
                    End Select
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    Private m_TeacherActivityType_TeacherActivityTypeLK As LKTeacherActivityTypeViewModel

    <VSEditor("tblTeacherActivityType", "TeacherActivityTypeDsc", MaxLength:=100)>
    Public ReadOnly Property TeacherActivityType_TeacherActivityTypeDsc As String
        Get
            If IsDesignMode Then Return "(TeacherActivityTypeDsc Value)"
            Return Me.TeacherActivityType_TeacherActivityTypeLK?.TeacherActivityTypeDsc
        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_TeacherActivityTypeDsc_Label As String
        Get
            Dim def As String = ""
            If UserGetLabelDsc("TeacherActivityType_TeacherActivityTypeDsc", def) Then Return def
            Return XperiosLanguage.GetLanguageString("TeacherActivityTypeDsc", "Teacher Activity Type")
        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_TeacherActivityTypeDsc_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityTypeDsc")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                            If Me.TeacherActivityType_TeacherActivityTypeDsc = "" Then Return False
                        Case ViewModeEnum.Add
                    End Select
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property



    ''' <summary>
    ''' Numeric category of the linked teacher activity type. The _Formatted property matches it
    ''' against TeacherActivityTypeModel.TeacherActivityCategoryEnum.
    ''' </summary>
    <VSEditor("tblTeacherActivityType", "TeacherActivityCategory")>
    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory As Integer
        Get
            If IsDesignMode Then Return 1
            Return Me.TeacherActivityType_TeacherActivityTypeLK?.TeacherActivityCategory
        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_Formatted As String
        Get
            Dim def As String = ""
            ' A user-code formatted value wins. Otherwise each of the seven known enum values maps
            ' to a fixed English text, and any other value gives "".
            If UserGetFormattedValue("TeacherActivityType_TeacherActivityCategory", def) Then Return def

            Select Case Me.TeacherActivityType_TeacherActivityCategory
                Case TeacherActivityTypeModel.TeacherActivityCategoryEnum.TuitionActivity
                    Return "Tuition Activity"
                Case TeacherActivityTypeModel.TeacherActivityCategoryEnum.GroupActivity
                    Return "Group Member Activity"
                Case TeacherActivityTypeModel.TeacherActivityCategoryEnum.AuditionActivity
                    Return "Audition Activity"
                Case TeacherActivityTypeModel.TeacherActivityCategoryEnum.ExamActivity
                    Return "Exam Activity"
                Case TeacherActivityTypeModel.TeacherActivityCategoryEnum.PurchasedActivity
                    Return "Purchased Activity"
                Case TeacherActivityTypeModel.TeacherActivityCategoryEnum.AllowanceActivity
                    Return "Allowance Activity"
                Case TeacherActivityTypeModel.TeacherActivityCategoryEnum.EventActivity
                    Return "Event Activity"
            End Select

            Return ""

        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_Label As String
        Get
            Dim def As String = ""
            If UserGetLabelDsc("TeacherActivityType_TeacherActivityCategory", def) Then Return def
            Return XperiosLanguage.GetLanguageString("TeacherActivityCategory", "Teacher Activity Category")
        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityCategory")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                            ' In View mode a category of 0 hides the field.
                            If Me.TeacherActivityType_TeacherActivityCategory = 0 Then Return False
                        Case ViewModeEnum.Add
                    End Select
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property


    ''' <summary>
    ''' Per-option visibility for the category choices. Only the user-code hook decides, with no
    ''' view-mode fallback, so an option is shown unless user code hides it. The six properties that
    ''' follow work the same way, each for its own option key.
    ''' </summary>
    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_TuitionActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityCategory_TuitionActivity")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_GroupActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityCategory_GroupActivity")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_AuditionActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityCategory_AuditionActivity")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_ExamActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityCategory_ExamActivity")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_PurchasedActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityCategory_PurchasedActivity")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_AllowanceActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityCategory_AllowanceActivity")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_TeacherActivityCategory_EventActivity_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("TeacherActivityType_TeacherActivityCategory_EventActivity")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Return True

                Case Else
                    Return False
            End Select

        End Get
    End Property

    Public ReadOnly Property TeacherActivityType_Archive_Label As String
        Get
            Dim def As String = ""
            If UserGetLabelDsc("TeacherActivityType_Archive", def) Then Return def
            Return XperiosLanguage.GetLanguageString("Archive", "Archive")
        End Get
    End Property

    ''' <summary>
    ''' Same rules as Faculty_Archive_Visible, under the teacher activity type key.
    ''' </summary>
    Public ReadOnly Property TeacherActivityType_Archive_Visible As Boolean
        Get

            Select Case UserCodeCheckVisibility("TeacherActivityType_Archive")
                Case CheckVisibilityEnum.Hide
                    Return False
                Case CheckVisibilityEnum.Show
                    Return True

                Case CheckVisibilityEnum.Notspecified
                    Select Case ViewMode
                        Case ViewModeEnum.Edit
                        Case ViewModeEnum.View
                        Case ViewModeEnum.Add
                    End Select
                    Return True
                Case Else
                    Return False
            End Select

        End Get
    End Property

#End Region

#Region "Get Data Functions"

    ''' <summary>
    ''' Returns the ItemModel for the current ViewModel from the Server
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ByVal ID As Guid, Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored first because the parameterless overload fetches by Me.ID.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

    ''' <summary>
    ''' Returns the ItemModel for the current ViewModel from the Server
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional ByVal IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)

        ' Kept on the instance; the fetch below does not take it as an argument.
        Me.IncludeDependantsMask = IncludeDependantsMask

        ' When UpdateRequiredAsync reports that no refresh is needed, a new empty reply is
        ' returned. The current ItemModel, the lookups and the Modified flag are left as they are.
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext

        ' Lookups load before the record so the lookup lists exist when the model is bound.
        ' LoadLookupsAsync returns True on every path, so LookupsLoaded ends up True here.
        Me.LookupsLoaded = Await LoadLookupsAsync()

        Me.BeforeGetItem()
        Dim sl As ServerModelReplyContext(Of ActivityGroupModel) = Await New ActivityGroupProxy(Me.UseMaster, False).GetActivityGroupModelAsync(Me.ID)

        If sl.Success Then

            ' A successful call with no model means the ID was not found. The reply is turned into
            ' a failure with an error message naming the ID, and ItemModel is not replaced.
            If sl.Model Is Nothing Then
                sl.ResultInformation = ""
                sl.Success = False
                sl.ErrorContext = New ErrorContext($"ActivityGroup with ID {Me.ID} not found", "", "")
                Return sl.ToServerReplyContext
            End If

            ' ItemModel is set before LoadLinkedTablesAsync and AfterGetItemAsync so both work on
            ' the new record. Modified is cleared after every loading step, so the freshly fetched
            ' record starts unmodified.
            Me.ItemModel = sl.Model

            Await LoadLinkedTablesAsync()

            Await AfterGetItemAsync()

            Me.Modified = False

        End If

        ' On a failed server call the reply is passed on unchanged and ItemModel keeps its
        ' previous value.
        Return sl.ToServerReplyContext

    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' Returns early when a lookup view model is already attached, so the lookup row is fetched
        ' at most once per instance.
        If Me.LKViewModel IsNot Nothing Then Return New ServerReplyContext

        Using sp As ActivityGroupProxy = New ActivityGroupProxy(Me.UseMaster, False)
            Dim sl As ServerLKModelReplyContext(Of LKActivityGroupModel) = Await sp.ActivityGroupLookupItemAsync(Me.ID)
            If sl.Success Then
                ' On success the lookup model is wrapped in a new LKActivityGroupViewModel, which
                ' the getters fall back on when no ItemModel is loaded. The reply is returned
                ' whether or not it succeeded, and the proxy is disposed when the Using block
                ' ends.
                Me.LKViewModel = New LKActivityGroupViewModel With {.LKActivityGroupModel = sl.Model}
                Await LoadLookupsAsync()
            End If
            Return sl
        End Using

    End Function

    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        ' There are no linked child tables, so this returns an already completed empty reply.
        Return Await Task.FromResult(New ServerReplyContext)

    End Function

#End Region

#Region "Save Data Functions"

    ''' <summary>
    ''' Saves this ViewModel to the Server
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        ' User code can veto the whole save. When it fails, nothing is sent to the server and its
        ' reply is returned.
        Dim lsr As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()

        If lsr.Success Then

            Dim sp As ActivityGroupProxy = New ActivityGroupProxy(Me.UseMaster, False)


            ' The server is called only when the model has a pending add, edit or delete.
            ' Otherwise the save goes straight to AfterUpdateProcessUserCodeAsync.
            If Me.ItemModel.IsAddedOrModifiedOrDeleted Then
                lsr = Await BeforeUpdateUserCodeAsync()

                ' UpdateStages counts the server step, and UpdateProgress advances once the call
                ' returns, whatever its result.
                Me.UpdateStages += 1
                lsr = Await sp.UpdateActivityGroupModelAsync(Me.ItemModel)

                Me.UpdateProgress += 1

                If lsr.Success Then

                    lsr = Await AfterUpdateUserCodeAsync()

                    If lsr.Success Then
                        ' After a successful update and user code, the form is marked unmodified.
                        ' The console's lookup collection is used only if it holds activity
                        ' groups; otherwise LKVML stays Nothing and only the sync store is
                        ' updated.
                        Modified = False

                        Dim LKVML As LKActivityGroupViewModelCollection = Nothing
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKActivityGroupViewModelCollection Then LKVML = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection

                        Await UpdateLKDataAsync(sp, LKVML)

                        If LKVML IsNot Nothing Then
                            LKVML.RefreshLookupList()
                        End If

                        Me.RaisePropertyChanged("LKViewModel")
                        ' Runs after UpdateLKDataAsync, which branches on WasAddedOrModified and
                        ' WasDeleted, so that method sees the model's change state before it is
                        ' accepted.
                        Me.ItemModel.AcceptAllChanges()
                    End If

                End If

            End If

            ' Runs whether or not anything was sent to the server, as long as every earlier step
            ' succeeded.
            If lsr.Success Then lsr = Await AfterUpdateProcessUserCodeAsync()

        End If

        Return lsr

    End Function

    ''' <summary>
    ''' Mirrors a saved change into the sync store and, when a collection is given, into the open
    ''' lookup collection. Adds and edits send a new ActivityGroupModel built from the five current
    ''' values. Deletes remove the lookup entry and send the key for deletion.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ActivityGroupProxy As ActivityGroupProxy, LKActivityGroupViewModelCollection As LKActivityGroupViewModelCollection) As Task


        If Me.ItemModel.WasAddedOrModified Then

            ' A separate model carrying only these five fields is sent, not ItemModel itself.
            Dim lu As New ActivityGroupModel With {
                    .ActivityGroup = Me.ActivityGroup,
                    .ActivityGroupDsc = Me.ActivityGroupDsc,
                    .TeacherActivityType = Me.TeacherActivityType,
                    .Faculty = Me.Faculty,
                    .Archive = Me.Archive
                }

            Await ActivityGroupProxy.UpdateActivityGroupToSyncAsync(True, lu)

            If LKActivityGroupViewModelCollection IsNot Nothing Then
                ' The lookup row is fetched again so the collection holds the server's version of
                ' the saved record. If that fetch fails or returns no model, the collection is
                ' left unchanged.
                Dim updLKSR As ServerLKModelReplyContext(Of LKActivityGroupModel) = Await ActivityGroupProxy.ActivityGroupLookupItemAsync(Me.ActivityGroup)

                If updLKSR.Success AndAlso updLKSR.Model IsNot Nothing Then
                    Dim lkm As LKActivityGroupModel = updLKSR.Model

                    ' A new record gets a new lookup view model that is appended to VMLK and made
                    ' current. With no VMLK there is nothing to add it to.
                    If Me.ItemModel.WasAdded Then

                        If LKActivityGroupViewModelCollection?.VMLK Is Nothing Then

                        Else
                            Dim lkvm As New LKActivityGroupViewModel With {
                                .LKActivityGroupModel = lkm
                                }

                            LKActivityGroupViewModelCollection.VMLK.Add(lkvm)
                            Await LKActivityGroupViewModelCollection.SetCurrentLKViewModelAsync(lkvm)
                        End If

                    Else
                        ' An edited record is matched by reference: the entry whose model is the
                        ' same object this view model's lookup holds. Its model is replaced with
                        ' the refetched one, and nothing changes when no entry matches.
                        If LKActivityGroupViewModelCollection IsNot Nothing AndAlso LKActivityGroupViewModelCollection?.VMLK IsNot Nothing Then
                            Dim rec As LKActivityGroupViewModel = LKActivityGroupViewModelCollection.VMLK.Where(Function(l) l.LKActivityGroupModel Is Me.LKActivityGroupViewModel.LKActivityGroupModel).FirstOrDefault
                            If rec IsNot Nothing Then
                                rec.LKActivityGroupModel = lkm
                            End If
                        End If
                    End If
                Else
                    'haven't found it on the server huh?
                End If

            End If
        ElseIf Me.ItemModel.WasDeleted Then
            If LKActivityGroupViewModelCollection IsNot Nothing Then
                ' The delete path uses the same by-reference match as the modify path. rec is
                ' Nothing when the entry is not in VMLK.
                Dim rec As LKActivityGroupViewModel = LKActivityGroupViewModelCollection?.VMLK.Where(Function(l) l.LKActivityGroupModel Is Me.LKActivityGroupViewModel.LKActivityGroupModel).FirstOrDefault
                Dim lk As LKActivityGroupModel = If(rec Is Nothing, Nothing, rec.LKActivityGroupModel)

                ' After the removal, an empty filtered list clears the current item; otherwise the
                ' selection is set to -1.
                LKActivityGroupViewModelCollection.VMLK.Remove(rec)
                If LKActivityGroupViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKActivityGroupViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKActivityGroupViewModelCollection.SetSelectedAsync(-1)
                End If

            End If


            ' The sync delete is sent whether or not a lookup collection was given.
            Await ActivityGroupProxy.DeleteActivityGroupToSyncAsync(True, Me.ActivityGroup)

        End If

    End Function

    ''' <summary>
    ''' Sends the same sync-store updates as the overload above, without touching any lookup
    ''' collection.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ActivityGroupProxy As ActivityGroupProxy) As Task


        If Me.ItemModel.WasAddedOrModified Then

            Dim lu As New ActivityGroupModel With {
                    .ActivityGroup = Me.ActivityGroup,
                    .ActivityGroupDsc = Me.ActivityGroupDsc,
                    .TeacherActivityType = Me.TeacherActivityType,
                    .Faculty = Me.Faculty,
                    .Archive = Me.Archive
                }

            Await ActivityGroupProxy.UpdateActivityGroupToSyncAsync(True, lu)

        ElseIf Me.ItemModel.WasDeleted Then


            Await ActivityGroupProxy.DeleteActivityGroupToSyncAsync(True, Me.ActivityGroup)

        End If

    End Function

#End Region

#Region "Load Lookups Functions"

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' The flag is set before the first await, so a call that arrives while the lists are still
        ' loading skips the reload. Once the flag is set, later calls only run
        ' LoadLookupsCompletedAsync.
        If Me.LookupsLoaded = False Then
            Me.LookupsLoaded = True
            ' ConfigureAwait(False) lets the code after each await continue without returning to
            ' the captured synchronization context. The faculty list loads fully before the
            ' teacher activity type request starts.
            Dim FacultyAwaiter = New FacultyProxy(Me.UseMaster, False).FacultyLookupAsync("").ConfigureAwait(False)
            Dim FacultyReply As ServerLKModelListReplyContext(Of LKFacultyModel) = Await FacultyAwaiter
            Dim FacultyList As New List(Of LKFacultyViewModel)
            ' A failed reply leaves an empty list rather than Nothing, so AvailableFacultyLK
            ' returns a filtered empty list after loading.
            If FacultyReply.Success = True Then
                For Each ci As LKFacultyModel In FacultyReply.ModelList
                    FacultyList.Add(New LKFacultyViewModel With {.LKFacultyModel = ci})
                Next
                FacultyLK = FacultyList
            Else
                FacultyLK = New List(Of LKFacultyViewModel)
            End If

            ' Notifies bindings that depend on the faculty choices that the list has been
            ' replaced.
            RaisePropertyChanged("AvailableFacultyLK")
            RaisePropertyChanged("Faculty_DisplayName")
            Dim TeacherActivityTypeAwaiter = New TeacherActivityTypeProxy(Me.UseMaster, False).TeacherActivityTypeLookupAsync("").ConfigureAwait(False)
            Dim TeacherActivityTypeReply As ServerLKModelListReplyContext(Of LKTeacherActivityTypeModel) = Await TeacherActivityTypeAwaiter
            Dim TeacherActivityTypeList As New List(Of LKTeacherActivityTypeViewModel)
            ' Same rule as the faculty list: a failed reply stores an empty list, so
            ' AvailableTeacherActivityTypeLK is no longer Nothing after loading.
            If TeacherActivityTypeReply.Success = True Then
                For Each ci As LKTeacherActivityTypeModel In TeacherActivityTypeReply.ModelList
                    TeacherActivityTypeList.Add(New LKTeacherActivityTypeViewModel With {.LKTeacherActivityTypeModel = ci})
                Next
                TeacherActivityTypeLK = TeacherActivityTypeList
            Else
                TeacherActivityTypeLK = New List(Of LKTeacherActivityTypeViewModel)
            End If

            RaisePropertyChanged("AvailableTeacherActivityTypeLK")
            RaisePropertyChanged("TeacherActivityType_DisplayName")

        End If

        ' Runs on every call, including calls that skipped loading, and the function returns True
        ' in every case.
        Await LoadLookupsCompletedAsync()
        Return True
    End Function

#End Region

End Class
