' Loads, holds and saves SLA request change event view models, fetching rows through the event
' data proxy either as lookup rows or as full models and wrapping each in a view model constructed
' with this collection as its first argument. None of the load loops call VmList.Add, so list
' membership comes from the view model's own construction or initialisation. The SLARequestChange
' lookup list is kept locally, or read from the parent view model when the collection is a
' dependency. UpdateListAsync runs the save in fixed stages: user hooks, bulk update, lookup
' refresh, sync, more hooks, then accepting changes and removing deleted items.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class SLARequestChangeEventViewModelCollection
    Inherits ListBaseViewModelCollection(Of SLARequestChangeEventViewModel)

    '------------------------------------------------------------------------------------
    Private m_SLARequestChangeLK As List(Of LKSLARequestChangeViewModel)


    '------------------------------------------------------------------------------------
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, _
                   ByVal ParentViewModel As IUpdateableViewModel, _
                   Optional ByVal IsDependancyViewModel As Boolean = True)
        MyBase.New()

        ' Root, parent and dependency flag are all set before InitialiseViewModel runs, so it sees
        ' their final values rather than defaults.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False

        InitialiseViewModel()

    End Sub


#Region "Properties"
    '------------------------------------------------------------------------------------
    Public ReadOnly Property ContactID_ColLabel() As String
        Get
            Dim Label As String = ""
            ' Each column label prefers a user-defined label and falls back to the language
            ' string, whose second argument is the default text. For example, with no user label
            ' for "ContactID", the text comes from XperiosLanguage with "Contact ID" as its
            ' default.
            If Not UserGetLabelDsc("ContactID", Label) Then
                Label = XperiosLanguage.GetLanguageString("ContactID", "Contact ID")
            End If
            Return Label
        End Get
    End Property

    '------------------------------------------------------------------------------------
    Public ReadOnly Property EventDateTime_ColLabel() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("EventDateTime", Label) Then
                Label = XperiosLanguage.GetLanguageString("EventDateTime", "Event Date Time")
            End If
            Return Label
        End Get
    End Property

    '------------------------------------------------------------------------------------
    Public ReadOnly Property EventDetail_ColLabel() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("EventDetail", Label) Then
                Label = XperiosLanguage.GetLanguageString("EventDetail", "Event Detail")
            End If
            Return Label
        End Get
    End Property

    '------------------------------------------------------------------------------------
    Public ReadOnly Property EventType_ColLabel() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("EventType", Label) Then
                Label = XperiosLanguage.GetLanguageString("EventType", "Event Type")
            End If
            Return Label
        End Get
    End Property

    '------------------------------------------------------------------------------------
    Public ReadOnly Property SLARequestChange_ColLabel() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("SLARequestChange", Label) Then
                Label = XperiosLanguage.GetLanguageString("SLARequestChange", "SLARequest Change")
            End If
            Return Label
        End Get
    End Property

    '------------------------------------------------------------------------------------
    Public ReadOnly Property SLARequestEvent_ColLabel() As String
        Get
            Dim Label As String = ""
            If Not UserGetLabelDsc("SLARequestEvent", Label) Then
                Label = XperiosLanguage.GetLanguageString("SLARequestEvent", "SLARequest Event")
            End If
            Return Label
        End Get
    End Property

    '------------------------------------------------------------------------------------
    Public Sub IncrementUpdateStages()
        ' Without a root view model there is no stage counter to raise.
        If IsNothing(RootViewModel) Then Exit Sub

        ' Adds at most one stage per collection however many items changed: three modified items
        ' and one deleted item still add 1. Items with no ItemModelBase are not counted.
        If VmList.Where(Function(x) Not IsNothing(x.ItemModelBase) AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
            RootViewModel.UpdateStages += 1
        End If
    End Sub


    '------------------------------------------------------------------------------------
    Public Overloads Property SLARequestChangeLK() As List(Of LKSLARequestChangeViewModel)
        Get
            ' A dependency collection always reads the parent's list, so a value assigned through
            ' the setter is stored in the field but not returned by the getter while
            ' IsDependancyViewModel is True.
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKSLARequestChangeViewModel))("SLARequestChangeLK")
            End If

            Return m_SLARequestChangeLK
        End Get
        Set(value As List(Of LKSLARequestChangeViewModel))
            m_SLARequestChangeLK = value
        End Set
    End Property

    '------------------------------------------------------------------------------------
    Public ReadOnly Property AvailableSLARequestChangeLK() As List(Of LKSLARequestChangeViewModel)
        Get

            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKSLARequestChangeViewModel))("AvailableSLARequestChangeLK")
            End If

            ' The full lookup list is passed with the column name "SLARequestChange" to
            ' FilterLookup, and its result is returned as-is.
            Return FilterLookup(Of LKSLARequestChangeViewModel)("SLARequestChange", SLARequestChangeLK)
        End Get
    End Property

#End Region


#Region "Proxy Access Functions"

    '------------------------------------------------------------------------------------
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of SLARequestChangeEventViewModel))
        Dim Reply As New ServerObjectReplyContext(Of SLARequestChangeEventViewModel)
        ' The proxy is disposed at the end of the Using block, after the item has been initialised
        ' and made current.
        Using Proxy As New DataProxy.SLARequestChangeEventProxy(UseMaster, False)
            Dim LKServerReply As ServerLKModelReplyContext(Of LKSLARequestChangeEventModel) = Await Proxy.SLARequestChangeEventLookupItemAsync(ID)

            Dim ItemViewModel As SLARequestChangeEventViewModel
            ' On failure the reply carries the server's error context and ReplyObject stays unset;
            ' the current list item is not changed.
            If Not LKServerReply.Success Then
                Reply.SetError(LKServerReply.ErrorContext, "")
            Else

                ' Built from the lookup row only: the full model argument is Nothing and the
                ' lookup wrapper holds the server model.
                ItemViewModel = New SLARequestChangeEventViewModel(Me, True, Nothing, _
                                                       New LKSLARequestChangeEventViewModel With {.LKSLARequestChangeEventModel = LKServerReply.Model}, _
                                                       False)
                Await ItemViewModel.InitialiseDataloadAsync()
                Reply.ReplyObject = ItemViewModel
                ' The item is made current only after InitialiseDataloadAsync has finished, so it
                ' is already fully loaded when it becomes current.
                Await SetCurrentListItemAsync(ItemViewModel)
            End If
        End Using

        Return Reply

    End Function

    '------------------------------------------------------------------------------------
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' The list is cleared before the server call, so with ClearList True a failed request
        ' leaves the collection empty.
        If ClearList Then
            VmList.Clear()
        End If

        Dim ItemViewModel As SLARequestChangeEventViewModel
        Using Proxy As New DataProxy.SLARequestChangeEventProxy(UseMaster, False)
            Dim LKServerReply As ServerLKModelListReplyContext(Of LKSLARequestChangeEventModel) = Await Proxy.SLARequestChangeEventLookupAsync(Predicate)

            If Not LKServerReply.Success Then
                ' A failed reply returns early and skips RefreshCollectionList.
                Return LKServerReply.ToServerReplyContext
            End If

            ' Unlike the ContactID and SLARequestChange lookups, this loop does not skip rows
            ' whose SLARequestEvent is already in the list.
            For Each LKItem In LKServerReply.ModelList
                ItemViewModel = New SLARequestChangeEventViewModel(Me, True, Nothing, _
                                                      New LKSLARequestChangeEventViewModel With {.LKSLARequestChangeEventModel = LKItem}, _
                                                      False)
                Await ItemViewModel.InitialiseDataloadAsync()
            Next
        End Using

        ' Of the lookup loaders, only this one calls RefreshCollectionList after loading.
        RefreshCollectionList()

        ' A new reply context is returned rather than the server reply.
        Return New ServerReplyContext
    End Function

    '------------------------------------------------------------------------------------
    Public Async Function GetLookupByContactIDAsync(ContactID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If

        Dim ItemViewModel As SLARequestChangeEventViewModel
        Using Proxy As New DataProxy.SLARequestChangeEventProxy(UseMaster, False)
            Dim LKServerReply As ServerLKModelListReplyContext(Of LKSLARequestChangeEventModel) = Await Proxy.SLARequestChangeEventLookupByContactIDAsync(ContactID)

            If Not LKServerReply.Success Then
                Return LKServerReply.ToServerReplyContext
            End If

            For Each LKItem In LKServerReply.ModelList
                ' When appending, rows whose SLARequestEvent key already exists are skipped. For
                ' example, if the list holds key A and the server returns A and B, only B is
                ' wrapped. With ClearList True the list is already empty, so the check is
                ' bypassed.
                If Not ClearList AndAlso VmList.Any(Function(x) x.SLARequestEvent = LKItem.SLARequestEvent) Then Continue For

                ItemViewModel = New SLARequestChangeEventViewModel(Me, True, Nothing, _
                                                      New LKSLARequestChangeEventViewModel With {.LKSLARequestChangeEventModel = LKItem}, _
                                                      False)
                Await ItemViewModel.InitialiseDataloadAsync()
            Next
        End Using

        ' Unlike GetLookupListAsync, this method neither refreshes the collection list nor raises
        ' property-changed notifications.
        Return New ServerReplyContext
    End Function

    '------------------------------------------------------------------------------------
    Public Async Function GetLookupBySLARequestChangeAsync(SLARequestChange As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If

        Dim ItemViewModel As SLARequestChangeEventViewModel
        Using Proxy As New DataProxy.SLARequestChangeEventProxy(UseMaster, False)
            Dim LKServerReply As ServerLKModelListReplyContext(Of LKSLARequestChangeEventModel) = Await Proxy.SLARequestChangeEventLookupBySLARequestChangeAsync(SLARequestChange)

            If Not LKServerReply.Success Then
                Return LKServerReply.ToServerReplyContext
            End If

            For Each LKItem In LKServerReply.ModelList
                ' Same skip rule as the ContactID lookup: appended rows are matched against
                ' existing items by SLARequestEvent.
                If Not ClearList AndAlso VmList.Any(Function(x) x.SLARequestEvent = LKItem.SLARequestEvent) Then Continue For

                ItemViewModel = New SLARequestChangeEventViewModel(Me, True, Nothing, _
                                                      New LKSLARequestChangeEventViewModel With {.LKSLARequestChangeEventModel = LKItem}, _
                                                      False)
                Await ItemViewModel.InitialiseDataloadAsync()
            Next
        End Using

        Return New ServerReplyContext
    End Function

    '------------------------------------------------------------------------------------
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim ServerReply As ServerModelReplyContext(Of SLARequestChangeEventModel) = Await New DataProxy.SLARequestChangeEventProxy(UseMaster, False).GetSLARequestChangeEventModelAsync(ID)

        ' The list is replaced only when the server succeeds and returns a model; otherwise the
        ' current items are left untouched and the reply is returned as it is.
        If ServerReply.Success AndAlso Not IsNothing(ServerReply.Model) Then
            'Success, load server item
            VmList.Clear()
            ' Built from the full model, with no lookup wrapper.
            Await New SLARequestChangeEventViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync
            If Not IsDependancyViewModel Then
                ' Only a standalone collection loads its own lookups; LoadLookupsAsync returns at
                ' once if they are already loaded.
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If

        Return ServerReply

    End Function

    '------------------------------------------------------------------------------------
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        Dim ServerReply As ServerModelListReplyContext(Of SLARequestChangeEventModel)
        Using DataProxy As New DataProxy.SLARequestChangeEventProxy(UseMaster, False)
            ' Paged fetch: Offset and Take select the window, and the archive flag comes from
            ' XperiosViewModel.
            ServerReply = Await DataProxy.GetSLARequestChangeEventModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' The first page replaces the list and later pages append. Offset 0 with Take 50
            ' clears and loads rows 0–49; Offset 50 then appends the next 50.
            Await LoadListAsync(ServerReply, Offset = 0)

            ' Returning inside the Using block still disposes the proxy.
            Return ServerReply.ToServerReplyContext
        End Using

    End Function

    '------------------------------------------------------------------------------------
    Public Async Function GetItemsByContactIDAsync(ContactID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of SLARequestChangeEventModel))

        Dim ServerReply As ServerModelListReplyContext(Of SLARequestChangeEventModel)
        ServerReply = Await New DataProxy.SLARequestChangeEventProxy(UseMaster, False).GetSLARequestChangeEventModelListByContactIDAsync(ContactID)

        ' ClearList defaults to False here, so repeated calls append. LoadListAsync does no key
        ' check, so rows already present are wrapped again.
        Await LoadListAsync(ServerReply, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

    '------------------------------------------------------------------------------------
    Public Async Function GetItemsBySLARequestChangeAsync(SLARequestChange As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of SLARequestChangeEventModel))

        Dim ServerReply As ServerModelListReplyContext(Of SLARequestChangeEventModel)
        ServerReply = Await New DataProxy.SLARequestChangeEventProxy(UseMaster, False).GetSLARequestChangeEventModelListBySLARequestChangeAsync(SLARequestChange)

        Await LoadListAsync(ServerReply, ClearList)

        If Not IsDependancyViewModel Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

    '------------------------------------------------------------------------------------
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of SLARequestChangeEventModel), Optional ClearList As Boolean = True) As Task
        ' A failed reply leaves the list unchanged and raises no notifications.
        If Not ServerReply.Success Then Exit Function

        If ClearList Then VmList.Clear()

        For Each ModelItem In ServerReply.ModelList
            Await New SLARequestChangeEventViewModel(Me, True, ModelItem, Nothing, False).InitialiseDataloadAsync
        Next

        ' Both the full and filtered lists are announced so that bound views refresh after the
        ' bulk load.
        RaisePropertyChanged("VmList")
        RaisePropertyChanged("VmFilteredList")

    End Function

    '------------------------------------------------------------------------------------
    Public Async Function LoadDependantListAsync(ItemList As List(Of SLARequestChangeEventModel)) As Task

        Dim ItemViewModel As SLARequestChangeEventViewModel

        For Each ItemModel In ItemList
            ' Existing items are matched by SLARequestEvent and receive the new model in place;
            ' items missing from ItemList are not removed.
            ItemViewModel = VmList.Where(Function(x) x.SLARequestEvent = ItemModel.SLARequestEvent).FirstOrDefault
            If IsNothing(ItemViewModel) Then
                ItemViewModel = New SLARequestChangeEventViewModel(Me, True, ItemModel, Nothing, False)
            Else
                ItemViewModel.ItemModel = ItemModel
            End If
            ' Every item, new or reused, is reinitialised and then has its linked tables loaded,
            ' one at a time in list order.
            Await ItemViewModel.InitialiseDataloadAsync

            Await ItemViewModel.GetLinkedTablesAsync()
        Next

    End Function

    '------------------------------------------------------------------------------------
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        Dim Reply As New ServerReplyContext
        Dim Proxy As New DataProxy.SLARequestChangeEventProxy(UseMaster, False)
        Dim SyncList As New List(Of SLARequestChangeEventModel)
        Dim SyncDeleteList As New List(Of Guid)

        ' Process-level hooks run on every item; the first failure aborts before anything is sent
        ' to the server.
        For Each ViewModel In VmList
            Reply = Await ViewModel.BeforeUpdateProcessUserCodeAsync
            If Not Reply.Success Then Return Reply
        Next

        ' Item-level hooks run only for items needing an update under the given ObjectStateAction;
        ' items without ItemModelBase are skipped.
        For Each ViewModel In VmList.Where(Function(x) Not IsNothing(x.ItemModelBase) AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            Reply = Await ViewModel.BeforeUpdateUserCodeAsync
            If Not Reply.Success Then Return Reply
        Next

        ' These are the models sent in one bulk call. When none qualify, the whole server block is
        ' skipped, but the process hooks and change acceptance below still run.
        Dim ItemsToUpdate As List(Of SLARequestChangeEventModel) = VmList.Where(Function(SLARequestChangeEventViewModel) Not IsNothing(SLARequestChangeEventViewModel.ItemModelBase) AndAlso SLARequestChangeEventViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(SLARequestChangeEventViewModel) SLARequestChangeEventViewModel.ItemModel).ToList
        If ItemsToUpdate.Count > 0 Then
            Reply = Await Proxy.UpdateSLARequestChangeEventModelListAsync(ItemsToUpdate)
            If Not Reply.Success Then Return Reply

            If Reply.Success Then
                ' After a successful save, each added or modified item's lookup row is fetched
                ' again by its SLARequestEvent key. A failed fetch, a missing wrapper or a missing
                ' model leaves that item's old lookup data in place without failing the save.
                For Each ItemViewModel In VmList.Where(Function(x) Not IsNothing(x.ItemModelBase) AndAlso x.ItemModelBase.WasAddedOrModified())
                    Dim LKServerReply As ServerLKModelReplyContext(Of LKSLARequestChangeEventModel) = Await Proxy.SLARequestChangeEventLookupItemAsync(ItemViewModel.SLARequestEvent)
                    If LKServerReply.Success AndAlso Not IsNothing(ItemViewModel.LKSLARequestChangeEventViewModel) AndAlso Not IsNothing(LKServerReply.Model) Then
                        ItemViewModel.LKSLARequestChangeEventViewModel.LKSLARequestChangeEventModel = LKServerReply.Model
                    End If
                Next
            Else
                Return Reply
            End If

            For Each ItemViewModel In VmList.Where(Function(x) Not IsNothing(x.ItemModelBase) AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                ' Only items whose lookup wrapper has ModifyProperties set are queued for sync.
                ' Added or modified items send a copy of their six fields; deleted items send only
                ' their key.
                If Not IsNothing(ItemViewModel.LKSLARequestChangeEventViewModel) AndAlso ItemViewModel.LKSLARequestChangeEventViewModel.ModifyProperties Then
                    If ItemViewModel.ItemModel.IsAddedOrModified() Then
                        Dim SyncItem As New SLARequestChangeEventModel
                        SyncItem.SLARequestEvent = ItemViewModel.SLARequestEvent
                        SyncItem.SLARequestChange = ItemViewModel.SLARequestChange
                        SyncItem.ContactID = ItemViewModel.ContactID
                        SyncItem.EventType = ItemViewModel.EventType
                        SyncItem.EventDateTime = ItemViewModel.EventDateTime
                        SyncItem.EventDetail = ItemViewModel.EventDetail
                        SyncList.Add(SyncItem)
                    ElseIf ItemViewModel.ItemModelBase.IsDeleted() Then
                        SyncDeleteList.Add(ItemViewModel.SLARequestEvent)
                    End If
                End If
            Next

            If SyncList.Count > 0 Then
                ' Sync runs after the main update has succeeded, so a sync failure returns with
                ' the bulk update already saved on the server.
                Reply = Await Proxy.UpdateSLARequestChangeEventListToSyncAsync(True, SyncList)
                If Not Reply.Success Then Return Reply
            End If

            If SyncDeleteList.Count > 0 Then
                Reply = Await Proxy.DeleteSLARequestChangeEventListToSyncAsync(True, SyncDeleteList)
                If Not Reply.Success Then Return Reply
            End If

            ' After-update hooks run only for items the save actually added, modified or deleted.
            For Each ViewModel In VmList.Where(Function(x) Not IsNothing(x.ItemModelBase) AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                Reply = Await ViewModel.AfterUpdateUserCodeAsync
                If Not Reply.Success Then Return Reply
            Next

            If Not IsNothing(RootViewModel) Then
                ' Progress advances once per collection that sent items, not once per item.
                RootViewModel.UpdateProgress += 1
            End If
        End If

        For Each ViewModel In VmList
            Reply = Await ViewModel.AfterUpdateProcessUserCodeAsync
            If Not Reply.Success Then
                ' The failing item is marked unmodified before returning; server changes made in
                ' the earlier stages stay in effect.
                ViewModel.Modified = False
                Return Reply
            End If
        Next

        ' ToList takes a snapshot so that removing deleted items from VmList does not disturb the
        ' enumeration. Each item accepts its changes first and is then removed if its state is
        ' still Deleted.
        For Each ViewModel In VmList.Where(Function(x) Not IsNothing(x.ItemModelBase) AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ViewModel.ItemModel.AcceptAllChanges()
            If ViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                VmList.Remove(ViewModel)
            End If
        Next

        Return Reply

    End Function

    '------------------------------------------------------------------------------------
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' Lookups load once per collection; later calls return True without contacting the server.
        If LookupsLoaded Then Return True

        If Not IsDependancyViewModel Then

            Dim ItemModel As LKSLARequestChangeModel

            Dim ServerReply As ServerLKModelListReplyContext(Of LKSLARequestChangeModel) = Await New DataProxy.SLARequestChangeProxy(UseMaster, False).SLARequestChangeLookupAsync("")
            Dim NewList As New List(Of LKSLARequestChangeViewModel)

            If ServerReply.Success Then

                For Each ItemModel In ServerReply.ModelList
                    NewList.Add(New LKSLARequestChangeViewModel With {.LKSLARequestChangeModel = ItemModel})
                Next

                ' A successful load replaces the whole list instead of merging into it.
                SLARequestChangeLK = NewList
            Else
                ' On failure the property gets an empty list rather than keeping an earlier list.
                SLARequestChangeLK = New List(Of LKSLARequestChangeViewModel)
            End If

            'List item update properties
            RaisePropertyChanged("AvailableSLARequestChangeLK")
            ' Bound views are told to re-read the available list and each item's display name now
            ' that the lookup data has changed.
            RaisePropertyChanged("SLARequestChange_DisplayName")
        End If

        ' The flag is set even for a dependency collection and after a failed server call, so a
        ' failed lookup load is not retried on later calls.
        LookupsLoaded = True

        Return True

    End Function

#End Region


End Class
