' Holds a list of group equipment order view models, fills it from the group equipment order proxy
' by order ID, equipment, member or invoice transaction, and saves changes back to the server in
' batches. Each loader takes a server reply, rebuilds the list, calls SetSelected and raises
' change notices for vmList and vmFilteredList. Only a top-level collection (IsDependancyViewModel
' False) loads its own member and equipment lookups; a dependent one reads them from
' ParentViewModel by property name. IncrementUpdateStages and UpdateListAsync use the same
' changed-item filter, so a stage is counted on the parent record card only when UpdateListAsync
' will send an update and add progress.
Imports Tortenix.Core

Public Class GroupEquipmentOrderViewModelCollection
    Inherits Core.ViewModels.ListBaseViewModelCollection(Of GroupEquipmentOrderViewModel)

    ''' <summary>
    ''' Leaves the parent links unset and the dependency flag at its default; the design-mode
    ''' property builds its sample collection with this constructor.
    ''' </summary>
    Sub New()

    End Sub

    Sub New(ParentRecordCardViewModel As Core.ViewModels.IRecordCardBaseViewModel,
            ParentContainerViewModel As Core.ViewModels.IContainerViewModel,
            Optional ParentViewModel As Core.ViewModels.ICommonViewModel = Nothing,
            Optional IsDependancyViewModel As Boolean = True)

        Me.ParentRecordCardViewModel = ParentRecordCardViewModel

        ' When no separate parent is passed, the record card also serves as ParentViewModel, so a
        ' dependent collection reads its lookups from the record card.
        If ParentViewModel Is Nothing Then
            Me.ParentViewModel = ParentRecordCardViewModel
        Else
            Me.ParentViewModel = ParentViewModel
        End If
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ParentContainerViewModel = ParentContainerViewModel
    End Sub

    ''' <summary>
    ''' On a failed reply the current list is left untouched, but the count check below still runs,
    ''' so SetSelected is called whenever the list holds items.
    ''' </summary>
    Private Sub LoadList(ServerReply As ServerModelListReplyContext(Of Models.GroupEquipmentOrderModel))

        If ServerReply.Success = True Then

            vmList.Clear()

            For Each model In ServerReply.ModelList

                ' Each item is constructed with this collection as its owner.
                Dim vmItem As New GroupEquipmentOrderViewModel(Me, True)
                vmItem.ItemModelBase = model

            Next

            RaisePropertyChanged("vmList")
            RaisePropertyChanged("vmFilteredList")

        End If

        ' An empty list is not passed to SetSelected.
        If vmList.Count > 0 Then
            SetSelected(-1)
        End If

    End Sub

    ''' <summary>
    ''' Fills the list from models a parent already holds rather than from the server. vmList is
    ''' replaced with a new collection instead of cleared, and the change notices below are what
    ''' tell listeners about the new instance. Items get ItemModel rather than ItemModelBase.
    ''' </summary>
    Sub LoadDependantList(ItemList As List(Of Models.GroupEquipmentOrderModel))


        vmList = New ObjectModel.ObservableCollection(Of GroupEquipmentOrderViewModel)

        For Each model In ItemList

            Dim vmItem As New GroupEquipmentOrderViewModel(Me, True) With
                {
              .ItemModel = model
                    }
        Next


        If vmList.Count > 0 Then
            SetSelected(-1)
        End If

        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")

    End Sub

    ''' <summary>
    ''' Copies the model's GroupEquipmentOrder key into the view model's ID, which
    ''' RefreshModifiedItem matches on, then attaches the model and hands the new item back to the
    ''' caller.
    ''' </summary>
    Public Overloads Function Add(GroupEquipmentOrderModel As Models.GroupEquipmentOrderModel) As GroupEquipmentOrderViewModel

        Dim vmItem As New GroupEquipmentOrderViewModel(Me, True)

        vmItem.ID = GroupEquipmentOrderModel.GroupEquipmentOrder
        vmItem.ItemModelBase = GroupEquipmentOrderModel

        Return vmItem

    End Function

    ''' <summary>
    ''' Takes the first item whose ID matches and raises a change notice with an empty property
    ''' name, which under INotifyPropertyChanged means every property may have changed.
    ''' </summary>
    Public Overrides Sub RefreshModifiedItem(ID As System.Guid)

        Dim vm = (From x In vmList
                  Where x.ID = ID).FirstOrDefault
        vm.RaisePropertyChanged("")

    End Sub

    ''' <summary>
    ''' Adds at most one stage however many items changed: with three modified orders UpdateStages
    ''' rises by 1, not 3. Nothing is counted without a parent record card or when every item is
    ''' unchanged or has no model.
    ''' </summary>
    Sub IncrementUpdateStages()

        If Not ParentRecordCardViewModel Is Nothing Then

            If (From x In vmList
                    Where Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                ParentRecordCardViewModel.UpdateStages += 1
            End If
        End If

    End Sub

    Private m_GroupMemberLK As List(Of LKGroupMemberViewModel)
    ''' <summary>
    ''' In dependency mode the getter asks ParentViewModel for a value stored under this property's
    ''' name; otherwise it returns the list LoadLookups filled.
    ''' </summary>
    Public Property GroupMemberLK As List(Of LKGroupMemberViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKGroupMemberViewModel))(NameOf(GroupMemberLK))
            Else
                Return m_GroupMemberLK
            End If
        End Get
        Set(value As List(Of LKGroupMemberViewModel))
            ' The value is stored even in dependency mode, but the getter then ignores it.
            m_GroupMemberLK = value
        End Set
    End Property

    ''' <summary>
    ''' Gives only non-archived members: if GroupMemberLK holds five entries and two have Archive
    ''' set, three come back. A new list is built on every read.
    ''' </summary>
    Public ReadOnly Property AvailableGroupMemberLK As List(Of LKGroupMemberViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKGroupMemberViewModel))(NameOf(AvailableGroupMemberLK))
            Else

                Return (From x In GroupMemberLK
                        Where x.Archive = False).ToList
            End If
        End Get
    End Property

    Private m_GroupEquipmentLK As List(Of LKGroupEquipmentViewModel)
    Public Property GroupEquipmentLK As List(Of LKGroupEquipmentViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKGroupEquipmentViewModel))(NameOf(GroupEquipmentLK))
            Else
                Return m_GroupEquipmentLK
            End If
        End Get
        Set(value As List(Of LKGroupEquipmentViewModel))
            m_GroupEquipmentLK = value
        End Set
    End Property

    ''' <summary>
    ''' Filters GroupEquipmentLK the same way as the member list, dropping archived entries, or
    ''' reads the parent's value in dependency mode.
    ''' </summary>
    Public ReadOnly Property AvailableGroupEquipmentLK As List(Of LKGroupEquipmentViewModel)
        Get
            If IsDependancyViewModel Then
                Return ParentViewModel.GetValue(Of List(Of LKGroupEquipmentViewModel))(NameOf(AvailableGroupEquipmentLK))
            Else

                Return (From x In GroupEquipmentLK
                        Where x.Archive = False).ToList
            End If
        End Get
    End Property

    ''' <summary>
    ''' Builds a standalone collection holding one sample item for design-time display; it has no
    ''' parent links.
    ''' </summary>
    Shared ReadOnly Property GroupEquipmentOrderViewModelCollection_DesignMode As GroupEquipmentOrderViewModelCollection
        Get
            Dim vmCollection As New GroupEquipmentOrderViewModelCollection

            vmCollection.vmList.Add(GroupEquipmentOrderViewModel.GroupEquipmentOrderViewModel_DesignMode)

            Return vmCollection

        End Get
    End Property

    ''' <summary>
    ''' Loads a single order. Only a successful reply carrying a model clears and rebuilds the list;
    ''' a successful reply with no model, or a failed one, leaves the list unchanged. The reply is
    ''' returned as received either way.
    ''' </summary>
    Public Async Function GetItem(ID As Guid) As Task(Of ServerReplyContext)

        Dim GroupEquipmentOrderProxy As New DataProxy.GroupEquipmentOrderProxy

        Dim ServerReply As ServerModelReplyContext(Of Models.GroupEquipmentOrderModel) = Await GroupEquipmentOrderProxy.GetGroupEquipmentOrderAsync(ID)
        If ServerReply.Success Then
            ' We have a filled model

            If Not ServerReply.Model Is Nothing Then
                vmList.Clear()

                Dim vmItem As New GroupEquipmentOrderViewModel(Me, True)
                vmItem.ItemModelBase = ServerReply.Model

                ' LoadLookups returns True, so LookupsLoaded ends True here even if a lookup
                ' request failed.
                If IsDependancyViewModel = False Then ' Load looks if this is top level
                    Me.LookupsLoaded = Await LoadLookups()
                End If

                ' Tell the viewmodel to update
                SetSelected(-1)


                RaisePropertyChanged("vmList")
                RaisePropertyChanged("vmFilteredList")

            End If
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' The lookups load only after LoadList has processed the reply, and they load whether or not
    ''' the reply succeeded. The reply is passed back so the caller can check Success.
    ''' </summary>
    Public Async Function GetItemsByGroupEquipment(GroupEquipment As System.Guid) As Task(Of ServerModelListReplyContext(Of Models.GroupEquipmentOrderModel))

        Dim GroupEquipmentOrderProxy As New DataProxy.GroupEquipmentOrderProxy
        Dim ServerReply As ServerModelListReplyContext(Of Models.GroupEquipmentOrderModel) = Await GroupEquipmentOrderProxy.GetGroupEquipmentOrderByGroupEquipmentAsync(GroupEquipment)
        LoadList(ServerReply)

        If IsDependancyViewModel = False Then ' Load looks if this is top level
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Follows the same load-then-lookups order as GetItemsByGroupEquipment, keyed on the member
    ''' instead.
    ''' </summary>
    Public Async Function GetItemsByGroupMemberID(GroupMemberID As System.Guid) As Task(Of ServerModelListReplyContext(Of Models.GroupEquipmentOrderModel))

        Dim GroupEquipmentOrderProxy As New DataProxy.GroupEquipmentOrderProxy
        Dim ServerReply As ServerModelListReplyContext(Of Models.GroupEquipmentOrderModel) = Await GroupEquipmentOrderProxy.GetGroupEquipmentOrderByGroupMemberIDAsync(GroupMemberID)
        LoadList(ServerReply)

        If IsDependancyViewModel = False Then ' Load looks if this is top level
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Follows the same load-then-lookups order, keyed on the invoice transaction.
    ''' </summary>
    Public Async Function GetItemsByInvoiceTransID(InvoiceTransID As System.Guid) As Task(Of ServerModelListReplyContext(Of Models.GroupEquipmentOrderModel))

        Dim GroupEquipmentOrderProxy As New DataProxy.GroupEquipmentOrderProxy
        Dim ServerReply As ServerModelListReplyContext(Of Models.GroupEquipmentOrderModel) = Await GroupEquipmentOrderProxy.GetGroupEquipmentOrderByInvoiceTransIDAsync(InvoiceTransID)
        LoadList(ServerReply)

        If IsDependancyViewModel = False Then ' Load looks if this is top level
            Me.LookupsLoaded = Await LoadLookups()
        End If

        Return ServerReply

    End Function


    ''' <summary>
    ''' Saves in up to three server steps: a sync update of changed orders, a sync delete, then a
    ''' full update of every changed model. The first step that fails ends the method and returns
    ''' its reply. The final reply is the result of the last step that ran.
    ''' </summary>
    Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)

        Dim ServerReply As New Tortenix.Xperios.Core.ServerReplyContext

        ' Save GroupEquipmentOrders
        Dim GroupEquipmentOrderProxy As New DataProxy.GroupEquipmentOrderProxy

        Dim SyncGroupEquipmentOrders As New List(Of Models.syncGroupEquipmentOrderModel)

        Dim SyncDeleteGroupEquipmentOrders As New List(Of Guid)
        ' Considers only items that have a model and are flagged as added, modified or deleted.
        For Each GroupEquipmentOrderViewModel In (From x In vmList
                                       Where Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)

            ' Sync line if updated
            If GroupEquipmentOrderViewModel.LKGroupEquipmentOrderViewModel IsNot Nothing AndAlso
                GroupEquipmentOrderViewModel.LKGroupEquipmentOrderViewModel.ModifyProperties Then

                Dim syncModel As New Models.syncGroupEquipmentOrderModel
                With syncModel

                    .GroupEquipmentOrder = GroupEquipmentOrderViewModel.GroupEquipmentOrder
                    .GroupMemberID = GroupEquipmentOrderViewModel.GroupMemberID
                    .GroupEquipment = GroupEquipmentOrderViewModel.GroupEquipment
                    .OrderDate = GroupEquipmentOrderViewModel.OrderDate
                    .Size = GroupEquipmentOrderViewModel.Size
                    .Qty = GroupEquipmentOrderViewModel.Qty
                    .GoodsValue = GroupEquipmentOrderViewModel.GoodsValue
                    .VATRate = GroupEquipmentOrderViewModel.VATRate
                    .VATValue = GroupEquipmentOrderViewModel.VATValue
                    .InvoiceTransID = GroupEquipmentOrderViewModel.InvoiceTransID

                End With

                SyncGroupEquipmentOrders.Add(syncModel)

            ElseIf GroupEquipmentOrderViewModel.ItemModelBase.IsDeleted Then
                ' An order goes on the delete list only when it is flagged deleted and its lookup
                ' has no modified properties. A deleted order whose lookup is modified goes into
                ' the sync update list instead.
                SyncDeleteGroupEquipmentOrders.Add(GroupEquipmentOrderViewModel.GroupEquipmentOrder)
            End If

        Next

        If SyncGroupEquipmentOrders.Count > 0 Then
            ServerReply = Await GroupEquipmentOrderProxy.UpdateGroupEquipmentOrderListToSyncAsync(True, SyncGroupEquipmentOrders)

            If ServerReply.Success = False Then
                Return ServerReply
            End If
        End If

        If SyncDeleteGroupEquipmentOrders.Count > 0 Then
            ServerReply = Await GroupEquipmentOrderProxy.DeleteGroupEquipmentOrderListToSyncAsync(True, SyncDeleteGroupEquipmentOrders)

            If ServerReply.Success = False Then
                Return ServerReply
            End If

        End If


        ' Update GroupEquipmentOrders
        Dim GroupEquipmentOrders = (From GroupEquipmentOrderViewModel In vmList
                           Where Not GroupEquipmentOrderViewModel.ItemModelBase Is Nothing AndAlso GroupEquipmentOrderViewModel.ItemModelBase.IsAddedOrModifiedOrDeleted() Select GroupEquipmentOrderViewModel.ItemModel).ToList

        ' This full update sends the models of all changed items, including deleted ones,
        ' regardless of which sync list each went into above.
        If GroupEquipmentOrders.Count > 0 Then
            ServerReply = Await GroupEquipmentOrderProxy.UpdateGroupEquipmentOrderListAsync(GroupEquipmentOrders)

            If ServerReply.Success = True Then

                ' Update LKModel for each vm
                For Each vm In (From x In vmList
                                Where Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    ' Fetches a fresh lookup for each added or modified order, one request at a
                    ' time. A failed lookup request is skipped and does not change the returned
                    ' reply.
                    Dim LKModelServerReply As Models.ServerLKModelReplyContext(Of Models.LKGroupEquipmentOrderModel) = Await GroupEquipmentOrderProxy.GroupEquipmentOrderLookupItemAsync(vm.GroupEquipmentOrder)
                    If LKModelServerReply.Success Then
                        If Not vm.LKGroupEquipmentOrderViewModel Is Nothing Then
                            vm.LKGroupEquipmentOrderViewModel.LKGroupEquipmentOrderModel = LKModelServerReply.Model
                        End If
                    End If
                Next

            End If

            ' Progress is counted once whenever the full update was attempted, whether or not it
            ' succeeded, matching the single stage IncrementUpdateStages adds.
            If Not ParentRecordCardViewModel Is Nothing Then
                ParentRecordCardViewModel.UpdateProgress += 1
            End If
        End If

        ' When nothing has changed, this is the empty reply context created at the start.
        Return ServerReply

    End Function

    ''' <summary>
    ''' The loaded flag is set before the first await, so repeat or overlapping calls skip the work.
    ''' A dependent collection only sets the flag and relies on its parent's lookups.
    ''' </summary>
    Public Overrides Async Function LoadLookups() As Task(Of Boolean)


        If LookupsLoaded = False Then
            LookupsLoaded = True

            ' Load Group Member Lookup
            If IsDependancyViewModel = False Then
                Dim GroupMemberProxy As New DataProxy.GroupMemberProxy
                Dim GroupMemberServerLKModelListReply As Models.ServerLKModelListReplyContext(Of Models.LKGroupMemberModel) = Await GroupMemberProxy.GroupMemberLookupAsync

                Dim lkList As New List(Of LKGroupMemberViewModel)
                If GroupMemberServerLKModelListReply.Success Then
                    For Each lkModel In GroupMemberServerLKModelListReply.ModelList
                        Dim vmLK As New LKGroupMemberViewModel
                        vmLK.LKGroupMemberModel = lkModel
                        lkList.Add(vmLK)
                    Next
                    GroupMemberLK = lkList
                Else
                    ' A failed reply leaves an empty list rather than Nothing, so the Available
                    ' filters still have a list to query.
                    GroupMemberLK = New List(Of LKGroupMemberViewModel)
                End If

                RaisePropertyChanged(NameOf(AvailableGroupMemberLK))
                RaisePropertyChanged("GroupMember_DisplayName")
                RaisePropertyChanged("GroupMemberID_DisplayName")

                Dim GroupEquipmentProxy As New DataProxy.GroupEquipmentProxy
                Dim GroupEquipmentServerLKModelListReply As Models.ServerLKModelListReplyContext(Of Models.LKGroupEquipmentModel) = Await GroupEquipmentProxy.GroupEquipmentLookupAsync

                Dim GroupEquipmentLKList As New List(Of LKGroupEquipmentViewModel)
                If GroupEquipmentServerLKModelListReply.Success Then
                    For Each lkModel In GroupEquipmentServerLKModelListReply.ModelList
                        Dim vmLK As New LKGroupEquipmentViewModel
                        vmLK.LKGroupEquipmentModel = lkModel
                        GroupEquipmentLKList.Add(vmLK)
                    Next
                    GroupEquipmentLK = GroupEquipmentLKList
                Else
                    ' As with members, a failed equipment lookup yields an empty list.
                    GroupEquipmentLK = New List(Of LKGroupEquipmentViewModel)
                End If

                RaisePropertyChanged(NameOf(AvailableGroupEquipmentLK))
                RaisePropertyChanged("GroupEquipment_DisplayName")
                RaisePropertyChanged("GroupEquipment_DisplayName")
            End If

        End If
        ' Returns True in every case, whether the lookups were loaded, already loaded or skipped.
        Return True

    End Function

End Class
