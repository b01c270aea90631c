' Keeps a list of session event view models. It loads them through SessionEventProxy by a
' predicate, by session ID, by a single ID or one page at a time, and it saves changed items back.
' It also supplies column labels and a session lookup list. Each loader builds one
' SessionEventViewModel per returned record, either from a full model or from a lookup model. A
' dependency collection reads its session lookups from the parent by name; a standalone collection
' loads them once through LoadLookupsAsync, guarded by LookupsLoaded. UpdateListAsync runs hooks,
' a batch save, sync writes and change acceptance in a fixed order.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class SessionEventViewModelCollection
    Inherits ListBaseViewModelCollection(Of SessionEventViewModel)

    'A dependant view model is when the view model using this collection viewmodel has a direct lookup to this view model
    Private m_SessionLK As List(Of LKSessionViewModel)

    ''' <summary>
    ''' Root and parent are stored before InitialiseViewModel runs. The dependency flag defaults to
    ''' True, which routes both lookup properties to the parent.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False

        InitialiseViewModel()

    End Sub


#Region " Collection Properties "

    Public ReadOnly Property DateTimeStamp_ColLabel As String
        Get
            ' A user-defined label wins; otherwise the language string for the key is used, with
            ' the English text as fallback. All four label properties follow this pattern.
            Dim strColLabel As String = ""
            If Not Me.UserGetLabelDsc("DateTimeStamp", strColLabel) Then strColLabel = XperiosLanguage.GetLanguageString("DateTimeStamp", "Date Time Stamp")
            Return strColLabel
        End Get
    End Property

    Public ReadOnly Property EventJson_ColLabel As String
        Get
            Dim strColLabel As String = ""
            If Not Me.UserGetLabelDsc("EventJson", strColLabel) Then strColLabel = XperiosLanguage.GetLanguageString("EventJson", "Event Json")
            Return strColLabel
        End Get
    End Property

    Public ReadOnly Property SessionEvent_ColLabel As String
        Get
            Dim strColLabel As String = ""
            If Not Me.UserGetLabelDsc("SessionEvent", strColLabel) Then strColLabel = XperiosLanguage.GetLanguageString("SessionEvent", "Session Event")
            Return strColLabel
        End Get
    End Property

    Public ReadOnly Property SessionID_ColLabel As String
        Get
            Dim strColLabel As String = ""
            If Not Me.UserGetLabelDsc("SessionID", strColLabel) Then strColLabel = XperiosLanguage.GetLanguageString("SessionID", "Session ID")
            Return strColLabel
        End Get
    End Property


    ''' <summary>
    ''' Adds exactly one stage when at least one item has an added, modified or deleted model,
    ''' however many there are. Items without a model are ignored, and nothing happens without a
    ''' root.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Me.RootViewModel IsNot Nothing Then
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then Me.RootViewModel.UpdateStages += 1
        End If
    End Sub

    Public Property SessionLK As List(Of LKSessionViewModel)
        Get
            ' Reads the parent's "SessionLK" value by name, so the parent must be castable to
            ' IBaseViewModel.
            If Me.IsDependancyViewModel Then
                Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKSessionViewModel))("SessionLK")
            Else
                Return m_SessionLK
            End If
        End Get
        Set(value As List(Of LKSessionViewModel))
            m_SessionLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableSessionLK As List(Of LKSessionViewModel)
        Get
            If Me.IsDependancyViewModel Then
                Return DirectCast(Me.ParentViewModel, IBaseViewModel).GetValue(Of List(Of LKSessionViewModel))("AvailableSessionLK")
            Else
                ' A standalone collection derives the available list from its own SessionLK
                ' through FilterLookup.
                Return FilterLookup("Session", SessionLK)
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Builds view models from lookup models with no item model. A failed reply returns before
    ''' RefreshCollectionList, so the list may already have been cleared. An empty predicate is
    ''' passed to the proxy unchanged.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()
        Using daSessionEvent As New SessionEventProxy(Me.UseMaster, False)
            'Load Child Records
            Dim SessionEventListReply = Await daSessionEvent.SessionEventLookupAsync(Predicate)
            If Not SessionEventListReply.Success Then Return SessionEventListReply.ToServerReplyContext
            For Each _SessionEvent In SessionEventListReply.ModelList
                Await (New SessionEventViewModel(Me, True, Nothing, New LKSessionEventViewModel With {
                                           .LKSessionEventModel = _SessionEvent
                                           }, False)).InitialiseDataloadAsync()
            Next
        End Using
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.None)
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Unlike GetLookupListAsync, this method does not call RefreshCollectionList after loading.
    ''' </summary>
    Public Async Function GetLookupBySessionIDAsync(SessionID As System.Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()
        Using daSessionEvent As New SessionEventProxy(Me.UseMaster, False)
            'Load Child Records
            Dim SessionEventListReply = Await daSessionEvent.SessionEventLookupBySessionIDAsync(SessionID)
            If Not SessionEventListReply.Success Then Return SessionEventListReply.ToServerReplyContext
            For Each _SessionEvent In SessionEventListReply.ModelList
                ' When appending, a record whose SessionEvent key is already in VmList is skipped.
                ' For example, with A and B loaded and a server reply of B and C, only C is added.
                If Not ClearList AndAlso VmList.Any(Function(x) x.SessionEvent = _SessionEvent.SessionEvent) Then Continue For

                Await (New SessionEventViewModel(Me, True, Nothing, New LKSessionEventViewModel With {
                                           .LKSessionEventModel = _SessionEvent
                                           }, False)).InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' The list is cleared only when the reply succeeds and carries a model. A failed or empty
    ''' reply leaves the current list untouched and is returned as is.
    ''' </summary>
    Public Async Function GetItemAsync(ID As System.Guid) As Task(Of ServerReplyContext)
        Dim reply As ServerModelReplyContext(Of SessionEventModel)
        reply = Await (New SessionEventProxy(Me.UseMaster, False)).GetSessionEventModelAsync(ID)
        If reply.Success AndAlso reply.Model IsNot Nothing Then
            VmList.Clear()
            Await (New SessionEventViewModel(Me, True, reply.Model, Nothing, False)).InitialiseDataloadAsync()
            ' Lookups load here only for a standalone collection; a dependency collection reads
            ' them from its parent.
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
        Return reply
    End Function

    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Dim reply As ServerModelListReplyContext(Of SessionEventModel)
        Using da As New SessionEventProxy(Me.UseMaster, False)
            reply = Await da.GetSessionEventModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' A zero offset clears the list, so the first page replaces the contents and later
            ' pages append. For example, Offset 0 Take 50 clears the list, then Offset 50 Take 50
            ' adds to it.
            Await LoadListAsync(reply, Offset = 0)
        End Using
        Return reply.ToServerReplyContext
    End Function

    ''' <summary>
    ''' ClearList defaults to False here, unlike the other loaders, so results are appended by
    ''' default.
    ''' </summary>
    Public Async Function GetItemsBySessionIDAsync(SessionID As System.Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of SessionEventModel))
        Dim reply As ServerModelListReplyContext(Of SessionEventModel)
        reply = Await (New SessionEventProxy(Me.UseMaster, False)).GetSessionEventModelListBySessionIDAsync(SessionID)
        Await LoadListAsync(reply, ClearList)
        If Not IsDependancyViewModel Then LookupsLoaded = Await LoadLookupsAsync()
        Return reply
    End Function

    ''' <summary>
    ''' On a failed reply nothing changes and no notifications are raised; callers still return that
    ''' reply.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of SessionEventModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            If ClearList Then VmList.Clear()
            For Each _SessionEvent In ServerReply.ModelList
                Await (New SessionEventViewModel(Me, True, _SessionEvent, Nothing, False)).InitialiseDataloadAsync()
            Next
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    ''' <summary>
    ''' Items are matched by SessionEvent key, so an existing view model gets the new model instead
    ''' of a duplicate being created. Each item is then reinitialised and its linked tables loaded.
    ''' Items absent from ItemList stay, and no list notification is raised.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of SessionEventModel)) As Task
        For Each _UserItem In ItemList
            Dim vm As SessionEventViewModel = VmList.Where(Function(x) x.SessionEvent = _UserItem.SessionEvent).FirstOrDefault
            If vm Is Nothing Then
                vm = New SessionEventViewModel(Me, True, _UserItem, Nothing, False)
            Else
                vm.ItemModel = _UserItem
            End If
            Await vm.InitialiseDataloadAsync()
            Await vm.GetLinkedTablesAsync()
        Next
    End Function

    ''' <summary>
    ''' Each step runs in order, and any failed reply returns at once, leaving the later steps
    ''' undone.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

        Dim reply As New ServerReplyContext
        Dim da As New SessionEventProxy(Me.UseMaster, False)
        Dim SessionEventModelList As New List(Of SessionEventModel)
        Dim SessionEventModelDeleteList As New List(Of System.Guid)

        'Before Update
        For Each vm In Me.VmList
            ' The process hook runs for every item. The update hook below runs only for items
            ' whose model needs an update for the given ObjectStateAction.
            reply = Await vm.BeforeUpdateProcessUserCodeAsync
            If Not reply.Success Then Return reply
        Next

        For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            reply = Await vm.BeforeUpdateUserCodeAsync
            If Not reply.Success Then Return reply
        Next

        'Build a list of DataModels
        Dim ModelList = Me.VmList.Where(Function(SessionEventViewModel) SessionEventViewModel.ItemModelBase IsNot Nothing AndAlso SessionEventViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(SessionEventViewModel) SessionEventViewModel.ItemModel).ToList
        If ModelList.Count > 0 Then
            reply = Await da.UpdateSessionEventModelListAsync(ModelList)
            If Not reply.Success Then Return reply

            If reply.Success Then
                ' After the batch save, each added or modified item's lookup model is reloaded
                ' from the server. It is replaced only when the reply succeeds, a lookup view
                ' model exists and a model came back.
                For Each _SessionEventViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    'Update Lookup(s)
                    Dim lkReply = Await da.SessionEventLookupItemAsync(_SessionEventViewModel.SessionEvent)
                    If lkReply.Success AndAlso _SessionEventViewModel.LKSessionEventViewModel IsNot Nothing AndAlso lkReply.Model IsNot Nothing Then
                        _SessionEventViewModel.LKSessionEventViewModel.LKSessionEventModel = lkReply.Model
                    End If
                Next
            Else
                Return reply
            End If

            For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                ' Only items whose lookup view model has ModifyProperties set take part in the
                ' sync lists. Added or modified items are copied into a new model with four
                ' fields, while deleted items contribute only their key.
                If vm.LKSessionEventViewModel IsNot Nothing AndAlso vm.LKSessionEventViewModel.ModifyProperties Then
                    If vm.ItemModel.IsAddedOrModified Then
                        Dim vmModel = New SessionEventModel
                        vmModel.SessionEvent = vm.SessionEvent
                        vmModel.SessionID = vm.SessionID
                        vmModel.DateTimeStamp = vm.DateTimeStamp
                        vmModel.EventJson = vm.EventJson
                        SessionEventModelList.Add(vmModel)
                    ElseIf vm.ItemModelBase.IsDeleted Then
                        SessionEventModelDeleteList.Add(vm.SessionEvent)
                    End If
                End If
            Next

            If SessionEventModelList.Count > 0 Then
                reply = Await da.UpdateSessionEventListToSyncAsync(True, SessionEventModelList)
                If Not reply.Success Then Return reply
            End If

            If SessionEventModelDeleteList.Count > 0 Then
                reply = Await da.DeleteSessionEventListToSyncAsync(True, SessionEventModelDeleteList)
                If Not reply.Success Then Return reply
            End If

            'Process After Update
            For Each vm In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                reply = Await vm.AfterUpdateUserCodeAsync
                If Not reply.Success Then Return reply
            Next

            'Increment Progress
            If Me.RootViewModel IsNot Nothing Then Me.RootViewModel.UpdateProgress += 1
        End If

        ' After-process hooks run for every item, even when nothing was saved. If one fails, that
        ' item's Modified flag is cleared before returning.
        For Each vm In Me.VmList
            reply = Await vm.AfterUpdateProcessUserCodeAsync
            If Not reply.Success Then
                vm.Modified = False
                Return reply
            End If
        Next

        ' ToList takes a snapshot, so removing items from VmList inside the loop does not change
        ' the sequence being enumerated. After AcceptAllChanges, an item whose state is Unchanged
        ' is removed from the list.
        For Each vm In (From x In Me.VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            vm.ItemModel.AcceptAllChanges()
            If vm.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Unchanged Then Me.VmList.Remove(vm)
        Next

        ' Returns the last reply assigned, which is the one from the final after-process hook when
        ' there are items.
        Return reply

    End Function

#Region " Lookup Collection "


    ''' <summary>
    ''' Runs its work once per collection. LookupsLoaded is set even for dependency collections and
    ''' even when the session lookup fails, in which case SessionLK becomes an empty list. The
    ''' function always returns True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        If LookupsLoaded Then Return True
        If Not Me.IsDependancyViewModel Then
            Dim SessionLKReply = Await (New Tortenix.Xperios.DataProxy.SessionProxy(Me.UseMaster, False).SessionLookupAsync(""))
            Dim SessionLKVmList As New List(Of Tortenix.Xperios.ViewModels.LKSessionViewModel)
            If SessionLKReply.Success Then
                For Each _LKSession In SessionLKReply.ModelList
                    SessionLKVmList.Add(New Tortenix.Xperios.ViewModels.LKSessionViewModel With {.LKSessionModel = _LKSession})
                Next
                SessionLK = SessionLKVmList
            Else
                SessionLK = New List(Of Tortenix.Xperios.ViewModels.LKSessionViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableSessionLK))
            ' Notifies bindings that depend on the newly set session list.
            RaisePropertyChanged("SessionID_DisplayName")

        End If
        LookupsLoaded = True
        Return True
    End Function

    ''' <summary>
    ''' A failed lookup copies its error context into the reply and returns without a view model. On
    ''' success the lookup-based view model is initialised, returned and made the current list item.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As System.Guid) As Task(Of ServerObjectReplyContext(Of SessionEventViewModel))
        Dim reply As New ServerObjectReplyContext(Of SessionEventViewModel)
        Using da As New SessionEventProxy(Me.UseMaster, False)
            Dim LkReply = Await da.SessionEventLookupItemAsync(ID)
            If Not LkReply.Success Then
                reply.SetError(LkReply.ErrorContext, "")
                Return reply
            End If

            Dim lkVm = New SessionEventViewModel(Me, True, Nothing, New LKSessionEventViewModel With {.LKSessionEventModel = LkReply.Model}, False)
            Await lkVm.InitialiseDataloadAsync
            reply.ReplyObject = lkVm
            Await SetCurrentListItemAsync(lkVm)

        End Using
        Return reply
    End Function

#End Region

End Class
