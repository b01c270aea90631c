' Holds a lookup list of library items and exposes a filtered, capped view of it for binding. The
' view is narrowed by a text filter and by a three-level library, category and section choice.
' LoadLookupItemsAsync fills VMLK from the library item proxy, and InitialLoadLookupItemsAsync
' then derives the three option lists from the loaded items. Checking a level or changing a
' selection clears the levels below it and ends in FilterChanged, which raises notifications for
' the option lists, their visibility and VMFilteredLK. VMFilteredLK builds a new query on each
' read, so a bound view sees the current filter state whenever a notification makes it read again.
Imports Tortenix.Xperios.Core

''' <summary>
''' Provides a means of filtering lookuplist that has additional filter fields such as category and sections as ...
''' </summary>
Public Class LKLibraryItemViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Property stored localy to hold the automatic filtered and ordered list
    ''' </summary>
    Private m_vmLK As System.Collections.ObjectModel.ObservableCollection(Of LKLibraryItemViewModel)

    ''' <summary>
    ''' Gets the filtered and ordered automaticaly generated list
    ''' </summary>
    Public ReadOnly Property VMFilteredLK As IEnumerable(Of LKLibraryItemViewModel)
        Get
            ' A 36-character filter with a dash at index 8 that parses as a Guid is taken as an
            ' item ID. It is parsed once, before the query is built. This branch and the tag
            ' branch apply neither the archive rule nor the LookupTakeNo cap.
            Dim lkId As Guid
            If LKFilter.Length = 36 AndAlso LKFilter.Substring(8, 1) = "-" AndAlso Guid.TryParse(LKFilter, lkId) Then
                Return VMLK.Where(Function(x) x.ID = lkId)
            ElseIf LKFilter.StartsWith("#") Then
                ' Both sides are lowercased but the tags are split on commas without trimming.
                ' Tags "Red,Blue" match "#blue", but in "Red, Blue" the second tag is " blue",
                ' which does not match.
                Return VMLK.Where(Function(x) x.Tags.ToLower.Split(",").Contains(LKFilter.ToLower.Substring(1)))
            Else
                ' A failure while building the query returns Nothing instead of throwing. The
                ' query itself is deferred, so errors raised later, when the result is enumerated,
                ' are not caught here.
                Try
                    If VMLK Is Nothing Then Return Nothing
                    ' GetFilteredLKList returns base-typed items, and the cast relies on them
                    ' being LKLibraryItemViewModel instances, which the override below yields
                    ' straight from VMLK.
                    Dim lkl As IEnumerable(Of LKLibraryItemViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKLibraryItemViewModel))
                    If lkl IsNot Nothing Then
                        ' Archived items are dropped unless IncludeArchive is set, and Take then
                        ' caps the count. For example, with LookupTakeNo 50 and 80 matches, the
                        ' first 50 in the list's order are shown.
                        If XperiosViewModel.IncludeArchive Then
                            Return lkl.Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return lkl.Where(Function(x) x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    Else
                        ' This fallback runs when no filtered list is returned. It does a
                        ' case-insensitive title prefix match on VMLK in its stored order, with
                        ' the same archive rule and cap.
                        If XperiosViewModel.IncludeArchive Then
                            Return VMLK.Where(Function(x) x.Title.ToLower.StartsWith(LKFilter.ToLower)).Take(XperiosViewModel.LookupTakeNo)
                        Else
                            Return VMLK.Where(Function(x) x.Title.ToLower.StartsWith(LKFilter.ToLower) AndAlso x.Archive = False).Take(XperiosViewModel.LookupTakeNo)
                        End If
                    End If

                Catch ex As Exception
                    Return Nothing
                End Try
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets the collection of the List in ViewModel Format
    ''' </summary>
    Public Property VMLK As System.Collections.ObjectModel.ObservableCollection(Of LKLibraryItemViewModel)
        Get
            Return m_vmLK
        End Get
        Set(value As System.Collections.ObjectModel.ObservableCollection(Of LKLibraryItemViewModel))
            ' The handler moves from the old collection to the new one, so the discarded
            ' collection no longer calls back into this object and only the current list reaches
            ' ListChanged.
            If m_vmLK IsNot Nothing Then RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            m_vmLK = value
            If m_vmLK IsNot Nothing Then AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            RaisePropertyChanged("VMLK")
        End Set
    End Property

    ''' <summary>
    ''' Receives CollectionChanged from the current VMLK but does nothing, so adding or removing
    ''' items does not by itself refresh VMFilteredLK.
    ''' </summary>
    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub
    ''' <summary>
    ''' Tries to recurse the model to make model changes visiable in listview
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)
        ' Only the first item with a matching ID is told of the change, and LookupChanged is
        ' passed an empty string.
        Dim itm = VMLK.Where(Function(x) x.ID = ID).FirstOrDefault
        If itm IsNot Nothing Then itm.LookupChanged("")
    End Sub
    ''' <summary>
    ''' The three option lists start empty rather than Nothing, so InitialLoadLookupItemsAsync can
    ''' call Exists and Add on them directly.
    ''' </summary>
    Public Sub New()
        ShowAdditionalFilterArea = True
        ShowAdditionalFilterOn = True

        LibraryList = New List(Of KeyValuePair(Of String, String))
        CategoryList = New List(Of KeyValuePair(Of String, String))
        SectionList = New List(Of KeyValuePair(Of String, String))
    End Sub

#Region "Additional Filtering"
#Region "Library"
    Public ReadOnly Property LibraryLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Library", "Library")
        End Get
    End Property
    Dim m_LibraryChecked As Boolean
    Public Property LibraryChecked As Boolean
        Get
            Return m_LibraryChecked
        End Get
        Set(value As Boolean)
            ' Checking selects the first library by name, and unchecking assigns the default pair,
            ' whose Key and Value are Nothing. Both go through SelectedLibrary, so the lower
            ' levels are reset as well.
            If Me.ChangePropertyValue(m_LibraryChecked, value) Then
                RaisePropertyChanged("LibraryChecked")
                If value Then
                    SelectedLibrary = FilteredLibraryList.FirstOrDefault
                Else
                    SelectedLibrary = Nothing
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property LibraryVisible As Boolean
        Get
            Return FilteredLibraryList.Count <> 0
        End Get
    End Property
    Dim m_SelectedLibrary As KeyValuePair(Of String, String)
    Public Property SelectedLibrary As KeyValuePair(Of String, String)
        Get
            Return m_SelectedLibrary
        End Get
        Set(value As KeyValuePair(Of String, String))
            ' A new library invalidates the lower choices. Clearing CategoryChecked sets
            ' SelectedCategory to the default pair, which in turn clears SectionChecked; each step
            ' fires only when ChangePropertyValue returns True.
            If Me.ChangePropertyValue(m_SelectedLibrary, value) Then
                RaisePropertyChanged("SelectedLibrary")
                SectionChecked = False
                CategoryChecked = False
                RefreshFilters()
                FilterChanged()
            End If
        End Set
    End Property

    Public ReadOnly Property FilteredLibraryList As List(Of KeyValuePair(Of String, String))
        Get
            If LibraryList Is Nothing Then Return Nothing
            ' Builds a new sorted copy on every read, so the stored LibraryList keeps its
            ' insertion order.
            Return LibraryList.OrderBy(Function(x) x.Value).ToList()
        End Get
    End Property
    Dim m_LibraryList As List(Of KeyValuePair(Of String, String))
    Public Property LibraryList As List(Of KeyValuePair(Of String, String))
        Get
            Return m_LibraryList
        End Get
        Set(value As List(Of KeyValuePair(Of String, String)))
            If Me.ChangePropertyValue(m_LibraryList, value) Then
                RaisePropertyChanged("LibraryList")
                RaisePropertyChanged("FilteredCategoryList")
                RaisePropertyChanged("FilteredSectionList")
            End If
        End Set
    End Property
#End Region
#Region "Category"
    Public ReadOnly Property CategoryLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Category", "Category")
        End Get
    End Property
    Dim m_CategoryChecked As Boolean
    Public Property CategoryChecked As Boolean
        Get
            Return m_CategoryChecked
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_CategoryChecked, value) Then
                RaisePropertyChanged("CategoryChecked")
                ' Checking picks the first category of the selected library, ordered by name.
                If value Then
                    SelectedCategory = FilteredCategoryList.FirstOrDefault
                Else
                    SelectedCategory = Nothing
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property CategoryVisible As Boolean
        Get
            ' A category choice is offered only after a library is checked and that library has at
            ' least one category.
            Return FilteredCategoryList.Count <> 0 AndAlso LibraryChecked
        End Get
    End Property
    Dim m_SelectedCategory As KeyValuePair(Of String, String)

    Public Property SelectedCategory As KeyValuePair(Of String, String)
        Get
            Return m_SelectedCategory
        End Get
        Set(value As KeyValuePair(Of String, String))
            If Me.ChangePropertyValue(m_SelectedCategory, value) Then
                RaisePropertyChanged("SelectedCategory")
                ' A new category invalidates the section choice but leaves the library selection
                ' as it is.
                SectionChecked = False
                FilterChanged()
            End If
        End Set
    End Property

    Dim m_CategoryList As List(Of KeyValuePair(Of String, String))
    Public Property CategoryList As List(Of KeyValuePair(Of String, String))
        Get
            Return m_CategoryList
        End Get
        Set(value As List(Of KeyValuePair(Of String, String)))
            If Me.ChangePropertyValue(m_CategoryList, value) Then
                RaisePropertyChanged("CategoryList")
                RaisePropertyChanged("FilteredCategoryList")
            End If
        End Set
    End Property
    Public ReadOnly Property FilteredCategoryList As List(Of KeyValuePair(Of String, String))
        Get
            If CategoryList Is Nothing Then Return Nothing
            ' Categories are keyed by library name, so only those whose Key equals the selected
            ' library's Value are offered. With SelectedLibrary ("", "Legal"), the pair ("Legal",
            ' "Contracts") matches.
            Return CategoryList.Where(Function(x) x.Key = SelectedLibrary.Value).OrderBy(Function(x) x.Value).ToList()
        End Get
    End Property
#End Region
#Region "Sections"
    Public ReadOnly Property SectionLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Section", "Section")
        End Get
    End Property

    Dim m_SectionChecked As Boolean
    Public Property SectionChecked As Boolean
        Get
            Return m_SectionChecked
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_SectionChecked, value) Then
                RaisePropertyChanged("SectionChecked")
                If value Then
                    SelectedSection = FilteredSectionList.FirstOrDefault
                Else
                    SelectedSection = Nothing
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property SectionVisible As Boolean
        Get
            ' Sections need the whole chain: a checked library that has categories, a checked
            ' category, and at least one section under that category.
            Return FilteredSectionList.Count <> 0 AndAlso CategoryVisible AndAlso CategoryChecked
        End Get
    End Property

    Dim m_SelectedSection As KeyValuePair(Of String, String)
    Public Property SelectedSection As KeyValuePair(Of String, String)
        Get
            Return m_SelectedSection
        End Get
        Set(value As KeyValuePair(Of String, String))
            If Me.ChangePropertyValue(m_SelectedSection, value) Then
                RaisePropertyChanged("SelectedSection")
                FilterChanged()
            End If
        End Set
    End Property

    Dim m_SectionList As List(Of KeyValuePair(Of String, String))
    Public Property SectionList As List(Of KeyValuePair(Of String, String))
        Get
            Return m_SectionList
        End Get
        Set(value As List(Of KeyValuePair(Of String, String)))
            If Me.ChangePropertyValue(m_SectionList, value) Then
                RaisePropertyChanged("SectionList")
                RaisePropertyChanged("FilteredSectionList")
            End If
        End Set
    End Property

    Public ReadOnly Property FilteredSectionList As List(Of KeyValuePair(Of String, String))
        Get
            If SectionList Is Nothing Then Return Nothing
            ' Section keys join library and category with a pipe. The selected category's Key (its
            ' library) and Value rebuild that key, so ("Legal", "Contracts") matches sections
            ' keyed "Legal|Contracts".
            Return SectionList.Where(Function(x) x.Key = SelectedCategory.Key & "|" & SelectedCategory.Value).OrderBy(Function(x) x.Value).ToList()
        End Get
    End Property


#End Region
    ''' <summary>
    ''' Raises notifications only, so bindings read the computed visibility flags and filtered lists
    ''' again; no state changes.
    ''' </summary>
    Private Sub RefreshFilters()
        RaisePropertyChanged("LibraryVisible")
        RaisePropertyChanged("CategoryVisible")
        RaisePropertyChanged("SectionVisible")
        RaisePropertyChanged("FilteredLibraryList")
        RaisePropertyChanged("FilteredCategoryList")
        RaisePropertyChanged("FilteredSectionList")
    End Sub
#End Region
    ''' <summary>
    ''' Preloads an instance of the lookup list if needed (not loaded and ShowAsNewBut)
    ''' </summary>
    Public Overrides Async Function InitialLoadLookupItemsAsync() As Task(Of ServerReplyContext)

        ' The base load runs first so that VMLK is populated before the option lists are derived
        ' from it.
        Dim il = Await MyBase.InitialLoadLookupItemsAsync

        For Each item In VMLK
            ' Each item adds at most one pair per level, and Exists skips pairs that are already
            ' present. An item in Legal/Contracts/NDA adds ("", "Legal"), ("Legal", "Contracts")
            ' and ("Legal|Contracts", "NDA"). The lists are changed in place, so their setters do
            ' not fire and RefreshFilters announces the change instead.
            If LibraryList.Exists(Function(x) x.Value = item.Library) = False Then LibraryList.Add(New KeyValuePair(Of String, String)("", item.Library))
            If CategoryList.Exists(Function(x) x.Key = item.Library AndAlso x.Value = item.Category) = False Then CategoryList.Add(New KeyValuePair(Of String, String)(item.Library, item.Category))
            If SectionList.Exists(Function(x) x.Key = item.Library & "|" & item.Category AndAlso x.Value = item.Section) = False Then SectionList.Add(New KeyValuePair(Of String, String)(item.Library & "|" & item.Category, item.Section))
        Next
        RefreshFilters()

        Return il

    End Function

    Public Overrides Sub ShowFilterChanged()
        ' Re-announces only VMFilteredLK and leaves the option lists and visibility flags alone,
        ' unlike FilterChanged.
        RaisePropertyChanged("VMFilteredLK")
    End Sub
    Public Overrides Sub FilterChanged()
        RefreshFilters()
        RaisePropertyChanged("VMFilteredLK")
    End Sub

    Public Overrides Function GetFilteredLKList() As IEnumerable(Of LKBaseViewModel)
        ' While ShowAdditionalFilterOff is False the base filtering is used; only when it is True
        ' do the library, category and section choices apply.
        If Not ShowAdditionalFilterOff Then Return MyBase.GetFilteredLKList()
        ' Each level is ignored while its box is unchecked. The title match here is a
        ' case-sensitive prefix match, unlike the fallback in VMFilteredLK, and an empty LKFilter
        ' matches every title.
        Dim Filtered = VMLK.Where(Function(x) (LibraryChecked = False OrElse x.Library = SelectedLibrary.Value) AndAlso (CategoryChecked = False OrElse x.Category = SelectedCategory.Value) AndAlso (SectionChecked = False OrElse x.Section = SelectedSection.Value) AndAlso (LKFilter = "" OrElse x.Title.StartsWith(LKFilter)))
        ' Items are ordered by library, then category, section and title, and that is the order
        ' from which VMFilteredLK takes its capped count.
        Return Filtered.OrderBy(Function(x) x.Library).ThenBy(Function(x) x.Category).ThenBy(Function(x) x.Section).ThenBy(Function(x) x.Title)

    End Function
    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "") As Task(Of ServerReplyContext)
        Dim b = Await New DataProxy.LibraryItemProxy().LibraryItemLookupAsync(Predicate)

        With b
            ' A failed reply still leaves VMLK as an empty collection rather than Nothing, so
            ' later queries have a list to work on. Each assignment goes through the VMLK setter,
            ' and the reply is returned either way so the caller can check Success.
            If Not .Success Then
                VMLK = New System.Collections.ObjectModel.ObservableCollection(Of LKLibraryItemViewModel)()
            Else
                VMLK = New System.Collections.ObjectModel.ObservableCollection(Of LKLibraryItemViewModel)()
                For Each m In b.ModelList
                    ' Each view model wraps one model from the reply and is given this collection
                    ' as ParentCollection.
                    VMLK.Add(New LKLibraryItemViewModel With {.LKLibraryItemModel = m, .ParentCollection = Me})
                Next
            End If

            ' With AutoSelect on, index -1 reselects the item matching the current model, if it is
            ' still in the filtered view.
            If AutoSelect AndAlso VMLK.Count > 0 Then Await SetSelectedAsync(-1)
            RaisePropertyChanged("VMFilteredLK")
            Return b
        End With

    End Function

    Public Overrides Async Function SetSelectedAsync(Index As Integer) As Task

        If Index = -1 Then
            ' When CurrentLKModel is Nothing the comparison yields Nothing, which If turns into
            ' False, so nothing matches and Nothing is passed on. Items hidden by the filter or by
            ' the cap are also not found.
            Await SetCurrentLKViewModelAsync(VMFilteredLK.Where(Function(x) If(x.LKLibraryItemModel.ID = CurrentLKModel?.ID, False)).FirstOrDefault)
        Else
            ' Index is a position in the filtered, capped sequence, not in VMLK.
            Await SetCurrentLKViewModelAsync(VMFilteredLK(Index))
        End If

    End Function
End Class
