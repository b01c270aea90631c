' Holds a list of report technique level view models and moves them between the UI and the server
' through ReportTechniqueLevelProxy. Lists come in as full models (GetItemAsync, GetListAsync and
' the GetItemsBy methods, via LoadListAsync) or as lightweight lookup models (the GetLookup
' methods), and each item is handed this collection as its owner. UpdateListAsync saves pending
' changes in one batch, pushes sync lists and runs the user-code hooks. Report level lookups come
' from the parent view model when this is a dependency collection, and are fetched by
' LoadLookupsAsync otherwise.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ReportTechniqueLevelViewModelCollection
    Inherits ListBaseViewModelCollection(Of ReportTechniqueLevelViewModel)

    ''' <summary>
    ''' Registers the root before the flags are set and before InitialiseViewModel runs, so
    ''' initialisation sees the root, the parent and the dependency mode. Dependency mode is the
    ''' default, which makes lookups come from the parent.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        Call SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel

        ComplexViewModel = False
        InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Each column label first asks UserGetLabelDsc for a user override; only if that returns False
    ''' does it fall back to the language string, whose second argument is the English default.
    ''' </summary>
    Public ReadOnly Property ReportLevel_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If UserGetLabelDsc("ReportLevel", LabelValue) = False Then
                LabelValue = XperiosLanguage.GetLanguageString("ReportLevel", "Report Level")
            End If
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property ReportTechnique_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If UserGetLabelDsc("ReportTechnique", LabelValue) = False Then
                LabelValue = XperiosLanguage.GetLanguageString("ReportTechnique", "Report Technique")
            End If
            Return LabelValue
        End Get
    End Property
    Public ReadOnly Property ReportTechniqueLevel_ColLabel As String
        Get
            Dim LabelValue As String = ""
            If UserGetLabelDsc("ReportTechniqueLevel", LabelValue) = False Then
                LabelValue = XperiosLanguage.GetLanguageString("ReportTechniqueLevel", "Report Technique Level")
            End If
            Return LabelValue
        End Get
    End Property
    ''' <summary>
    ''' Adds one stage to the root's UpdateStages when at least one item has an added, modified or
    ''' deleted model, however many items that is. UpdateListAsync adds one to UpdateProgress when
    ''' it actually sends a batch, so stages and progress can be compared.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                With RootViewModel
                    .UpdateStages += 1
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' In dependency mode the getter reads the parent's ReportLevelLK by name and ignores the
    ''' field. The setter always writes the field, so a value set in that mode is not seen until the
    ''' flag is False.
    ''' </summary>
    Public Property ReportLevelLK As List(Of LKReportLevelViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKReportLevelViewModel))("ReportLevelLK")
            End If
            Return m_ReportLevelLK
        End Get
        Set(value As List(Of LKReportLevelViewModel))
            m_ReportLevelLK = value
        End Set
    End Property
    ''' <summary>
    ''' Dependency collections take the parent's already filtered list. Otherwise the full list is
    ''' filtered here, and is Nothing until LoadLookupsAsync has filled ReportLevelLK.
    ''' </summary>
    Public ReadOnly Property AvailableReportLevelLK As List(Of LKReportLevelViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKReportLevelViewModel))("AvailableReportLevelLK")
            Else
                Return FilterLookup("ReportLevel", ReportLevelLK)
            End If
        End Get
    End Property
    Private m_ReportLevelLK As List(Of LKReportLevelViewModel)

    ''' <summary>
    ''' For "ReportLevel", archived entries are dropped and the rest are sorted by Position; for
    ''' example, entries with positions 3, 1 and archived 2 give the order 1, 3. Any other name
    ''' falls through to the base filter.
    ''' </summary>
    Public Overrides Function FilterLookup(Of T As ILKBaseViewModel)(LKName As String, LKList As List(Of T)) As List(Of T)
        Select Case LKName
            Case "ReportLevel"
                Return LKList.Where(Function(x As ILKReportLevelViewModel) x.Archive = False).OrderBy(Function(x As ILKReportLevelViewModel) x.Position).ToList
            Case Else
                Return MyBase.FilterLookup(LKName, LKList)
        End Select
    End Function
    ''' <summary>
    ''' Items marked Deleted stay in VmList until UpdateListAsync accepts the changes, so this view
    ''' hides them. It sorts by the report level's position.
    ''' </summary>
    Public Overrides Function GetFilteredList() As IEnumerable(Of ReportTechniqueLevelViewModel)
        Return VmList.Where(Function(x) x.ObjectState <> ObjectStateEnum.Deleted).OrderBy(Function(x) x.ReportLevel_Position)
    End Function

    ''' <summary>
    ''' With ClearList True the list is emptied before the call, so a failed reply leaves it empty.
    ''' With False, existing items are kept and lookup rows whose ReportTechniqueLevel ID is already
    ''' present are skipped.
    ''' </summary>
    Public Async Function GetLookupByReportTechniqueAsync(ReportTechnique As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Call Me.VmList.Clear()
        End If
        Using proxy As New ReportTechniqueLevelProxy(UseMaster)
            Dim srvReply As ServerLKModelListReplyContext(Of LKReportTechniqueLevelModel) = Await proxy.ReportTechniqueLevelLookupByReportTechniqueAsync(ReportTechnique)
            If srvReply.Success() = False Then
                Return srvReply.ToServerReplyContext
            End If
            For Each Item As LKReportTechniqueLevelModel In srvReply.ModelList
                If ClearList = False Then
                    If VmList.Any(Function(x) x.ReportTechniqueLevel = Item.ReportTechniqueLevel) Then
                        Continue For
                    End If
                End If
                ' No explicit Add follows; the item gets this collection as its owner and only the
                ' lookup view model, with no full model.
                Dim NewViewModel As New ReportTechniqueLevelViewModel(Me, True, Nothing, New LKReportTechniqueLevelViewModel With {
                                                                        .LKReportTechniqueLevelModel = Item
                                                                       })
                Await NewViewModel.InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' The list is cleared and refilled only when the reply succeeds and carries a model; a failure
    ''' or empty reply leaves the current items untouched. The raw reply is returned either way.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim proxy As New ReportTechniqueLevelProxy(UseMaster)
        Dim srvReply As ServerModelReplyContext(Of ReportTechniqueLevelModel) = Await proxy.GetReportTechniqueLevelModelAsync(ID)
        If srvReply.Success() = True AndAlso srvReply.Model IsNot Nothing Then
            Call Me.VmList.Clear()
            Dim NewViewModel As New ReportTechniqueLevelViewModel(Me, True, srvReply.Model)
            Await NewViewModel.InitialiseDataloadAsync()
            If Me.IsDependancyViewModel = False Then
                LookupsLoaded = Await Me.LoadLookupsAsync()
            End If
            Call RaisePropertyChanged("VmList")
            Call RaisePropertyChanged("VmFilteredList")
        End If
        Return srvReply
    End Function

    ''' <summary>
    ''' Offset = 0 is passed as ClearList, so the first page replaces the list and later pages
    ''' append. For example, Offset 0 with Take 50 replaces; Offset 50 with Take 50 adds the next
    ''' 50.
    ''' </summary>
    Public Overloads Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Dim srvReply As ServerModelListReplyContext(Of ReportTechniqueLevelModel)
        Using proxy As New ReportTechniqueLevelProxy(UseMaster)
            srvReply = Await proxy.GetReportTechniqueLevelModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            Await Me.LoadListAsync(srvReply, Offset = 0)
            Return srvReply.ToServerReplyContext
        End Using
    End Function
    ''' <summary>
    ''' ClearList defaults to False here, so results are appended to what is already loaded. Lookups
    ''' are loaded only when this collection is not a dependency, which otherwise relies on the
    ''' parent.
    ''' </summary>
    Public Async Function GetItemsByReportLevelAsync(ReportLevel As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportTechniqueLevelModel))
        Dim srvReply As ServerModelListReplyContext(Of ReportTechniqueLevelModel)
        Dim proxy As New ReportTechniqueLevelProxy(UseMaster)
        srvReply = Await proxy.GetReportTechniqueLevelModelListByReportLevelAsync(ReportLevel)
        Await Me.LoadListAsync(srvReply, ClearList)
        If Me.IsDependancyViewModel = False Then
            LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Return srvReply
    End Function

    ''' <summary>
    ''' Same flow as GetItemsByReportLevelAsync, filtered by report technique instead of report
    ''' level.
    ''' </summary>
    Public Async Function GetItemsByReportTechniqueAsync(ReportTechnique As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ReportTechniqueLevelModel))
        Dim srvReply As ServerModelListReplyContext(Of ReportTechniqueLevelModel)
        Dim proxy As New ReportTechniqueLevelProxy(UseMaster)
        srvReply = Await proxy.GetReportTechniqueLevelModelListByReportTechniqueAsync(ReportTechnique)
        Await Me.LoadListAsync(srvReply, ClearList)
        If Me.IsDependancyViewModel = False Then
            LookupsLoaded = Await Me.LoadLookupsAsync()
        End If
        Return srvReply
    End Function


    ''' <summary>
    ''' A failed reply changes nothing: the list is not cleared and no change notifications are
    ''' raised. On success, VmList and VmFilteredList are both announced so bound views refresh.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of ReportTechniqueLevelModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success() = True Then
            If ClearList = True Then
                Call Me.VmList.Clear()
            End If
            For Each Item As ReportTechniqueLevelModel In ServerReply.ModelList
                Dim NewViewModel As New ReportTechniqueLevelViewModel(Me, True, Item, Nothing)
                Await NewViewModel.InitialiseDataloadAsync()
            Next
            Call RaisePropertyChanged("VmList")
            Call RaisePropertyChanged("VmFilteredList")
        End If
    End Function
    ''' <summary>
    ''' Merges models supplied by a parent by matching ReportTechniqueLevel IDs: a matching item
    ''' gets the new model, otherwise a new item is created. Either way its data load and linked
    ''' tables are refreshed. Items not in ItemList are neither removed nor announced.
    ''' </summary>
    Public Overloads Async Function LoadDependantListAsync(ItemList As List(Of ReportTechniqueLevelModel)) As Task
        For Each Item As ReportTechniqueLevelModel In ItemList
            Dim DepItemVm As ReportTechniqueLevelViewModel = Me.VmList.Where(Function(x) x.ReportTechniqueLevel = Item.ReportTechniqueLevel).FirstOrDefault
            If DepItemVm Is Nothing Then
                DepItemVm = New ReportTechniqueLevelViewModel(Me, True, Item, Nothing)
            Else
                DepItemVm.ItemModel = Item
            End If
            Await DepItemVm.InitialiseDataloadAsync()
            Await DepItemVm.GetLinkedTablesAsync()
        Next

    End Function
    ''' <summary>
    ''' Save order: pre-process hooks on every item, before-update hooks on items needing update,
    ''' one batch update, a lookup refresh, sync lists, after-update hooks, post-process hooks, then
    ''' accepting changes. Any failed step returns at once without accepting, so object states stay
    ''' pending and a retry resends them.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

        Dim srvReply As New ServerReplyContext
        Dim DelList As New List(Of Guid)

        Dim proxy As New ReportTechniqueLevelProxy(UseMaster)

        Dim AddModList As New List(Of ReportTechniqueLevelModel)

        For Each Item As ReportTechniqueLevelViewModel In Me.VmList
            srvReply = Await Item.BeforeUpdateProcessUserCodeAsync()
            If srvReply.Success = False Then
                Return srvReply
            End If
        Next
        ' Only items whose model passes IsUpdateRequired for the requested action (all states by
        ' default) get the before-update hook, and the same filter picks the models sent next.
        For Each Item As ReportTechniqueLevelViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            srvReply = Await Item.BeforeUpdateUserCodeAsync()
            If srvReply.Success = False Then
                Return srvReply
            End If
        Next

        ' Only items whose model needs an update are sent. When none do, the whole server block is
        ' skipped, and UpdateProgress is not incremented.
        Dim UpdateModelList As List(Of ReportTechniqueLevelModel) = Me.VmList.Where(Function(ReportTechniqueLevelViewModel) ReportTechniqueLevelViewModel.ItemModelBase IsNot Nothing AndAlso ReportTechniqueLevelViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ReportTechniqueLevelViewModel) ReportTechniqueLevelViewModel.ItemModel).ToList
        If UpdateModelList.Count > 0 Then
            srvReply = Await proxy.UpdateReportTechniqueLevelModelListAsync(UpdateModelList)
            If srvReply.Success = False Then
                Return srvReply
            End If

            'Need to load lookup items if no link loaded.
            If srvReply.Success() = True Then
                ' After the save, each added or modified item's lookup model is refetched from the
                ' server, so display fields built on the server match the stored row. A lookup
                ' item is replaced only when the item already has one and the reply carries a
                ' model.
                For Each Item As ReportTechniqueLevelViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    Dim LKReply As ServerLKModelReplyContext(Of LKReportTechniqueLevelModel) = Await proxy.ReportTechniqueLevelLookupItemAsync(Item.ReportTechniqueLevel)
                    If LKReply.Success AndAlso Item.LKReportTechniqueLevelViewModel IsNot Nothing AndAlso LKReply.Model IsNot Nothing Then Item.LKReportTechniqueLevelViewModel.LKReportTechniqueLevelModel = LKReply.Model
                Next
            Else
                Return srvReply
            End If

            'Update depending lists;
            For Each ReportTechniqueLevel As ReportTechniqueLevelViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                If ReportTechniqueLevel.LKReportTechniqueLevelViewModel IsNot Nothing AndAlso ReportTechniqueLevel.LKReportTechniqueLevelViewModel.ModifyProperties Then
                    If ReportTechniqueLevel.ItemModel.IsAddedOrModified Then 'Added or modified;
                        ' The sync copy carries only the three IDs: the link row and the technique
                        ' and level it joins.
                        Dim TmpModel As New ReportTechniqueLevelModel With {
                            .ReportTechniqueLevel = ReportTechniqueLevel.ReportTechniqueLevel,
                            .ReportTechnique = ReportTechniqueLevel.ReportTechnique,
                            .ReportLevel = ReportTechniqueLevel.ReportLevel
                        }
                        AddModList.Add(TmpModel)
                    ElseIf ReportTechniqueLevel.ItemModelBase.IsDeleted Then 'Deleted;
                        DelList.Add(ReportTechniqueLevel.ReportTechniqueLevel)
                    End If
                End If
            Next

            If AddModList.Count > 0 Then
                ' Added or modified rows go to the sync endpoint first, then deleted IDs. A
                ' failure in the first stops the second from being sent.
                srvReply = Await proxy.UpdateReportTechniqueLevelListToSyncAsync(True, AddModList)
                If srvReply.Success = False Then
                    Return srvReply
                End If
            End If
            If DelList.Count > 0 Then
                srvReply = Await proxy.DeleteReportTechniqueLevelListToSyncAsync(True, DelList)
                If srvReply.Success = False Then
                    Return srvReply
                End If
            End If

            ' After-update hooks run only for items the save reported as added, modified or
            ' deleted.
            For Each Item As ReportTechniqueLevelViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                srvReply = Await Item.AfterUpdateUserCodeAsync
                If srvReply.Success = False Then
                    Return srvReply
                End If
            Next
            'Update Progress;
            If Me.RootViewModel IsNot Nothing Then
                With Me.RootViewModel
                    .UpdateProgress += 1
                End With
            End If
        End If

        ' Post-process hooks run on every item, even when nothing was sent. On failure only that
        ' item's Modified flag is cleared before returning.
        For Each Item As ReportTechniqueLevelViewModel In Me.VmList
            srvReply = Await Item.AfterUpdateProcessUserCodeAsync
            If srvReply.Success = False Then
                Item.Modified = False
                Return srvReply
            End If
        Next

        'Need to accept changes before exit;
        For Each Item As ReportTechniqueLevelViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            Item.ItemModel.AcceptAllChanges()
            If Item.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                Call Me.VmList.Remove(Item)
            End If
        Next
        ' Returns the last reply set. With an empty list this is the ServerReplyContext created at
        ' the start.
        Return srvReply
    End Function

    ''' <summary>
    ''' Runs once per collection because of LookupsLoaded. A dependency collection just marks itself
    ''' loaded and uses the parent's lists. It always returns True, even when the server call fails.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If LookupsLoaded = False Then
            If Me.IsDependancyViewModel = False Then
                Dim proxy As New ReportLevelProxy(UseMaster)
                Dim srvReply As ServerLKModelListReplyContext(Of LKReportLevelModel) = Await proxy.ReportLevelLookupAsync()
                Dim VmList As New List(Of LKReportLevelViewModel)
                If srvReply.Success = True Then
                    For Each Item As LKReportLevelModel In srvReply.ModelList
                        VmList.Add(New LKReportLevelViewModel With {.LKReportLevelModel = Item})
                    Next
                    ReportLevelLK = VmList
                Else
                    ' On failure an empty list is stored rather than Nothing, so
                    ' AvailableReportLevelLK can still be filtered.
                    ReportLevelLK = New List(Of LKReportLevelViewModel)
                End If
                ' Announces the filtered list and the display name that depends on it, so bound
                ' controls re-read them after the lookup arrives.
                Call RaisePropertyChanged("AvailableReportLevelLK")
                Call RaisePropertyChanged("ReportLevel_DisplayName")
            End If
            LookupsLoaded = True
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds a lookup-only item from the server reply and makes it the current list item without
    ''' clearing the list. On failure the server's error context is copied into the returned reply
    ''' and ReplyObject stays unset.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of ReportTechniqueLevelViewModel))
        Dim LkReply As New ServerObjectReplyContext(Of ReportTechniqueLevelViewModel)
        Using proxy As New ReportTechniqueLevelProxy(UseMaster)
            Dim srvReply As ServerLKModelReplyContext(Of LKReportTechniqueLevelModel) = Await proxy.ReportTechniqueLevelLookupItemAsync(ID)
            If srvReply.Success() = True Then
                Dim NewItem As New ReportTechniqueLevelViewModel(Me, True, Nothing, New LKReportTechniqueLevelViewModel With {.LKReportTechniqueLevelModel = srvReply.Model})
                Await NewItem.InitialiseDataloadAsync()
                LkReply.ReplyObject = NewItem
                Await Me.SetCurrentListItemAsync(NewItem)
            Else
                LkReply.SetError(srvReply.ErrorContext)
            End If
        End Using
        Return LkReply
    End Function

    ''' <summary>
    ''' The predicate is passed to the server as given. Unlike the GetLookupBy methods, ClearList
    ''' False does not skip items already present, so repeated calls can add the same row twice.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList = True Then
            Call Me.VmList.Clear()
        End If
        Using proxy As New ReportTechniqueLevelProxy(UseMaster)
            Dim srvReply As ServerLKModelListReplyContext(Of LKReportTechniqueLevelModel) = Await proxy.ReportTechniqueLevelLookupAsync(Predicate)
            If srvReply.Success() = False Then
                Return srvReply.ToServerReplyContext
            End If
            For Each Item As LKReportTechniqueLevelModel In srvReply.ModelList
                Dim NewViewModel As New ReportTechniqueLevelViewModel(Me, True, Nothing, New LKReportTechniqueLevelViewModel With {.LKReportTechniqueLevelModel = Item})
                Await NewViewModel.InitialiseDataloadAsync()
            Next
        End Using
        ' Refreshes the collection view while keeping the current record where it was.
        Call RefreshCollectionList(SetCurrentRecordEnum.Persist)
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Mirrors GetLookupByReportTechniqueAsync, filtered by report level: clear first when asked,
    ''' and skip IDs already loaded when appending.
    ''' </summary>
    Public Async Function GetLookupByReportLevelAsync(ReportLevel As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Call Me.VmList.Clear()
        End If
        Using proxy As New ReportTechniqueLevelProxy(UseMaster)
            Dim srvReply As ServerLKModelListReplyContext(Of LKReportTechniqueLevelModel) = Await proxy.ReportTechniqueLevelLookupByReportLevelAsync(ReportLevel)
            If srvReply.Success() = False Then
                Return srvReply.ToServerReplyContext
            End If
            For Each Item As LKReportTechniqueLevelModel In srvReply.ModelList
                If ClearList = False Then
                    If VmList.Any(Function(x) x.ReportTechniqueLevel = Item.ReportTechniqueLevel) Then
                        Continue For
                    End If
                End If
                Dim NewViewModel As New ReportTechniqueLevelViewModel(Me, True, Nothing, New LKReportTechniqueLevelViewModel With {
                                                                        .LKReportTechniqueLevelModel = Item
                                                                       })
                Await NewViewModel.InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext
    End Function

End Class
