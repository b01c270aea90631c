' Backs a school record card: a loaded record's fields are exposed to the form, edits are written
' back with change notification, and the school's contacts and lookup lists are wired up. Three
' optional fields (a category Guid and two dates) each come with a value property and companions
' for the label, checkbox toggle, visibility, tooltip and, for dates, formatted text. Getters read
' ItemModel when a record is loaded, otherwise the LKSchoolViewModel built from LKViewModel, and
' return fixed values in design mode. Setters write into ItemModel through ChangePropertyValue,
' raise notifications only when it reports a change, and then always call PropertyModified with
' the previous value. The _IsChecked setters go through the value setters, so a record must be
' loaded before they are toggled.
Imports System.ComponentModel
Imports Tortenix.Core
Imports Tortenix.Models
Imports System.Collections.ObjectModel
Imports Tortenix.Core.ViewModels
Imports Zendevio.Core.ViewModels
Imports Zendevio.Models
Imports Zendevio.DataProxy


Partial Public Class SchoolViewModel
    Inherits RecordCardBaseViewModel(Of SchoolModel)
    Implements IContactTypeViewModel, IScheduleParentViewModel

    ''' <summary>
    ''' Nullable category key; an empty value means no category is chosen, which is what
    ''' SchoolCategory_IsChecked and the View-mode visibility test rely on.
    ''' </summary>
    <VSEditor("tblSchool", "SchoolCategory")>
    Public Property SchoolCategory As Guid?
        Get
            Dim guidValue As Guid?
            If Bootstrapper.isDesignMode Then
                guidValue = Guid.Parse("00000000-0000-0000-0000-000000000000")
            Else
                ' A loaded ItemModel takes priority; with no record, the value is read by field
                ' name from the lookup view model; with neither, the result is Nothing.
                If ItemModel IsNot Nothing Then
                    If ItemModel.SchoolCategory.HasValue Then
                        guidValue = ItemModel.SchoolCategory
                    Else
                        guidValue = Nothing
                    End If
                Else
                    If Me.LKSchoolViewModel IsNot Nothing Then
                        guidValue = Me.LKSchoolViewModel.GetValue(Of Guid?)("SchoolCategory")
                    Else
                        guidValue = Nothing
                    End If
                End If
            End If
            Return guidValue
        End Get
        Set(ByVal value As Guid?)
            ' The old value is captured before the write so PropertyModified can receive it;
            ' PropertyModified is called even when ChangePropertyValue reports no change.
            ' ItemModel is read directly here, so a record must be loaded before this setter is
            ' used.
            Dim oldValue As Guid? = ItemModel.SchoolCategory
            If ChangePropertyValue(ItemModel.SchoolCategory, value, "SchoolCategory") Then RaisePropertyChanged("SchoolCategory")
            PropertyModified("SchoolCategory", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property SchoolCategory_Label As String
        Get
            Dim strValue As String = ""
            ' UserGetLabelDsc fills strValue by reference and returns True when a user-defined
            ' label exists; otherwise the text comes from EnsembleViewModel using the field key
            ' with "School Category" as the default.
            If Not UserGetLabelDsc("SchoolCategory", strValue) Then strValue = EnsembleViewModel.GetTextString("SchoolCategory", "School Category")
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Checked means a category is set. Unchecking clears it. Checking picks the first non-archived
    ''' category, e.g. with entries [A (archived), B, C] it assigns B. With none available, a
    ''' message is shown and the category stays empty.
    ''' </summary>
    Public Property SchoolCategory_IsChecked As Boolean
        Get
            Return SchoolCategory.HasValue
        End Get
        Set(ByVal value As Boolean)
            Dim oldValue As Boolean = SchoolCategory.HasValue
            If Not value Then
                SchoolCategory = Nothing
            Else
                If AvailableSchoolCategoryLK.Count = 0 Then
                    DisplayMessage("Select " & SchoolCategory_Label, "No 'School Categorys' found. Please close this form and define at least one 'School Category' in order to select this option")
                Else
                    SchoolCategory_SchoolCategoryLK = AvailableSchoolCategoryLK(0)
                    RaisePropertyChanged("SchoolCategory_SchoolCategoryLK")
                End If
            End If
            ' Visibility is raised too because, in View mode, SchoolCategory_Visible depends on
            ' whether a value is set.
            RaisePropertyChanged("SchoolCategory_IsChecked")
            RaisePropertyChanged("SchoolCategory_Visible")
            PropertyModified("SchoolCategory_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property SchoolCategory_Visible As Boolean
        Get
            ' UserCodeCheckVisibility can force the field hidden or visible. UseDefault hides it
            ' only in View mode when it is empty, e.g. View mode with no category gives False,
            ' while another mode with no category gives True. Any other enum value hides it.
            Select Case UserCodeCheckVisibility("SchoolCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not SchoolCategory.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property SchoolCategory_ToolTip As String
        Get
            ' An empty user tooltip falls back to fixed text.
            Dim strValue As String = UserDefinedToolTip("SchoolCategory")
            If strValue = "" Then strValue = "Enter SchoolCategory"
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ConstitutionDate_Formatted As String
        Get
            Dim strValue As String = ""
            ' A user formatter wins. Otherwise a set date is shown as dd-MMM-yy in the current UI
            ' culture, e.g. 5 March 2021 becomes "05-Mar-21" under an English culture. A missing
            ' date gives "".
            If Not UserGetFormattedValue("ConstitutionDate", strValue) Then
                If ConstitutionDate.HasValue Then strValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ConstitutionDate)
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Same read order as SchoolCategory: design mode, then ItemModel, then the lookup view model,
    ''' else Nothing.
    ''' </summary>
    <VSEditor("tblSchool", "ConstitutionDate")>
    Public Property ConstitutionDate As Date?
        Get
            Dim dateValue As Date?
            If Bootstrapper.isDesignMode Then
                dateValue = CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.ConstitutionDate.HasValue Then
                        dateValue = ItemModel.ConstitutionDate
                    Else
                        dateValue = Nothing
                    End If
                Else
                    If Me.LKSchoolViewModel IsNot Nothing Then
                        dateValue = Me.LKSchoolViewModel.GetValue(Of Date?)("ConstitutionDate")
                    Else
                        dateValue = Nothing
                    End If
                End If
            End If
            Return dateValue
        End Get
        Set(ByVal value As Date?)
            Dim oldValue As Date? = ItemModel.ConstitutionDate
            ' The formatted text is derived from this value, so it is re-announced together with
            ' it.
            If ChangePropertyValue(ItemModel.ConstitutionDate, value, "ConstitutionDate") Then
                RaisePropertyChanged("ConstitutionDate")
                RaisePropertyChanged("ConstitutionDate_Formatted")
            End If
            ' Runs on every set, including when the value did not change.
            PropertyModified("ConstitutionDate", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ConstitutionDate_Label As String
        Get
            Dim strValue As String = ""
            ' Same label lookup as SchoolCategory_Label, with "Constitution Date" as the default
            ' text.
            If Not UserGetLabelDsc("ConstitutionDate", strValue) Then strValue = EnsembleViewModel.GetTextString("ConstitutionDate", "Constitution Date")
            Return strValue
        End Get
    End Property

    Public Property ConstitutionDate_IsChecked As Boolean
        Get
            Return ConstitutionDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Checking sets today's date with the time removed, so the box never needs a lookup
            ' list. Unchecking clears the date through the ConstitutionDate setter, which raises
            ' its own notifications.
            Dim oldValue As Boolean = ConstitutionDate.HasValue
            If Not value Then
                ConstitutionDate = Nothing
            Else
                ConstitutionDate = DateTime.Now.Date
            End If
            RaisePropertyChanged("ConstitutionDate_IsChecked")
            RaisePropertyChanged("ConstitutionDate_Visible")
            PropertyModified("ConstitutionDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ConstitutionDate_Visible As Boolean
        Get
            ' Same rules as SchoolCategory_Visible: in View mode under UseDefault, an empty date
            ' hides the field.
            Select Case UserCodeCheckVisibility("ConstitutionDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ConstitutionDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ConstitutionDate_ToolTip As String
        Get
            ' An empty user tooltip falls back to fixed text.
            Dim strValue As String = UserDefinedToolTip("ConstitutionDate")
            If strValue = "" Then strValue = "Enter ConstitutionDate"
            Return strValue
        End Get
    End Property

    Public ReadOnly Property ArchivedDate_Formatted As String
        Get
            Dim strValue As String = ""
            ' Same formatting as ConstitutionDate_Formatted: a user override first, then
            ' dd-MMM-yy, and "" when no date is set.
            If Not UserGetFormattedValue("ArchivedDate", strValue) Then
                If ArchivedDate.HasValue Then strValue = String.Format(System.Threading.Thread.CurrentThread.CurrentUICulture, "{0:dd-MMM-yy}", ArchivedDate)
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Read order matches the other fields. The setter again reads ItemModel directly and needs a
    ''' loaded record.
    ''' </summary>
    <VSEditor("tblSchool", "ArchivedDate")>
    Public Property ArchivedDate As Date?
        Get
            Dim dateValue As Date?
            If Bootstrapper.isDesignMode Then
                dateValue = CDate("01-Jan-2000")
            Else
                If ItemModel IsNot Nothing Then
                    If ItemModel.ArchivedDate.HasValue Then
                        dateValue = ItemModel.ArchivedDate
                    Else
                        dateValue = Nothing
                    End If
                Else
                    If Me.LKSchoolViewModel IsNot Nothing Then
                        dateValue = Me.LKSchoolViewModel.GetValue(Of Date?)("ArchivedDate")
                    Else
                        dateValue = Nothing
                    End If
                End If
            End If
            Return dateValue
        End Get
        Set(ByVal value As Date?)
            Dim oldValue As Date? = ItemModel.ArchivedDate
            ' ArchivedDate_Formatted is re-announced only when ChangePropertyValue reports a real
            ' change.
            If ChangePropertyValue(ItemModel.ArchivedDate, value, "ArchivedDate") Then
                RaisePropertyChanged("ArchivedDate")
                RaisePropertyChanged("ArchivedDate_Formatted")
            End If
            PropertyModified("ArchivedDate", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ArchivedDate_Label As String
        Get
            Dim strValue As String = ""
            ' Label from the user hook, otherwise the ensemble text with "Archived Date" as the
            ' default.
            If Not UserGetLabelDsc("ArchivedDate", strValue) Then strValue = EnsembleViewModel.GetTextString("ArchivedDate", "Archived Date")
            Return strValue
        End Get
    End Property

    Public Property ArchivedDate_IsChecked As Boolean
        Get
            Return ArchivedDate.HasValue
        End Get
        Set(ByVal value As Boolean)
            ' Checking sets today's date without a time, and unchecking clears the date. The old
            ' checked state is recorded for PropertyModified.
            Dim oldValue As Boolean = ArchivedDate.HasValue
            If Not value Then
                ArchivedDate = Nothing
            Else
                ArchivedDate = DateTime.Now.Date
            End If
            RaisePropertyChanged("ArchivedDate_IsChecked")
            RaisePropertyChanged("ArchivedDate_Visible")
            PropertyModified("ArchivedDate_IsChecked", oldValue, True)
        End Set
    End Property

    Public ReadOnly Property ArchivedDate_Visible As Boolean
        Get
            ' Same visibility rules as the other fields, keyed on "ArchivedDate".
            Select Case UserCodeCheckVisibility("ArchivedDate")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Visible
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.UseDefault
                    If ViewMode = TortenixCoreEnums.ViewModeEnum.View Then
                        If Not ArchivedDate.HasValue Then Return False
                        Return True
                    End If
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public ReadOnly Property ArchivedDate_ToolTip As String
        Get
            ' An empty user tooltip falls back to fixed text.
            Dim strValue As String = UserDefinedToolTip("ArchivedDate")
            If strValue = "" Then strValue = "Enter ArchivedDate"
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Assigned only by the constructor that takes IncludeContact, and only when that flag is True;
    ''' it may be Nothing, which DisplayName allows for.
    ''' </summary>
    Property ContactViewModel As ContactViewModel
    ReadOnly Property AbbrvDsc As String
        Get
            ' Fallback order: a fixed design-mode value, then the GetAbbrv result, then the lookup
            ' view model's abbreviation when one exists, else an abbreviation built from
            ' DisplayName.
            If Bootstrapper.isDesignMode Then Return "AB"
            Dim strValue As String = GetAbbrv()
            If strValue = "" Then
                If LKViewModel Is Nothing Then
                    strValue = GetAbbreviation(DisplayName)
                Else
                    strValue = LKViewModel.AbbrvDsc
                End If
            End If
            Return strValue
        End Get
    End Property
    ReadOnly Property DisplayName As String
        Get
            ' Fallback order: the GetDisplayName result; otherwise, when no lookup view model
            ' exists, the contact's name. If that is empty too, a newly added record shows "Adding
            ' New Record" and an existing one shows "". When a lookup view model exists, its
            ' DisplayName is used.
            Dim strValue As String = GetDisplayName()
            If strValue = "" Then
                If LKViewModel Is Nothing Then
                    strValue = If(Me.ContactViewModel Is Nothing OrElse Me.ContactViewModel.ContactName Is Nothing, "", Me.ContactViewModel.ContactName)
                    ' IsAdded is read through a cast to BaseModel.
                    If strValue = "" AndAlso Me.ItemModel IsNot Nothing AndAlso DirectCast(Me.ItemModel, BaseModel).IsAdded Then strValue = "Adding New Record"
                Else
                    strValue = LKViewModel.DisplayName
                End If
            End If
            Return strValue
        End Get
    End Property

    ''' <summary>
    ''' Created by DefineDependantViewModels; SetLookupValues, ClearDependencyLists and
    ''' AddContactAssociation use it without a null check, so that method must run first.
    ''' </summary>
    Property ContactAssociationViewModelCollection As ContactAssociationViewModelCollection

    Property CurrentContactAssociationViewModel As ContactAssociationViewModel
        Get
            Return m_CurrentContactAssociationViewModel
        End Get
        Set(value As ContactAssociationViewModel)
            ' An empty name is passed to ChangePropertyValue, and the change is announced
            ' explicitly under this property's name only when the value actually changes.
            If ChangePropertyValue(m_CurrentContactAssociationViewModel, value, "") Then RaisePropertyChanged(NameOf(CurrentContactAssociationViewModel))
        End Set
    End Property

    Property IncludeContact As Boolean

    ReadOnly Property FormWidth As Integer
        Get
            ' A user width is used only when it is positive; zero or negative falls back to 800.
            ' The same rule with 560 applies to FormHeight.
            If UserGetFormWidth() > 0 Then Return UserGetFormWidth()
            Return 800
        End Get
    End Property

    ReadOnly Property FormHeight As Integer
        Get
            If UserGetFormHeight() > 0 Then Return UserGetFormHeight()
            Return 560
        End Get
    End Property

    Private Property vmLK As ObservableCollection(Of ILKSchoolViewModel)

    ''' <summary>
    ''' Gives LKViewModel this class's lookup type; the field getters fall back to it when ItemModel
    ''' is Nothing.
    ''' </summary>
    Public ReadOnly Property LKSchoolViewModel As LKSchoolViewModel
        Get
            Return LKViewModel
        End Get
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' When no ViewModel is supplied, ParentViewModel falls back to the record-card parent. A
    ''' contact view model sharing the same parents is created only when IncludeContact is True.
    ''' </summary>
    Public Sub New(ByVal IncludeContact As Boolean, ParentRecordCardViewModel As Tortenix.Core.ViewModels.IRecordCardBaseViewModel, ParentContainerViewModel As Tortenix.Core.ViewModels.IContainerViewModel, Optional ByVal ViewModel As Tortenix.Core.ViewModels.ICommonViewModel = Nothing)
        MyBase.New()
        Me.ParentRecordCardViewModel = ParentRecordCardViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
        If ViewModel Is Nothing Then
            ParentViewModel = ParentRecordCardViewModel
        Else
            ParentViewModel = ViewModel
        End If
        Me.IncludeContact = IncludeContact
        If IncludeContact Then Me.ContactViewModel = New ContactViewModel(ParentRecordCardViewModel, ParentContainerViewModel, ViewModel)
    End Sub

    Public Overrides Sub DefineDependantViewModels()
        ' The collection receives this instance twice plus the container. Subscribing to
        ' vmList.CollectionChanged lets LinkedTable_CollectionChanged react whenever associations
        ' are added or removed.
        Me.ContactAssociationViewModelCollection = New ContactAssociationViewModelCollection(Me, Me.ParentContainerViewModel, Me, True)
        AddHandler ContactAssociationViewModelCollection.vmList.CollectionChanged, AddressOf LinkedTable_CollectionChanged
    End Sub

    ''' <summary>
    ''' Prepares a new record: existing associations are cleared, then SchoolType is defaulted to
    ''' the first SchoolTypeLK entry. This uses the full list, so an archived type can be chosen,
    ''' unlike AvailableSchoolTypeLK. An empty list shows an error and returns False. SchoolTypeLK
    ''' must be assigned before this runs.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim blnSuccess As Boolean = True
        ContactAssociationViewModelCollection.ClearCollection()
        If SchoolTypeLK.Count > 0 Then
            SchoolType = SchoolTypeLK.First.ID
        Else
            DisplayErrorMessage("Add New School", "Cannot create School As no entries In tblSchoolType list")
            blnSuccess = False
        End If
        Return blnSuccess
    End Function

    Protected Overrides Sub ClearDependencyLists()
        ' Only contact associations are dependants of this record, so clearing them is the whole
        ' job.
        ContactAssociationViewModelCollection.ClearCollection()
    End Sub

    Protected Overrides Sub LoadLinkedTables()
        ' Skipped when DefineDependantViewModels has not yet built the collection; otherwise the
        ' view models are rebuilt from the record's association models.
        If ContactAssociationViewModelCollection IsNot Nothing Then ContactAssociationViewModelCollection.LoadDependantList(ItemModel.ContactAssociationModels)
    End Sub

    Public Function AddContactAssociation() As ContactAssociationViewModel
        ' The model is created on ItemModel first so it belongs to the record, then wrapped in a
        ' view model. Modified is set so the record is treated as changed even though no field was
        ' edited.
        Dim NewModel As Models.ContactAssociationModel = ItemModel.AddContactAssociation()
        Dim newViewModel As ContactAssociationViewModel = Me.ContactAssociationViewModelCollection.Add(NewModel)
        Modified = True
        Return newViewModel
    End Function

    Public Overrides Sub SetRecordID(ByVal ID As Guid)
        ' The generic record ID maps onto this record's SchoolID key.
        SchoolID = ID
    End Sub

#Region "Lookup Tables"
    'Foreign key lookup tables
    Property AreaLK As List(Of LKAreaViewModel)
    ReadOnly Property AvailableAreaLK As List(Of LKAreaViewModel)
        Get
            ' Each call returns a new list without archived entries, or Nothing when the source
            ' list is unassigned. For example, three areas with one archived give two. The other
            ' Available lookup properties follow the same rule.
            If AreaLK IsNot Nothing Then Return AreaLK.Where(Function(vm) vm.Archive = False).ToList Else Return Nothing
        End Get
    End Property
    Property SchoolTypeLK As List(Of LKSchoolTypeViewModel)
    ReadOnly Property AvailableSchoolTypeLK As List(Of LKSchoolTypeViewModel)
        Get
            If SchoolTypeLK IsNot Nothing Then Return SchoolTypeLK.Where(Function(vm) vm.Archive = False).ToList Else Return Nothing
        End Get
    End Property
    Property LocalAuthorityLK As List(Of LKLocalAuthorityViewModel)
    ReadOnly Property AvailableLocalAuthorityLK As List(Of LKLocalAuthorityViewModel)
        Get
            If LocalAuthorityLK IsNot Nothing Then Return LocalAuthorityLK.Where(Function(vm) vm.Archive = False).ToList Else Return Nothing
        End Get
    End Property
    Property WardLK As List(Of LKWardViewModel)
    ReadOnly Property AvailableWardLK As List(Of LKWardViewModel)
        Get
            If WardLK IsNot Nothing Then Return WardLK.Where(Function(vm) vm.Archive = False).ToList Else Return Nothing
        End Get
    End Property
    Property SchoolCategoryLK As List(Of LKSchoolCategoryViewModel)
    ''' <summary>
    ''' AvailableSchoolCategoryLK feeds SchoolCategory_IsChecked, which calls Count on it, so
    ''' SchoolCategoryLK must be assigned before the checkbox is toggled.
    ''' </summary>
    ReadOnly Property AvailableSchoolCategoryLK As List(Of LKSchoolCategoryViewModel)
        Get
            If SchoolCategoryLK IsNot Nothing Then Return SchoolCategoryLK.Where(Function(vm) vm.Archive = False).ToList Else Return Nothing
        End Get
    End Property
    Property JobRoleLK As List(Of LKJobRoleViewModel)
    ReadOnly Property AvailableJobRoleLK As List(Of LKJobRoleViewModel)
        Get
            If JobRoleLK IsNot Nothing Then Return JobRoleLK.Where(Function(vm) vm.Archive = False).ToList Else Return Nothing
        End Get
    End Property
    Property PersonaLK As List(Of LKPersonaViewModel)
    ReadOnly Property AvailablePersonaLK As List(Of LKPersonaViewModel)
        Get
            If PersonaLK IsNot Nothing Then Return PersonaLK.Where(Function(vm) vm.Archive = False).ToList Else Return Nothing
        End Get
    End Property
    Property AcademicYearLK As List(Of LKAcademicYearViewModel)
    ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If AcademicYearLK IsNot Nothing Then Return AcademicYearLK.Where(Function(vm) vm.Archive = False).ToList Else Return Nothing
        End Get
    End Property
    Property TeacherLK As List(Of LKTeacherViewModel)
    ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If TeacherLK IsNot Nothing Then Return TeacherLK.Where(Function(vm) vm.Archive = False).ToList Else Return Nothing
        End Get
    End Property
    Property ActivityLK As List(Of LKActivityViewModel)
    ReadOnly Property AvailableActivityLK As List(Of LKActivityViewModel)
        Get
            If ActivityLK IsNot Nothing Then Return ActivityLK.Where(Function(vm) vm.Archive = False).ToList Else Return Nothing
        End Get
    End Property
    Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
    ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If ServiceTypeLK IsNot Nothing Then Return ServiceTypeLK.Where(Function(vm) vm.Archive = False).ToList Else Return Nothing
        End Get
    End Property
    Property SubjectLK As List(Of LKSubjectViewModel)

#End Region

    Private ScheduleLoaded As Boolean = False
    Private ApplicationLinesLoaded As Boolean = False

    ''' <summary>
    ''' Always reports the school contact category, whichever record is loaded.
    ''' </summary>
    Public ReadOnly Property ContactCategory As TortenixEnums.ContactCategoryEnum Implements IContactTypeViewModel.ContactCategory
        Get
            Return TortenixEnums.ContactCategoryEnum.ContactCategorySchool
        End Get
    End Property

    Public ReadOnly Property IsOnScheduleView As Object Implements IScheduleParentViewModel.IsOnScheduleView
        Get
            ' True only while the schedule tab is selected; the Boolean comparison result is
            ' returned as an Object. IsOnDiaryView does the same for the diary tab.
            Return SelectedTabIndex = TabIndexEnum.tabSchedule
        End Get
    End Property

    Public ReadOnly Property IsOnDiaryView As Object Implements IScheduleParentViewModel.IsOnDiaryView
        Get
            Return SelectedTabIndex = TabIndexEnum.tabDiary
        End Get
    End Property
End Class
