' Manages a list of prospectus item language rows: it loads them through the
' ProspectusItemLanguageProxy, holds them in VmList and writes changes back. The GetLookup methods
' build items from lookup models, and the Get and GetItems methods build items from full models; a
' flag or the offset decides whether each call clears or appends. A collection built as a
' dependency reads its language lookups from its parent view model by property name, while a
' standalone one loads and keeps them itself. UpdateListAsync runs a fixed sequence: per-item
' hooks, a batch save, a lookup refresh, sync calls, more hooks and finally change acceptance. It
' stops at the first failing reply. Column labels prefer a user-defined label over the localized
' default.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class ProspectusItemLanguageViewModelCollection
    Inherits ListBaseViewModelCollection(Of ProspectusItemLanguageViewModel)

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so the collection reads its lookups from
    ''' ParentViewModel unless the caller passes False.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        MyBase.New()
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ' The root and parent must be set before InitialiseViewModel runs.
        ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#Region "Properties" 

    ''' <summary>
    ''' Each label property first asks UserGetLabelDsc for a user-defined label under the key. Only
    ''' when that returns False does it fall back to the localized string, with the literal as the
    ''' default text.
    ''' </summary>
    ReadOnly Property DescriptionDetail_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("DescriptionDetail", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("DescriptionDetail", "Description Detail")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property Language_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Language", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("Language", "Language")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property ProspectusItem_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("ProspectusItem", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("ProspectusItem", "Prospectus Item")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property ProspectusItemLanguage_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("ProspectusItemLanguage", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("ProspectusItemLanguage", "Prospectus Item Language")
            End If
            Return ReturnValue
        End Get
    End Property

    ReadOnly Property Title_ColLabel As String
        Get
            Dim ReturnValue As String = ""
            If Not UserGetLabelDsc("Title", ReturnValue) Then
                ReturnValue = XperiosLanguage.GetLanguageString("Title", "Title")
            End If
            Return ReturnValue
        End Get
    End Property

    ''' <summary>
    ''' Raises the root's stage count by one for the whole collection, not once per changed item.
    ''' For example, three modified rows still add only 1, and a list with no changes adds 0.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            If (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' The getter and setter use different sources in dependency mode. The getter reads the
    ''' parent's "LanguageLK" value, but the setter always writes the local field, and the getter
    ''' ignores that field while IsDependancyViewModel is True.
    ''' </summary>
    Property LanguageLK As List(Of Tortenix.Xperios.ViewModels.LKLanguageViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of Tortenix.Xperios.ViewModels.LKLanguageViewModel))("LanguageLK")
            Else
                Return m_LanguageLK
            End If
        End Get
        Set(value As List(Of Tortenix.Xperios.ViewModels.LKLanguageViewModel))
            m_LanguageLK = value
        End Set
    End Property


    ''' <summary>
    ''' A standalone collection derives its list by passing the full LanguageLK list to FilterLookup
    ''' for the "Language" column. A dependent one takes the parent's already-computed list.
    ''' </summary>
    ReadOnly Property AvailableLanguageLK As List(Of LKLanguageViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of Tortenix.Xperios.ViewModels.LKLanguageViewModel))("AvailableLanguageLK")
            Else
                Return Me.FilterLookup(Of LKLanguageViewModel)("Language", LanguageLK)
            End If
        End Get
    End Property

#End Region
#Region "Methods"

    ''' <summary>
    ''' On a failed lookup, the error context is copied into the reply and no item is created or
    ''' made current.
    ''' </summary>
    Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of ProspectusItemLanguageViewModel))
        Dim ServerReply As New ServerObjectReplyContext(Of ProspectusItemLanguageViewModel)
        Using DataLoad As New Tortenix.Xperios.DataProxy.ProspectusItemLanguageProxy(UseMaster)
            Dim LKReply = Await DataLoad.ProspectusItemLanguageLookupItemAsync(ID)
            If Not LKReply.Success Then
                ServerReply.SetError(LKReply.ErrorContext)
                Return ServerReply
            End If

            Dim LKModel = LKReply.Model

            ' Passes Nothing as the full model and wraps the lookup model instead, so the item is
            ' backed only by lookup data.
            Dim NewItem = New ProspectusItemLanguageViewModel(Me, True, Nothing, New LKProspectusItemLanguageViewModel With {.LKProspectusItemLanguageModel = LKModel})
            Dim InitReply = Await NewItem.InitialiseDataloadAsync
            ServerReply.ReplyObject = NewItem
            ' The new item becomes the current list item only after its data load has finished.
            Await SetCurrentListItemAsync(NewItem)
        End Using

        Return ServerReply
    End Function


    ''' <summary>
    ''' With ClearList True, the list is emptied before the fetch, so a failed fetch leaves it empty
    ''' rather than unchanged.
    ''' </summary>
    Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()
        Using DataLoad As New Tortenix.Xperios.DataProxy.ProspectusItemLanguageProxy(UseMaster)
            Dim LKReply = Await DataLoad.ProspectusItemLanguageLookupAsync(Predicate)
            If Not LKReply.Success Then Return LKReply.ToServerReplyContext
            For Each LKModel In LKReply.ModelList
                ' Each item receives Me as its collection, and this loop never calls VmList.Add
                ' itself.
                Dim NewItem = New ProspectusItemLanguageViewModel(Me, True, Nothing, New LKProspectusItemLanguageViewModel With {.LKProspectusItemLanguageModel = LKModel})
                Await NewItem.InitialiseDataloadAsync
            Next
        End Using
        ' Of the GetLookup methods, only this one refreshes the collection list after loading.
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.RefreshCurrentList)
        Return New ServerReplyContext
    End Function

    Async Function GetLookupByLanguageAsync(ByVal Language As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()
        Using DataLoad As New Tortenix.Xperios.DataProxy.ProspectusItemLanguageProxy(UseMaster)
            Dim LKReply = Await DataLoad.ProspectusItemLanguageLookupByLanguageAsync(Language)
            If Not LKReply.Success Then Return LKReply.ToServerReplyContext
            For Each LKModel In LKReply.ModelList
                ' When appending, models whose ProspectusItemLanguage key is already in VmList are
                ' skipped. For example, if the list holds key A and the reply returns A and B,
                ' only B is created.
                If ClearList = False AndAlso VmList.Any(Function(x) x.ProspectusItemLanguage = LKModel.ProspectusItemLanguage) Then
                    Continue For
                End If
                Dim NewItem = New ProspectusItemLanguageViewModel(Me, True, Nothing, New LKProspectusItemLanguageViewModel With {.LKProspectusItemLanguageModel = LKModel})
                Await NewItem.InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function

    Async Function GetLookupByProspectusItemAsync(ByVal ProspectusItem As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()
        Using DataLoad As New Tortenix.Xperios.DataProxy.ProspectusItemLanguageProxy(UseMaster)
            Dim LKReply = Await DataLoad.ProspectusItemLanguageLookupByProspectusItemAsync(ProspectusItem)
            If Not LKReply.Success Then Return LKReply.ToServerReplyContext
            For Each LKModel In LKReply.ModelList
                If ClearList = False AndAlso VmList.Any(Function(x) x.ProspectusItemLanguage = LKModel.ProspectusItemLanguage) Then
                    Continue For
                End If
                Dim NewItem = New ProspectusItemLanguageViewModel(Me, True, Nothing, New LKProspectusItemLanguageViewModel With {.LKProspectusItemLanguageModel = LKModel})
                Await NewItem.InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Unlike the by-language and by-prospectus-item variants, appending here does not skip keys
    ''' that are already present.
    ''' </summary>
    Async Function GetLookupByProspectusItemLanguageAsync(ByVal ProspectusItem As Guid, ByVal Language As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()
        Using DataLoad As New Tortenix.Xperios.DataProxy.ProspectusItemLanguageProxy(UseMaster)
            Dim LKReply = Await DataLoad.ProspectusItemLanguageLookupByProspectusItemLanguageAsync(ProspectusItem, Language)
            If Not LKReply.Success Then Return LKReply.ToServerReplyContext
            For Each LKModel In LKReply.ModelList
                Dim NewItem = New ProspectusItemLanguageViewModel(Me, True, Nothing, New LKProspectusItemLanguageViewModel With {.LKProspectusItemLanguageModel = LKModel})
                Await NewItem.InitialiseDataloadAsync
            Next
        End Using
        Return New ServerReplyContext
    End Function
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of ProspectusItemLanguageModel)
        ServerReply = Await New Tortenix.Xperios.DataProxy.ProspectusItemLanguageProxy(UseMaster).GetProspectusItemLanguageModelAsync(ID)
        ' Returns before clearing, so a failed or empty fetch leaves the current list untouched.
        If Not ServerReply.Success OrElse ServerReply.Model Is Nothing Then
            Return ServerReply
        End If

        ' Replaces the whole list with the single fetched item.
        VmList.Clear()
        Dim NewItem = New ProspectusItemLanguageViewModel(Me, True, ServerReply.Model)
        Await NewItem.InitialiseDataloadAsync()
        ' Only a standalone collection loads lookups; a dependent one relies on its parent's.
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Me.RaisePropertyChanged("VmList")
        Me.RaisePropertyChanged("VmFilteredList")
        Return ServerReply
    End Function
#Region "Load Methods"

    ''' <summary>
    ''' Paging: an Offset of 0 clears the list and any later page appends. For example, (0, 50)
    ''' replaces the list and (50, 50) adds the next 50 rows.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelListReplyContext(Of ProspectusItemLanguageModel)
        Using DataLoad As New Tortenix.Xperios.DataProxy.ProspectusItemLanguageProxy(UseMaster)
            ServerReply = Await DataLoad.GetProspectusItemLanguageModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            Await LoadListAsync(ServerReply, Offset = 0)
            Return ServerReply.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' ClearList defaults to False here, so these loaders append unless told otherwise, unlike the
    ''' GetLookup methods, which default to True.
    ''' </summary>
    Public Async Function GetItemsByLanguageAsync(ByVal Language As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemLanguageModel))
        Dim ServerReply As ServerModelListReplyContext(Of ProspectusItemLanguageModel)
        ServerReply = Await New Tortenix.Xperios.DataProxy.ProspectusItemLanguageProxy(UseMaster).GetProspectusItemLanguageModelListByLanguageAsync(Language)
        ' LoadListAsync does nothing when the reply failed, and the failing reply is still
        ' returned to the caller unchanged.
        Await LoadListAsync(ServerReply, ClearList)
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ServerReply
    End Function

    Public Async Function GetItemsByProspectusItemAsync(ByVal ProspectusItem As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemLanguageModel))
        Dim ServerReply As ServerModelListReplyContext(Of ProspectusItemLanguageModel)
        ServerReply = Await New Tortenix.Xperios.DataProxy.ProspectusItemLanguageProxy(UseMaster).GetProspectusItemLanguageModelListByProspectusItemAsync(ProspectusItem)
        Await LoadListAsync(ServerReply, ClearList)
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ServerReply
    End Function

    Public Async Function GetItemsByProspectusItemLanguageAsync(ByVal ProspectusItem As Guid, ByVal Language As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of ProspectusItemLanguageModel))
        Dim ServerReply As ServerModelListReplyContext(Of ProspectusItemLanguageModel)
        ServerReply = Await New Tortenix.Xperios.DataProxy.ProspectusItemLanguageProxy(UseMaster).GetProspectusItemLanguageModelListByProspectusItemLanguageAsync(ProspectusItem, Language)
        Await LoadListAsync(ServerReply, ClearList)
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return ServerReply
    End Function

    ''' <summary>
    ''' The Success check guards the clear as well, so a failed reply never empties the list.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ProspectusItemLanguageModel), Optional ByVal ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            If ClearList Then VmList.Clear()
            For Each ItemModel In ServerReply.ModelList
                Await (New ProspectusItemLanguageViewModel(Me, True, ItemModel, Nothing)).InitialiseDataloadAsync()
            Next
            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    ''' <summary>
    ''' Merges by the ProspectusItemLanguage key: an existing item gets its ItemModel replaced,
    ''' otherwise a new item is created. Items in VmList that are absent from ItemList are left in
    ''' place.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of ProspectusItemLanguageModel)) As Task
        For Each Item In ItemList
            Dim NewItemVM = (From x In VmList Where x.ProspectusItemLanguage = Item.ProspectusItemLanguage).FirstOrDefault
            If NewItemVM Is Nothing Then
                NewItemVM = New ProspectusItemLanguageViewModel(Me, True, Item)
            Else
                NewItemVM.ItemModel = Item
            End If
            Await NewItemVM.InitialiseDataloadAsync
            ' Linked tables are loaded for every merged item after its own data load.
            Await NewItemVM.GetLinkedTablesAsync
        Next
    End Function

#End Region
#Region "UpdateList"

    ''' <summary>
    ''' Each stage returns at its first failing reply, so later stages and change acceptance do not
    ''' run and items keep their pending state.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.None) As Task(Of ServerReplyContext)

        Dim ServerReply As New ServerReplyContext
        Dim UIProxy As New Tortenix.Xperios.DataProxy.ProspectusItemLanguageProxy(UseMaster)
        Dim ModelAddList As New List(Of ProspectusItemLanguageModel)
        Dim ModelDelList As New List(Of Guid)

        ' The process-level hook runs for every item before anything is saved, so any single
        ' failure aborts the save with nothing written.
        For Each Item In VmList
            ServerReply = Await Item.BeforeUpdateProcessUserCodeAsync
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        Next

        ' The per-item hook runs only for items whose state calls for an update under the given
        ' ObjectStateAction.
        For Each Item In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await Item.BeforeUpdateUserCodeAsync
            If Not ServerReply.Success Then
                Return ServerReply
            End If
        Next

        ' All pending models go to the server in one batch call. When nothing is pending, the
        ' save, lookup refresh, sync and progress steps are all skipped.
        Dim UpdateList = (From PVM In VmList Where PVM.ItemModelBase IsNot Nothing AndAlso PVM.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select PVM.ItemModel).ToList
        If UpdateList.Count > 0 Then
            ServerReply = Await UIProxy.UpdateProspectusItemLanguageModelListAsync(UpdateList)
            If Not ServerReply.Success Then Return ServerReply

            For Each CurrentVM In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                ' After the save, each added or modified item re-reads its lookup model so that
                ' lookup-based display data matches the saved row.
                Dim LKReply = Await UIProxy.ProspectusItemLanguageLookupItemAsync(CurrentVM.ProspectusItemLanguage)
                If LKReply.Success AndAlso CurrentVM.LKProspectusItemLanguageViewModel IsNot Nothing AndAlso LKReply.Model IsNot Nothing Then
                    CurrentVM.LKProspectusItemLanguageViewModel.LKProspectusItemLanguageModel = LKReply.Model
                End If
            Next

            'Collect the added, modified and deleted items
            For Each MVM In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                ' Only items whose lookup view model has ModifyProperties set are sent to the sync
                ' calls. Added or modified rows are copied into a new model with their five
                ' fields, and deleted rows contribute only their key.
                If MVM.LKProspectusItemLanguageViewModel IsNot Nothing AndAlso MVM.LKProspectusItemLanguageViewModel.ModifyProperties Then
                    If MVM.ItemModel.IsAddedOrModified Then
                        Dim SyncModel As New ProspectusItemLanguageModel With {
                            .ProspectusItemLanguage = MVM.ProspectusItemLanguage,
                            .ProspectusItem = MVM.ProspectusItem,
                            .Language = MVM.Language,
                            .Title = MVM.Title,
                            .DescriptionDetail = MVM.DescriptionDetail}
                        ModelAddList.Add(SyncModel)
                    ElseIf MVM.ItemModelBase.IsDeleted Then
                        ModelDelList.Add(MVM.ProspectusItemLanguage)
                    End If
                End If
            Next

            'Save the modified items
            If ModelAddList.Count > 0 Then
                ' Additions and modifications are synced before deletions, and the second call
                ' runs only if the first succeeded.
                ServerReply = Await UIProxy.UpdateProspectusItemLanguageListToSyncAsync(True, ModelAddList)
                If Not ServerReply.Success Then Return ServerReply
            End If

            'Save the deleted items
            If ModelDelList.Count > 0 Then
                ServerReply = Await UIProxy.DeleteProspectusItemLanguageListToSyncAsync(True, ModelDelList)
                If Not ServerReply.Success Then Return ServerReply
            End If

            ' The after-update hook uses the Was... state, so it covers items that the batch save
            ' actually added, modified or deleted.
            For Each Item In (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ServerReply = Await Item.AfterUpdateUserCodeAsync
                If Not ServerReply.Success Then
                    Return ServerReply
                End If
            Next
            ' Progress on the root rises by one per collection save, and only when something was
            ' sent.
            If RootViewModel IsNot Nothing Then RootViewModel.UpdateProgress += 1
        End If

        For Each Item In VmList
            ServerReply = Await Item.AfterUpdateProcessUserCodeAsync
            If Not ServerReply.Success Then
                ' Only the item whose hook failed is marked unmodified before returning. Items
                ' before it in the list have already run their hook, and change acceptance is
                ' skipped for all items.
                Item.Modified = False
                Return ServerReply
            End If
        Next

        ' ToList takes a snapshot of the matching items so they can be removed from VmList inside
        ' the loop. Items whose state is still Deleted after AcceptAllChanges are dropped from the
        ' list.
        For Each Item In (From UVM In VmList Where UVM.ItemModelBase IsNot Nothing AndAlso UVM.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            Item.ItemModel.AcceptAllChanges()
            If Item.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                VmList.Remove(Item)
            End If
        Next

        ' This returns the last reply assigned. If VmList is empty, that is the initial new
        ' ServerReplyContext.
        Return ServerReply
    End Function
#End Region
#Region "Lookups"

    ''' <summary>
    ''' Backing store for LanguageLK, read only when the collection is not a dependency.
    ''' </summary>
    Private m_LanguageLK As List(Of LKLanguageViewModel)

    ''' <summary>
    ''' Runs once per collection, until LookupsLoaded is set. A dependent collection skips the fetch
    ''' but is still marked loaded, and the method returns True even when the fetch fails.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If Not LookupsLoaded Then
            If Not IsDependancyViewModel Then
                Dim AvailReply = Await New LanguageProxy(UseMaster).LanguageLookupAsync()
                Dim LKList As New List(Of LKLanguageViewModel)
                If AvailReply.Success Then
                    For Each LKModel In AvailReply.ModelList
                        LKList.Add(New LKLanguageViewModel With {.LKLanguageModel = LKModel})
                    Next
                    LanguageLK = LKList
                Else
                    ' A failed fetch yields an empty list rather than Nothing, so
                    ' AvailableLanguageLK always has a list to filter.
                    LanguageLK = New List(Of LKLanguageViewModel)
                End If
                ' Notifies AvailableLanguageLK and Language_DisplayName, so bindings re-read them
                ' now that the language list has changed.
                RaisePropertyChanged("AvailableLanguageLK")
                RaisePropertyChanged("Language_DisplayName")
            End If
            LookupsLoaded = True
        End If
        Return True
    End Function

#End Region
#Region "CurrentListViewModel Changed"

    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As ProspectusItemLanguageViewModel) As Task(Of Boolean)
        ' The toolbar is refreshed only when a row is selected, not when the selection is cleared;
        ' the base handler runs in both cases.
        If Value IsNot Nothing Then ToolbarCoordinator.RefreshToolbarOnce()
        Return Await MyBase.CurrentListViewModelChangedAsync(Value)
    End Function

#End Region
#End Region

End Class
