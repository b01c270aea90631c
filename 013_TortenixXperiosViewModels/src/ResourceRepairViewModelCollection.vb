' Manages a client-side list of resource repair records. It fetches full models or lighter lookup
' models through ResourceRepairProxy, wraps each in a ResourceRepairViewModel that is given this
' collection as its owner, and writes changes back in one batched pass. A collection is either
' top-level or a dependency of a parent view model. Dependency collections read their repairer
' lookups from the parent by property name, while top-level ones load them once through
' LoadLookupsAsync. Saving runs user-code hooks before and after the server calls, sends sync
' updates and deletes, and accepts changes and drops deleted rows only at the very end.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy

Public Class ResourceRepairViewModelCollection
    Inherits ListBaseViewModelCollection(Of ResourceRepairViewModel)

#Region "User Field Descriptions"

    ''' <summary>
    ''' Each caption first asks UserGetLabelDsc for a user-defined description of the field. Only
    ''' when that returns False does it fall back to the language string keyed by the field name,
    ''' with the English text as the default. The remaining caption properties in this region follow
    ''' the same pattern.
    ''' </summary>
    Public ReadOnly Property CostOfRepair_ColLabel As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("CostOfRepair", UserDsc) = False Then
                UserDsc = XperiosLanguage.GetLanguageString("CostOfRepair", "Cost Of Repair")
            End If
            Return UserDsc
        End Get
    End Property

    Public ReadOnly Property Notes_ColLabel As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("Notes", UserDsc) = False Then
                UserDsc = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return UserDsc
        End Get
    End Property

    Public ReadOnly Property RepairerID_ColLabel As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("RepairerID", UserDsc) = False Then
                UserDsc = XperiosLanguage.GetLanguageString("RepairerID", "Repairer ID")
            End If
            Return UserDsc
        End Get
    End Property

    Public ReadOnly Property ResourceID_ColLabel As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("ResourceID", UserDsc) = False Then
                UserDsc = XperiosLanguage.GetLanguageString("ResourceID", "Resource ID")
            End If
            Return UserDsc
        End Get
    End Property

    Public ReadOnly Property ResourceRepairID_ColLabel As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("ResourceRepairID", UserDsc) = False Then
                UserDsc = XperiosLanguage.GetLanguageString("ResourceRepairID", "Resource Repair ID")
            End If
            Return UserDsc
        End Get
    End Property

    Public ReadOnly Property ReturnedFromRepair_ColLabel As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("ReturnedFromRepair", UserDsc) = False Then
                UserDsc = XperiosLanguage.GetLanguageString("ReturnedFromRepair", "Returned From Repair")
            End If
            Return UserDsc
        End Get
    End Property

    Public ReadOnly Property SentToRepair_ColLabel As String
        Get
            Dim UserDsc As String = ""
            If UserGetLabelDsc("SentToRepair", UserDsc) = False Then
                UserDsc = XperiosLanguage.GetLanguageString("SentToRepair", "Sent To Repair")
            End If
            Return UserDsc
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Adds one stage to the root's UpdateStages only when at least one item has an added, modified
    ''' or deleted model. Items whose ItemModelBase is Nothing are ignored. With no root view model,
    ''' nothing happens.
    ''' </summary>
    Public Sub IncrementUpdateStages()

        ' The Count is taken over the whole list, but only a non-zero result matters. Example:
        ' three items with one modified gives a count of 1, so one stage is added; an untouched
        ' list adds none.
        If RootViewModel IsNot Nothing AndAlso (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
            RootViewModel.UpdateStages += 1
        End If

    End Sub

#Region " Lookups "

    ''' <summary>
    ''' Backing store used only when this collection is not a dependency view model. It stays
    ''' Nothing until LoadLookupsAsync or a caller assigns it.
    ''' </summary>
    Dim m_RepairerLK As List(Of LKRepairerViewModel)

    Public Property RepairerLK() As List(Of LKRepairerViewModel)
        Get
            ' A dependency collection returns the parent's list, found by the property name
            ' "RepairerLK". The setter still writes the local field, so on a dependency collection
            ' an assigned value is not what this getter returns.
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKRepairerViewModel))("RepairerLK")
            Else
                Return m_RepairerLK
            End If
        End Get
        Set(value As List(Of LKRepairerViewModel))
            m_RepairerLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableRepairerLK As List(Of LKRepairerViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKRepairerViewModel))("AvailableRepairerLK")
            Else
                ' Top-level collections narrow the full repairer list through the base
                ' FilterLookup under the key "Repairer".
                Return Me.FilterLookup(Of LKRepairerViewModel)("Repairer", RepairerLK)
            End If
        End Get
    End Property

    Public ReadOnly Property RepairsVisible As Boolean
        Get
            ' True as soon as the filtered list holds at least one item. An empty filter result,
            ' or an empty list, hides the repairs.
            If VmFilteredList.Count > 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

#End Region


    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so unless a caller passes False, lookups are read
    ''' from the parent and LoadLookupsAsync fetches nothing.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)

        Me.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel

        Me.ComplexViewModel = False

        ' Runs last, after root, parent, dependency flag and ComplexViewModel are set, so that
        ' initialisation sees those values.
        Me.InitialiseViewModel()

    End Sub

#Region "Get Lookup Data - GetLookupItemAsync, GetLookupList"

    ''' <summary>
    ''' Builds a single item from a lookup model only, passing Nothing as the full model. It waits
    ''' for the item's data load and then makes it the current list item. The list is not cleared
    ''' first.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of Core.ServerObjectReplyContext(Of ResourceRepairViewModel))

        Dim ServerReply As New Core.ServerObjectReplyContext(Of ResourceRepairViewModel)

        Using Proxy As New ResourceRepairProxy(UseMaster, False)

            Dim LookupServerReply As ServerLKModelReplyContext(Of LKResourceRepairModel) = Await Proxy.ResourceRepairLookupItemAsync(ID)
            If LookupServerReply.Success = True Then

                Dim NewItemViewModel As ResourceRepairViewModel = New ResourceRepairViewModel(Me, True, Nothing, New LKResourceRepairViewModel With {.LKResourceRepairModel = LookupServerReply.Model}, False)
                Await NewItemViewModel.InitialiseDataloadAsync()
                ServerReply.ReplyObject = NewItemViewModel
                Await SetCurrentListItemAsync(NewItemViewModel)

            Else
                ' On failure the lookup's error context is copied and ReplyObject is left unset,
                ' so callers must check the reply before using the item.
                ServerReply.SetError(LookupServerReply.ErrorContext, "")
            End If
        End Using

        Return ServerReply

    End Function

    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of Core.ServerReplyContext)

        If ClearList Then
            ' The list is cleared before the server call. If the lookup then fails, the early
            ' return leaves the list empty and skips the refresh below.
            VmList.Clear()
        End If

        Using Proxy As New ResourceRepairProxy(UseMaster, False)

            Dim LookupServerReply As ServerLKModelListReplyContext(Of LKResourceRepairModel) = Await Proxy.ResourceRepairLookupAsync(Predicate)

            If LookupServerReply.Success = True Then
                ' Each new view model receives Me as its owner; this loop keeps no reference and
                ' only awaits each item's data load in turn.
                For Each Item As LKResourceRepairModel In LookupServerReply.ModelList
                    Dim NewItemViewModel As ResourceRepairViewModel = New ResourceRepairViewModel(Me, True, Nothing, New LKResourceRepairViewModel With {.LKResourceRepairModel = Item}, False)
                    Await NewItemViewModel.InitialiseDataloadAsync()
                Next
            Else
                Return LookupServerReply.ToServerReplyContext()
            End If

        End Using

        ' The collection list is refreshed only after all items have loaded, keeping the current
        ' record where it was.
        Me.RefreshCollectionList(SetCurrentRecordEnum.Current)
        Return New ServerReplyContext()

    End Function

    Public Async Function GetLookupByRepairerIDAsync(RepairerID As Guid, Optional ClearList As Boolean = True) As Task(Of Core.ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If

        Using Proxy As New ResourceRepairProxy(UseMaster, False)

            Dim LookupServerReply As ServerLKModelListReplyContext(Of LKResourceRepairModel) = Await Proxy.ResourceRepairLookupByRepairerIDAsync(RepairerID)

            If LookupServerReply.Success = True Then
                For Each Item As LKResourceRepairModel In LookupServerReply.ModelList
                    ' Only when appending, a lookup whose ResourceRepairID is already in the list
                    ' is skipped. Example: the list holds A and B, the server returns B and C, so
                    ' only C is added. With ClearList True the list was just emptied, so no check
                    ' is made.
                    If ClearList = False AndAlso (From x In VmList Where x.ResourceRepairID = Item.ResourceRepairID).Any Then
                        Continue For
                    End If
                    Dim NewItemViewModel As ResourceRepairViewModel = New ResourceRepairViewModel(Me, True, Nothing, New LKResourceRepairViewModel With {.LKResourceRepairModel = Item}, False)
                    Await NewItemViewModel.InitialiseDataloadAsync()
                Next
            Else
                Return LookupServerReply.ToServerReplyContext()
            End If

        End Using

        ' Unlike GetLookupListAsync, this method does not call RefreshCollectionList after
        ' loading.
        Return New ServerReplyContext()

    End Function

    Public Async Function GetLookupByResourceIDAsync(ResourceID As Guid, Optional ClearList As Boolean = True) As Task(Of Core.ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If

        Using Proxy As New ResourceRepairProxy(UseMaster, False)

            Dim LookupServerReply As ServerLKModelListReplyContext(Of LKResourceRepairModel) = Await Proxy.ResourceRepairLookupByResourceIDAsync(ResourceID)

            If LookupServerReply.Success = True Then
                For Each Item As LKResourceRepairModel In LookupServerReply.ModelList
                    ' The same de-duplication by ResourceRepairID as in the repairer lookup: an
                    ' existing row is kept and the server's copy is dropped.
                    If ClearList = False AndAlso (From x In VmList Where x.ResourceRepairID = Item.ResourceRepairID).Any Then
                        Continue For
                    End If
                    Dim NewItemViewModel As ResourceRepairViewModel = New ResourceRepairViewModel(Me, True, Nothing, New LKResourceRepairViewModel With {.LKResourceRepairModel = Item}, False)
                    Await NewItemViewModel.InitialiseDataloadAsync()
                Next
            Else
                Return LookupServerReply.ToServerReplyContext()
            End If

        End Using

        Return New ServerReplyContext()

    End Function

    ''' <summary>
    ''' Get ResourceRepair object and add to list
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of Core.ServerReplyContext)

        Dim Proxy As New ResourceRepairProxy(UseMaster, False)
        Dim ServerReply As ServerModelReplyContext(Of ResourceRepairModel) = Await Proxy.GetResourceRepairModelAsync(ID)
        ' The list is cleared only when the server returns a model. A failed or empty reply leaves
        ' the current list untouched.
        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
            VmList.Clear()
            Dim NewItemViewModel As ResourceRepairViewModel = New ResourceRepairViewModel(Me, True, ServerReply.Model, Nothing, False)

            Await NewItemViewModel.InitialiseDataloadAsync()

            ' Only a top-level collection loads its own lookups. Because of the LookupsLoaded
            ' guard, LoadLookupsAsync fetches at most once per collection.
            If Me.IsDependancyViewModel = False Then
                Dim CurrentViewModel As ResourceRepairViewModelCollection = Me
                CurrentViewModel.LookupsLoaded = Await LoadLookupsAsync()
            End If

            Me.RaisePropertyChanged("VmList")

            Me.RaisePropertyChanged("VmFilteredList")

        End If

        Return ServerReply

    End Function

#End Region

#Region "Load Data - LoadList, LoadDependantList"


    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of Core.ServerReplyContext)

        Using Proxy As New ResourceRepairProxy(UseMaster, False)

            Dim ServerReply As ServerModelListReplyContext(Of ResourceRepairModel) = Await Proxy.GetResourceRepairModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            ' Paging rule: only the first page replaces the list. Example: Offset 0 with Take 50
            ' clears and loads 50 rows, then Offset 50 appends the next 50.
            Await LoadListAsync(ServerReply, Offset = 0)

            Return ServerReply.ToServerReplyContext()

        End Using

    End Function

    ''' <summary>
    ''' Get list of ResourceRepair objects and add to list
    ''' </summary>
    Public Async Function GetItemsByRepairerIDAsync(RepairerID As Guid, Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of ResourceRepairModel))

        ' ClearList defaults to False here, so repeated calls append to whatever is already
        ' loaded.
        Dim Proxy As New ResourceRepairProxy(UseMaster, False)

        Dim ServerReply As ServerModelListReplyContext(Of ResourceRepairModel)
        ServerReply = Await Proxy.GetResourceRepairModelListByRepairerIDAsync(RepairerID)

        Await LoadListAsync(ServerReply, ClearList)
        If Me.IsDependancyViewModel = False Then
            Dim CurrentViewModel As ResourceRepairViewModelCollection = Me
            CurrentViewModel.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Get list of ResourceRepair objects and add to list
    ''' </summary>
    Public Async Function GetItemsByResourceIDAsync(ResourceID As Guid, Optional ClearList As Boolean = False) As Task(Of Core.ServerModelListReplyContext(Of ResourceRepairModel))

        Dim Proxy As New ResourceRepairProxy(UseMaster, False)

        Dim ServerReply As ServerModelListReplyContext(Of ResourceRepairModel)
        ServerReply = Await Proxy.GetResourceRepairModelListByResourceIDAsync(ResourceID)

        Await LoadListAsync(ServerReply, ClearList)
        If Me.IsDependancyViewModel = False Then
            Dim CurrentViewModel As ResourceRepairViewModelCollection = Me
            CurrentViewModel.LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply

    End Function

    ''' <summary>
    ''' Take a list of ResourceRepair objects and add to list
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As Core.ServerModelListReplyContext(Of ResourceRepairModel), Optional ClearList As Boolean = True) As Task

        ' A failed reply does nothing at all: the list is not cleared and no change notifications
        ' are raised.
        If ServerReply.Success = True Then

            If ClearList Then
                VmList.Clear()
            End If

            For Each Item As ResourceRepairModel In ServerReply.ModelList
                ' Items built here carry the full model and no lookup view model, the reverse of
                ' the lookup loaders.
                Dim NewItemViewModel As ResourceRepairViewModel = New ResourceRepairViewModel(Me, True, Item, Nothing, False)
                Await NewItemViewModel.InitialiseDataloadAsync()
            Next

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")

        End If

    End Function

    ''' <summary>
    ''' Merges a supplied model list into the existing view models, matching on ResourceRepairID.
    ''' Rows already in VmList but absent from ItemList are left in place.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of ResourceRepairModel)) As Task
        Dim ElementViewModel As ResourceRepairViewModel

        For Each Item As ResourceRepairModel In ItemList
            ' Attempt to find the view model for the corresponding model object
            ElementViewModel = (From x In VmList Where x.ResourceRepairID = Item.ResourceRepairID).FirstOrDefault
            If ElementViewModel Is Nothing Then
                ElementViewModel = New ResourceRepairViewModel(Me, True, Item, Nothing, False)
            Else
                ' An existing view model keeps its identity and only has its model swapped.
                ' Bindings to that row therefore survive a reload.
                ElementViewModel.ItemModel = Item
            End If

            Await ElementViewModel.InitialiseDataloadAsync()

            ' Linked tables are loaded after the item's own data load has finished, for both
            ' reused and new rows.
            Await ElementViewModel.GetLinkedTablesAsync()

        Next

    End Function

#End Region

#Region "Update / Save / Delete Data - UpdateList"

    ''' <summary>
    ''' Each step stops at the first failing reply and returns it. Changes are accepted only at the
    ''' very end, so after any failure the models keep their added, modified or deleted state and a
    ''' retry resends them. ObjectStateAction decides which states count as needing an update.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of Core.ServerReplyContext)

        Dim ServerReply As New ServerReplyContext

        Dim Proxy As New ResourceRepairProxy(UseMaster, False)

        Dim UpdateModelList As New List(Of ResourceRepairModel)
        Dim DeleteModelList As New List(Of Guid)

        ' The process-level hook runs for every item, changed or not, before any item-level hook
        ' or server call.
        For Each Item As ResourceRepairViewModel In VmList
            ServerReply = Await Item.BeforeUpdateProcessUserCodeAsync()
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        Next

        ' The item-level hook runs only for items that need an update under ObjectStateAction.
        ' Items without a model are skipped.
        For Each Item As ResourceRepairViewModel In VmList.Where(Function(x) If(x.ItemModelBase Is Nothing, False, x.ItemModelBase.IsUpdateRequired(ObjectStateAction)))
            ServerReply = Await Item.BeforeUpdateUserCodeAsync()
            If ServerReply.Success = False Then
                Return ServerReply
            End If
        Next

        ' Create a list of update objects
        Dim SaveModelList As List(Of ResourceRepairModel) = (From ResourceRepairViewModel In VmList Where If(ResourceRepairViewModel.ItemModelBase Is Nothing, False, ResourceRepairViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)) Select ResourceRepairViewModel.ItemModel).ToList

        ' Pass update list to DataProxy for saving
        If SaveModelList.Count > 0 Then
            ' One batched call saves every pending model.
            ServerReply = Await Proxy.UpdateResourceRepairModelListAsync(SaveModelList)
            If ServerReply.Success = False Then
                Return ServerReply
            End If

            If ServerReply.Success = True Then

                ' After the save, each added or modified row re-reads its lookup model, so the
                ' lookup view model reflects what the server now holds. A failed lookup, or a row
                ' without a lookup view model, is left unchanged.
                For Each ItemViewModel In VmList.Where(Function(x) If(x.ItemModelBase Is Nothing, False, x.ItemModelBase.WasAddedOrModified))
                    Dim LookupReply As ServerLKModelReplyContext(Of LKResourceRepairModel) = Await Proxy.ResourceRepairLookupItemAsync(ItemViewModel.ResourceRepairID)
                    If LookupReply.Success AndAlso ItemViewModel.LKResourceRepairViewModel IsNot Nothing AndAlso LookupReply.Model IsNot Nothing Then
                        ItemViewModel.LKResourceRepairViewModel.LKResourceRepairModel = LookupReply.Model
                    End If
                Next

            Else : Return ServerReply
            End If

            ' Build the lists of objects to sync
            For Each ItemViewModel As ResourceRepairViewModel In VmList.Where(Function(x) If(x.ItemModelBase Is Nothing, False, x.ItemModelBase.IsUpdateRequired(ObjectStateAction)))
                ' Sync records are built only for rows whose lookup view model reports
                ' ModifyProperties. Added or modified rows send a fresh model holding the seven
                ' copied fields; deleted rows send only their ID.
                If ItemViewModel.LKResourceRepairViewModel IsNot Nothing AndAlso ItemViewModel.LKResourceRepairViewModel.ModifyProperties Then

                    If ItemViewModel.ItemModel.IsAddedOrModified Then
                        Dim SyncModel As New ResourceRepairModel
                        SyncModel.ResourceRepairID = ItemViewModel.ResourceRepairID
                        SyncModel.ResourceID = ItemViewModel.ResourceID
                        SyncModel.RepairerID = ItemViewModel.RepairerID
                        SyncModel.SentToRepair = ItemViewModel.SentToRepair
                        SyncModel.ReturnedFromRepair = ItemViewModel.ReturnedFromRepair
                        SyncModel.CostOfRepair = ItemViewModel.CostOfRepair
                        SyncModel.Notes = ItemViewModel.Notes
                        UpdateModelList.Add(SyncModel)
                    ElseIf ItemViewModel.ItemModelBase.IsDeleted Then
                        DeleteModelList.Add(ItemViewModel.ResourceRepairID)
                    End If

                End If
            Next

            If UpdateModelList.Count > 0 Then
                ' Sync updates are sent before sync deletes, and a failed update stops the deletes
                ' from being sent.
                ServerReply = Await Proxy.UpdateResourceRepairListToSyncAsync(True, UpdateModelList)
                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            End If

            If DeleteModelList.Count > 0 Then
                ServerReply = Await Proxy.DeleteResourceRepairListToSyncAsync(True, DeleteModelList)
                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            End If

            ' The after-update hook runs for rows whose model reports it was added, modified or
            ' deleted by this save.
            For Each ItemViewModel As ResourceRepairViewModel In VmList.Where(Function(x) If(x.ItemModelBase Is Nothing, False, x.ItemModelBase.WasAddedOrModifiedOrDeleted))
                ServerReply = Await ItemViewModel.AfterUpdateUserCodeAsync()
                If ServerReply.Success = False Then Return ServerReply
            Next

            If Me.RootViewModel IsNot Nothing Then
                ' Progress rises by one per save that had pending models, regardless of how many
                ' rows were sent.
                Me.RootViewModel.UpdateProgress += 1
            End If

        End If

        For Each Item As ResourceRepairViewModel In VmList

            ' The process-level after hook runs for every item, including when nothing needed
            ' saving. On failure that item's Modified flag is cleared before returning.
            ServerReply = Await Item.AfterUpdateProcessUserCodeAsync()

            If ServerReply.Success = False Then
                Item.Modified = False
                Return ServerReply
            End If

        Next

        ' Accept changes
        For Each Item As ResourceRepairViewModel In VmList.Where(Function(x) If(x.ItemModelBase Is Nothing, False, x.ItemModelBase.IsUpdateRequired(ObjectStateAction))).ToList
            Item.ItemModel.AcceptAllChanges()
            ' A row still marked Deleted after accepting its changes is dropped from the list.
            If Item.ItemModel.ObjectState = Xperios.Core.DataEnums.ObjectStateEnum.Deleted Then
                VmList.Remove(Item)
            End If
        Next

        Return ServerReply

    End Function

#End Region

#Region "Load Lookups - LoadLookupsAsync, LoadResourceRepairByResourceLookupAsync"

    ''' <summary>
    ''' Runs its body once per collection, guarded by LookupsLoaded, and returns True in every path.
    ''' Dependency collections only set the flag, because they read lookups from the parent.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        If LookupsLoaded = False Then

            If IsDependancyViewModel = False Then

                ' An empty predicate asks for the whole repairer lookup.
                Dim RepairerServerReply As ServerLKModelListReplyContext(Of LKRepairerModel) = Await New RepairerProxy(UseMaster, False).RepairerLookupAsync("")
                Dim RepairerList As New List(Of LKRepairerViewModel)

                If RepairerServerReply.Success Then
                    For Each Item As LKRepairerModel In RepairerServerReply.ModelList
                        RepairerList.Add(New LKRepairerViewModel With {.LKRepairerModel = Item})
                    Next
                    RepairerLK = RepairerList
                Else
                    ' On failure an empty list is stored instead of Nothing, so
                    ' AvailableRepairerLK filters an empty list.
                    RepairerLK = New List(Of LKRepairerViewModel)
                End If

                ' Notifies bindings that depend on the repairer list, including the repairer
                ' display name.
                Me.RaisePropertyChanged("AvailableRepairerLK")
                Me.RaisePropertyChanged("RepairerID_DisplayName")

            End If

            LookupsLoaded = True

        End If

        Return True

    End Function

    Public Async Function LoadResourceRepairByResourceLookupAsync(ResourceID As Guid) As Task(Of Core.ServerReplyContext)

        Dim LookupServerReply As ServerLKModelListReplyContext(Of LKResourceRepairModel) = Await New ResourceRepairProxy().ResourceRepairLookupByResourceIDAsync(ResourceID)

        ' Replaces the list with a new instance rather than clearing it, before the result is
        ' known, so a failed lookup leaves an empty list.
        VmList = New NotifyingList(Of ResourceRepairViewModel)

        If LookupServerReply.Success Then
            ' Rows are ordered by SentToRepair, newest first. Example: sent dates of March,
            ' January and May give the order May, March, January.
            For Each Item As LKResourceRepairModel In LookupServerReply.ModelList.OrderByDescending(Function(x) x.SentToRepair)
                Dim NewItemViewModel As New ResourceRepairViewModel(Me, True, Nothing, New LKResourceRepairViewModel With {.LKResourceRepairModel = Item}, False)
            Next
        End If

        ' Selecting the first record therefore makes the most recently sent repair current.
        Me.RefreshCollectionList(SetCurrentRecordEnum.First)

        Return LookupServerReply

    End Function

#End Region

End Class
