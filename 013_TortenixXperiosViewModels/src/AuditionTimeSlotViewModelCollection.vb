' Exposes a list of audition time slot view models that is loaded from the audition time slot data
' proxy and saved back through it. Items come either from lookup replies, wrapped in an
' LKAuditionTimeSlotViewModel, or from full AuditionTimeSlotModel records. The load methods differ
' in whether they clear the list first, skip or update items already present, and load lookups.
' UpdateListAsync runs a fixed sequence: item pre-update hooks, a bulk save, a lookup refresh, a
' second add or delete pass, post-update hooks, and finally accepting changes and dropping deleted
' items from the list.
Imports Tortenix.Xperios.Core

Public Class AuditionTimeSlotViewModelCollection
    Inherits ListBaseViewModelCollection(Of AuditionTimeSlotViewModel)

    ''' <summary>
    ''' IsDependancyViewModel is stored here and later decides whether GetItemAsync and
    ''' GetItemsByAuditionAsync call LoadLookupsAsync themselves.
    ''' </summary>
    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        MyBase.New()

        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel

        Me.ComplexViewModel = False 'This list will NOT allow add/edit

        Me.InitialiseViewModel()
    End Sub

#Region "Labels"

    ''' <summary>
    ''' Each column label first asks UserGetLabelDsc for a user-defined text under the key. Only
    ''' when that returns False does it fall back to the language string for the same key, with the
    ''' English default.
    ''' </summary>
    Public ReadOnly Property AllocatedSpaces_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("AllocatedSpaces", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AllocatedSpaces", "Allocated Spaces")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Audition_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Audition", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AuditionTimeSlot_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("AuditionTimeSlot", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AuditionTimeSlot", "Audition Time Slot")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property AvailableSpaces_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("AvailableSpaces", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("AvailableSpaces", "Available Spaces")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property Duration_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("Duration", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("Duration", "Duration")
            End If
            Return LabelDsc
        End Get
    End Property

    Public ReadOnly Property SlotTime_ColLabel As String
        Get
            Dim LabelDsc As String = ""
            If Me.UserGetLabelDsc("SlotTime", LabelDsc) = False Then
                LabelDsc = XperiosLanguage.GetLanguageString("SlotTime", "Slot Time")
            End If
            Return LabelDsc
        End Get
    End Property

#End Region

#Region "User Action Handlers"

    ''' <summary>
    ''' Adds exactly one stage however many items are pending. For example, with three items of
    ''' which one is modified, UpdateStages rises by 1, not 3. With no pending items, or no root
    ''' view model, nothing changes.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel Is Nothing Then
            Exit Sub
        End If

        ' Items whose ItemModelBase is Nothing are left out of the count, so they never trigger a
        ' stage.
        If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count > 0 Then
            RootViewModel.UpdateStages += 1
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Always True; no item or root state is consulted.
    ''' </summary>
    Public ReadOnly Property IsSpacesVisible As Boolean
        Get
            Return True
        End Get
    End Property

#Region " Additional Properties "

    Public ReadOnly Property SlotTimeDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SlotTimeDate_Label", "Slot Date")
        End Get
    End Property

    Public ReadOnly Property SlotTimeHrs_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SlotTimeHrs_Label", "Hours")
        End Get
    End Property

    Public ReadOnly Property SlotTimeMins_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SlotTimeMins_Label", "Minutes")
        End Get
    End Property

    ''' <summary>
    ''' Reads the same "SlotTime" language key as SlotTime_ColLabel but skips the UserGetLabelDsc
    ''' override, so a user label for SlotTime does not reach this text.
    ''' </summary>
    Public ReadOnly Property SlotTimeFormatted_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SlotTime", "Slot Time")
        End Get
    End Property

#End Region

#Region "Complex ViewModel Commands Settings"

    Public ReadOnly Property EditMode_Visible As Boolean
        Get
            ' Requires RootViewModel to be an AuditionViewModel. The result is True only when the
            ' audition allows edit mode and a list item is selected.
            If CType(RootViewModel, AuditionViewModel).EditModeVisible AndAlso
               CurrentListViewModel IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

#End Region

    ''' <summary>
    ''' EditMode_Visible depends on CurrentListViewModel, so it is re-raised and the toolbar
    ''' refreshed before the base handling runs.
    ''' </summary>
    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As AuditionTimeSlotViewModel) As Task(Of Boolean)
        'Do Common Actions
        RaisePropertyChanged("EditMode_Visible")
        Me.ToolbarCoordinator.RefreshToolbarOnce()

        'Do Base Actions
        Return Await MyBase.CurrentListViewModelChangedAsync(Value)
    End Function

#Region "Server Interface"

#Region " Lookups "

    ''' <summary>
    ''' Fetches one lookup record by ID and wraps it as a lookup-only item, with no full model. The
    ''' item is initialised and then made the current list item. On a failed server reply the error
    ''' is copied into Reply and no item is created.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of AuditionTimeSlotViewModel))

        'Declare return object
        Dim Reply As New ServerObjectReplyContext(Of AuditionTimeSlotViewModel)

        Dim vm As AuditionTimeSlotViewModel

        ' The second proxy argument is False in every proxy this class creates.
        Using sp As New DataProxy.AuditionTimeSlotProxy(Me.UseMaster, False)
            Dim ServerReply = Await sp.AuditionTimeSlotLookupItemAsync(ID)

            If ServerReply.Success = False Then
                Reply.SetError(ServerReply.ErrorContext, "")
                Return Reply
            End If

            vm = New AuditionTimeSlotViewModel(Me,
                                      True,
                                      Nothing,
                                      New LKAuditionTimeSlotViewModel With {.LKAuditionTimeSlotModel = ServerReply.Model},
                                      False)

            Await vm.InitialiseDataloadAsync

            Reply.ReplyObject = vm

            Await Me.SetCurrentListItemAsync(vm)

        End Using

        Return Reply

    End Function

    ''' <summary>
    ''' Loads lookup records matching Predicate. Each model becomes a lookup-only item, and the
    ''' collection passes itself as the first constructor argument. A failed reply returns early,
    ''' leaving the list cleared if ClearList was True and without the refresh below.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If

        Using sp As New DataProxy.AuditionTimeSlotProxy(Me.UseMaster, False)
            Dim ServerReply = Await sp.AuditionTimeSlotLookupAsync(Predicate)

            If ServerReply.Success = False Then
                Return ServerReply.ToServerReplyContext
            End If

            For Each Model In ServerReply.ModelList

                Await New AuditionTimeSlotViewModel(Me,
                            True,
                            Nothing,
                            New LKAuditionTimeSlotViewModel With {.LKAuditionTimeSlotModel = Model},
                            False).InitialiseDataloadAsync

            Next

        End Using

        ' Refreshes the collection without choosing a current record, unlike GetLookupItemAsync,
        ' which selects its item.
        Me.RefreshCollectionList(DataEnums.SetCurrentRecordEnum.None)

        Return New ServerReplyContext

    End Function

#End Region

#Region " Collection Management "

    ''' <summary>
    ''' Loads lookup records for one audition. Unlike GetLookupListAsync, it does not call
    ''' RefreshCollectionList afterwards.
    ''' </summary>
    Public Async Function GetLookupByAuditionAsync(Audition As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If

        Using sp As New DataProxy.AuditionTimeSlotProxy(Me.UseMaster, False)
            Dim ServerReply = Await sp.AuditionTimeSlotLookupByAuditionAsync(Audition)

            If ServerReply.Success = False Then
                Return ServerReply.ToServerReplyContext
            End If

            For Each Model In ServerReply.ModelList

                ' When appending, models whose AuditionTimeSlot key already exists in VmList are
                ' skipped, so a repeated call adds no duplicates. After a clear the list is empty,
                ' so no check is needed.
                If Not ClearList AndAlso VmList.Any(Function(x) x.AuditionTimeSlot = Model.AuditionTimeSlot) Then
                    Continue For
                End If

                Await New AuditionTimeSlotViewModel(Me,
                            True,
                            Nothing,
                            New LKAuditionTimeSlotViewModel With {.LKAuditionTimeSlotModel = Model},
                            False).InitialiseDataloadAsync

            Next

        End Using

        Return New ServerReplyContext

    End Function

    ''' <summary>
    ''' Loads one full model by ID. The list is cleared only when the reply succeeds and carries a
    ''' model, so a failed or empty reply leaves the current items in place and is returned as is.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        Dim ServerReply As ServerModelReplyContext(Of Models.AuditionTimeSlotModel)

        ServerReply = Await New DataProxy.AuditionTimeSlotProxy(Me.UseMaster, False).GetAuditionTimeSlotModelAsync(ID)

        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
            VmList.Clear()

            Await New AuditionTimeSlotViewModel(Me,
                                                True,
                                                ServerReply.Model,
                                                Nothing,
                                                False).InitialiseDataloadAsync

            If Not Me.IsDependancyViewModel Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync()
            End If

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Passing Offset = 0 as ClearList makes the first page replace the list and later pages
    ''' append. For example, Offset 0, Take 50 clears and loads; Offset 50, Take 50 adds the next
    ''' block. IncludeArchive comes from the collection's own state.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        Dim ServerReply As ServerModelListReplyContext(Of Models.AuditionTimeSlotModel)

        Using sp As New DataProxy.AuditionTimeSlotProxy(Me.UseMaster, False)
            ServerReply = Await sp.GetAuditionTimeSlotModelListAsync(IncludeArchive,
                                                                     Offset,
                                                                     Take)

            'Load the list
            Await Me.LoadListAsync(ServerReply, Offset = 0)

            Return ServerReply.ToServerReplyContext
        End Using

    End Function

#End Region

#Region " Item Management "

    ''' <summary>
    ''' ClearList defaults to False here, so repeated calls append. There is no key check, unlike
    ''' GetLookupByAuditionAsync, so the same slot can be loaded twice.
    ''' </summary>
    Public Async Function GetItemsByAuditionAsync(Audition As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of Models.AuditionTimeSlotModel))

        Dim ServerReply As ServerModelListReplyContext(Of Models.AuditionTimeSlotModel)

        ServerReply = Await New DataProxy.AuditionTimeSlotProxy(Me.UseMaster, False).GetAuditionTimeSlotModelListByAuditionAsync(Audition)

        'Load the list
        Await Me.LoadListAsync(ServerReply, ClearList)

        If Me.IsDependancyViewModel = False Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' On a failed reply nothing happens: the list is neither cleared nor changed and no change
    ''' notifications are raised.
    ''' </summary>
    Private Overloads Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Models.AuditionTimeSlotModel),
                                                   Optional ClearList As Boolean = True) As Task

        If ServerReply.Success Then

            If ClearList Then
                VmList.Clear()
            End If

            For Each Model In ServerReply.ModelList

                Await New AuditionTimeSlotViewModel(Me,
                            True,
                            Model,
                            Nothing,
                            False).InitialiseDataloadAsync

            Next

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

        End If

    End Function

    ''' <summary>
    ''' Merges models into the list by AuditionTimeSlot key. A matching item gets the new ItemModel,
    ''' and an unmatched model gets a new item. Both then run data-load initialisation and load
    ''' their linked tables. Items with no model in ItemList are left untouched.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of Models.AuditionTimeSlotModel)) As Task

        Dim LVm As AuditionTimeSlotViewModel

        For Each Model In ItemList
            LVm = VmList.Where(Function(x) x.AuditionTimeSlot = Model.AuditionTimeSlot).FirstOrDefault

            If LVm Is Nothing Then
                LVm = New AuditionTimeSlotViewModel(Me, True, Model, Nothing, False)
            Else
                LVm.ItemModel = Model
            End If

            Await LVm.InitialiseDataloadAsync
            Await LVm.GetLinkedTablesAsync
        Next

    End Function

#End Region

#Region "Standard Database Update Methods"

    ''' <summary>
    ''' ObjectStateAction is passed to IsUpdateRequired on each item, deciding which items count as
    ''' pending. Any failed Reply stops the sequence at once and is returned, so later steps,
    ''' including AcceptAllChanges, do not run.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.LeaveDeleted) As Task(Of ServerReplyContext)

        Dim Reply As New ServerReplyContext
        Dim Proxy As New DataProxy.AuditionTimeSlotProxy(Me.UseMaster, False)

        ' BeforeUpdateProcessUserCodeAsync runs on every item, pending or not, before any
        ' item-level hook.
        For Each VmItem In VmList
            Reply = Await VmItem.BeforeUpdateProcessUserCodeAsync()
            If Reply.Success = False Then
                Return Reply
            End If
        Next

        ' BeforeUpdateUserCodeAsync runs only on items that need saving. It runs before
        ' ListToBeSaved is built, so the saved models reflect any changes these hooks make.
        For Each VmItem In VmList.Where(Function(it) it.ItemModelBase IsNot Nothing AndAlso it.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            Reply = Await VmItem.BeforeUpdateUserCodeAsync
            If Reply.Success = False Then
                Return Reply
            End If
        Next

        Dim ListToBeSaved = VmList.Where(Function(i) i.ItemModelBase IsNot Nothing AndAlso i.ItemModelBase.IsUpdateRequired(ObjectStateAction)).
                                Select(Function(s) s.ItemModel).ToList

        ' With nothing pending, the save, lookup refresh, sync calls and after-update hooks are
        ' all skipped. Only the process hooks and the accept loop still run.
        If ListToBeSaved.Count > 0 Then
            Reply = Await Proxy.UpdateAuditionTimeSlotModelListAsync(ListToBeSaved)
            If Reply.Success = False Then
                Return Reply
            End If

            '***** USE THIS CODE TO AUTOMATICALLY UPDATE ANY MASTER/LOOKUP TABLES ****

            If Reply.Success Then
                ' After the save, each added or modified item re-reads its lookup record so its
                ' LKAuditionTimeSlotModel matches the stored data. Items without a lookup view
                ' model, and replies without a model, are left unchanged.
                For Each ViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso
                                                               x.ItemModelBase.WasAddedOrModified)

                    Dim sr = Await Proxy.AuditionTimeSlotLookupItemAsync(ViewModel.AuditionTimeSlot)

                    If sr.Success AndAlso ViewModel.LKAuditionTimeSlotViewModel IsNot Nothing Then
                        If sr.Model IsNot Nothing Then
                            ViewModel.LKAuditionTimeSlotViewModel.LKAuditionTimeSlotModel = sr.Model
                        End If
                    End If

                Next
            Else
                Return Reply
            End If

            'Collect the list of items that need to be added/modified
            Dim addList As New List(Of Models.AuditionTimeSlotModel)
            Dim delList As New List(Of Guid)

            ' AcceptAllChanges runs only in the final loop, so the added, modified and deleted
            ' flags still describe the pending change at this point.
            For Each ItemVM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

                If ItemVM.LKAuditionTimeSlotViewModel IsNot Nothing Then

                    ' Only items whose lookup view model has ModifyProperties set reach the add or
                    ' delete lists. Added or modified items are copied into fresh models, and
                    ' deleted items contribute only their AuditionTimeSlot key.
                    If ItemVM.LKAuditionTimeSlotViewModel.ModifyProperties Then
                        If ItemVM.ItemModel.IsAddedOrModified Then
                            Dim Model = New Models.AuditionTimeSlotModel With {
                                .AuditionTimeSlot = ItemVM.AuditionTimeSlot,
                                .Audition = ItemVM.Audition,
                                .SlotTime = ItemVM.SlotTime,
                                .AvailableSpaces = ItemVM.AvailableSpaces,
                                .AllocatedSpaces = ItemVM.AllocatedSpaces,
                                .Duration = ItemVM.Duration}

                            addList.Add(Model)
                        ElseIf ItemVM.ItemModelBase.IsDeleted Then
                            delList.Add(ItemVM.AuditionTimeSlot)
                        End If
                    End If

                End If

            Next

            'Complete update of database and synchronisation of AMS.
            If addList.Count > 0 Then
                'Perform update to database, but do not sync to AMS yet.
                Reply = Await Proxy.UpdateAuditionTimeSlotListToSyncAsync(True, addList)
                If Reply.Success = False Then
                    Return Reply
                End If
            End If

            If delList.Count > 0 Then
                'Perform update to database, but do not sync to AMS yet.
                Reply = Await Proxy.DeleteAuditionTimeSlotListToSyncAsync(True, delList)
                If Reply.Success = False Then
                    Return Reply
                End If
            End If

            ' WasAddedOrModifiedOrDeleted selects items touched by this save for
            ' AfterUpdateUserCodeAsync.
            For Each VmItem In VmList.Where(Function(it) it.ItemModelBase IsNot Nothing AndAlso it.ItemModelBase.WasAddedOrModifiedOrDeleted)
                Reply = Await VmItem.AfterUpdateUserCodeAsync()
                If Reply.Success = False Then
                    Return Reply
                End If
            Next

            ' UpdateProgress rises once per save that had pending items, not once per item.
            If Me.RootViewModel IsNot Nothing Then
                Me.RootViewModel.UpdateProgress += 1
            End If
        End If

        ' AfterUpdateProcessUserCodeAsync runs on every item, mirroring the first hook loop.
        For Each VmItem In VmList
            Reply = Await VmItem.AfterUpdateProcessUserCodeAsync()
            If Reply.Success = False Then
                VmItem.Modified = False 'Reset modified flag so will not try and update in future
                Return Reply
            End If
        Next

        'Accept all changes to the object state and raise the dataportalcompleted and datasaved events
        For Each VmItem In VmList.Where(Function(myvm) myvm.ItemModelBase IsNot Nothing AndAlso myvm.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            VmItem.ItemModel.AcceptAllChanges()
            ' AcceptAllChanges runs first, and the item is removed only if its state is still
            ' Deleted after that call.
            If VmItem.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                VmList.Remove(VmItem)
            End If
        Next

        ' Returns the last Reply set, which comes from the final process hook when the list is not
        ' empty.
        Return Reply

    End Function

#End Region

#End Region

#Region "Complex ViewModel Commands Functions"

#End Region

#Region "Event Handlers"


#End Region

    'Sets up and loads any lookups required for the view model
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        'Override to load any lookups required

        Return Await Task.FromResult(True)
    End Function

End Class
