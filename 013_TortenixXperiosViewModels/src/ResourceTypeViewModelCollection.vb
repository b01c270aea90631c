' Loads resource type items from the server through ResourceTypeProxy into VmList, as lightweight
' lookup entries, full models, a single item or one resource group, and sends edits back in one
' batch. Each item is built as a ResourceTypeViewModel that receives this collection and is then
' awaited through InitialiseDataloadAsync. UpdateListAsync runs a fixed sequence: per-item hooks,
' a batched server update, lookup refresh, add and delete sync calls, after-update hooks, then
' change acceptance and removal of deleted items. RootViewModel counters UpdateStages and
' UpdateProgress are shared with the root for progress display, and column labels prefer
' user-defined text over language strings.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' Typed collection whose items are ResourceTypeViewModel, relying on the base class for VmList,
''' RootViewModel, ParentViewModel and the refresh and selection helpers.
''' </summary>
Public Class ResourceTypeViewModelCollection
    Inherits ListBaseViewModelCollection(Of ResourceTypeViewModel)

    ''' <summary>
    ''' IsDependancyViewModel defaults to True, and while it stays True the item and group loaders
    ''' below skip LoadLookupsAsync.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional ByVal IsDependancyViewModel As Boolean = True)
        ' Root, parent and flags are assigned before InitialiseViewModel so that call already sees
        ' them.
        MyBase.New()
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False

        InitialiseViewModel()
    End Sub

#Region " Label DSC "

    Public ReadOnly Property Archive_ColLabel As String
        Get
            Dim UserText As String = ""
            ' The language lookup is used only when UserGetLabelDsc returns False; otherwise
            ' UserText is returned as it stands after that call.
            If UserGetLabelDsc("Archive", UserText) = False Then
                UserText = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return UserText
        End Get
    End Property

    Public ReadOnly Property ResourceGroup_ColLabel As String
        Get
            Dim UserText As String = ""
            If UserGetLabelDsc("ResourceGroup", UserText) = False Then
                UserText = XperiosLanguage.GetLanguageString("ResourceGroup", "Resource Group")
            End If
            Return UserText
        End Get
    End Property

    Public ReadOnly Property ResourceType_ColLabel As String
        Get
            Dim UserText As String = ""
            If UserGetLabelDsc("ResourceType", UserText) = False Then
                UserText = XperiosLanguage.GetLanguageString("ResourceType", "Resource Type")
            End If
            Return UserText
        End Get
    End Property

    Public ReadOnly Property ResourceTypeDsc_ColLabel As String
        Get
            Dim UserText As String = ""
            If UserGetLabelDsc("ResourceTypeDsc", UserText) = False Then
                ' Uses the same fallback text as ResourceType_ColLabel but its own key, so a user
                ' label can tell the two columns apart.
                UserText = XperiosLanguage.GetLanguageString("ResourceTypeDsc", "Resource Type")
            End If
            Return UserText
        End Get
    End Property

#End Region

#Region " Progress Bar "

    ''' <summary>
    ''' Adds exactly one stage when at least one item is added, modified or deleted, whatever their
    ''' number; three dirty items still give UpdateStages += 1, matching the single UpdateProgress
    ''' step in UpdateListAsync.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#End Region

#Region " Lookup Collection Functions "

    ''' <summary>
    ''' With ClearList False, entries are appended with no duplicate check, unlike
    ''' GetLookupByResourceGroupAsync. The list is cleared before the server call, so a failed reply
    ''' leaves it empty when ClearList is True.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Threading.Tasks.Task(Of Core.ServerReplyContext)
        If ClearList = True Then VmList.Clear()

        Using DataProxy As New ResourceTypeProxy(UseMaster, False)
            Dim ServerReply As ServerLKModelListReplyContext(Of LKResourceTypeModel) = Await DataProxy.ResourceTypeLookupAsync(Predicate)
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext

            For Each FromModel In ServerReply.ModelList

                ' Lookup items are created with no full model (Nothing) and carry only the LK
                ' model wrapped in an LKResourceTypeViewModel.
                Await New ResourceTypeViewModel(Me, True, Nothing, New LKResourceTypeViewModel With {.LKResourceTypeModel = FromModel}, False).InitialiseDataloadAsync
            Next
        End Using

        ' KeepCurrent keeps the selected record across the reload.
        RefreshCollectionList(SetCurrentRecordEnum.KeepCurrent)

        Return New ServerReplyContext()
    End Function


    ''' <summary>
    ''' When appending, a server entry is skipped if its ResourceType is already in VmList: with A
    ''' listed and A, B returned, only B is built. No refresh is raised here, unlike
    ''' GetLookupListAsync.
    ''' </summary>
    Public Async Function GetLookupByResourceGroupAsync(ByVal ResourceGroup As System.Guid, Optional ByVal ClearList As Boolean = True) As Threading.Tasks.Task(Of Core.ServerReplyContext)
        If ClearList = True Then VmList.Clear()

        Using DataProxy As New ResourceTypeProxy(UseMaster, False)
            Dim ServerReply As ServerLKModelListReplyContext(Of LKResourceTypeModel) = Await DataProxy.ResourceTypeLookupByResourceGroupAsync(ResourceGroup)
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext

            For Each FromModel In ServerReply.ModelList
                If ClearList = False Then
                    If VmList.Any(Function(x) x.ResourceType = FromModel.ResourceType) Then Continue For
                End If
                Await New ResourceTypeViewModel(Me, True, Nothing, New LKResourceTypeViewModel With {.LKResourceTypeModel = FromModel}, False).InitialiseDataloadAsync
            Next
        End Using

        Return New ServerReplyContext()
    End Function

#End Region

#Region " List Functions "

    ''' <summary>
    ''' VmList is cleared only when the reply succeeds and carries a model; on failure the list is
    ''' left as it was and the failed reply is returned.
    ''' </summary>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Threading.Tasks.Task(Of Core.ServerReplyContext)
        Dim ServerModelReply = Await (New ResourceTypeProxy(UseMaster, False)).GetResourceTypeModelAsync(ID)

        If ServerModelReply.Success AndAlso ServerModelReply.Model IsNot Nothing Then
            VmList.Clear()
            Await New ResourceTypeViewModel(Me, True, ServerModelReply.Model, Nothing, False).InitialiseDataloadAsync

            If IsDependancyViewModel = False Then
                '5. Initialise Lookups
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            ' Both list names are raised so bindings to the raw and filtered views reload.
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If

        Return ServerModelReply
    End Function


    ''' <summary>
    ''' Paging: Offset 0 clears the list, any later offset appends. Offset 0, Take 50 starts fresh;
    ''' Offset 50, Take 50 adds the next page. Archived rows follow XperiosViewModel.IncludeArchive.
    ''' </summary>
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Threading.Tasks.Task(Of Core.ServerReplyContext)
        Using DataProxy As New ResourceTypeProxy(UseMaster, False)
            Dim ServerReply = Await DataProxy.GetResourceTypeModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            Await LoadListAsync(ServerReply, Offset = 0)

            Return ServerReply.ToServerReplyContext
        End Using
    End Function


    ''' <summary>
    ''' ClearList defaults to False here, so group results are appended to whatever is already
    ''' listed. The full model reply is handed back to the caller.
    ''' </summary>
    Public Async Function GetItemsByResourceGroupAsync(ByVal ResourceGroup As System.Guid, Optional ByVal ClearList As Boolean = False) As Threading.Tasks.Task(Of Core.ServerModelListReplyContext(Of ResourceTypeModel))
        Dim ServerModelListReply = Await (New ResourceTypeProxy(UseMaster, False)).GetResourceTypeModelListByResourceGroupAsync(ResourceGroup)

        Await LoadListAsync(ServerModelListReply, ClearList)

        If IsDependancyViewModel = False Then
            '5. Initialise Lookups
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerModelListReply
    End Function

    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of ResourceTypeModel), Optional ByVal ClearList As Boolean = True) As Threading.Tasks.Task
        ' A failed reply leaves VmList untouched and raises no change notification.
        If ServerReply.Success = False Then Exit Function

        If ClearList = True Then VmList.Clear()

        For Each FromModel In ServerReply.ModelList
            Await New ResourceTypeViewModel(Me, True, FromModel, Nothing, False).InitialiseDataloadAsync
        Next

        RaisePropertyChanged("VmList")
        RaisePropertyChanged("VmFilteredList")
    End Function


    ' This is a special routine for dynamic adjustments. It will update the current listitem instead of adding , which in your case is the ParentItem. 
    ' It keeps the current item selected and doesn't create any list problems for tabbed containers.
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ResourceTypeModel)) As Threading.Tasks.Task
        ' Items are matched on ResourceType; a match gets the new model and is re-initialised in
        ' place, so the selection holds.
        For Each FromModel In ItemList
            Dim CurrentItem = VmList.Where(Function(x) x.ResourceType = FromModel.ResourceType).FirstOrDefault

            If CurrentItem Is Nothing Then
                CurrentItem = New ResourceTypeViewModel(Me, True, FromModel, Nothing, False)
            Else
                CurrentItem.ItemModel = FromModel
            End If

            Await CurrentItem.InitialiseDataloadAsync

            ' Linked tables load after the item's own data, once per incoming model.
            Await CurrentItem.GetLinkedTablesAsync
        Next
    End Function

#End Region

#Region " Update to Server "

    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.UpdateAllDirty) As Threading.Tasks.Task(Of Core.ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        Dim DataProxy As New ResourceTypeProxy(UseMaster, False)
        Dim LookupListModelAdd As New List(Of ResourceTypeModel)
        Dim LookupListModelDelete As New List(Of Guid)

        ' The process hook runs for every item, changed or not, and the first failure stops
        ' everything before any data is sent.
        For Each ItemViewModel In VmList
            ServerReply = Await ItemViewModel.BeforeUpdateProcessUserCodeAsync
            If ServerReply.Success = False Then Return ServerReply
        Next

        '3. Call ItemBeforeUpdate
        For Each ItemViewModel In VmList.Where(Function(x As ResourceTypeViewModel) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ' Only items that need updating under ObjectStateAction get the before-update hook.
            ServerReply = Await ItemViewModel.BeforeUpdateUserCodeAsync
            If ServerReply.Success = False Then Return ServerReply
        Next

        ' All dirty models go to the server in a single call.
        Dim ToModelList = VmList.Where(Function(ResourceTypeViewModel As ResourceTypeViewModel) ResourceTypeViewModel.ItemModelBase IsNot Nothing AndAlso ResourceTypeViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(ResourceTypeViewModel As ResourceTypeViewModel) ResourceTypeViewModel.ItemModel).ToList

        ' With nothing dirty, the server update, lookup refresh, sync calls, after-update hooks
        ' and UpdateProgress are all skipped, but the after-process hooks and the acceptance loop
        ' still run.
        If ToModelList.Count > 0 Then
            ServerReply = Await DataProxy.UpdateResourceTypeModelListAsync(ToModelList)
            If ServerReply.Success = False Then Return ServerReply

            If ServerReply.Success Then
                For Each ItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    ' Each added or modified item re-reads its lookup entry so its LK view model
                    ' shows server values; a failed read or missing model is ignored.
                    Dim ServerLkReply As ServerLKModelReplyContext(Of LKResourceTypeModel) = Await DataProxy.ResourceTypeLookupItemAsync(ItemViewModel.ResourceType)
                    If ServerLkReply.Success Then
                        If ItemViewModel.LKResourceTypeViewModel IsNot Nothing Then
                            If ServerLkReply.Model IsNot Nothing Then
                                ItemViewModel.LKResourceTypeViewModel.LKResourceTypeModel = ServerLkReply.Model
                            End If
                        End If
                    End If
                Next
            Else
                Return ServerReply 'Send Back error.
            End If

            For Each Item In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                ' Only items whose LK view model has ModifyProperties set feed the sync lists:
                ' added or modified ones send a four-field copy, deleted ones send just their key.
                If Item.LKResourceTypeViewModel IsNot Nothing AndAlso Item.LKResourceTypeViewModel.ModifyProperties Then

                    If Item.ItemModel.IsAddedOrModified Then
                        LookupListModelAdd.Add(New ResourceTypeModel With {
                                   .ResourceType = Item.ResourceType _
                                   , .ResourceTypeDsc = Item.ResourceTypeDsc _
                                   , .ResourceGroup = Item.ResourceGroup _
                                   , .Archive = Item.Archive
                                 })
                    ElseIf Item.ItemModelBase.IsDeleted Then
                        LookupListModelDelete.Add(Item.ResourceType)
                    End If

                End If
            Next

            If LookupListModelAdd.Count > 0 Then
                ' Sync adds run before sync deletes, and each stops the update on failure.
                ServerReply = Await DataProxy.UpdateResourceTypeListToSyncAsync(True, LookupListModelAdd)
                If ServerReply.Success = False Then Return ServerReply 'Send Back error.
            End If

            If LookupListModelDelete.Count > 0 Then
                ServerReply = Await DataProxy.DeleteResourceTypeListToSyncAsync(True, LookupListModelDelete)
                If ServerReply.Success = False Then Return ServerReply 'Send Back error.
            End If

            ' After-update hooks use WasAddedOrModifiedOrDeleted, so they fire for deletions too.
            For Each ItemViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ServerReply = Await ItemViewModel.AfterUpdateUserCodeAsync
                If ServerReply.Success = False Then Return ServerReply
            Next

            If RootViewModel IsNot Nothing Then
                RootViewModel.UpdateProgress += 1
            End If
        End If

        For Each ItemViewModel In VmList
            ServerReply = Await ItemViewModel.AfterUpdateProcessUserCodeAsync
            ' On failure the failing item's Modified flag is cleared before returning, and change
            ' acceptance below is skipped.
            If ServerReply.Success = False Then
                ItemViewModel.Modified = False
                Return ServerReply
            End If
        Next


        '6. After update
        For Each Item In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ' The ToList snapshot lets VmList.Remove run inside the loop without changing the
            ' sequence being walked. The Deleted test reads ObjectState after AcceptAllChanges has
            ' run.
            Item.ItemModel.AcceptAllChanges()

            If Item.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                VmList.Remove(Item)
            End If
        Next

        ' Returns the last reply assigned, which is the final after-process hook result, or a
        ' fresh context if VmList is empty.
        Return ServerReply
    End Function

#End Region

#Region " Lookup Variables "

    ''' <summary>
    ''' No lookups exist for this collection, so it always reports them as loaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Threading.Tasks.Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Builds one lookup-only item from the server entry and makes it the current list item. A
    ''' failed read copies the error context with an empty message and returns without building
    ''' anything.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Threading.Tasks.Task(Of Core.ServerObjectReplyContext(Of ResourceTypeViewModel))
        Dim ServerModelReply As New ServerObjectReplyContext(Of ResourceTypeViewModel)

        Using DataProxy As New ResourceTypeProxy(UseMaster, False)
            Dim ServerLkReply As ServerLKModelReplyContext(Of LKResourceTypeModel) = Await DataProxy.ResourceTypeLookupItemAsync(ID)
            If (ServerLkReply.Success = False) Then
                ServerModelReply.SetError(ServerLkReply.ErrorContext, "")
                Return ServerModelReply
            End If

            Dim CurrentItem = New ResourceTypeViewModel(Me, True, Nothing, New LKResourceTypeViewModel With {.LKResourceTypeModel = ServerLkReply.Model}, False)

            Await CurrentItem.InitialiseDataloadAsync

            ' The reply object is set before SetCurrentListItemAsync, so the caller gets the item
            ' even though selection happens last.
            ServerModelReply.ReplyObject = CurrentItem

            Await SetCurrentListItemAsync(CurrentItem)
        End Using

        Return ServerModelReply
    End Function

#End Region

End Class
