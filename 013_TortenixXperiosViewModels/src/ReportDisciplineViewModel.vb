' Presents one report discipline record to the UI, combining its editable fields, localised
' captions and visibility rules with two child lists that link comments and techniques to the
' discipline. GetItemAsync loads the full lookups once, fetches the model with its children, fills
' both child collections in LoadLinkedTablesAsync, and then AfterGetItemAsync marks the matching
' lookup entries as selected and hooks their selection changes, so ticking or unticking an entry
' adds or removes a link row. The archive and category filter properties only hold state; the
' Filtered lists recompute on every read and are re-announced whenever that state changes.
' SaveDataAsync sends the model through the proxy, then mirrors the result into the shared lookup
' list and the sync store for the discipline and for each child row, accepting changes only at the
' end.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.ComponentModel

''' <summary>
''' The generic base supplies ItemModel, LKViewModel, the change-tracking helpers and the load and
''' save lifecycle that the overrides below plug into.
''' </summary>
Public Class ReportDisciplineViewModel
    Inherits RecordCardBaseViewModel(Of ReportDisciplineModel)

#Region "Fields"

    ''' <summary>
    ''' Rows linking comments to this discipline; built in DefineDependantViewModels with this
    ''' instance as parent, and most members below read it without a null check, so it must exist
    ''' before they run.
    ''' </summary>
    Private _ReportDisciplineCommentViewModelCollection As ReportDisciplineCommentViewModelCollection

    ''' <summary>
    ''' Rows linking techniques to this discipline; built alongside the comment collection and
    ''' likewise expected to exist before the filter, load and save members run.
    ''' </summary>
    Private _ReportDisciplineTechniqueViewModelCollection As ReportDisciplineTechniqueViewModelCollection

    ''' <summary>
    ''' Set only through SetParentExtractViewModel.
    ''' </summary>
    Private _ParentExtractViewModel As ReportDisciplineViewModel


#End Region 'Fields

#Region "ViewModel Definitions"

    ''' <summary>
    ''' The attribute ties the property to the DisciplineDsc column of tblReportDiscipline with a
    ''' MaxLength of 30.
    ''' </summary>
    <VSEditor("tblReportDiscipline", "DisciplineDsc", MaxLength:=30)>
    Public Property DisciplineDsc As String
        Get
            ' Value source order: a fixed placeholder in the designer, then the loaded model, then
            ' the lookup row when only the lookup entry is attached, and Nothing when neither
            ' exists.
            If (IsDesignMode) Then
                Return "(DisciplineDsc Value)"
            ElseIf Not ItemModel Is Nothing Then
                Return Me.ItemModel.DisciplineDsc
            ElseIf Not Me.LKReportDisciplineViewModel Is Nothing Then
                Return Me.LKReportDisciplineViewModel.GetValue(Of String)("DisciplineDsc")
            End If
            Return Nothing
        End Get
        Set(value As String)
            ' Writes are dropped when the value is Nothing or no model is loaded, so an instance
            ' holding only a lookup row cannot be edited through this setter.
            If Not (value Is Nothing) AndAlso Not Me.ItemModel Is Nothing Then
                Dim oldval = Me.ItemModel.DisciplineDsc
                ' PropertyChanged is raised only when ChangePropertyValue reports a change, but
                ' PropertyModified still runs with the old value on every accepted write,
                ' including one that leaves the text unchanged.
                If Me.ChangePropertyValue(Me.ItemModel.DisciplineDsc, value, NameOf(DisciplineDsc)) Then
                    Me.RaisePropertyChanged(NameOf(DisciplineDsc))
                End If
                Me.PropertyModified(NameOf(DisciplineDsc), oldval, True)
            End If

        End Set
    End Property

    Public ReadOnly Property DisciplineDsc_Label As String
        Get
            Dim strDsc As String = ""
            ' When UserGetLabelDsc returns True the text left in strDsc after the call is used as
            ' it stands; otherwise the localised caption is looked up with an English fallback.
            If UserGetLabelDsc("DisciplineDsc", strDsc) Then
            Else
                strDsc = XperiosLanguage.GetLanguageString("DisciplineDsc", "Discipline")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property DisciplineDsc_Visible As Boolean
        Get
            ' User code can force the field shown or hidden; only when it returns Notspecified
            ' does the built-in rule below decide.
            Dim intReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("DisciplineDsc")
            Select Case intReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' In read-only view mode an empty description hides the field, and since VB
                    ' treats Nothing = "" as True a missing value hides it too; in any other mode
                    ' the field is shown so it can be filled in.
                    If Me.ViewMode = DisplayEditMode.ViewMode Then
                        If DisciplineDsc = "" Then
                            Return False
                        Else
                            Return True
                        End If
                    Else
                        Return True
                    End If
                ' Any enum value not handled above hides the field.
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property DisciplineDsc_ToolTip As String
        Get
            Dim strDsc As String = UserDefinedToolTip("DisciplineDsc")
            ' An empty or Nothing user tooltip falls back to the localised default text.
            If strDsc = "" Then
                strDsc = XperiosLanguage.GetLanguageString("DisciplineDsc_ToolTip", "Enter Discipline")
            End If
            Return strDsc
        End Get
    End Property

    <VSEditor("tblReportDiscipline", "ReportDiscipline")>
    Public Property ReportDiscipline As Guid
        Get
            If (IsDesignMode) Then
                Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            ElseIf Not ItemModel Is Nothing Then
                Return Me.ItemModel.ReportDiscipline
            ElseIf Not Me.LKReportDisciplineViewModel Is Nothing Then
                Return Me.LKReportDisciplineViewModel.GetValue(Of Guid)("ID")
            End If
            ' Return Nothing on a Guid yields Guid.Empty, which is what callers see when neither a
            ' model nor a lookup row is loaded.
            Return Nothing
        End Get
        Set(value As Guid)
            ' Guid is a value type, so only a missing model blocks the write; SetRecordID relies
            ' on this setter to store a new key.
            If Not ItemModel Is Nothing Then
                Dim oldval = Me.ItemModel.ReportDiscipline
                If Me.ChangePropertyValue(Me.ItemModel.ReportDiscipline, value, NameOf(ReportDiscipline)) Then
                    Me.RaisePropertyChanged(NameOf(ReportDiscipline))
                End If
                Me.PropertyModified(NameOf(ReportDiscipline), oldval, True)
            End If

        End Set
    End Property

    Public ReadOnly Property ReportDiscipline_Label As String
        Get
            Dim strDsc As String = ""
            If UserGetLabelDsc("ReportDiscipline", strDsc) Then
            Else
                strDsc = XperiosLanguage.GetLanguageString("ReportDiscipline", "Report Discipline")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property ReportDiscipline_Visible As Boolean
        Get
            Dim intReturn As TortenixCoreEnums.CheckVisibilityEnum = UserCodeCheckVisibility("ReportDiscipline")
            Select Case intReturn
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified
                    ' Both branches return True, so unlike DisciplineDsc the key stays visible in
                    ' view and edit mode whenever user code leaves the choice open.
                    If Me.ViewMode = DisplayEditMode.ViewMode Then
                        Return True
                    Else
                        Return True
                    End If
                Case Else
                    Return False
            End Select

        End Get
    End Property
    Public ReadOnly Property ReportDiscipline_ToolTip As String
        Get
            Dim strDsc As String = UserDefinedToolTip("ReportDiscipline")
            If strDsc = "" Then
                strDsc = XperiosLanguage.GetLanguageString("ReportDiscipline_ToolTip", "Enter Report Discipline")
            End If
            Return strDsc
        End Get
    End Property
    Public ReadOnly Property AbbrvDsc As String
        Get
            If (IsDesignMode) Then
                Return "AB"
            Else

                ' A user-supplied abbreviation wins; otherwise the attached lookup row's
                ' abbreviation is used, and only without a lookup row is one derived from
                ' DisplayName.
                Dim strAbbr As String = GetAbbrv()
                If strAbbr = "" Then
                    If Me.LKViewModel Is Nothing Then
                        strAbbr = CoreFunctions.GetAbbreviation(Me.DisplayName)
                    Else
                        strAbbr = CType(Me.LKViewModel, LKReportDisciplineViewModel).AbbrvDsc
                    End If
                End If
                Return strAbbr
            End If
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get

            ' Name resolution: user override first, then the description, or the lookup row's name
            ' when one is attached. Example: a newly added record whose description is still
            ' Nothing gets the fixed adding placeholder, while a saved record with no description
            ' returns an empty string.
            Dim strName As String = GetDisplayName()
            If strName = "" Then
                If Me.LKViewModel Is Nothing Then
                    strName = If(Me.DisciplineDsc Is Nothing, "", Me.DisciplineDsc)
                    If strName = "" Then
                        If Not Me.ItemModel Is Nothing AndAlso Me.ItemModel.IsAdded Then
                            strName = "Adding New Record"
                        End If
                    End If
                Else
                    strName = Me.LKViewModel.DisplayName
                End If
            End If
            Return strName
        End Get

    End Property

    Public Property ReportDisciplineCommentViewModelCollection As ReportDisciplineCommentViewModelCollection
        Get
            Return _ReportDisciplineCommentViewModelCollection
        End Get
        Set(value As ReportDisciplineCommentViewModelCollection)
            _ReportDisciplineCommentViewModelCollection = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the child collection's current row directly, so the collection must already
    ''' exist; the notification is raised only when the current row actually changes.
    ''' </summary>
    Public Property CurrentReportDisciplineCommentViewModel As ReportDisciplineCommentViewModel
        Get
            Return Me.ReportDisciplineCommentViewModelCollection.CurrentListViewModel
        End Get
        Set(value As ReportDisciplineCommentViewModel)
            If Me.ChangePropertyValue(Me.ReportDisciplineCommentViewModelCollection.CurrentListViewModel, value, "") Then
                Me.RaisePropertyChanged(NameOf(CurrentReportDisciplineCommentViewModel))
            End If
        End Set
    End Property

    Public Property ReportDisciplineTechniqueViewModelCollection As ReportDisciplineTechniqueViewModelCollection
        Get
            Return _ReportDisciplineTechniqueViewModelCollection
        End Get
        Set(value As ReportDisciplineTechniqueViewModelCollection)
            _ReportDisciplineTechniqueViewModelCollection = value
        End Set
    End Property

    ''' <summary>
    ''' Technique counterpart of CurrentReportDisciplineCommentViewModel, with the same dependence
    ''' on the collection being built.
    ''' </summary>
    Public Property CurrentReportDisciplineTechniqueViewModel As ReportDisciplineTechniqueViewModel
        Get
            Return Me.ReportDisciplineTechniqueViewModelCollection.CurrentListViewModel
        End Get
        Set(value As ReportDisciplineTechniqueViewModel)
            If Me.ChangePropertyValue(Me.ReportDisciplineTechniqueViewModelCollection.CurrentListViewModel, value, "") Then
                Me.RaisePropertyChanged(NameOf(CurrentReportDisciplineTechniqueViewModel))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Typed view of the base LKViewModel; Nothing when no lookup row is attached.
    ''' </summary>
    Public ReadOnly Property LKReportDisciplineViewModel As LKReportDisciplineViewModel
        Get
            Return CType(LKViewModel, LKReportDisciplineViewModel)
        End Get
    End Property

    Private Property ParentExtractViewModel As ReportDisciplineViewModel
        Get
            Return _ParentExtractViewModel
        End Get
        Set(value As ReportDisciplineViewModel)
            _ParentExtractViewModel = value
        End Set
    End Property

#End Region 'ViewModel Definitions

#Region "Constructors"

    Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Root, parent and complex flag are set before InitialiseViewModel runs so anything it builds
    ''' can read them; DefineDependantViewModels, for one, passes RootViewModel to both child
    ''' collections.
    ''' </summary>
    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional ComplexViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.ComplexViewModel = ComplexViewModel

        InitialiseViewModel()

    End Sub

#End Region 'Constructors

    ''' <summary>
    ''' Each child collection receives this instance as its parent; SelectLKitemAsync and
    ''' SelectCommentLKitemAsync later read that parent back to add or remove link rows.
    ''' </summary>
    Public Overrides Sub DefineDependantViewModels()

        Me.ReportDisciplineCommentViewModelCollection = New ReportDisciplineCommentViewModelCollection(RootViewModel, Me, True)

        Me.ReportDisciplineTechniqueViewModelCollection = New ReportDisciplineTechniqueViewModelCollection(RootViewModel, Me, True)

    End Sub

    ''' <summary>
    ''' Empties both child lists before lookups are applied and always reports True.
    ''' </summary>
    Protected Overrides Function SetLookupValues() As Boolean
        Dim blnReturn As Boolean = True

        Me.ReportDisciplineCommentViewModelCollection.ClearCollection(True)
        Me.ReportDisciplineTechniqueViewModelCollection.ClearCollection(True)

        Return blnReturn
    End Function

    ''' <summary>
    ''' The argument is converted to ReportDisciplineViewModel on assignment, so passing another
    ''' record-card type fails the conversion at run time.
    ''' </summary>
    Public Overrides Sub SetParentExtractViewModel(ParentExtractViewModel As IRecordCardBaseViewModel)
        Me.ParentExtractViewModel = ParentExtractViewModel
    End Sub

    ''' <summary>
    ''' Clears both child lists in the same way SetLookupValues does.
    ''' </summary>
    Protected Overrides Sub ClearDependencyLists()

        Me.ReportDisciplineCommentViewModelCollection.ClearCollection(True)
        Me.ReportDisciplineTechniqueViewModelCollection.ClearCollection(True)

    End Sub

    ''' <summary>
    ''' Needs a loaded ItemModel: the model creates the child record, the new view model wraps it
    ''' inside the comment collection, the discipline is flagged as modified, and the refresh with
    ''' SetToNewRecord makes the new row current in the list.
    ''' </summary>
    Public Function AddReportDisciplineComment() As ReportDisciplineCommentViewModel
        Dim NewItemModel As ReportDisciplineCommentModel = Me.ItemModel.AddReportDisciplineComment
        Dim NewViewModel As ReportDisciplineCommentViewModel = New ReportDisciplineCommentViewModel(Me.ReportDisciplineCommentViewModelCollection, True, NewItemModel, Nothing, False)
        Me.Modified = True
        Me.ReportDisciplineCommentViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetToNewRecord)
        Return NewViewModel
    End Function
    ''' <summary>
    ''' Technique counterpart of AddReportDisciplineComment, with the same steps and the same need
    ''' for a loaded ItemModel.
    ''' </summary>
    Public Function AddReportDisciplineTechnique() As ReportDisciplineTechniqueViewModel
        Dim NewItemModel As ReportDisciplineTechniqueModel = Me.ItemModel.AddReportDisciplineTechnique
        Dim NewViewModel As ReportDisciplineTechniqueViewModel = New ReportDisciplineTechniqueViewModel(Me.ReportDisciplineTechniqueViewModelCollection, True, NewItemModel, Nothing, False)
        Me.Modified = True
        Me.ReportDisciplineTechniqueViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.SetToNewRecord)
        Return NewViewModel
    End Function

    ''' <summary>
    ''' Goes through the ReportDiscipline setter, so it has no effect until an ItemModel is loaded.
    ''' </summary>
    Public Overrides Sub SetRecordID(ID As Guid)
        Me.ReportDiscipline = ID
    End Sub

#Region "Lookup Lists"
    ''' <summary>
    ''' Filled by LoadLookupsAsync; while it is still Nothing the Available form below also returns
    ''' Nothing instead of an empty list.
    ''' </summary>
    Public Property ReportCommentLK As List(Of LKReportCommentViewModel)
    Public ReadOnly Property AvailableReportCommentLK As List(Of LKReportCommentViewModel)
        Get
            If Not ReportCommentLK Is Nothing Then
                Return FilterLookup("ReportComment", ReportCommentLK)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Same pattern for techniques; FilteredAvailableReportTechniqueLK reads this unfiltered list
    ''' rather than the result of FilterLookup.
    ''' </summary>
    Public Property ReportTechniqueLK As List(Of LKReportTechniqueViewModel)
    Public ReadOnly Property AvailableReportTechniqueLK As List(Of LKReportTechniqueViewModel)
        Get
            If Not ReportTechniqueLK Is Nothing Then
                Return FilterLookup("ReportTechnique", ReportTechniqueLK)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Category lists come from LoadListLookupsAsync, not LoadLookupsAsync, and stay Nothing until
    ''' InitialiseDataloadAsync has run; the FilterBy setters call FirstOrDefault on the Available
    ''' form, which needs the list loaded.
    ''' </summary>
    Public Property ReportTechniqueCategoryLK As List(Of LKReportTechniqueCategoryViewModel)
    Public ReadOnly Property AvailableReportTechniqueCategoryLK As List(Of LKReportTechniqueCategoryViewModel)
        Get
            If Not ReportTechniqueCategoryLK Is Nothing Then
                Return FilterLookup("ReportTechniqueCategory", ReportTechniqueCategoryLK)
            End If
            Return Nothing
        End Get
    End Property

    Public Property ReportCommentCategoryLK As List(Of LKReportCommentCategoryViewModel)
    Public ReadOnly Property AvailableReportCommentCategoryLK As List(Of LKReportCommentCategoryViewModel)
        Get
            If Not ReportCommentCategoryLK Is Nothing Then
                Return FilterLookup("ReportCommentCategory", ReportCommentCategoryLK)
            End If
            Return Nothing
        End Get
    End Property

#End Region 'Lookup Lists

#Region "View Labels"
    ''' <summary>
    ''' Tab and column captions use fixed localisation keys with English fallbacks and hold no
    ''' state.
    ''' </summary>
    Public ReadOnly Property TabDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabDetail_Label", "Detail")
        End Get
    End Property
    Public ReadOnly Property TabComments_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabComments_Label", "Comments")
        End Get
    End Property
    Public ReadOnly Property TabTechniques_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabTechniques_Label", "Techniques")
        End Get
    End Property
    Public ReadOnly Property EditMode_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DisciplineTechniqueEditMode_Label", "Drag Techniques from the Available List")
        End Get
    End Property
    Public ReadOnly Property AllowDrag_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DisciplineTechniqueAllowDrag_ToolTip", "Drag Technique Items off or onto this list")
        End Get
    End Property

    Public ReadOnly Property AllowDragTo_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DisciplineTechniqueAllowDragTo_ToolTip", "Drag any Items from here over to the list of selected Techniques for this Discipline")
        End Get
    End Property

    Public ReadOnly Property DisciplineTechnique_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("DisciplineTechnique_ColLabel", "Discipline Technique(s)")
        End Get
    End Property

    Public ReadOnly Property AvailableTechnique_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("AvailableTechnique_ColLabel", "Available Techniques")
        End Get
    End Property
    Public ReadOnly Property CommentEditMode_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DisciplineCommentEditMode_Label", "Drag Comments from the Available List")
        End Get
    End Property
    Public ReadOnly Property DisciplineComment_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("DisciplineComment_ColLabel", "Discipline Comment(s)")
        End Get
    End Property

    Public ReadOnly Property AvailableComment_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("AvailableComment_ColLabel", "Available Comments")
        End Get
    End Property

    Public ReadOnly Property CategoryFilter_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("CategoryFilter_Label", "Filter by Category")
        End Get
    End Property
    Public ReadOnly Property IncludeArchived_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IncludeArchived_Label", "Include Archived")
        End Get
    End Property
    ''' <summary>
    ''' Starts False, which hides archived entries and deleted technique links from the filtered
    ''' lists until the user opts in.
    ''' </summary>
    Private m_ArchiveFilter As Boolean
    Public Property ArchiveFilter As Boolean
        Get
            Return m_ArchiveFilter
        End Get
        Set(value As Boolean)
            ' Toggling the flag re-announces both technique lists so bound views re-run their
            ' filters, and asks the toolbar to refresh once.
            If Me.ChangePropertyValue(m_ArchiveFilter, value, "") Then
                Me.RaisePropertyChanged(NameOf(ArchiveFilter))
                Me.RaisePropertyChanged(NameOf(FilteredDisciplineReportTechniqueList))
                Me.RaisePropertyChanged(NameOf(FilteredAvailableReportTechniqueLK))
                ToolbarCoordinator.RefreshToolbarOnce()

            End If
        End Set
    End Property
    Private m_LKReportTechniqueViewModel As LKReportTechniqueViewModel
    Public Property LKReportTechniqueViewModel As LKReportTechniqueViewModel
        Get
            Return m_LKReportTechniqueViewModel
        End Get
        Set(value As LKReportTechniqueViewModel)
            If Me.ChangePropertyValue(m_LKReportTechniqueViewModel, value, "") Then
                Me.RaisePropertyChanged(NameOf(LKReportTechniqueViewModel))
            End If
        End Set
    End Property
    Public ReadOnly Property DragAvailableTechniques_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DragAvailableTechniques_ToolTip", "Drop the selected Technique into the selected list")
        End Get
    End Property

    Public ReadOnly Property SelectedTechnique_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("SelectedTechnique_ToolTip", "Drag the item to re-order or drop over on the Availble list to remove")
        End Get
    End Property

    Public ReadOnly Property Archive_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Archive_ColLabel", "Archive")
        End Get
    End Property

    Public ReadOnly Property Category_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Category_ColLabel", "Category")
        End Get
    End Property

    Public ReadOnly Property Technique_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Technique_ColLabel", "Technique")
        End Get
    End Property

    Public ReadOnly Property ReportTechniqueArchive_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("ReportTechniqueArchive_ToolTip", "Technique is archived")
        End Get
    End Property
    Private m_SelectedReportTechniqueCategory As LKReportTechniqueCategoryViewModel
    Public Property SelectedReportTechniqueCategory As LKReportTechniqueCategoryViewModel
        Get
            Return m_SelectedReportTechniqueCategory
        End Get
        Set(value As LKReportTechniqueCategoryViewModel)
            ' A new category re-announces both technique lists, since each compares its rows
            ' against the selected CategoryDsc.
            If Me.ChangePropertyValue(m_SelectedReportTechniqueCategory, value, "") Then
                Me.RaisePropertyChanged(NameOf(SelectedReportTechniqueCategory))
                Me.RaisePropertyChanged(NameOf(FilteredDisciplineReportTechniqueList))
                Me.RaisePropertyChanged(NameOf(FilteredAvailableReportTechniqueLK))
            End If
        End Set
    End Property
    Private m_FilterByTechniqueCategory As Boolean
    Public Property FilterByTechniqueCategory As Boolean
        Get
            Return m_FilterByTechniqueCategory
        End Get
        Set(value As Boolean)
            ' Turning the filter on selects the first loaded technique category and turning it off
            ' clears the selection. The two list notifications are raised again below because the
            ' nested setter only raises them when the category actually changes; turning the
            ' filter off with no category selected would otherwise leave the lists showing the old
            ' filter state.
            If Me.ChangePropertyValue(m_FilterByTechniqueCategory, value, "") Then
                Me.RaisePropertyChanged(NameOf(FilterByTechniqueCategory))

                If value = False Then
                    Me.SelectedReportTechniqueCategory = Nothing
                Else
                    Me.SelectedReportTechniqueCategory = AvailableReportTechniqueCategoryLK.FirstOrDefault
                End If

                Me.RaisePropertyChanged(NameOf(FilteredDisciplineReportTechniqueList))
                Me.RaisePropertyChanged(NameOf(FilteredAvailableReportTechniqueLK))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Recomputed on every read with nothing cached. With ArchiveFilter False, deleted rows and
    ''' rows whose technique is archived are dropped; with it True every row is returned, deleted
    ''' ones included.
    ''' </summary>
    Public ReadOnly Property FilteredDisciplineReportTechniqueList As IEnumerable(Of ReportDisciplineTechniqueViewModel)
        Get
            If Me.ReportDisciplineTechniqueViewModelCollection Is Nothing Then Return Nothing

            Dim TempList = Me.ReportDisciplineTechniqueViewModelCollection.VmList.
                Where(Function(x) (Me.ArchiveFilter = False AndAlso x.ObjectState <> DataEnums.ObjectStateEnum.Deleted AndAlso x.ReportTechnique_Archive = False) OrElse
                                Me.ArchiveFilter = True)

            'Filter by the Category
            If Me.FilterByTechniqueCategory Then
                ' With the category filter on, SelectedReportTechniqueCategory must be set,
                ' because its CategoryDsc is read for every row.
                TempList = TempList.Where(Function(x) x.ReportTechnique_CategoryDsc = Me.SelectedReportTechniqueCategory.CategoryDsc)
            End If

            ' Position decides first, so category and technique description only break ties.
            ' Example: rows (2, A, x), (1, B, y) and (1, A, z) come out as (1, A, z), (1, B, y),
            ' (2, A, x).
            Return TempList.OrderBy(Function(x) x.Position).
                ThenBy(Function(x) x.ReportTechnique_CategoryDsc).
                ThenBy(Function(x) x.ReportTechnique_TechniqueDsc)

        End Get
    End Property
    ''' <summary>
    ''' Lists lookup techniques that have no counted link row, so each technique shows in either the
    ''' selected list or this one.
    ''' </summary>
    Public ReadOnly Property FilteredAvailableReportTechniqueLK As IEnumerable(Of LKReportTechniqueViewModel)
        Get

            If Me.ReportTechniqueLK Is Nothing Then Return Nothing

            'Get the list of HashTags for the available list
            Dim HashTagList As HashSet(Of Guid) = New HashSet(Of Guid)(Me.ReportDisciplineTechniqueViewModelCollection.VmList.Where(Function(x) (Me.ArchiveFilter = False AndAlso x.ObjectState <> DataEnums.ObjectStateEnum.Deleted AndAlso x.ReportTechnique_Archive = False) OrElse
                                Me.ArchiveFilter = True).Select(Function(r) r.ReportTechnique))

            ' The set holds the technique IDs of link rows that pass the same archive rule as the
            ' selected list. Example: lookup T1, T2, T3 with links T2 (live) and T3 (deleted);
            ' with ArchiveFilter False the set is {T2} and T1, T3 are available, with it True the
            ' set is {T2, T3} and only T1 is. The lookup entries themselves are not filtered by
            ' archive state.
            Dim TempList = Me.ReportTechniqueLK.Where(Function(x) Not HashTagList.Any(Function(r) r = x.ID))

            'Did we select a category???
            If FilterByTechniqueCategory Then
                TempList = TempList.Where(Function(x) x.CategoryDsc = Me.SelectedReportTechniqueCategory.CategoryDsc)
            End If

            ' Sorted by category only; OrderBy is stable, so within a category the lookup's own
            ' order is kept.
            Return TempList.OrderBy(Function(x) x.CategoryDsc)

        End Get
    End Property

    Private m_SelectedDisciplineReportTechnique As ReportDisciplineTechniqueViewModel
    Public Property SelectedDisciplineReportTechnique As ReportDisciplineTechniqueViewModel
        Get
            Return m_SelectedDisciplineReportTechnique
        End Get
        Set(value As ReportDisciplineTechniqueViewModel)
            If Me.ChangePropertyValue(m_SelectedDisciplineReportTechnique, value, "") Then
                Me.RaisePropertyChanged(NameOf(SelectedDisciplineReportTechnique))
            End If
        End Set
    End Property

    Private m_SelectedReportCommentCategory As LKReportCommentCategoryViewModel
    Public Property SelectedReportCommentCategory As LKReportCommentCategoryViewModel
        Get
            Return m_SelectedReportCommentCategory
        End Get
        Set(value As LKReportCommentCategoryViewModel)
            ' Re-announces both comment lists, since each compares its rows against the selected
            ' comment CategoryDsc.
            If Me.ChangePropertyValue(m_SelectedReportCommentCategory, value, "") Then
                Me.RaisePropertyChanged(NameOf(SelectedReportCommentCategory))
                Me.RaisePropertyChanged(NameOf(FilteredDisciplineReportCommentList))
                Me.RaisePropertyChanged(NameOf(FilteredAvailableReportCommentLK))
            End If
        End Set
    End Property

    Private m_FilterByCommentCategory As Boolean
    Public Property FilterByCommentCategory As Boolean
        Get
            Return m_FilterByCommentCategory
        End Get
        Set(value As Boolean)
            ' Mirrors FilterByTechniqueCategory for comments: first loaded category on, selection
            ' cleared off, and the list notifications raised again for the case where the nested
            ' setter raises none.
            If Me.ChangePropertyValue(m_FilterByCommentCategory, value, "") Then
                Me.RaisePropertyChanged(NameOf(FilterByCommentCategory))

                If value = False Then

                    Me.SelectedReportCommentCategory = Nothing
                Else
                    Me.SelectedReportCommentCategory = Me.AvailableReportCommentCategoryLK.FirstOrDefault
                End If

                Me.RaisePropertyChanged(NameOf(FilteredDisciplineReportCommentList))
                Me.RaisePropertyChanged(NameOf(FilteredAvailableReportCommentLK))
            End If
        End Set
    End Property

    ''' <summary>
    ''' ObjectState is not tested here, so the comment's archive flag alone decides which link rows
    ''' pass; the result is sorted by category description only.
    ''' </summary>
    Public ReadOnly Property FilteredDisciplineReportCommentList As IEnumerable(Of ReportDisciplineCommentViewModel)
        Get
            If Me.ReportDisciplineCommentViewModelCollection Is Nothing Then Return Nothing

            Dim TempList = Me.ReportDisciplineCommentViewModelCollection.VmList.
                Where(Function(x) (Me.ArchiveFilter = False AndAlso x.ReportComment_Archive = False) OrElse
                                Me.ArchiveFilter = True)

            'Filter by the Category
            If Me.FilterByCommentCategory Then
                TempList = TempList.Where(Function(x) x.ReportComment_CategoryDsc = Me.SelectedReportCommentCategory.CategoryDsc)
            End If

            Return TempList.OrderBy(Function(x) x.ReportComment_CategoryDsc)

        End Get
    End Property

    ''' <summary>
    ''' The whole comment lookup narrowed only by category: comments that are already linked stay
    ''' listed, unlike the technique counterpart.
    ''' </summary>
    Public ReadOnly Property FilteredAvailableReportCommentLK As IEnumerable(Of LKReportCommentViewModel)
        Get
            If Me.ReportCommentLK Is Nothing Then Return Nothing

            Dim TempList As IEnumerable(Of LKReportCommentViewModel) = Me.ReportCommentLK

            'Did we select a category???
            If FilterByCommentCategory Then
                TempList = TempList.Where(Function(x) x.CategoryDsc = Me.SelectedReportCommentCategory.CategoryDsc)
            End If

            Return TempList.OrderBy(Function(x) x.CategoryDsc)

        End Get
    End Property
#End Region 'View Labels

#Region "Methods"

    ''' <summary>
    ''' Runs after the base step and replaces whatever mask GetItemAsync stored, so every load
    ''' through GetItemAsync fetches both comments and techniques. Example: GetItemAsync(id, 0)
    ''' still reaches the proxy with the comment and technique bits set, and LoadLinkedTablesAsync
    ''' fills both lists.
    ''' </summary>
    Public Overrides Sub BeforeGetItem()
        MyBase.BeforeGetItem()
        Me.IncludeDependantsMask = ViewMasks.ReportDisciplineComment Or ViewMasks.ReportDisciplineTechnique
    End Sub

    ''' <summary>
    ''' Runs after the child lists are filled. Linked rows are marked selected in each collection's
    ''' own lookup list before any IsSelectedChangedAction is assigned, so this initial marking
    ''' happens with no handler in place and only later toggles reach SelectLKitemAsync or
    ''' SelectCommentLKitemAsync.
    ''' </summary>
    Public Overrides Function AfterGetItemAsync() As Task(Of ServerReplyContext)

        'Ensure that all items selected from the lookup are set to selected
        For Each OrderItemtechnique As ReportDisciplineTechniqueViewModel In Me.ReportDisciplineTechniqueViewModelCollection.VmList

            ' Each link row's technique ID is expected in the collection's lookup list, as the
            ' match is used without a null check.
            Dim vmLK = Me.ReportDisciplineTechniqueViewModelCollection.ReportTechniqueLK.Where(Function(x) x.ID = OrderItemtechnique.ReportTechnique).FirstOrDefault
            vmLK.IsSelected = True

        Next

        'Add an event hook so we can synch to selected here
        For Each ViewModel As LKReportTechniqueViewModel In Me.ReportDisciplineTechniqueViewModelCollection.ReportTechniqueLK
            ' Every lookup entry gets the handler, including those just marked selected, so
            ' unticking one removes its link row; assigning rather than adding means a repeated
            ' load does not stack handlers.
            ViewModel.IsSelectedChangedAction = AddressOf SelectLKitemAsync
        Next

        'Ensure that all items selected from the lookup are set to selected
        For Each OrderItemComment As ReportDisciplineCommentViewModel In Me.ReportDisciplineCommentViewModelCollection.VmList

            ' As for techniques, each link row's comment ID is expected in the collection's
            ' comment lookup list.
            Dim vmLK = Me.ReportDisciplineCommentViewModelCollection.ReportCommentLK.Where(Function(x) x.ID = OrderItemComment.ReportComment).FirstOrDefault
            vmLK.IsSelected = True

        Next

        'Add an event hook so we can synch to selected here
        For Each ViewModel As LKReportCommentViewModel In Me.ReportDisciplineCommentViewModelCollection.ReportCommentLK
            ViewModel.IsSelectedChangedAction = AddressOf SelectCommentLKitemAsync
        Next

        ' Re-announce the derived lists and the category lists now that rows and selections are in
        ' place.
        Me.RaisePropertyChanged(NameOf(FilteredDisciplineReportCommentList))
        Me.RaisePropertyChanged(NameOf(FilteredDisciplineReportTechniqueList))
        Me.RaisePropertyChanged(NameOf(AvailableReportTechniqueCategoryLK))
        Me.RaisePropertyChanged(NameOf(FilteredAvailableReportCommentLK))
        Me.RaisePropertyChanged(NameOf(FilteredDisciplineReportCommentList))
        Me.RaisePropertyChanged(NameOf(AvailableReportCommentCategoryLK))
        Me.RaisePropertyChanged(NameOf(SelectedReportCommentCategory))

        ' Not Async: the base task is handed straight back for the caller to await.
        Return MyBase.AfterGetItemAsync
    End Function

    ''' <summary>
    ''' Switching between view and edit mode re-announces the technique lists so bound views
    ''' re-evaluate them.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        MyBase.ViewModeChanged()

        Me.RaisePropertyChanged(NameOf(FilteredDisciplineReportTechniqueList))
        Me.RaisePropertyChanged(NameOf(FilteredAvailableReportTechniqueLK))
    End Sub

    ''' <summary>
    ''' Called by a lookup technique when its selection changes. Ticking adds a link row and
    ''' attaches the lookup entry to it; unticking finds the link row by technique ID, makes it
    ''' current, asks the collection to remove it, and only on success takes it out of VmList. No
    ''' Await occurs, so the whole handler completes before it returns.
    ''' </summary>
    Private Async Function SelectLKitemAsync(LKReportTechniqueViewModel As LKReportTechniqueViewModel, IsSelected As Boolean) As Task

        '1) Get the current selected Discipline
        Dim ReportDisciplineViewModel As ReportDisciplineViewModel = Me.ReportDisciplineTechniqueViewModelCollection.ParentViewModel

        '2) If added than create a new DisciplineTechnique record
        If IsSelected Then

            ' Going through AddReportDisciplineTechnique flags the discipline as modified and
            ' makes the new row current.
            Dim ReportDisciplineTechniqueViewModel = ReportDisciplineViewModel.AddReportDisciplineTechnique

            'When we add it we need to ensure that the LKViewModel is set to prevent it from undoing the selection
            ReportDisciplineTechniqueViewModel.SetReportTechniqueLKViewModel(LKReportTechniqueViewModel)

        Else
            '3) If removed the delete the DisciplineTechnique Record

            'If deleted the remove the Extract technique
            Dim ReportDisciplineTechniqueViewModel As ReportDisciplineTechniqueViewModel = ReportDisciplineViewModel.ReportDisciplineTechniqueViewModelCollection.VmList.Where(Function(x) x.ReportTechnique = LKReportTechniqueViewModel.ID).FirstOrDefault

            ' A technique with no link row, for example one already removed, needs no further
            ' work.
            If ReportDisciplineTechniqueViewModel Is Nothing Then
                Exit Function
            End If

            ' RemoveCurrentRecord acts on the current row, so the target must be made current
            ' first.
            ReportDisciplineViewModel.ReportDisciplineTechniqueViewModelCollection.CurrentListViewModel = ReportDisciplineTechniqueViewModel

            ' When the removal returns False the row is left in VmList untouched.
            If Me.ReportDisciplineTechniqueViewModelCollection.RemoveCurrentRecord(True) = False Then
                Exit Function
            End If

            If ReportDisciplineViewModel.ReportDisciplineTechniqueViewModelCollection.CurrentListViewModel Is Nothing Then
                ReportDisciplineViewModel.ReportDisciplineTechniqueViewModelCollection.VmList.Remove(CType(ReportDisciplineViewModel.ReportDisciplineTechniqueViewModelCollection.CurrentListViewModel, ReportDisciplineTechniqueViewModel))

            End If
            ' The current row above is set only after a delay, so the link row just deleted is
            ' taken out of the list by itself.
            ReportDisciplineViewModel.ReportDisciplineTechniqueViewModelCollection.VmList.Remove(ReportDisciplineTechniqueViewModel)


        End If
    End Function

    ''' <summary>
    ''' Comment counterpart of SelectLKitemAsync. After a successful removal the collection's
    ''' current row is taken out of VmList, the last remaining row becomes current (Nothing when
    ''' none remain), and the list is refreshed. Example: if C2 is still current after
    ''' RemoveCurrentRecord, rows C1, C2, C3 become C1, C3 with C3 current.
    ''' </summary>
    Private Async Function SelectCommentLKitemAsync(LKReportCommentViewModel As LKReportCommentViewModel, IsSelected As Boolean) As Task

        '1) Get the current selected Discipline
        Dim ReportDisciplineViewModel As ReportDisciplineViewModel = Me.ReportDisciplineCommentViewModelCollection.ParentViewModel

        '2) If added than create a new DisciplineComment record
        If IsSelected Then

            ' Going through AddReportDisciplineComment flags the discipline as modified and makes
            ' the new comment row current.
            Dim ReportDisciplineCommentViewModel = ReportDisciplineViewModel.AddReportDisciplineComment

            'When we add it we need to ensure that the LKViewModel is set to prevent it from undoing the selection
            ReportDisciplineCommentViewModel.SetReportCommentLKViewModel(LKReportCommentViewModel)

        Else
            '3) If removed the delete the DisciplineComment Record

            'If deleted the remove the Extract technique
            Dim ReportDisciplineCommentViewModel As ReportDisciplineCommentViewModel = ReportDisciplineViewModel.ReportDisciplineCommentViewModelCollection.VmList.Where(Function(x) x.ReportComment = LKReportCommentViewModel.ID).FirstOrDefault

            ' A comment with no link row needs no work.
            If ReportDisciplineCommentViewModel Is Nothing Then
                Exit Function
            End If

            ' The target is made current because RemoveCurrentRecord acts on the current row.
            ReportDisciplineViewModel.ReportDisciplineCommentViewModelCollection.CurrentListViewModel = ReportDisciplineCommentViewModel

            ' When the removal returns False the row stays in the list and the current row is not
            ' moved.
            If Me.ReportDisciplineCommentViewModelCollection.RemoveCurrentRecord(True) = False Then
                Exit Function
            End If

            Me.ReportDisciplineCommentViewModelCollection.VmList.Remove(CType(Me.ReportDisciplineCommentViewModelCollection.CurrentListViewModel, ReportDisciplineCommentViewModel))

            ReportDisciplineViewModel.ReportDisciplineCommentViewModelCollection.CurrentListViewModel = ReportDisciplineViewModel.ReportDisciplineCommentViewModelCollection.VmList.LastOrDefault

            ReportDisciplineViewModel.ReportDisciplineCommentViewModelCollection.RefreshCollectionList()


        End If
    End Function


    ''' <summary>
    ''' Both category lists are loaded before the base data load, so the category filter setters
    ''' have a list to pick from; each load is skipped when its list already exists.
    ''' </summary>
    Public Overrides Async Function InitialiseDataloadAsync() As Task(Of ServerReplyContext)

        Await Me.LoadListLookupsAsync(VMReportDisciplineListLookupEnum.ReportCommentCategory)
        Await Me.LoadListLookupsAsync(VMReportDisciplineListLookupEnum.ReportTechniqueCategory)

        Return Await MyBase.InitialiseDataloadAsync
    End Function

    Public Overrides Async Function DropExecuteAsync(DropDetail As DropDetail) As Task

        For Each TechniqueViewModel As ReportDisciplineTechniqueViewModel In Me.ReportDisciplineTechniqueViewModelCollection.VmFilteredList

        Next
        Await Task.CompletedTask
        Return
    End Function

#Region "GetItem Methods"

    ''' <summary>
    ''' Stores the key first, since the mask overload fetches by Me.ID.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(ID As Guid, Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.ID = ID
        Return Await GetItemAsync(IncludeDependantsMask)
    End Function

#End Region 'GetItem Methods

#Region "Datapump Methods"

    ''' <summary>
    ''' Load pipeline: when UpdateRequiredAsync says no reload is needed an empty reply is returned.
    ''' Otherwise the mask is set, lookups load once, the model is fetched with its children and the
    ''' child lists are filled. A success without a model becomes a not-found failure; a proxy
    ''' failure is returned unchanged.
    ''' </summary>
    Public Overrides Async Function GetItemAsync(Optional IncludeDependantsMask As Integer = 0) As Task(Of ServerReplyContext)
        Me.IncludeDependantsMask = IncludeDependantsMask
        If Not Await Me.UpdateRequiredAsync Then
            Return New ServerReplyContext
        End If

        Call Me.BeforeGetItem


        ' LoadLookupsAsync always returns True, so after the first call this flag stays True and
        ' the full lookups are not fetched again.
        If LookupsLoaded = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Dim SCR As ServerModelReplyContext(Of ReportDisciplineModel) = Await New ReportDisciplineProxy(Me.UseMaster, False).GetReportDisciplineModelAsync(Me.ID, Me.IncludeDependantsMask)

        If SCR.Success Then
            If SCR.Model Is Nothing Then
                ' A success without a model means the ID matched nothing, so the reply is turned
                ' into a failure naming the ID.
                SCR.ResultInformation = ""
                SCR.Success = False
                SCR.ErrorContext = New ErrorContext(String.Format("ReportDiscipline with ID {0} not found", Me.ID), "", "")
                Return SCR.ToServerReplyContext
            Else


                ' The model must be in place before LoadLinkedTablesAsync, which reads its child
                ' model lists.
                Me.ItemModel = SCR.Model


                'Load all the Dependant tables
                'This will be defined at the next level of model

                Await Me.LoadLinkedTablesAsync()
                Await Me.AfterGetItemAsync
                ' Cleared last, so anything the previous steps flagged while filling the lists
                ' does not leave a freshly loaded record marked as changed.
                Me.Modified = False

            End If
        End If

        Return SCR.ToServerReplyContext

    End Function

    ''' <summary>
    ''' Fetches only the lightweight lookup row, and only once: with an LKViewModel already attached
    ''' it returns an empty reply. The Using block disposes the proxy, and the full lookups load
    ''' only after a successful fetch.
    ''' </summary>
    Public Overrides Async Function GetLookupItemAsync() As Task(Of ServerReplyContext)

        If Me.LKViewModel Is Nothing Then
            Using ReportDisciplineProxy As ReportDisciplineProxy = New ReportDisciplineProxy(Me.UseMaster, False)
                Dim SCR As ServerLKModelReplyContext(Of LKReportDisciplineModel) = Await ReportDisciplineProxy.ReportDisciplineLookupItemAsync(Me.ID)
                If SCR.Success Then
                    Me.LKViewModel = New LKReportDisciplineViewModel With {.LKReportDisciplineModel = SCR.Model}
                    Await Me.LoadLookupsAsync()
                End If
                Return SCR
            End Using
        End If

        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Save pipeline: the before-process hook can stop everything. The model is sent only when it
    ''' is added, modified or deleted; after a successful update the lookup list, sync store and
    ''' child rows are brought in line, and the after-process hook runs whenever the reply is still
    ''' a success, including when nothing needed saving.
    ''' </summary>
    Public Overrides Async Function SaveDataAsync() As Task(Of ServerReplyContext)

        'Call the Items Before Update
        Dim SCR As ServerReplyContext = Await Me.BeforeUpdateProcessUserCodeAsync

        If SCR.Success = True Then
            Dim ReportDisciplineProxy As ReportDisciplineProxy = New ReportDisciplineProxy(Me.UseMaster, False)

            'Are we adding, updating or deleting?
            If (Me.ItemModel.IsAddedOrModifiedOrDeleted) Then
                ' Its reply is replaced by the update call below, so only the update and
                ' AfterUpdateUserCodeAsync results gate the follow-up steps.
                SCR = Await Me.BeforeUpdateUserCodeAsync

                'Update Progress
                Me.UpdateStages += 1
                ' UpdateStages is raised before the call and UpdateProgress after it, counting the
                ' main record as one progress step.
                SCR = Await ReportDisciplineProxy.UpdateReportDisciplineModelAsync(Me.ItemModel)

                'Update Progress
                Me.UpdateProgress += 1

                If SCR.Success = True Then
                    SCR = Await Me.AfterUpdateUserCodeAsync
                End If
                ' Every step in this block reads the model's WasAdded, WasModified or WasDeleted
                ' state, which is why AcceptAllChanges comes last.
                If SCR.Success = True Then

                    'Accept all changes
                    Me.Modified = False

                    ' The shared lookup collection is used only when the console is currently
                    ' showing report disciplines; otherwise it stays Nothing and UpdateLKDataAsync
                    ' updates the sync store alone.
                    Dim LKReportDisciplineViewModelCollection As LKReportDisciplineViewModelCollection = Nothing
                    If TypeOf XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection Is LKReportDisciplineViewModelCollection Then
                        LKReportDisciplineViewModelCollection = XperiosViewModel.ConsoleViewModel.DisplayContainerViewModel.LKViewModelCollection
                    End If

                    Await UpdateLKDataAsync(ReportDisciplineProxy, LKReportDisciplineViewModelCollection)

                    'Refresh the List so that any changes are incorporated
                    If LKReportDisciplineViewModelCollection IsNot Nothing Then
                        LKReportDisciplineViewModelCollection.RefreshLookupList()
                    End If

                    'Update Dependendant Data
                    Dim ReportDisciplineCommentProxy As ReportDisciplineCommentProxy = New ReportDisciplineCommentProxy(Me.UseMaster, False)
                    ' Each child row syncs itself through the comment proxy; rows without a model
                    ' are skipped, and only rows in the collection's filtered view are visited.
                    For Each vm As ReportDisciplineCommentViewModel In Me.ReportDisciplineCommentViewModelCollection.VmFilteredList
                        If vm.ItemModel Is Nothing Then Continue For
                        Await vm.UpdateLKDataAsync(ReportDisciplineCommentProxy)
                    Next

                    'Update the VMList so we pick up any record updates 
                    Me.ReportDisciplineCommentViewModelCollection.RefreshDependantList()

                    'Update Dependendant Data
                    Dim ReportDisciplineTechniqueProxy As ReportDisciplineTechniqueProxy = New ReportDisciplineTechniqueProxy(Me.UseMaster, False)
                    ' Same per-row sync for techniques, through a technique proxy created for this
                    ' pass.
                    For Each vm As ReportDisciplineTechniqueViewModel In Me.ReportDisciplineTechniqueViewModelCollection.VmFilteredList
                        If vm.ItemModel Is Nothing Then Continue For
                        Await vm.UpdateLKDataAsync(ReportDisciplineTechniqueProxy)
                    Next

                    'Update the VMList so we pick up any record updates 
                    Me.ReportDisciplineTechniqueViewModelCollection.RefreshDependantList()

                    'Refresh the Dependant List so a duplicate record cannot be picked up
                    Me.RaisePropertyChanged(NameOf(LKViewModel))

                    'Accept all changes
                    CType(Me.ItemModel, BaseModel).AcceptAllChanges()

                End If

            End If
            ' Also reached when the model had no changes, so the after-process hook runs on every
            ' save that passed the first hook.
            If SCR.Success = True Then
                SCR = Await Me.AfterUpdateProcessUserCodeAsync
            End If
        End If

        Return SCR

    End Function

    ''' <summary>
    ''' Mirrors a saved discipline into the sync store and, when given, the shared lookup list. Adds
    ''' and edits send a trimmed copy and then fetch a fresh lookup row, appended and made current
    ''' for an add or swapped into the existing entry for an edit. A delete removes the entry, moves
    ''' the selection, then deletes from the sync store. The sync replies are not checked.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ReportDisciplineProxy As ReportDisciplineProxy, LKReportDisciplineViewModelCollection As LKReportDisciplineViewModelCollection) As Task
        If CType(Me.ItemModel, BaseModel).WasAddedOrModified Then

            ' Only the key, description and archive flag are copied into the model sent for sync.
            Dim TempModel As ReportDisciplineModel = New ReportDisciplineModel With {.ReportDiscipline = Me.ReportDiscipline, .DisciplineDsc = Me.DisciplineDsc}

            TempModel.Archive = Me.Archive

            'Get the appropriate RecordModel for the Item
            Dim SCR = Await ReportDisciplineProxy.UpdateReportDisciplineToSyncAsync(True, TempModel)

            ' Without a lookup list the sync call is the only work for an add or edit.
            If LKReportDisciplineViewModelCollection Is Nothing Then
                Exit Function
            End If

            'Now Get the Updated Model
            Dim SMCR = Await ReportDisciplineProxy.ReportDisciplineLookupItemAsync(Me.ReportDiscipline)
            If SMCR.Success AndAlso Not SMCR.Model Is Nothing Then
                Dim ReportDisciplineLookupModel As LKReportDisciplineModel = SMCR.Model

                'Check if an item already exists

                If CType(Me.ItemModel, BaseModel).WasAdded Then
                    ' An add appends a new lookup entry and makes it current, so the list shows
                    ' the record just created.
                    If LKReportDisciplineViewModelCollection.VMLK Is Nothing Then Exit Function

                    'Added
                    Dim NewExtractGroupViewModel As New LKReportDisciplineViewModel With {.LKReportDisciplineModel = ReportDisciplineLookupModel}
                    LKReportDisciplineViewModelCollection.VMLK.Add(NewExtractGroupViewModel)
                    Await LKReportDisciplineViewModelCollection.SetCurrentLKViewModelAsync(NewExtractGroupViewModel)

                Else
                    If LKReportDisciplineViewModelCollection Is Nothing OrElse LKReportDisciplineViewModelCollection.VMLK Is Nothing Then Exit Function
                    ' An edit replaces the matching entry's model in place; when no entry matches
                    ' there is nothing to refresh.
                    Dim LKViewModel As LKReportDisciplineViewModel = LKReportDisciplineViewModelCollection.VMLK.Where(Function(x) x.ID = Me.ReportDiscipline).FirstOrDefault
                    If LKViewModel Is Nothing Then Exit Function

                    LKViewModel.LKReportDisciplineModel = ReportDisciplineLookupModel
                End If
            End If


        ElseIf CType(Me.ItemModel, BaseModel).WasDeleted Then
            'Lookup the LKViewModel we just deleted
            Dim LKViewModel As LKReportDisciplineViewModel = Nothing
            If Not LKReportDisciplineViewModelCollection Is Nothing Then
                ' The deleted record's entry is expected in VMLK, as its model is read straight
                ' after the search.
                LKViewModel = LKReportDisciplineViewModelCollection.VMLK.Where(Function(x) x.ID = Me.ReportDiscipline).FirstOrDefault
                Dim TempModel As LKReportDisciplineModel = LKViewModel.LKReportDisciplineModel


                'Remove it from the list
                LKReportDisciplineViewModelCollection.VMLK.Remove(LKViewModel)

                ' With nothing left in the filtered view the current entry is cleared; otherwise
                ' SetSelectedAsync is called with -1.
                If LKReportDisciplineViewModelCollection.VMFilteredLK.Count = 0 Then
                    Await LKReportDisciplineViewModelCollection.SetCurrentLKViewModelAsync(Nothing)
                Else
                    Await LKReportDisciplineViewModelCollection.SetSelectedAsync(-1)
                End If
            End If

            ' Runs whether or not a lookup list was passed in.
            Await ReportDisciplineProxy.DeleteReportDisciplineToSyncAsync(True, Me.ReportDiscipline)


        End If
    End Function

    ''' <summary>
    ''' Sync-only overload: the same trimmed copy or delete as the two-argument form, without
    ''' touching any lookup list.
    ''' </summary>
    Public Async Function UpdateLKDataAsync(ReportDisciplineProxy As ReportDisciplineProxy) As Task
        If CType(Me.ItemModel, BaseModel).WasAddedOrModified Then

            Dim TempModel As ReportDisciplineModel = New ReportDisciplineModel With {.ReportDiscipline = Me.ReportDiscipline, .DisciplineDsc = Me.DisciplineDsc}

            TempModel.Archive = Me.Archive

            'Get the appropriate RecordModel for the Item
            Dim SCR = Await ReportDisciplineProxy.UpdateReportDisciplineToSyncAsync(True, TempModel)



        ElseIf CType(Me.ItemModel, BaseModel).WasDeleted Then

            Await ReportDisciplineProxy.DeleteReportDisciplineToSyncAsync(True, Me.ReportDiscipline)


        End If
    End Function
#End Region 'Datapump Methods

#Region "Lookup Methods"

    ''' <summary>
    ''' Loads the full comment and technique lookups once per instance. The flag is set before the
    ''' awaits, so a second call made while the first is still fetching skips the fetch.
    ''' LoadLookupsCompletedAsync runs on every call and True is always returned.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Dim blnReturn As Boolean = True

        'Load any Lookup values
        'Test if the lookup has already been loaded
        If Me.LookupsLoaded = False Then
            Me.LookupsLoaded = True

            'Lookups
            Dim SCM As ServerLKModelListReplyContext(Of LKReportCommentModel) = Await New ReportCommentProxy(Me.UseMaster, False).ReportCommentLookupAsync("").ConfigureAwait(False)

            ' After ConfigureAwait(False) the rest of this method may continue on a thread-pool
            ' thread instead of the caller's context, including the notifications below. A failed
            ' fetch leaves an empty list rather than Nothing, so the Available lists then return
            ' empty results.
            ReportCommentLK = New List(Of LKReportCommentViewModel)
            If SCM.Success = True Then
                'Use the LKViewModel associated with this model to handle the property updates
                For Each ListModel As LKReportCommentModel In SCM.ModelList
                    ReportCommentLK.Add(New LKReportCommentViewModel With {.LKReportCommentModel = ListModel})
                Next
            Else
                ReportCommentLK = New List(Of LKReportCommentViewModel)
            End If
            Me.RaisePropertyChanged(NameOf(AvailableReportCommentLK))

            Dim SCMR As ServerLKModelListReplyContext(Of LKReportTechniqueModel) = Await New ReportTechniqueProxy(Me.UseMaster, False).ReportTechniqueLookupAsync("").ConfigureAwait(False)

            ' Same build-or-empty handling for techniques, after which AvailableReportTechniqueLK
            ' is re-announced.
            ReportTechniqueLK = New List(Of LKReportTechniqueViewModel)
            If SCMR.Success = True Then
                'Use the LKViewModel associated with this model to handle the property updates
                For Each ListModel As LKReportTechniqueModel In SCMR.ModelList
                    ReportTechniqueLK.Add(New LKReportTechniqueViewModel With {.LKReportTechniqueModel = ListModel})
                Next
            Else
                ReportTechniqueLK = New List(Of LKReportTechniqueViewModel)
            End If

            Me.RaisePropertyChanged(NameOf(AvailableReportTechniqueLK))
        End If

        Await Me.LoadLookupsCompletedAsync()

        Return True
    End Function

    ''' <summary>
    ''' Selects which category list LoadListLookupsAsync fetches.
    ''' </summary>
    Public Enum VMReportDisciplineListLookupEnum
        ReportTechniqueCategory
        ReportCommentCategory
    End Enum

    ''' <summary>
    ''' Each category list is fetched only while it is Nothing. On failure the list stays Nothing
    ''' and an error is shown, so a later call tries again; on success the list is kept for the life
    ''' of this instance.
    ''' </summary>
    Public Async Function LoadListLookupsAsync(ListLookup As VMReportDisciplineListLookupEnum) As Task

        Select Case ListLookup


            Case VMReportDisciplineListLookupEnum.ReportTechniqueCategory
                'ReportTechniqueCategory Lookups
                If ReportTechniqueCategoryLK Is Nothing Then
                    Dim SCMR As ServerLKModelListReplyContext(Of LKReportTechniqueCategoryModel) = Await New ReportTechniqueCategoryProxy(Me.UseMaster, False).ReportTechniqueCategoryLookupAsync("")
                    If SCMR.Success = True Then


                        ReportTechniqueCategoryLK = New List(Of LKReportTechniqueCategoryViewModel)

                        For Each ListModel As LKReportTechniqueCategoryModel In SCMR.ModelList
                            ReportTechniqueCategoryLK.Add(New LKReportTechniqueCategoryViewModel With {.LKReportTechniqueCategoryModel = ListModel})
                        Next

                        ' Announced only on success; after a failure, bindings keep seeing
                        ' Nothing.
                        Me.RaisePropertyChanged(NameOf(ReportTechniqueCategoryLK))

                    Else
                        DisplayErrorMessage("Error Loading ReportTechniqueCategory Lookup", SCMR.ErrorContext.ToString, True)

                    End If
                End If

            Case VMReportDisciplineListLookupEnum.ReportCommentCategory

                'ReportCommentCategory Lookups
                If ReportCommentCategoryLK Is Nothing Then
                    Dim SCMR As ServerLKModelListReplyContext(Of LKReportCommentCategoryModel) = Await New ReportCommentCategoryProxy(Me.UseMaster, False).ReportCommentCategoryLookupAsync("")
                    If SCMR.Success = True Then


                        ReportCommentCategoryLK = New List(Of LKReportCommentCategoryViewModel)

                        For Each ListModel As LKReportCommentCategoryModel In SCMR.ModelList
                            ReportCommentCategoryLK.Add(New LKReportCommentCategoryViewModel With {.LKReportCommentCategoryModel = ListModel})
                        Next

                        Me.RaisePropertyChanged(NameOf(ReportCommentCategoryLK))

                    Else
                        DisplayErrorMessage("Error Loading ReportCommentCategory Lookup", SCMR.ErrorContext.ToString, True)

                    End If
                End If
        End Select

    End Function


#End Region 'Lookup Methods

#Region "Linked Tables"

    ''' <summary>
    ''' Mask bits decide which child lists are filled from the loaded model's child model lists.
    ''' Example: a mask with only the technique bit leaves the comment list as it was.
    ''' RetainCurrentRecord keeps the current row across the refresh, and the method always returns
    ''' a new, empty reply.
    ''' </summary>
    Protected Overrides Async Function LoadLinkedTablesAsync() As Task(Of ServerReplyContext)

        If (Me.IncludeDependantsMask And ViewMasks.ReportDisciplineComment) = ViewMasks.ReportDisciplineComment Then
            Await Me.ReportDisciplineCommentViewModelCollection.LoadDependantListAsync(Me.ItemModel.ReportDisciplineCommentModels)
            'Call the Refresh List to set all the LKViewmodels.
            Me.ReportDisciplineCommentViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.RetainCurrentRecord)
        End If

        If (Me.IncludeDependantsMask And ViewMasks.ReportDisciplineTechnique) = ViewMasks.ReportDisciplineTechnique Then
            Await Me.ReportDisciplineTechniqueViewModelCollection.LoadDependantListAsync(Me.ItemModel.ReportDisciplineTechniqueModels)
            'Call the Refresh List to set all the LKViewmodels.
            Me.ReportDisciplineTechniqueViewModelCollection.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.RetainCurrentRecord)
        End If

        Dim SCR As ServerReplyContext = New ServerReplyContext

        Return Await Task.FromResult(SCR)
    End Function

#End Region 'Linked Tables

#End Region 'Methods

End Class
