' Loads customer association records from a CustomerAssociationProxy into a list of item view
' models and writes their changes back to the server. Full models come in through the
' GetItem/GetList/GetItemsBy methods, which pass their replies to LoadListAsync. Lookup models
' come in through the GetLookup methods, which wrap each one in an LKCustomerAssociationViewModel.
' UpdateListAsync runs the whole save: user-code hooks before the update, a batch update, a lookup
' refresh, sync-table create and delete calls, hooks after the update, and finally accepting
' changes. Every path builds item view models with this collection as their first argument and
' then awaits InitialiseDataloadAsync on them.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

''' <summary>
''' Collection view model for customer associations, layered on ListBaseViewModelCollection, which
''' supplies VmList, the root and parent links and the update counters used below.
''' </summary>
Public Class CustomerAssociationViewModelCollection
    Inherits ListBaseViewModelCollection(Of CustomerAssociationViewModel)

#Disable Warning IDE0060 ' Remove unused parameter
    ''' <summary>
    ''' Sets the root and parent view models before InitialiseViewModel runs. IsDependancyViewModel
    ''' controls whether the item loaders below also call LoadLookupsAsync: they skip it when the
    ''' flag is True, which is the default.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel,
                   ByVal ParentViewModel As IUpdateableViewModel,
                   Optional ByVal IsDependancyViewModel As Boolean = True)
#Enable Warning IDE0060 ' Remove unused parameter
        MyBase.New()
        'Standard Constructor
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Column caption for the association key. A user-defined label from UserGetLabelDsc takes
    ''' priority; when that call returns False, the language string is used, falling back to the
    ''' literal default text.
    ''' </summary>
    Public ReadOnly Property CustomerAssociation_ColLabel As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("CustomerAssociation", LabelDesc) = False Then LabelDesc = XperiosLanguage.GetLanguageString("CustomerAssociation", "Customer Association")
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Column caption for the customer key, resolved the same way: user label first, then the
    ''' language string with its default.
    ''' </summary>
    Public ReadOnly Property CustomerID_ColLabel As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("CustomerID", LabelDesc) = False Then LabelDesc = XperiosLanguage.GetLanguageString("CustomerID", "Customer ID")
            Return LabelDesc
        End Get
    End Property
    ''' <summary>
    ''' Column caption for the Zendevio key, resolved the same way as the other captions.
    ''' </summary>
    Public ReadOnly Property ZendevioID_ColLabel As String
        Get
            Dim LabelDesc As String = ""
            If UserGetLabelDsc("ZendevioID", LabelDesc) = False Then LabelDesc = XperiosLanguage.GetLanguageString("ZendevioID", "Zendevio ID")
            Return LabelDesc
        End Get
    End Property

    ''' <summary>
    ''' Raises the root's stage count by one when any item has a pending add, change or delete.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            ' Count() is used as a condition, so any non-zero count means True. For example, three
            ' changed items still add only 1 to UpdateStages, and zero changed items add nothing.
            If VmList.Where(Function(x) x.ItemModelBase?.IsAddedOrModifiedOrDeleted()).Count() Then RootViewModel.UpdateStages += 1
        End If
    End Sub

    ''' <summary>
    ''' Loads lookup rows for one Zendevio ID. Each item view model gets a Nothing model and a
    ''' lookup wrapper.
    ''' </summary>
    Public Async Function GetLookupByZendevioIDAsync(ZendevioID As Guid,
                                                     Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' The list is cleared before the server call, so a failed reply still leaves the list
        ' empty when ClearList is True.
        If ClearList Then VmList.Clear()

        Dim Proxy As New CustomerAssociationProxy(UseMaster, False)

        Try
            Dim Reply As ServerLKModelListReplyContext(Of LKCustomerAssociationModel) = Await Proxy.CustomerAssociationLookupByZendevioIDAsync(ZendevioID)

            ' On failure the reply's error is returned and no items are built. The Finally block
            ' still disposes the proxy.
            If Reply.Success = False Then Return Reply.ToServerReplyContext

            For Each Model In Reply.ModelList
                ' The new view model is not stored in a local here. It receives this collection as
                ' its owner, and the call then awaits its data load.
                Await New CustomerAssociationViewModel(Me,
                                                         True,
                                                         Nothing,
                                                         New LKCustomerAssociationViewModel With {.LKCustomerAssociationModel = Model},
                                                         False).InitialiseDataloadAsync
            Next

            Return New ServerReplyContext

        Finally
            Proxy?.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Same as GetLookupByZendevioIDAsync, but the server filters on both the customer ID and the
    ''' Zendevio ID.
    ''' </summary>
    Public Async Function GetLookupByCustomerIDZendevioIDAsync(CustomerID As Guid,
                                                               ZendevioID As Guid,
                                                               Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()

        Dim Proxy As New CustomerAssociationProxy(UseMaster, False)

        Try
            Dim Reply As ServerLKModelListReplyContext(Of LKCustomerAssociationModel) = Await Proxy.CustomerAssociationLookupByCustomerIDZendevioIDAsync(CustomerID, ZendevioID)

            If Reply.Success = False Then Return Reply.ToServerReplyContext

            For Each Model In Reply.ModelList
                Await New CustomerAssociationViewModel(Me,
                                                         True,
                                                         Nothing,
                                                         New LKCustomerAssociationViewModel With {.LKCustomerAssociationModel = Model},
                                                         False).InitialiseDataloadAsync
            Next

            Return New ServerReplyContext

        Finally
            Proxy?.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' Loads a single full record by ID and makes it the only item in the list.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim Proxy As New CustomerAssociationProxy(UseMaster, False)
        Dim Reply As ServerModelReplyContext(Of CustomerAssociationModel) = Await Proxy.GetCustomerAssociationModelAsync(ID)

        ' The list is cleared only after a successful reply that carries a model. A failed or
        ' empty fetch therefore leaves the current items in place and returns the reply unchanged.
        If Reply.Success = False OrElse Reply.Model Is Nothing Then Return Reply
        VmList.Clear()

        Await New CustomerAssociationViewModel(Me,
                                               True,
                                               Reply.Model,
                                               Nothing,
                                               False).InitialiseDataloadAsync

        '20251113 C1732, get the lookups for on screen viewing
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        ' Both the full and the filtered list are announced, so bindings to either one refresh
        ' after the single-item load.
        RaisePropertyChanged(NameOf(VmList))
        RaisePropertyChanged(NameOf(VmFilteredList))

        Return Reply
    End Function

    ''' <summary>
    ''' Loads one page of records; XperiosViewModel.IncludeArchive decides whether archived rows are
    ''' included.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Dim Proxy As New CustomerAssociationProxy(UseMaster, False)

        Try
            Dim Reply As ServerModelListReplyContext(Of CustomerAssociationModel) = Await Proxy.GetCustomerAssociationModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' A page at offset 0 replaces the list, and later pages append. For example, Offset 0
            ' with Take 50 clears and loads rows 1–50, then Offset 50 adds rows 51–100 after them.
            Await LoadListAsync(Reply, ClearList:=Offset = 0)

            Return Reply.ToServerReplyContext

        Finally
            Proxy?.Dispose()
        End Try
    End Function

    ''' <summary>
    ''' ClearList defaults to False here, so results are appended to the existing items. The raw
    ''' reply is returned so the caller can check Success, since LoadListAsync does nothing on
    ''' failure.
    ''' </summary>
    Public Async Function GetItemsByCustomerIDAsync(CustomerID As Guid,
                                                    Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of CustomerAssociationModel))
        'Get all CustomerAssociation Records Linked to a Customer Record
        Dim Proxy As New CustomerAssociationProxy(UseMaster, False)
        ' Asks the server for every association row linked to the given customer.
        Dim Reply As ServerModelListReplyContext(Of CustomerAssociationModel) = Await Proxy.GetCustomerAssociationModelListByCustomerIDAsync(CustomerID)
        Await LoadListAsync(Reply, ClearList)

        '20250616 C1498
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return Reply
    End Function

    ''' <summary>
    ''' Appends the rows linked to one Zendevio ID. As with the customer-ID version, lookups load
    ''' only when this is not a dependency view model.
    ''' </summary>
    Public Async Function GetItemsByZendevioIDAsync(ZendevioID As Guid,
                                                        Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of CustomerAssociationModel))
        'Get all CustomerAssociation Records Linked to a Zendevio ID
        Dim Proxy As New CustomerAssociationProxy(UseMaster, False)
        Dim Reply As ServerModelListReplyContext(Of CustomerAssociationModel) = Await Proxy.GetCustomerAssociationModelListByZendevioIDAsync(ZendevioID)
        Await LoadListAsync(Reply, ClearList)

        '20250616 C1498
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return Reply
    End Function

    ''' <summary>
    ''' Appends the rows matching both the customer ID and the Zendevio ID, then loads lookups
    ''' unless this is a dependency view model.
    ''' </summary>
    Public Async Function GetItemsByCustomerIDZendevioIDAsync(CustomerID As Guid,
                                                              ZendevioID As Guid,
                                                              Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of CustomerAssociationModel))
        'Get all CustomerAssociation Records Linked to a Customer Record and a Zendevio ID
        Dim Proxy As New CustomerAssociationProxy(UseMaster, False)
        Dim Reply As ServerModelListReplyContext(Of CustomerAssociationModel) = Await Proxy.GetCustomerAssociationModelListByCustomerIDZendevioIDAsync(CustomerID, ZendevioID)
        Await LoadListAsync(Reply, ClearList)

        '20250616 C1498
        If Not IsDependancyViewModel Then
            Me.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return Reply
    End Function

    ''' <summary>
    ''' Shared loader for full-model replies. On failure the list and its bindings are left
    ''' untouched, and reporting the error is left to the caller.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of CustomerAssociationModel),
                                   Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            ' Clearing happens inside the Success branch, so existing items survive a failed reply
            ' even when ClearList is True.
            If ClearList Then VmList.Clear()
            For Each Model In ServerReply.ModelList
                Await New CustomerAssociationViewModel(Me,
                                                       True,
                                                       Model,
                                                       Nothing,
                                                       False).InitialiseDataloadAsync
            Next

            RaisePropertyChanged(NameOf(VmList))
            RaisePropertyChanged(NameOf(VmFilteredList))
        End If
    End Function

    ''' <summary>
    ''' Merges a supplied model list into the collection by CustomerAssociation key. Rows already
    ''' present have their model replaced, and unknown rows get a new view model. Both kinds are
    ''' re-initialised and then have their linked tables loaded, in that order.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of CustomerAssociationModel)) As Task
        'Get The Items that are linked to the Parent ViewModel
        '***** The Owner is record created Just Now, Therefore you need to update the OwnerViewmodel *****
        For Each Item In ItemList
            ' Matching is on the CustomerAssociation key only. If the list held duplicate keys,
            ' FirstOrDefault would pick the first one.
            Dim IVM As CustomerAssociationViewModel = VmList.Where(Function(x) x.CustomerAssociation = Item.CustomerAssociation).FirstOrDefault
            If IVM Is Nothing Then
                IVM = New CustomerAssociationViewModel(Me,
                                                        True,
                                                        Item,
                                                        Nothing,
                                                        False)
            Else
                'Update Details
                IVM.ItemModel = Item
            End If

            Await IVM.InitialiseDataloadAsync()
            Await IVM.GetLinkedTablesAsync()

        Next
    End Function

    ''' <summary>
    ''' Saves pending changes selected by ObjectStateAction. Each stage returns at its first
    ''' failure, so later stages, including AcceptAllChanges, do not run after an error.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext

        Dim Proxy As New CustomerAssociationProxy(UseMaster, False)

        Dim CreateMetaList As New List(Of CustomerAssociationModel)
        Dim DeleteMetaList As New List(Of Guid)

        'Do House Keeping Begin Update Operations
        For Each VM In VmList
            ' The process-level hook runs for every item, changed or not, before anything is sent
            ' to the server.
            ServerReply = Await VM.BeforeUpdateProcessUserCodeAsync
            If ServerReply.Success = False Then Return ServerReply
        Next VM

        'Do House Keeping Begin Update Operations
        For Each VM In VmList.Where(Function(x) x.ItemModelBase?.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await VM.BeforeUpdateUserCodeAsync
            If ServerReply.Success = False Then Return ServerReply
        Next VM


        'Add the Item to CustomerAssociation Table
        Dim CustomerAssociationModels As List(Of CustomerAssociationModel) = VmList.Where(
                Function(CustomerAssociationViewModel) CustomerAssociationViewModel.ItemModelBase?.IsUpdateRequired(ObjectStateAction)).Select(
                 Function(CustomerAssociationViewModel) CustomerAssociationViewModel.ItemModel).ToList

        ' When nothing needs updating, the server, lookup-refresh and sync stages are skipped
        ' entirely, but the process-level after-hooks further down still run.
        If CustomerAssociationModels.Count > 0 Then
            ServerReply = Await Proxy.UpdateCustomerAssociationModelListAsync(CustomerAssociationModels)
            If ServerReply.Success = False Then Return ServerReply

            ' Change flags are still set at this point, because AcceptAllChanges runs only at the
            ' end. This lets WasAddedOrModified pick out the saved items so their lookup wrappers
            ' can be refreshed from the server.
            For Each CustomerAssociationVM As CustomerAssociationViewModel In VmList.Where(
                Function(x) x.ItemModelBase?.WasAddedOrModified())
                Dim Reply As ServerLKModelReplyContext(Of LKCustomerAssociationModel) = Await Proxy.CustomerAssociationLookupItemAsync(CustomerAssociationVM.CustomerAssociation)
                If Reply.Success AndAlso CustomerAssociationVM.LKCustomerAssociationViewModel IsNot Nothing AndAlso Reply.Model IsNot Nothing Then
                    CustomerAssociationVM.LKCustomerAssociationViewModel.LKCustomerAssociationModel = Reply.Model
                End If
            Next

            'create meta table update
            For Each VM In VmList.Where(Function(x) x.ItemModelBase?.IsUpdateRequired(ObjectStateAction))
                ' Sync entries are built only for items that have a lookup wrapper with
                ' ModifyProperties set. Items that are added or modified are checked first, so the
                ' delete list receives only items that are deleted and not also flagged added or
                ' modified.
                If VM.LKCustomerAssociationViewModel IsNot Nothing AndAlso VM.LKCustomerAssociationViewModel.ModifyProperties Then
                    If VM.ItemModel.IsAddedOrModified Then
                        ' The sync copy carries only the three key fields, not the whole item
                        ' model.
                        Dim UpdateModel = New CustomerAssociationModel With {.CustomerAssociation = VM.CustomerAssociation, .CustomerID = VM.CustomerID, .ZendevioID = VM.ZendevioID}
                        CreateMetaList.Add(UpdateModel)
                    ElseIf VM.ItemModelBase.IsDeleted Then
                        DeleteMetaList.Add(VM.CustomerAssociation)
                    End If
                End If
            Next

            If CreateMetaList.Count > 0 Then
                ' Sync creates are sent before sync deletes. A failure in the create call prevents
                ' the delete call from running.
                ServerReply = Await Proxy.UpdateCustomerAssociationListToSyncAsync(True, CreateMetaList)
                If ServerReply.Success = False Then Return ServerReply
            End If

            If DeleteMetaList.Count > 0 Then
                ServerReply = Await Proxy.DeleteCustomerAssociationListToSyncAsync(True, DeleteMetaList)
                If ServerReply.Success = False Then Return ServerReply
            End If

            'Do House Keeping End Update Operations
            For Each VM In VmList.Where(Function(x) x.ItemModelBase?.WasAddedOrModifiedOrDeleted())
                ServerReply = Await VM.AfterUpdateUserCodeAsync
                If ServerReply.Success = False Then Return ServerReply
            Next VM

            ' UpdateProgress rises by one per successful batch, not by one per item.
            If RootViewModel IsNot Nothing Then RootViewModel.UpdateProgress += 1
        End If

        'Do House Keeping End Update Operations
        For Each VM In VmList
            ServerReply = Await VM.AfterUpdateProcessUserCodeAsync
            If ServerReply.Success = False Then
                ' A failing process-level after-hook clears that item's Modified flag before the
                ' error is returned.
                VM.Modified = False
                Return ServerReply
            End If
        Next VM

        '20231010 I need to make sure all vm have the lastest data
        For Each VM In VmList.Where(Function(x) x.ItemModelBase?.IsUpdateRequired(ObjectStateAction)).ToList
            VM.ItemModel.AcceptAllChanges()
            If VM.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                VmList.Remove(VM)
            End If
        Next

        ' Returns the reply from the last stage that ran. When VmList is empty, this is the fresh
        ' context created at the start.
        Return ServerReply

    End Function

    ''' <summary>
    ''' Placeholder for loading lookup lists. It completes at once with True, which the item loaders
    ''' store in LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        'Do things to load your lookup lists before moving on
        Return Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Loads one lookup row by ID, wraps it in a new view model, returns that view model in the
    ''' reply and makes it the current list item.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of CustomerAssociationViewModel))

        Dim Reply As New ServerObjectReplyContext(Of CustomerAssociationViewModel)
        Dim Proxy As New CustomerAssociationProxy(UseMaster, False)
        Try
            Dim LKCustomerAssociationReply As ServerLKModelReplyContext(Of LKCustomerAssociationModel) = Await Proxy.CustomerAssociationLookupItemAsync(ID)
            If LKCustomerAssociationReply.Success = False Then

                ' The lookup reply's error context is copied into the object reply, and no view
                ' model is created.
                Reply.SetError(LKCustomerAssociationReply.ErrorContext, "")
                Return Reply

            Else
                Dim VM As New CustomerAssociationViewModel(Me, True, Nothing, New LKCustomerAssociationViewModel With {.LKCustomerAssociationModel = LKCustomerAssociationReply.Model}, False)

                Await VM.InitialiseDataloadAsync
                Reply.ReplyObject = VM
                Await SetCurrentListItemAsync(VM)

            End If

        Finally
            Proxy?.Dispose()
        End Try

        Return Reply

    End Function

    ''' <summary>
    ''' Loads lookup rows matching Predicate, which is passed to the server unchanged. An empty
    ''' string is the default.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "",
                                             Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then VmList.Clear()

        Dim Proxy As New CustomerAssociationProxy(UseMaster, False)
        Try
            Dim Reply As ServerLKModelListReplyContext(Of LKCustomerAssociationModel) = Await Proxy.CustomerAssociationLookupAsync(Predicate)
            ' A failure returns from inside the Try block, so the Finally block still disposes the
            ' proxy, but the RefreshCollectionList call below is skipped.
            If Reply.Success = False Then Return Reply.ToServerReplyContext

            For Each LKMODEL In Reply.ModelList

                Await New CustomerAssociationViewModel(Me, True, Nothing, New LKCustomerAssociationViewModel With {.LKCustomerAssociationModel = LKMODEL}, False).InitialiseDataloadAsync

            Next

        Finally
            Proxy?.Dispose()
        End Try

        ' SetCurrentRecordEnum.None refreshes the list without choosing a new current record.
        RefreshCollectionList(SetCurrentRecordEnum.None)

        Return New ServerReplyContext

    End Function

    '20250303 SCO1742

    Public Async Function GetLookupByCustomerIDAsync(CustomerID As Guid,
                                                     Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        ' Loads lookup rows for one customer. When appending with ClearList False, rows whose
        ' CustomerAssociation key is already in VmList are skipped, so repeating the call does not
        ' add duplicates.
        If ClearList Then VmList.Clear()

        Dim Proxy As New CustomerAssociationProxy(UseMaster, False)

        Try
            Dim Reply As ServerLKModelListReplyContext(Of LKCustomerAssociationModel) = Await Proxy.CustomerAssociationLookupByCustomerIDAsync(CustomerID)

            If Reply.Success = False Then Return Reply.ToServerReplyContext

            For Each Model In Reply.ModelList
                ' The duplicate check runs only when appending. After a clear the list starts
                ' empty, so there is nothing to match against.
                If ClearList = False AndAlso VmList.Any(Function(x) x.CustomerAssociation = Model.CustomerAssociation) Then Continue For
                Await New CustomerAssociationViewModel(Me,
                                                         True,
                                                         Nothing,
                                                         New LKCustomerAssociationViewModel With {.LKCustomerAssociationModel = Model},
                                                         False).InitialiseDataloadAsync

            Next

            Return New ServerReplyContext

        Finally
            Proxy?.Dispose()
        End Try
    End Function

End Class
