' Presents one activity record to a record card. Each column has a value property plus _Label,
' _Visible and _ToolTip companions, and the chosen activity group and resource group expose their
' own columns through read-only properties. Getters read ItemModel when a full record is loaded
' and otherwise fall back to the LKActivityViewModel lookup row. Setters write only to ItemModel
' and report through ChangePropertyValue, RaisePropertyChanged and PropertyModified, whose
' override below updates visibility and resets RequiresSubjects. GetItemAsync loads the three
' lookup lists before fetching the record, and SaveDataAsync runs user hooks around the proxy
' update and then mirrors the change with UpdateLKDataAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Partial Public Class ActivityViewModel
    Inherits RecordCardBaseViewModel(Of Models.ActivityModel)

#Region "Generated Code Start"
    '################################################################################################################
    '# This section of code is automatically generated. Code changes here will be lost next time code is generated #
    '# Write code changes in then ActivityViewModel.customvb file                                                  #
    '################################################################################################################
    <VSEditor("tblActivity", "Activity")>
    Public Property Activity As Guid
        Get
            ' The design-mode check comes first so the designer gets a fixed value without
            ' touching ItemModel, the lookup row or any proxy.
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Read order is the loaded model first, then the lookup row from GetLookupItemAsync,
            ' then a default; a record card that has only its lookup row still shows values.
            If ItemModel IsNot Nothing Then
                Return ItemModel.Activity
            End If
            If Me.LKActivityViewModel IsNot Nothing
                ' The lookup row keeps the key under the column name "ID" rather than "Activity",
                ' so the name passed to GetValue differs from this property's name.
                Return Me.LKActivityViewModel.GetValue(Of Guid)("ID")
            End If
            ' Guid is a value type, so Return Nothing yields the default Guid value rather than a
            ' null reference.
            Return Nothing
        End Get
        Set(value As Guid)

            ' With no ItemModel the assignment is silently ignored, because a lookup row alone has
            ' no field to write to.
            If ItemModel IsNot Nothing Then
                ' The prior value is read before ChangePropertyValue so that PropertyModified
                ' receives what the field held before this assignment.
                Dim oldValue As Guid = ItemModel.Activity

                ' Listeners are told only when ChangePropertyValue returns True, which this setter
                ' takes to mean the stored value changed.
                If ChangePropertyValue(ItemModel.Activity, value, "Activity") Then
                    RaisePropertyChanged("Activity")
                End If

                ' PropertyModified is called whether or not the value changed, so the per-name
                ' handling in the override below runs on every assignment made while a model is
                ' loaded.
                PropertyModified("Activity", oldValue)
            End If

        End Set
    End Property


    ''' <summary>
    ''' The user-code label wins; only when UserGetLabelDsc returns False is DisplayString replaced
    ''' by the language string keyed "Activity", with "Activity" as the fallback text.
    ''' </summary>
    Public ReadOnly Property Activity_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("Activity", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return DisplayString
        End Get
    End Property
    ''' <summary>
    ''' UserCodeCheckVisibility decides first: Hide gives False, Show gives True, any other value
    ''' except Notspecified gives False. For Notspecified this column is shown in every view mode,
    ''' because the inner Select has only a Case Else.
    ''' </summary>
    Public ReadOnly Property Activity_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("Activity")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' A non-empty tooltip from UserDefinedToolTip is used as is; an empty one falls back to the
    ''' language string "Activity_ToolTip" with the text "Enter Activity".
    ''' </summary>
    ReadOnly Property Activity_ToolTip() As String
        Get
            Dim DisplayString As String = UserDefinedToolTip("Activity")
            If DisplayString = "" Then
                DisplayString = XperiosLanguage.GetLanguageString("Activity_ToolTip", "Enter Activity")
            End If
            Return DisplayString
        End Get
    End Property

    ''' <summary>
    ''' The editor attribute ties this property to the ActivityDsc column of tblActivity with a
    ''' maximum length of 100 characters.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityDsc", MaxLength:=100)>
    Public Property ActivityDsc As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityDsc Value)"
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityDsc
            End If
            ' When no model is loaded, the description comes from the lookup row's "ActivityDsc"
            ' value.
            If Me.LKActivityViewModel IsNot Nothing
                Return Me.LKActivityViewModel.GetValue(Of String)("ActivityDsc")
            End If
            Return Nothing
        End Get
        Set(value As String)

            ' A Nothing value is dropped before any work, so the field keeps its text and
            ' PropertyModified is not called; an empty string is not Nothing and is stored.
            If value IsNot Nothing Then
                If ItemModel IsNot Nothing Then
                    Dim oldValue As String = ItemModel.ActivityDsc

                    If ChangePropertyValue(ItemModel.ActivityDsc, value, "ActivityDsc") Then
                        RaisePropertyChanged("ActivityDsc")
                    End If

                    PropertyModified("ActivityDsc", oldValue)
                End If
            End If

        End Set
    End Property


    ''' <summary>
    ''' The description column uses the same fallback text as the Activity key column, "Activity",
    ''' under its own language key.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ActivityDsc", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("ActivityDsc", "Activity")
            End If
            Return DisplayString
        End Get
    End Property
    ''' <summary>
    ''' In ViewMode an empty description hides the field; VB string comparison treats Nothing as
    ''' equal to "", so a record whose description is Nothing or "" shows no row. In every other
    ''' mode the field is shown so it can be filled in.
    ''' </summary>
    Public ReadOnly Property ActivityDsc_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ActivityDsc")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If ActivityDsc = "" Then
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
    ''' The tooltip falls back to "Enter Activity" under the key "ActivityDsc_ToolTip", separate
    ''' from the key used for the Activity column.
    ''' </summary>
    ReadOnly Property ActivityDsc_ToolTip() As String
        Get
            Dim DisplayString As String = UserDefinedToolTip("ActivityDsc")
            If DisplayString = "" Then
                DisplayString = XperiosLanguage.GetLanguageString("ActivityDsc_ToolTip", "Enter Activity")
            End If
            Return DisplayString
        End Get
    End Property

    ''' <summary>
    ''' The activity group is a required Guid, unlike ReportDiscipline and ResourceGroup, which are
    ''' nullable.
    ''' </summary>
    <VSEditor("tblActivity", "ActivityGroup")>
    Public Property ActivityGroup As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.ActivityGroup
            End If
            If Me.LKActivityViewModel IsNot Nothing
                Return Me.LKActivityViewModel.GetValue(Of Guid)("ActivityGroup")
            End If
            Return Nothing
        End Get
        Set(value As Guid)

            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid = ItemModel.ActivityGroup

                ' Changing the group also raises ActivityGroup_ActivityGroupLK, so controls bound
                ' to the selected group entry and its pass-through columns re-read.
                If ChangePropertyValue(ItemModel.ActivityGroup, value, "ActivityGroup") Then
                    RaisePropertyChanged("ActivityGroup")
                    RaisePropertyChanged("ActivityGroup_ActivityGroupLK")
                End If

                ' The PropertyModified override reacts to "ActivityGroup" by refreshing three
                ' visibilities, resetting RequiresSubjects and choosing image visibility, so those
                ' effects follow every assignment made while a model is loaded.
                PropertyModified("ActivityGroup", oldValue)
            End If

        End Set
    End Property


    Public ReadOnly Property ActivityGroup_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ActivityGroup", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("ActivityGroup", "Activity Group")
            End If
            Return DisplayString
        End Get
    End Property
    ''' <summary>
    ''' For Notspecified the group field is shown in every view mode, even when no group is set.
    ''' </summary>
    Public ReadOnly Property ActivityGroup_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ActivityGroup")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property ActivityGroup_ToolTip() As String
        Get
            Dim DisplayString As String = UserDefinedToolTip("ActivityGroup")
            If DisplayString = "" Then
                DisplayString = XperiosLanguage.GetLanguageString("ActivityGroup_ToolTip", "Enter Activity Group")
            End If
            Return DisplayString
        End Get
    End Property

    ''' <summary>
    ''' ReportDiscipline is optional, so Nothing means no discipline is chosen and drives both
    ''' ReportDiscipline_IsChecked and the view-mode visibility rule.
    ''' </summary>
    <VSEditor("tblActivity", "ReportDiscipline")>
    Public Property ReportDiscipline As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                ' Both branches return the field's state: its Guid when set, and Nothing when not.
                If ItemModel.ReportDiscipline.HasValue Then
                    Return ItemModel.ReportDiscipline
                Else
                    Return Nothing
                End If
            End If
            If Me.LKActivityViewModel IsNot Nothing
                ' Without a model, the nullable value is read from the lookup row's
                ' "ReportDiscipline" value.
                Return Me.LKActivityViewModel.GetValue(Of Guid?)("ReportDiscipline")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)

            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ReportDiscipline

                ' Besides the value, the visibility and the selected-lookup properties are
                ' re-raised, because in ViewMode the field hides when the value is Nothing.
                If ChangePropertyValue(ItemModel.ReportDiscipline, value, "ReportDiscipline") Then
                    RaisePropertyChanged("ReportDiscipline")
                    RaisePropertyChanged("ReportDiscipline_Visible")
                    RaisePropertyChanged("ReportDiscipline_ReportDisciplineLK")
                End If

                ' The change is recorded even when ChangePropertyValue reported no difference.
                PropertyModified("ReportDiscipline", oldValue)
            End If

        End Set
    End Property

    Public ReadOnly Property ReportDiscipline_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ReportDiscipline", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If
            Return DisplayString
        End Get
    End Property
    ''' <summary>
    ''' There is no backing field: the check box state is derived each time from whether
    ''' ReportDiscipline holds a value.
    ''' </summary>
    Public Property ReportDiscipline_IsChecked As Boolean
        Get
            Return ReportDiscipline IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            ' oldValue keeps the check state from before the assignment, because the branches
            ' below may change ReportDiscipline.
            Dim oldValue As Boolean = (ReportDiscipline IsNot Nothing)
            If value = False Then
                ' Unchecking clears the discipline through the ReportDiscipline setter, which
                ' raises its own notifications and calls PropertyModified.
                ReportDiscipline = Nothing
            Else
                ' Checking needs at least one available discipline. Because Count is read
                ' directly, LoadLookupsAsync must already have set ReportDisciplineLK; when it
                ' has, AvailableReportDisciplineLK returns a list that may be empty.
                If AvailableReportDisciplineLK.Count = 0 Then
                    ' With no disciplines the user is told to define one, and ReportDiscipline
                    ' stays Nothing, so the getter still returns False and the check box goes back
                    ' to unchecked once the notification below is raised.
                    DisplayMessage("Select " & Me.ReportDiscipline_Label, "No 'Report Disciplines' found. Please close this form and define at least one 'Report Discipline' in order to select this option")
                Else
                    ' Checking with disciplines available selects the first filtered entry; for
                    ' example, with two entries, index 0 becomes the chosen discipline.
                    ReportDiscipline_ReportDisciplineLK = AvailableReportDisciplineLK(0)
                    RaisePropertyChanged("ReportDiscipline_ReportDisciplineLK")
                End If
            End If
            ' These notifications are raised on every path, including the path where nothing was
            ' selected, so the bound check box always re-reads the derived state.
            RaisePropertyChanged("ReportDiscipline_IsChecked")
            RaisePropertyChanged("ReportDiscipline_Visible")
            ' The check state is recorded under its own name, with the state it had before this
            ' assignment.
            PropertyModified("ReportDiscipline_IsChecked", oldValue)
        End Set
    End Property
    ''' <summary>
    ''' UserCodeCheckVisibility returns Hide for this field unless the activity group's
    ''' TeacherActivityCategory is 1; in that case ViewMode hides it only while no discipline is
    ''' chosen.
    ''' </summary>
    Public ReadOnly Property ReportDiscipline_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ReportDiscipline")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If ReportDiscipline Is Nothing Then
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
    ''' The tooltip falls back to "Enter Report Discipline" when no user-defined tooltip is set.
    ''' </summary>
    ReadOnly Property ReportDiscipline_ToolTip() As String
        Get
            Dim DisplayString As String = UserDefinedToolTip("ReportDiscipline")
            If DisplayString = "" Then
                DisplayString = XperiosLanguage.GetLanguageString("ReportDiscipline_ToolTip", "Enter Report Discipline")
            End If
            Return DisplayString
        End Get
    End Property

    ''' <summary>
    ''' RequiresSubjects is a plain flag, and setting it to True hides ResourceGroup (see
    ''' UserCodeCheckVisibility).
    ''' </summary>
    <VSEditor("tblActivity", "RequiresSubjects")>
    Public Property RequiresSubjects As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            If ItemModel IsNot Nothing Then
                Return ItemModel.RequiresSubjects
            End If
            If Me.LKActivityViewModel IsNot Nothing
                Return Me.LKActivityViewModel.GetValue(Of Boolean)("RequiresSubjects")
            End If
            ' For Boolean, Return Nothing yields False.
            Return Nothing
        End Get
        Set(value As Boolean)

            If ItemModel IsNot Nothing Then
                Dim oldValue As Boolean = ItemModel.RequiresSubjects

                ' The PropertyModified override reacts to "RequiresSubjects" by refreshing
                ' ResourceGroup_Visible and setting Modified, since the resource group's
                ' visibility depends on this flag.
                If ChangePropertyValue(ItemModel.RequiresSubjects, value, "RequiresSubjects") Then
                    RaisePropertyChanged("RequiresSubjects")
                End If

                PropertyModified("RequiresSubjects", oldValue)
            End If

        End Set
    End Property


    Public ReadOnly Property RequiresSubjects_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("RequiresSubjects", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("RequiresSubjects", "Requires Subjects")
            End If
            Return DisplayString
        End Get
    End Property
    ''' <summary>
    ''' Visibility is Hide unless the group's TeacherActivityCategory is 1; in that case the flag is
    ''' shown in every view mode.
    ''' </summary>
    Public ReadOnly Property RequiresSubjects_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("RequiresSubjects")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ReadOnly Property RequiresSubjects_ToolTip() As String
        Get
            Dim DisplayString As String = UserDefinedToolTip("RequiresSubjects")
            If DisplayString = "" Then
                DisplayString = XperiosLanguage.GetLanguageString("RequiresSubjects_ToolTip", "Enter Requires Subjects")
            End If
            Return DisplayString
        End Get
    End Property

    ''' <summary>
    ''' ResourceGroup is optional in the same way as ReportDiscipline, and Nothing drives both
    ''' ResourceGroup_IsChecked and the view-mode visibility rule.
    ''' </summary>
    <VSEditor("tblActivity", "ResourceGroup")>
    Public Property ResourceGroup As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            If ItemModel IsNot Nothing Then
                If ItemModel.ResourceGroup.HasValue Then
                    Return ItemModel.ResourceGroup
                Else
                    Return Nothing
                End If
            End If
            If Me.LKActivityViewModel IsNot Nothing
                Return Me.LKActivityViewModel.GetValue(Of Guid?)("ResourceGroup")
            End If
            Return Nothing
        End Get
        Set(value As Guid?)

            If ItemModel IsNot Nothing Then
                Dim oldValue As Guid? = ItemModel.ResourceGroup

                ' The Visible and selected-lookup properties are re-raised alongside the value,
                ' because in ViewMode the field hides when the value is Nothing.
                If ChangePropertyValue(ItemModel.ResourceGroup, value, "ResourceGroup") Then
                    RaisePropertyChanged("ResourceGroup")
                    RaisePropertyChanged("ResourceGroup_Visible")
                    RaisePropertyChanged("ResourceGroup_ResourceGroupLK")
                End If

                PropertyModified("ResourceGroup", oldValue)
            End If

        End Set
    End Property

    Public ReadOnly Property ResourceGroup_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ResourceGroup", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return DisplayString
        End Get
    End Property
    ''' <summary>
    ''' The check box state is derived from whether ResourceGroup holds a value, with no separate
    ''' storage.
    ''' </summary>
    Public Property ResourceGroup_IsChecked As Boolean
        Get
            Return ResourceGroup IsNot Nothing
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = (ResourceGroup IsNot Nothing)
            If value = False Then
                ResourceGroup = Nothing
            Else
                ' As with disciplines, Count is read directly, so LoadLookupsAsync must have set
                ' ResourceGroupLK before the box is checked.
                If AvailableResourceGroupLK.Count = 0 Then
                    ' With no resource groups the message is shown and ResourceGroup stays
                    ' Nothing, so the check box reads back as unchecked after the notifications
                    ' below.
                    DisplayMessage("Select " & Me.ResourceGroup_Label, "No 'Resource Groups' found. Please close this form and define at least one 'Resource Group' in order to select this option")
                Else
                    ' The first filtered resource group becomes the selection when the box is
                    ' checked.
                    ResourceGroup_ResourceGroupLK = AvailableResourceGroupLK(0)
                    RaisePropertyChanged("ResourceGroup_ResourceGroupLK")
                End If
            End If
            ' These notifications are raised on every path so the check box and the field's
            ' visibility are re-read.
            RaisePropertyChanged("ResourceGroup_IsChecked")
            RaisePropertyChanged("ResourceGroup_Visible")
            PropertyModified("ResourceGroup_IsChecked", oldValue)
        End Set
    End Property
    ''' <summary>
    ''' UserCodeCheckVisibility hides this field unless the group's TeacherActivityCategory is 1 and
    ''' RequiresSubjects is False; in ViewMode it is also hidden while no group is chosen.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ResourceGroup")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If ResourceGroup Is Nothing Then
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
    ''' The tooltip falls back to "Enter Resource Group" under the key "ResourceGroup_ToolTip".
    ''' </summary>
    ReadOnly Property ResourceGroup_ToolTip() As String
        Get
            Dim DisplayString As String = UserDefinedToolTip("ResourceGroup")
            If DisplayString = "" Then
                DisplayString = XperiosLanguage.GetLanguageString("ResourceGroup_ToolTip", "Enter Resource Group")
            End If
            Return DisplayString
        End Get
    End Property

    ''' <summary>
    ''' The abbreviation comes from GetAbbrv when that returns text. Otherwise it comes from the
    ''' lookup row's AbbrvDsc when a lookup row is loaded, or else from the display name passed to
    ''' CoreFunctions.GetAbbreviation.
    ''' </summary>
    Public ReadOnly Property AbbrvDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "AB"
            End If

            Dim Result As String = GetAbbrv()
            If Result = "" Then
                If LKViewModel Is Nothing Then
                    Result = Tortenix.Xperios.Core.CoreFunctions.GetAbbreviation(DisplayName)
                Else
                    Result = LKViewModel.AbbrvDsc
                End If
            End If
            Return Result
        End Get
    End Property
    ''' <summary>
    ''' The display name comes from GetDisplayName when that returns text. Otherwise a loaded lookup
    ''' row supplies its own DisplayName; without one, the description is used, and an unsaved new
    ''' record with no description shows "Adding New Record".
    ''' </summary>
    Public Overrides ReadOnly Property DisplayName() As String
        Get
            Dim Result As String = GetDisplayName()
            If Result = "" Then
                If LKViewModel Is Nothing Then
                    ' A Nothing description is turned into "" so the empty check below covers both
                    ' cases; for example, a new record with a blank description gives "Adding New
                    ' Record", and after "Maths" is typed it gives "Maths".
                    Result = If(ActivityDsc Is Nothing, "", ActivityDsc)
                    If Result = "" Then
                        If ItemModel IsNot Nothing Then
                            ' An existing record with a blank description falls through and
                            ' returns an empty display name.
                            If ItemModel.IsAdded = True Then
                                Result = "Adding New Record"
                            End If
                        End If
                    End If
                Else
                    Result = LKViewModel.DisplayName
                End If
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' The base LKViewModel is exposed under its activity-specific type so the column getters can
    ''' call GetValue on the lookup row.
    ''' </summary>
    Public ReadOnly Property LKActivityViewModel() As LKActivityViewModel
        Get
            Return Me.LKViewModel
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Stores the record card passed to SetParentExtractViewModel.
    ''' </summary>
    Private Property ParentExtractViewModel As ActivityViewModel

    ''' <summary>
    ''' The parameterless constructor does no initialisation, so a caller using it must set the root
    ''' and parent and initialise the view model separately.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' The root, parent and complex flag are all set before InitialiseViewModel runs, so
    ''' initialisation sees them in place; ComplexViewModel defaults to True.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel
        Me.InitialiseViewModel()
    End Sub

    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        ' The argument arrives as IRecordCardBaseViewModel but is stored in an ActivityViewModel
        ' property, so at run time it has to be an ActivityViewModel for the implicit conversion
        ' to succeed.
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    ''' <summary>
    ''' This view model keeps no dependency lists, so there is nothing to clear.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()
    End Sub

    Public Overrides Sub SetRecordID(ID As Guid)
        ' The ID goes through the Activity setter, so it takes effect only when ItemModel is
        ' loaded, and it raises the same notifications and PropertyModified call as a user edit.
        Me.Activity = ID
    End Sub

#Region " Generated Lookup Code Start"

    ''' <summary>
    ''' Filled by LoadLookupsAsync; before that it is Nothing, and after a failed load it is an
    ''' empty list.
    ''' </summary>
    Public Property ActivityGroupLK As List(Of LKActivityGroupViewModel)
    ''' <summary>
    ''' The available list is the full lookup passed through FilterLookup for this column. It is
    ''' Nothing until LoadLookupsAsync has set the full list, so callers that count it need the
    ''' lookups loaded first.
    ''' </summary>
    Public ReadOnly Property AvailableActivityGroupLK As List(Of LKActivityGroupViewModel)
        Get
            If ActivityGroupLK IsNot Nothing Then
                Return FilterLookup("ActivityGroup", ActivityGroupLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' The discipline lookup, loaded together with the other two lists in one LoadLookupsAsync
    ''' pass.
    ''' </summary>
    Public Property ReportDisciplineLK As List(Of LKReportDisciplineViewModel)
    ''' <summary>
    ''' ReportDiscipline_IsChecked takes its first entry from this filtered list when the box is
    ''' checked.
    ''' </summary>
    Public ReadOnly Property AvailableReportDisciplineLK As List(Of LKReportDisciplineViewModel)
        Get
            If ReportDisciplineLK IsNot Nothing Then
                Return FilterLookup("ReportDiscipline", ReportDisciplineLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' The resource-group lookup; like the others it is empty rather than Nothing after a failed
    ''' load.
    ''' </summary>
    Public Property ResourceGroupLK As List(Of LKResourceGroupViewModel)
    ''' <summary>
    ''' ResourceGroup_IsChecked counts and indexes this filtered list when the box is checked.
    ''' </summary>
    Public ReadOnly Property AvailableResourceGroupLK As List(Of LKResourceGroupViewModel)
        Get
            If ResourceGroupLK IsNot Nothing Then
                Return FilterLookup("ResourceGroup", ResourceGroupLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Typed to hold the selected activity-group entry; the ActivityGroup_* read-only properties
    ''' below read their values through ActivityGroup_ActivityGroupLK.
    ''' </summary>
    Private m_ActivityGroup_ActivityGroupLK As LKActivityGroupViewModel
    <VSEditor("tblActivityGroup", "ActivityGroupDsc", MaxLength:=30)>
    Public ReadOnly Property ActivityGroup_ActivityGroupDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ActivityGroupDsc Value)"
            End If
            ' The null-conditional access returns Nothing when no group entry is selected, so in
            ' ViewMode the description and its row are hidden.
            Return ActivityGroup_ActivityGroupLK?.ActivityGroupDsc
        End Get
    End Property
    ''' <summary>
    ''' The label has its own user-code key "ActivityGroup_ActivityGroupDsc" but falls back to the
    ''' shared language key "ActivityGroupDsc".
    ''' </summary>
    Public ReadOnly Property ActivityGroup_ActivityGroupDsc_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ActivityGroup_ActivityGroupDsc", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("ActivityGroupDsc", "Activity Group")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ActivityGroup_ActivityGroupDsc_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ActivityGroup_ActivityGroupDsc")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If ActivityGroup_ActivityGroupDsc = "" Then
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
    <VSEditor("tblActivityGroup", "TeacherActivityType")>
    Public ReadOnly Property ActivityGroup_TeacherActivityType() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' The property type is a non-nullable Guid, so the Nothing produced when no group is
            ' selected becomes the default Guid value.
            Return ActivityGroup_ActivityGroupLK?.TeacherActivityType
        End Get
    End Property
    Public ReadOnly Property ActivityGroup_TeacherActivityType_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ActivityGroup_TeacherActivityType", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("TeacherActivityType", "Teacher Activity Type")
            End If
            Return DisplayString
        End Get
    End Property
    ''' <summary>
    ''' For Notspecified this column is shown in every mode, including when no group is selected.
    ''' </summary>
    Public ReadOnly Property ActivityGroup_TeacherActivityType_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ActivityGroup_TeacherActivityType")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblActivityGroup", "Faculty")>
    Public ReadOnly Property ActivityGroup_Faculty() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Faculty is nullable, so with no group selected it is Nothing, and in ViewMode the
            ' faculty row hides.
            Return ActivityGroup_ActivityGroupLK?.Faculty
        End Get
    End Property
    Public ReadOnly Property ActivityGroup_Faculty_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ActivityGroup_Faculty", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("Faculty", "Faculty")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ActivityGroup_Faculty_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ActivityGroup_Faculty")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If ActivityGroup_Faculty Is Nothing Then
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
    ''' Only a label and a visibility rule exist for the group's Archive column, and no value
    ''' property; the label falls back to the shared "Archive" language key.
    ''' </summary>
    Public ReadOnly Property ActivityGroup_Archive_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ActivityGroup_Archive", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ActivityGroup_Archive_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ActivityGroup_Archive")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>
    ''' This column comes from tblTeacherActivityType and is reached through the selected
    ''' activity-group entry, not through a separate lookup.
    ''' </summary>
    <VSEditor("tblTeacherActivityType", "TeacherActivityTypeDsc", MaxLength:=100)>
    Public ReadOnly Property ActivityGroup_TeacherActivityTypeDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(TeacherActivityTypeDsc Value)"
            End If
            ' With no group selected this returns Nothing, which hides the row in ViewMode.
            Return ActivityGroup_ActivityGroupLK?.TeacherActivityTypeDsc
        End Get
    End Property
    Public ReadOnly Property ActivityGroup_TeacherActivityTypeDsc_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ActivityGroup_TeacherActivityTypeDsc", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("TeacherActivityTypeDsc", "Teacher Activity Type")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ActivityGroup_TeacherActivityTypeDsc_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ActivityGroup_TeacherActivityTypeDsc")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If ActivityGroup_TeacherActivityTypeDsc = "" Then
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
    ''' TeacherActivityCategory drives visibility for ReportDiscipline, RequiresSubjects and
    ''' ResourceGroup, and image visibility when the group changes.
    ''' </summary>
    <VSEditor("tblTeacherActivityType", "TeacherActivityCategory")>
    Public ReadOnly Property ActivityGroup_TeacherActivityCategory() As Integer
        Get
            If Bootstrapper.IsDesignMode Then
                ' Design mode returns 1, so UserCodeCheckVisibility treats ReportDiscipline,
                ' RequiresSubjects and ResourceGroup as Notspecified in the designer instead of
                ' hiding them.
                Return 1
            End If
            ' With no group selected the null-conditional result is Nothing, which converts to 0
            ' for Integer; 0 matches neither 1 nor 5 in the checks that use this value.
            Return ActivityGroup_ActivityGroupLK?.TeacherActivityCategory
        End Get
    End Property
    Public ReadOnly Property ActivityGroup_TeacherActivityCategory_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ActivityGroup_TeacherActivityCategory", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("TeacherActivityCategory", "Teacher Activity Category")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ActivityGroup_TeacherActivityCategory_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ActivityGroup_TeacherActivityCategory")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            ' Comparing an Integer with Nothing compares it with 0, so in ViewMode
                            ' a category of 0, including the case with no group selected, hides
                            ' this row.
                            If ActivityGroup_TeacherActivityCategory = Nothing Then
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
    ''' Typed to hold the selected discipline entry; ReportDiscipline_DisciplineDsc reads through
    ''' ReportDiscipline_ReportDisciplineLK.
    ''' </summary>
    Private m_ReportDiscipline_ReportDisciplineLK As LKReportDisciplineViewModel
    <VSEditor("tblReportDiscipline", "DisciplineDsc", MaxLength:=30)>
    Public ReadOnly Property ReportDiscipline_DisciplineDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(DisciplineDsc Value)"
            End If
            ' Nothing when no discipline is selected, which hides the description in ViewMode.
            Return ReportDiscipline_ReportDisciplineLK?.DisciplineDsc
        End Get
    End Property
    Public ReadOnly Property ReportDiscipline_DisciplineDsc_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ReportDiscipline_DisciplineDsc", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("DisciplineDsc", "Discipline")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ReportDiscipline_DisciplineDsc_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ReportDiscipline_DisciplineDsc")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If ReportDiscipline_DisciplineDsc = "" Then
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
    ''' Only label and visibility are provided for the discipline's Archive column, and the label
    ''' falls back to the shared "Archive" key.
    ''' </summary>
    Public ReadOnly Property ReportDiscipline_Archive_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ReportDiscipline_Archive", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ReportDiscipline_Archive_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ReportDiscipline_Archive")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Typed to hold the selected resource-group entry; every ResourceGroup_* pass-through column
    ''' below reads through ResourceGroup_ResourceGroupLK.
    ''' </summary>
    Private m_ResourceGroup_ResourceGroupLK As LKResourceGroupViewModel
    <VSEditor("tblResourceGroup", "ResourceGroupDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceGroupDsc Value)"
            End If
            ' Nothing when no resource group is selected, which hides the description row in
            ' ViewMode.
            Return ResourceGroup_ResourceGroupLK?.ResourceGroupDsc
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ResourceGroup_ResourceGroupDsc", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("ResourceGroupDsc", "Resource Group")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceGroupDsc_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ResourceGroup_ResourceGroupDsc")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If ResourceGroup_ResourceGroupDsc = "" Then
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
    <VSEditor("tblResourceGroup", "ResourceCategory")>
    Public ReadOnly Property ResourceGroup_ResourceCategory() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' A non-nullable Guid property, so with no group selected the Nothing from the
            ' null-conditional becomes the default Guid value.
            Return ResourceGroup_ResourceGroupLK?.ResourceCategory
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategory_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ResourceGroup_ResourceCategory", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("ResourceCategory", "Resource Category")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategory_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ResourceGroup_ResourceCategory")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    ''' <summary>
    ''' VATCode reads through the same selected entry; with none selected it also yields the default
    ''' Guid value.
    ''' </summary>
    <VSEditor("tblResourceGroup", "VATCode")>
    Public ReadOnly Property ResourceGroup_VATCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            Return ResourceGroup_ResourceGroupLK?.VATCode
        End Get
    End Property
    ''' <summary>
    ''' The fallback label text is "VATCode" with no space, exactly as passed.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_VATCode_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ResourceGroup_VATCode", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_VATCode_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ResourceGroup_VATCode")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblResourceGroup", "LedgerCode")>
    Public ReadOnly Property ResourceGroup_LedgerCode() As Guid
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' LedgerCode follows the same pattern and has the same default when no resource group
            ' is selected.
            Return ResourceGroup_ResourceGroupLK?.LedgerCode
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_LedgerCode_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ResourceGroup_LedgerCode", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_LedgerCode_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ResourceGroup_LedgerCode")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblResourceGroup", "ActivityRate")>
    Public ReadOnly Property ResourceGroup_ActivityRate() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' ActivityRate is nullable, so with no group selected it stays Nothing, and the
            ' ViewMode rule below hides the row.
            Return ResourceGroup_ResourceGroupLK?.ActivityRate
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ActivityRate_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ResourceGroup_ActivityRate", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("ActivityRate", "Activity Rate")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ActivityRate_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ResourceGroup_ActivityRate")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If ResourceGroup_ActivityRate Is Nothing Then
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
    <VSEditor("tblResourceGroup", "OfferForHire")>
    Public ReadOnly Property ResourceGroup_OfferForHire() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' For Boolean, the Nothing from the null-conditional becomes False, so with no group
            ' selected the offer shows as not for hire.
            Return ResourceGroup_ResourceGroupLK?.OfferForHire
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_OfferForHire_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ResourceGroup_OfferForHire", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("OfferForHire", "Offer For Hire")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_OfferForHire_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ResourceGroup_OfferForHire")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblResourceGroup", "OfferForSale")>
    Public ReadOnly Property ResourceGroup_OfferForSale() As Boolean
        Get
            If Bootstrapper.IsDesignMode Then
                Return False
            End If
            ' As with OfferForHire, no selected group reads as False.
            Return ResourceGroup_ResourceGroupLK?.OfferForSale
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_OfferForSale_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ResourceGroup_OfferForSale", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("OfferForSale", "Offer For Sale")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_OfferForSale_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ResourceGroup_OfferForSale")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property
    <VSEditor("tblResourceGroup", "AdditionalInformationForm")>
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm() As Guid?
        Get
            If Bootstrapper.IsDesignMode Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            End If
            ' Nullable, so with no group or no form set the row hides in ViewMode.
            Return ResourceGroup_ResourceGroupLK?.AdditionalInformationForm
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ResourceGroup_AdditionalInformationForm", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("AdditionalInformationForm", "Additional Information Form")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_AdditionalInformationForm_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ResourceGroup_AdditionalInformationForm")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If ResourceGroup_AdditionalInformationForm Is Nothing Then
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
    ''' The resource group's Archive column has label and visibility only, with the shared "Archive"
    ''' language fallback.
    ''' </summary>
    Public ReadOnly Property ResourceGroup_Archive_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ResourceGroup_Archive", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_Archive_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ResourceGroup_Archive")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case Else
                            Return True
                    End Select
                Case Else
                    Return False
            End Select
        End Get
    End Property

    <VSEditor("tblResourceCategory", "ResourceCategoryDsc", MaxLength:=100)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceCategoryDsc Value)"
            End If
            ' The resource category description is read through the selected resource-group entry,
            ' and is Nothing with none selected.
            Return ResourceGroup_ResourceGroupLK?.ResourceCategoryDsc
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ResourceGroup_ResourceCategoryDsc", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("ResourceCategoryDsc", "Resource Category")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryDsc_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ResourceGroup_ResourceCategoryDsc")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If ResourceGroup_ResourceCategoryDsc = "" Then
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
    ''' The category type is limited to one character by its editor attribute.
    ''' </summary>
    <VSEditor("tblResourceCategory", "ResourceCategoryType", MaxLength:=1)>
    Public ReadOnly Property ResourceGroup_ResourceCategoryType() As String
        Get
            If Bootstrapper.IsDesignMode Then
                Return "(ResourceCategoryType Value)"
            End If
            ' With no resource group selected this is Nothing, and the ViewMode rule treats it
            ' like "" and hides the row.
            Return ResourceGroup_ResourceGroupLK?.ResourceCategoryType
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Label() As String
        Get
            Dim DisplayString As String = ""
            If UserGetLabelDsc("ResourceGroup_ResourceCategoryType", DisplayString) = False Then
                DisplayString = XperiosLanguage.GetLanguageString("ResourceCategoryType", "Resource Category Type")
            End If
            Return DisplayString
        End Get
    End Property
    Public ReadOnly Property ResourceGroup_ResourceCategoryType_Visible() As Boolean
        Get
            Dim CheckVisibility = UserCodeCheckVisibility("ResourceGroup_ResourceCategoryType")
            Select Case CheckVisibility
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    Select Case Me.ViewMode
                        Case TortenixCoreEnums.ViewModeEnum.ViewMode
                            If ResourceGroup_ResourceCategoryType = "" Then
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

#End Region

    ''' <summary>
    ''' Entering EditMode with a non-empty description pushes that description to the image, the
    ''' same step the PropertyModified override takes when the description changes.
    ''' </summary>
    Public Overrides Sub AfterViewModeChanged()
        If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
            If ActivityDsc <> "" Then
                SetImageDescription(ActivityDsc)
            End If
        End If
        ' The selected group entry is re-raised on every mode change, whichever mode is entered,
        ' so bound group controls refresh.
        RaisePropertyChanged("ActivityGroup_ActivityGroupLK")
    End Sub

    ''' <summary>
    ''' Adds activity-specific rules on top of the base check; names not listed fall through to the
    ''' base implementation.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As Tortenix.Xperios.Core.TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "ReportDiscipline", "RequiresSubjects"
                ' Discipline and the subjects flag show only for category 1. For example, a group
                ' whose category is 5, or no group at all (read as 0), gives Hide.
                If ActivityGroup_TeacherActivityCategory = 1 Then
                    Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            ' ResourceGroup needs category 1 and RequiresSubjects False. For example, category 1
            ' with RequiresSubjects True gives Hide, and category 1 with False gives Notspecified,
            ' so the _Visible rule then shows it unless it is empty in ViewMode.
            Case "ResourceGroup"
                If ActivityGroup_TeacherActivityCategory = 1 Then
                    If RequiresSubjects = True Then
                        Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Else
                        Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    End If
                Else
                    Return TortenixCoreEnums.CheckVisibilityEnum.Hide
                End If
            ' The empty Case Else lets every other name fall through to the base call.
            Case Else
        End Select
        Return MyBase.UserCodeCheckVisibility(PropertyName)
    End Function
    Public Overrides Sub PropertyModified(Of P)(PropertyName As String, OldValue As P, Optional SetModified As Boolean = True)
        ' The base handling runs before the activity-specific reactions below.
        MyBase.PropertyModified(Of P)(PropertyName, OldValue, SetModified)
        Select Case PropertyName
            ' A description change in EditMode is pushed to the image description when not empty.
            Case "ActivityDsc"
                If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then
                    If ActivityDsc <> "" Then
                        SetImageDescription(ActivityDsc)
                    End If
                End If
            ' Changing the subjects flag changes whether ResourceGroup may show, so its visibility
            ' is re-raised, and the record is flagged as modified.
            Case "RequiresSubjects"
                RaisePropertyChanged("ResourceGroup_Visible")
                Modified = True
            ' The group decides the category, which in turn decides three visibilities, so all
            ' three are re-raised after any group assignment.
            Case "ActivityGroup"
                RaisePropertyChanged("ReportDiscipline_Visible")
                RaisePropertyChanged("RequiresSubjects_Visible")
                RaisePropertyChanged("ResourceGroup_Visible")
                ' Every group assignment while a model is loaded clears RequiresSubjects; through
                ' its setter this calls PropertyModified again for "RequiresSubjects", which
                ' refreshes ResourceGroup_Visible and sets Modified.
                RequiresSubjects = False
                ' The image is shown for categories 1 and 5 and hidden for any other category,
                ' including 0 when no group is selected.
                If ActivityGroup_TeacherActivityCategory = 1 Then
                    SetImageVisible(True)
                ElseIf ActivityGroup_TeacherActivityCategory = 5 Then
                    SetImageVisible(True)
                Else
                    SetImageVisible(False)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Loads the activity-group, discipline and resource-group lookups one after another, and only
    ''' on the first call.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If LookupsLoaded = False Then
            ' The flag is set before the first await, so a second call made while this load is
            ' still awaiting skips the loading and only runs LoadLookupsCompletedAsync.
            LookupsLoaded = True

            'Load ActivityGroupLK lookup values
            Dim rc1 = Await New ActivityGroupProxy(Me.UseMaster, False).ActivityGroupLookupAsync("").ConfigureAwait(False)

            ' Each list is built into a local first and assigned to the property only when the
            ' proxy call succeeds.
            Dim lk1 As List(Of LKActivityGroupViewModel) = New List(Of LKActivityGroupViewModel)

            If rc1.Success = True Then
                'Populate look up values
                For Each lookupValue In rc1.ModelList
                    ' Each returned model is wrapped in its own lookup view model.
                    lk1.Add(New LKActivityGroupViewModel() With {.LKActivityGroupModel = lookupValue})
                Next
                ActivityGroupLK = lk1
            Else
                ' A failed load leaves an empty list rather than Nothing, so the Available*
                ' properties return a filtered empty list and the check-box setters show their
                ' message instead of indexing.
                ActivityGroupLK = New List(Of LKActivityGroupViewModel)
            End If
            ' The filtered list is re-raised so bound pickers re-read it after the underlying list
            ' is replaced.
            RaisePropertyChanged("AvailableActivityGroupLK")
            RaisePropertyChanged("ActivityGroup_DisplayName")

            'Load ReportDisciplineLK lookup values
            Dim rc2 = Await New ReportDisciplineProxy(Me.UseMaster, False).ReportDisciplineLookupAsync("").ConfigureAwait(False)

            ' ConfigureAwait(False) on each proxy call lets the remaining steps continue on a
            ' thread-pool thread, so the assignments and notifications after each await need not
            ' run on the caller's context.
            Dim lk2 As List(Of LKReportDisciplineViewModel) = New List(Of LKReportDisciplineViewModel)

            If rc2.Success = True Then
                'Populate look up values
                For Each lookupValue In rc2.ModelList
                    lk2.Add(New LKReportDisciplineViewModel() With {.LKReportDisciplineModel = lookupValue})
                Next
                ReportDisciplineLK = lk2
            Else
                ' As with the group list, a failed discipline load leaves an empty list.
                ReportDisciplineLK = New List(Of LKReportDisciplineViewModel)
            End If
            RaisePropertyChanged("AvailableReportDisciplineLK")
            RaisePropertyChanged("ReportDiscipline_DisplayName")

            'Load ResourceGroupLK lookup values
            Dim rc3 = Await New ResourceGroupProxy(Me.UseMaster, False).ResourceGroupLookupAsync("").ConfigureAwait(False)

            Dim lk3 As List(Of LKResourceGroupViewModel) = New List(Of LKResourceGroupViewModel)

            If rc3.Success = True Then
                'Populate look up values
                For Each lookupValue In rc3.ModelList
                    lk3.Add(New LKResourceGroupViewModel() With {.LKResourceGroupModel = lookupValue})
                Next
                ResourceGroupLK = lk3
            Else
                ' As with the other lists, a failed resource-group load leaves an empty list.
                ResourceGroupLK = New List(Of LKResourceGroupViewModel)
            End If
            RaisePropertyChanged("AvailableResourceGroupLK")
            RaisePropertyChanged("ResourceGroup_DisplayName")
        End If

        ' The completion hook runs on every call, whether or not the lookups were loaded this
        ' time.
        Await LoadLookupsCompletedAsync()
        ' The method returns True in every case, even when a proxy call failed; the failure shows
        ' only as an empty lookup list.
        Return True
    End Function

    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)
        ' The image manager for activity images is registered before the base load runs.
        AddImageManager(DefaultImageModel.DefaultImageTypeEnum.Activities)
        Return Await MyBase.InitialiseDataloadAsync()
    End Function

    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The ID is stored on the view model so the overload below, which reads Me.ID, fetches
        ' this record.
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        ' The dependants mask is stored before loading so later steps can read it.
        Me.IncludeDependantsMask = IncludeDependantsMask

        'Ensure lookups are loaded before loading records
        If Await UpdateRequiredAsync() = False Then Return New ServerReplyContext
        ' Lookups are loaded before the record so the Available* lists and the pass-through
        ' columns can resolve the model's keys once ItemModel is set.
        Me.LookupsLoaded = Await LoadLookupsAsync()

        BeforeGetItem()

        ' A fresh proxy fetches the full activity model by Me.ID.
        Dim rc As ServerModelReplyContext(Of Models.ActivityModel) _
            = Await New DataProxy.ActivityProxy(Me.UseMaster, False).GetActivityModelAsync(Me.ID)
        If rc.Success = True Then
            ' A successful reply with no model is turned into a failure, so a missing record is
            ' reported as an error rather than leaving ItemModel unset.
            If rc.Model Is Nothing Then
                rc.ResultInformation = ""
                rc.Success = False
                ' In this overload ID refers to the view model's ID property, so the message names
                ' the ID that was requested.
                rc.ErrorContext = New ErrorContext($"Activity with ID {ID} not found", "", "")
                Return rc.ToServerReplyContext
            End If
            ' ItemModel is assigned before the linked tables and the after-get hook so both see
            ' the loaded record.
            ItemModel = rc.Model
            'get other dependent table records
            Await LoadLinkedTablesAsync()

            Await AfterGetItemAsync()
            ' Modified is cleared last, so any assignment made while loading or in
            ' AfterGetItemAsync does not leave a freshly loaded record marked as changed.
            Me.Modified = False
        End If
        ' On failure ItemModel is left as it was and the failed reply is returned.
        Return rc.ToServerReplyContext
    End Function

    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)
        ' Only the lighter lookup row is fetched, and only when none is loaded; an existing row is
        ' kept, and the call then returns an empty ServerReplyContext.
        If Me.LKViewModel Is Nothing Then
            ' The Using block disposes the proxy once the reply has been read.
            Using Proxy As New DataProxy.ActivityProxy(Me.UseMaster, False)
                Dim rc = Await Proxy.ActivityLookupItemAsync(Me.ID)

                If rc.Success = True Then
                    ' Once set, the lookup row feeds every column getter while no ItemModel is
                    ' loaded.
                    Me.LKViewModel = New LKActivityViewModel() With {.LKActivityModel = rc.Model}

                    'Ensure lookups are loaded before loading records
                    Await LoadLookupsAsync()

                End If
                ' The proxy reply is returned whether or not it succeeded.
                Return rc
            End Using
        End If
        Return New ServerReplyContext
    End Function
    ''' <summary>
    ''' Activities have no linked tables to load, so a completed empty reply is returned.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)
        Return Await Task.FromResult(New ServerReplyContext)
    End Function

    ''' <summary>
    ''' Runs the user hooks and the proxy update in a fixed order, and returns the first result that
    ''' decides the outcome.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        Dim Result As ServerReplyContext = Await BeforeUpdateProcessUserCodeAsync()
        ' If the process-level hook fails, no save is attempted and its result is returned.
        If Result.Success = True Then
            Dim Proxy As DataProxy.ActivityProxy = New DataProxy.ActivityProxy(Me.UseMaster, False)

            ' When the model has no additions, modifications or deletions, no update is sent, and
            ' the method goes straight to the after-process hook.
            If ItemModel.IsAddedOrModifiedOrDeleted Then

                Result = Await BeforeUpdateUserCodeAsync()
                ' UpdateStages is counted before the update and UpdateProgress after it, so a
                ' progress display can show this stage.
                UpdateStages += 1
                ' The proxy update result replaces the before-update hook's result, and only this
                ' result decides whether the post-save steps run.
                Result = Await Proxy.UpdateActivityModelAsync(ItemModel)

                UpdateProgress += 1

                If Result.Success = True Then
                    Result = Await AfterUpdateUserCodeAsync()
                    If Result.Success = True Then
                        ' Modified is cleared only after both the update and the after-update hook
                        ' succeed.
                        Me.Modified = False
                        'if loading this object from lookup in other record cardce, update  the lookup collection record
                        Dim LKActivityViewModelCollection As LKActivityViewModelCollection = Nothing
                        ' The lookup collection of the current display container is used only when
                        ' it holds activities, so saving from elsewhere leaves it Nothing and only
                        ' the sync store is updated.
                        If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKActivityViewModelCollection Then
                            LKActivityViewModelCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                        End If

                        ' UpdateLKDataAsync runs before AcceptAllChanges because it decides
                        ' between insert, update and delete from ItemModel's WasAdded,
                        ' WasAddedOrModified and WasDeleted states for this save.
                        Await UpdateLKDataAsync(Proxy, LKActivityViewModelCollection)
                        If LKActivityViewModelCollection IsNot Nothing Then
                            ' The collection refreshes its list after the entry has been added,
                            ' replaced or removed.
                            LKActivityViewModelCollection.RefreshLookupList()
                        End If
                        ' LKViewModel is re-raised so bound views re-read the lookup row.
                        RaisePropertyChanged("LKViewModel")
                        ItemModel.AcceptAllChanges()
                    End If
                End If
            End If

            If Result.Success = True Then
                ' The after-process hook runs only when everything before it succeeded, including
                ' the case where there was nothing to save.
                Result = Await AfterUpdateProcessUserCodeAsync()
            End If
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Copies the saved or deleted record to the sync store and keeps an open activity lookup list
    ''' in step with it.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ActivityProxy As DataProxy.ActivityProxy, LKActivityViewModelCollection As LKActivityViewModelCollection) As Task
        ' Added and modified records take the same sync path; deleted records take the branch
        ' further down.
        If ItemModel.WasAddedOrModified Then

            ' The sync copy carries only these seven fields, taken from the view model's
            ' properties rather than straight from ItemModel.
            Dim LKRecord As New Models.ActivityModel With {.Activity = Me.Activity, .ActivityDsc = Me.ActivityDsc, .ActivityGroup = Me.ActivityGroup, .ResourceGroup = Me.ResourceGroup, .RequiresSubjects = Me.RequiresSubjects, .ReportDiscipline = Me.ReportDiscipline, .Archive = Me.Archive}

            'Save record
            Dim Result = Await ActivityProxy.UpdateActivityToSyncAsync(True, LKRecord)

            'Refresh data in calling lookup list

            If LKActivityViewModelCollection IsNot Nothing Then

                ' The lookup row is re-read from the proxy so the list entry reflects what was
                ' stored.
                Dim rc = Await ActivityProxy.ActivityLookupItemAsync(Me.Activity)

                If rc.Success = True Then
                    If rc.Model IsNot Nothing Then
                        Dim Model As Models.LKActivityModel = rc.Model

                        'Add lookup  list item
                        If ItemModel.WasAdded() = True Then
                            ' A new record gets a new entry in the list, which is also made the
                            ' current selection.
                            If LKActivityViewModelCollection.VMLK IsNot Nothing Then
                                Dim VMLK As LKActivityViewModel = New LKActivityViewModel() With {.LKActivityModel = Model}
                                LKActivityViewModelCollection.VMLK.Add(VMLK)
                                Await LKActivityViewModelCollection.SetCurrentLKViewModelAsync(VMLK)
                            End If
                        Else
                            'Update lookup list item
                            If LKActivityViewModelCollection IsNot Nothing Then
                                If LKActivityViewModelCollection.VMLK IsNot Nothing Then
                                    ' An edited record's entry is found by matching its ID to the
                                    ' activity key; its model is replaced in place, and nothing
                                    ' happens if no entry matches.
                                    Dim CollViewModel As LKActivityViewModel = LKActivityViewModelCollection.VMLK.Where(Function(x) x.ID = Me.Activity).FirstOrDefault
                                    If CollViewModel IsNot Nothing Then
                                        CollViewModel.LKActivityModel = Model
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If

        ElseIf ItemModel.WasDeleted Then

            'Remove record from lookup Data
            Dim CollViewModel As LKActivityViewModel = Nothing
            If LKActivityViewModelCollection IsNot Nothing Then
                ' The entry to remove is found by ID before the database delete, so the list
                ' changes even though the delete result is not checked here.
                CollViewModel = LKActivityViewModelCollection.VMLK.Where(Function(x) x.ID = Me.Activity).FirstOrDefault
                Dim Model As Models.LKActivityModel = If(CollViewModel Is Nothing, Nothing, CollViewModel.LKActivityModel)
                LKActivityViewModelCollection.VMLK.Remove(CollViewModel)
                ' If the filtered list is now empty the current lookup is cleared; otherwise the
                ' selection index is set to -1.
                If LKActivityViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKActivityViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKActivityViewModelCollection.SetSelectedAsync(-1)
                End If
            End If


            'Delete record from database
            Dim Result = Await ActivityProxy.DeleteActivityToSyncAsync(True, Me.Activity)

        End If

    End Function


    ''' <summary>
    ''' Same sync write or delete as the overload above, for callers with no lookup list to update.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ActivityProxy As DataProxy.ActivityProxy) As Task
        If ItemModel.WasAddedOrModified Then

            ' The sync copy is built from the same seven fields as in the overload above.
            Dim LKRecord As New Models.ActivityModel With {.Activity = Me.Activity, .ActivityDsc = Me.ActivityDsc, .ActivityGroup = Me.ActivityGroup, .ResourceGroup = Me.ResourceGroup, .RequiresSubjects = Me.RequiresSubjects, .ReportDiscipline = Me.ReportDiscipline, .Archive = Me.Archive}

            'Save record
            Dim Result = Await ActivityProxy.UpdateActivityToSyncAsync(True, LKRecord)

        ElseIf ItemModel.WasDeleted Then

            'Delete record from database
            Dim Result = Await ActivityProxy.DeleteActivityToSyncAsync(True, Me.Activity)

        End If


    End Function



End Class
