' Wraps school-category lookup models from a proxy in view models, keeps them in an observable
' collection, and exposes a filtered, capped list for lookup controls. LoadLookupItemsAsync
' fetches the models, builds one LKSchoolCategoryViewModel per model with ParentCollection
' pointing back to the collection, replaces vmLK, announces vmFilteredLK and picks a default
' selection. Filtering either uses the GetFilteredLKList result or matches LKFilter as a prefix of
' SchoolCategoryDsc. Unless EnsembleViewModel.IncludeArchive is set, archived rows are dropped,
' and the result is capped at LookupTakeNo. Each item reads its values from the wrapped model and
' resolves labels and visibility through user-level overrides.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Tortenix.DataProxy
Imports Tortenix.Core.ViewModels
Public Class LKSchoolCategoryViewModelCollection
    Inherits LKBaseViewModelCollection

    ''' <summary>
    ''' Computed on every read from vmLK, so it yields Nothing when vmLK is unset or when any step
    ''' throws. For example, with LookupTakeNo at 10, IncludeArchive off and LKFilter "pr", it
    ''' returns the first 10 unarchived items whose description starts with "pr" in any letter case.
    ''' </summary>
    Public ReadOnly Property vmFilteredLK As IEnumerable(Of LKSchoolCategoryViewModel)
        Get
            If vmLK Is Nothing Then Return Nothing
            Try
                ' If the GetFilteredLKList result is not this item type, CType throws, and the
                ' Catch turns the whole property into Nothing.
                Dim vm As IEnumerable(Of LKSchoolCategoryViewModel) = CType(GetFilteredLKList(), IEnumerable(Of LKSchoolCategoryViewModel))

                If vm IsNot Nothing Then
                    If ViewModels.EnsembleViewModel.IncludeArchive Then
                        ' This branch returns a lazy query with no ToList, so the filter and cap
                        ' run again each time a caller enumerates it.
                        Return vm.Take(ViewModels.EnsembleViewModel.LookupTakeNo)
                    Else
                        Return vm.Where(Function(x) x.Archive = False) _
                                .Take(ViewModels.EnsembleViewModel.LookupTakeNo)
                    End If
                Else
                    If ViewModels.EnsembleViewModel.IncludeArchive Then
                        ' Lower-casing both sides makes the prefix match case-insensitive. A
                        ' description that reads as Nothing would throw here, and the Catch below
                        ' absorbs it.
                        Return vmLK _
                            .Where(Function(x) x.SchoolCategoryDsc.ToLower.StartsWith(LKFilter.ToLower)) _
                            .Take(ViewModels.EnsembleViewModel.LookupTakeNo).ToList()
                    Else
                        Return vmLK _
                            .Where(Function(x) (x.SchoolCategoryDsc.ToLower.StartsWith(LKFilter.ToLower)) AndAlso (x.Archive = False)) _
                            .Take(ViewModels.EnsembleViewModel.LookupTakeNo).ToList()
                    End If
                End If
            Catch ex As Exception
                Return Nothing
            End Try

        End Get
    End Property

    Public Property vmLK As Collections.ObjectModel.ObservableCollection(Of LKSchoolCategoryViewModel)
        Get
            Return m_vmLK
        End Get
        Set(ByVal value As Collections.ObjectModel.ObservableCollection(Of LKSchoolCategoryViewModel))
            ' The handler on the old collection is removed before the swap, so a replaced
            ' collection stops raising ListChanged into this object.
            If m_vmLK IsNot Nothing Then
                RemoveHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If

            m_vmLK = value

            If m_vmLK IsNot Nothing Then
                AddHandler m_vmLK.CollectionChanged, AddressOf ListChanged
            End If
            ' Only vmLK is announced here. Callers that change the list must also raise
            ' vmFilteredLK, as LoadLookupItemsAsync does.
            RaisePropertyChanged("vmLK")
        End Set
    End Property
    Private m_vmLK As Collections.ObjectModel.ObservableCollection(Of LKSchoolCategoryViewModel)

    Private Sub ListChanged(sender As Object, e As EventArgs)
    End Sub


    Sub SetSelected(Index As Integer)
        ' An index of -1 picks the first shown, unarchived item in the current filtered list, or
        ' Nothing if there is none. Any other index is positional within that same filtered list,
        ' not within vmLK.
        If Index = -1 Then
            Me.CurrentLKModel = vmFilteredLK.Where(Function(r) r.ShowItem = True And r.Archive = False) _
                                            .FirstOrDefault
        Else
            CurrentLKModel = vmFilteredLK(Index)
        End If

    End Sub

    Public Overrides Sub RefreshModifiedItem(ID As Guid)
        If vmLK Is Nothing Then Return
        ' Looks the item up by ID in the full list, so it is found even when the current filter
        ' hides it.
        Dim R As LKSchoolCategoryViewModel = vmLK.Where(Function(LK) LK.ID = ID) _
                .FirstOrDefault

        If R IsNot Nothing Then R.LookupChanged("")
    End Sub

    Public Overrides Async Function LoadLookupItemsAsync(Optional Predicate As String = "", Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim AddressProxy As New SchoolCategoryProxy
        Dim reply = Await AddressProxy.SchoolCategoryLookupAsync(Predicate, UseMaster)
        ' A failed lookup still replaces the list with an empty collection, so earlier items
        ' disappear, and the failed reply is still returned for the caller to inspect.
        If reply.Success = False Then
            vmLK = New Collections.ObjectModel.ObservableCollection(Of LKSchoolCategoryViewModel)
        Else
            vmLK = New Collections.ObjectModel.ObservableCollection(Of LKSchoolCategoryViewModel)

            For Each LK In reply.ModelList

                Dim vmAC As New LKSchoolCategoryViewModel
                vmAC.LKSchoolCategoryModel = LK
                ' Gives each item a back-reference to the collection that owns it.
                vmAC.ParentCollection = Me
                vmLK.Add(vmAC)

            Next
        End If

        ' vmFilteredLK is derived from vmLK, so bindings to it must be told to re-read once the
        ' new list is in place.
        RaisePropertyChanged("vmFilteredLK")
        ' A default selection is made only when items exist, which keeps SetSelected(-1) from
        ' running on an empty result.
        If vmLK.Count > 0 Then SetSelected(-1)

        Return reply
    End Function


End Class

Public Class LKSchoolCategoryViewModel
    Inherits LKBaseViewModel
    Implements ILKSchoolCategoryViewModel

    ''' <summary>
    ''' Every data property below reads through this model and falls back to a placeholder when it
    ''' is Nothing.
    ''' </summary>
    Public Property LKSchoolCategoryModel As LKSchoolCategoryModel Implements ILKSchoolCategoryViewModel.LKSchoolCategoryModel

    Public Overrides ReadOnly Property ID As Guid
        Get
            ' In design mode, or before a model is assigned, a constant Guid is returned instead
            ' of touching the model.
            If Bootstrapper.isDesignMode OrElse LKSchoolCategoryModel Is Nothing Then Return Guid.Parse("00000000-0000-0000-0000-000000000000")
            Return LKSchoolCategoryModel.ID
        End Get
    End Property
    'SchoolCategory
    Public ReadOnly Property SchoolCategory_Label As String
        Get
            Dim strLabel As String = ""
            ' UserGetLabelDsc fills strLabel by reference when a user label exists. Otherwise the
            ' language string is used, with the literal text as its default.
            If UserGetLabelDsc("SchoolCategory", strLabel) = False Then strLabel = Language.GetLanguageString("SchoolCategory", "School Category")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property SchoolCategory_Visible As Boolean
        Get
            ' Show and Auto both map to visible, while Hidden and any unlisted value map to
            ' hidden.
            Select Case UserCodeCheckVisibility("SchoolCategory")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    'End SchoolCategory

    'SchoolCategoryDsc
    Public ReadOnly Property SchoolCategoryDsc As String Implements ILKSchoolCategoryViewModel.SchoolCategoryDsc
        Get
            If Bootstrapper.isDesignMode _
                    OrElse (LKSchoolCategoryModel Is Nothing) Then Return "(SchoolCategoryDsc Value)"
            Return LKSchoolCategoryModel.SchoolCategoryDsc
        End Get
    End Property
    Public ReadOnly Property SchoolCategoryDsc_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("SchoolCategoryDsc", strLabel) = False Then strLabel = Language.GetLanguageString("SchoolCategoryDsc", "School Category")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property SchoolCategoryDsc_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("SchoolCategoryDsc")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    ' Here Auto depends on the value itself: an empty description hides the field,
                    ' while "Primary" shows it.
                    If SchoolCategoryDsc = "" Then Return False
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property
    'End SchoolCategoryDsc


    Public Overrides ReadOnly Property Archive As Boolean
        Get
            ' With no model, the item counts as unarchived, so it passes the non-archive filters
            ' in the collection.
            If Bootstrapper.isDesignMode _
            OrElse (LKSchoolCategoryModel Is Nothing) Then Return False
            Return LKSchoolCategoryModel.Archive
        End Get
    End Property

    Public ReadOnly Property Archive_Label As String
        Get
            Dim strLabel As String = ""
            If UserGetLabelDsc("Archive", strLabel) = False Then strLabel = Language.GetLanguageString("Archive", "Archive")
            Return strLabel
        End Get
    End Property

    Public ReadOnly Property Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hidden
                    Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show
                    Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Auto
                    Return True
                Case Else
                    Return False
            End Select
        End Get
    End Property

    Public Overrides ReadOnly Property AbbrvDsc As String
        Get
            Dim strAbbrv As String = GetAbbrv()
            ' The fallback chains through DisplayName, which itself falls back to
            ' SchoolCategoryDsc when GetDisplayName returns an empty string.
            If strAbbrv = "" Then strAbbrv = Core.CoreFunctions.GetAbbreviation(Me.DisplayName)
            Return strAbbrv
        End Get
    End Property

    Public Overrides ReadOnly Property DisplayName As String
        Get
            Dim strDispName As String = GetDisplayName()
            If strDispName = "" Then strDispName = SchoolCategoryDsc
            Return strDispName
        End Get
    End Property
    ''' <summary>
    ''' Loads one item by ID with UseMaster set to False. On failure it returns the converted reply
    ''' and leaves the current model as it is. On success it swaps in the new model and returns a
    ''' fresh reply, without raising any property-change notification.
    ''' </summary>
    Public Overloads Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy As New SchoolCategoryProxy()

        Dim reply As ServerLKModelReplyContext(Of LKSchoolCategoryModel) = Await proxy.SchoolCategoryLookupItemAsync(ID, False)

        If reply.Success = False Then
            Return reply.ToServerReplyContext
        Else
            Me.LKSchoolCategoryModel = reply.Model
            Return New ServerReplyContext
        End If


    End Function

End Class
