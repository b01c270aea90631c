' Holds the EventEvidenceViewModel items for one root and parent view model, fills the list
' through EventEvidenceProxy calls, and writes changes back. Lookup reads wrap server lookup
' models in LKEventEvidenceViewModel items, while full reads build items from EventEvidenceModel,
' mostly through LoadListAsync, which announces VmList and VmFilteredList. UpdateListAsync runs a
' fixed save sequence: per-item user hooks, one batch update, a lookup refresh, sync update and
' delete calls, after-update hooks, and finally accepting changes and dropping deleted items. The
' column label properties supply UI captions from user settings, falling back to language strings.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports System.Collections.ObjectModel
Imports System.ComponentModel
''' <summary>
''' ViewModelCollection.
''' </summary>
Partial Public Class EventEvidenceViewModelCollection
    Inherits ListBaseViewModelCollection(Of EventEvidenceViewModel)

    ''' <summary>
    ''' Stores the root through SetRootViewModel and also stores the parent. It marks the collection
    ''' as not complex and by default as a dependency, which makes GetItemAsync and
    ''' GetItemsByEventDelegateAsync skip LoadLookupsAsync. InitialiseViewModel runs last, after all
    ''' four settings are in place.
    ''' </summary>
    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        MyBase.New()
        MyBase.SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        Me.ComplexViewModel = False
        Me.InitialiseViewModel()
    End Sub


#Region "UI Display Properties"

    ''' <summary>
    ''' Every _ColLabel property follows one pattern: a user-specific label from UserGetLabelDsc
    ''' wins when that call returns True. Otherwise the language string for the field key is used,
    ''' with the English text as its default.
    ''' </summary>
    Public ReadOnly Property DateEvidenceProvided_ColLabel() As String
        Get
            Dim colLabel As String = ""
            If Not UserGetLabelDsc("DateEvidenceProvided", colLabel) Then
                colLabel = XperiosLanguage.GetLanguageString("DateEvidenceProvided", "Date Evidence Provided")
            End If
            Return colLabel
        End Get
    End Property

    Public ReadOnly Property EventDelegate_ColLabel() As String
        Get
            Dim colLabel As String = ""
            If Not UserGetLabelDsc("EventDelegate", colLabel) Then
                colLabel = XperiosLanguage.GetLanguageString("EventDelegate", "Event Delegate")
            End If
            Return colLabel
        End Get
    End Property

    Public ReadOnly Property EventEvidence_ColLabel() As String
        Get
            Dim colLabel As String = ""
            If Not UserGetLabelDsc("EventEvidence", colLabel) Then
                colLabel = XperiosLanguage.GetLanguageString("EventEvidence", "Event Evidence")
            End If
            Return colLabel
        End Get
    End Property

    Public ReadOnly Property EventEvidenceDsc_ColLabel() As String
        Get
            Dim colLabel As String = ""
            If Not UserGetLabelDsc("EventEvidenceDsc", colLabel) Then
                colLabel = XperiosLanguage.GetLanguageString("EventEvidenceDsc", "Event Evidence")
            End If
            Return colLabel
        End Get
    End Property

    Public ReadOnly Property FileExtension_ColLabel() As String
        Get
            Dim colLabel As String = ""
            If Not UserGetLabelDsc("FileExtension", colLabel) Then
                colLabel = XperiosLanguage.GetLanguageString("FileExtension", "File Extension")
            End If
            Return colLabel
        End Get
    End Property

    Public ReadOnly Property LinkURL_ColLabel() As String
        Get
            Dim colLabel As String = ""
            If Not UserGetLabelDsc("LinkURL", colLabel) Then
                colLabel = XperiosLanguage.GetLanguageString("LinkURL", "Link URL")
            End If
            Return colLabel
        End Get
    End Property

    Public ReadOnly Property MediaType_ColLabel() As String
        Get
            Dim colLabel As String = ""
            If Not UserGetLabelDsc("MediaType", colLabel) Then
                colLabel = XperiosLanguage.GetLanguageString("MediaType", "Media Type")
            End If
            Return colLabel
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Counts this collection as one update stage on the root when at least one item's model has a
    ''' pending add, modify or delete. The count rises by one however many items are pending, so
    ''' three edited rows still add 1. It does nothing without a root or when no item is pending.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#Region "Control Specific List, Item and UpdateList Xperios Core Functionality"
    ''' <summary>
    ''' Fetches one lookup record by ID, wraps it in a new item whose full model is Nothing, loads
    ''' it and makes it the current list item. On a failed reply the error is copied into the result
    ''' and ReplyObject stays unset, so callers must check Success before reading it.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of EventEvidenceViewModel))

        Dim result As New ServerObjectReplyContext(Of EventEvidenceViewModel)
        Using proxy As New EventEvidenceProxy(UseMaster, False)
            Dim reply As ServerLKModelReplyContext(Of LKEventEvidenceModel) = Await proxy.EventEvidenceLookupItemAsync(ID)
            If Not reply.Success Then
                result.SetError(reply.ErrorContext, "")
                Return result
            End If
            ' The lookup model goes into an LKEventEvidenceViewModel, and the third argument, the
            ' full model, is Nothing for lookup-only items.
            Dim viewModel As New EventEvidenceViewModel(Me, True, Nothing, New LKEventEvidenceViewModel() With {.LKEventEvidenceModel = reply.Model}, False)
            Await viewModel.InitialiseDataloadAsync()
            result.ReplyObject = viewModel
            Await Me.SetCurrentListItemAsync(viewModel)
        End Using

        Return result

    End Function

    ''' <summary>
    ''' Loads lookup records matching Predicate, which is an empty string by default. The list is
    ''' cleared before the server call, so a failed reply leaves it empty when ClearList is True.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional ByVal Predicate As String = "", Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        If ClearList Then
            VmList.Clear()
        End If

        Using proxy As New EventEvidenceProxy(UseMaster, False)
            Dim reply As ServerLKModelListReplyContext(Of LKEventEvidenceModel) = Await proxy.EventEvidenceLookupAsync(Predicate)
            If Not reply.Success Then
                Return reply.ToServerReplyContext
            End If

            For Each model In reply.ModelList
                ' Each item is built with this collection passed as its owner and is then
                ' initialised.
                Dim viewModel As New EventEvidenceViewModel(Me, True, Nothing, New LKEventEvidenceViewModel() With {.LKEventEvidenceModel = model}, False)
                Await viewModel.InitialiseDataloadAsync()
            Next

        End Using
        ' Reached only on success; it refreshes the list and puts the current record at the top.
        Me.RefreshCollectionList(SetCurrentRecordEnum.SetCurrentAtTop)
        Return New ServerReplyContext
    End Function


    ''' <summary>
    ''' This will get the lookup records for a given Event Delegate.
    ''' Mandatory: No.
    ''' </summary>
    ''' <param name="ClearList">Clear the VmList before loading any records.</param>
    ''' <returns>ServerReplyContext.</returns>
    Public Async Function GetLookupByEventDelegateAsync(EventDelegate As Guid, Optional ByVal ClearList As Boolean = True) As Task(Of ServerReplyContext)

        ' When ClearList is False the existing items stay, and the key check in the loop keeps
        ' duplicates out. Unlike GetLookupListAsync, no RefreshCollectionList follows this load.
        If ClearList Then
            VmList.Clear()
        End If

        Using proxy As New EventEvidenceProxy(UseMaster, False)
            Dim reply As ServerLKModelListReplyContext(Of LKEventEvidenceModel) = Await proxy.EventEvidenceLookupByEventDelegateAsync(EventDelegate)
            If Not reply.Success Then
                Return reply.ToServerReplyContext
            End If

            For Each model In reply.ModelList
                ' Guards against duplicates when appending: a record whose EventEvidence key is
                ' already in VmList is skipped. For example, with A in the list and A and B
                ' returned, only B is built. With ClearList True the list was just emptied, so the
                ' check is bypassed.
                If Not ClearList AndAlso VmList.Any(Function(x) x.EventEvidence = model.EventEvidence) Then Continue For
                Dim viewModel As New EventEvidenceViewModel(Me, True, Nothing, New LKEventEvidenceViewModel() With {.LKEventEvidenceModel = model}, False)
                Await viewModel.InitialiseDataloadAsync()
            Next

        End Using
        Return New ServerReplyContext
    End Function


    ''' <summary>
    ''' Return The Record as a Single record, this sets its state to unchanged.
    ''' Mandatory: yes.
    ''' </summary>
    ''' <param name="ID">Uiniue record ID.</param>
    ''' <returns>ServerReplyContext.</returns>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)

        ' The list is cleared only once a non-null model arrives. A failed or empty reply leaves
        ' the current items as they were, while the returned reply still carries the outcome to
        ' the caller.
        Dim reply As ServerModelReplyContext(Of EventEvidenceModel)
        reply = Await New EventEvidenceProxy(UseMaster, False).GetEventEvidenceModelAsync(ID)

        If reply.Success AndAlso reply.Model IsNot Nothing Then
            Me.VmList.Clear()

            ' Builds a full-model item that has no lookup view model.
            Await (New EventEvidenceViewModel(Me, True, reply.Model, Nothing, False)).InitialiseDataloadAsync()
            ' Runs only when IsDependancyViewModel is False. LoadLookupsAsync here returns True,
            ' so LookupsLoaded becomes True.
            If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookupsAsync()

            RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If

        Return reply

    End Function

    ''' <summary>
    ''' Return the entire table as a list of records and sets the state to unchanged for each of the records.
    ''' Mandatory: yes.
    ''' <param name="Offset">Used in paging to define the starting point in the underlying table.</param>
    ''' <param name="Take">Used in paging to define the number of records to read from the underlying table."</param>
    ''' </summary>
    ''' <returns>ServerReplyContext.</returns>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        ' Paging works by passing Offset = 0 as ClearList, so the list is emptied only for the
        ' first page. For example, Offset 0, Take 50 replaces the list, while Offset 50, Take 50
        ' appends the next 50 records. XperiosViewModel.IncludeArchive decides whether archived
        ' records are requested.
        Dim reply As ServerModelListReplyContext(Of EventEvidenceModel)
        Using proxy As New EventEvidenceProxy(UseMaster, False)
            reply = Await proxy.GetEventEvidenceModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            Await LoadListAsync(reply, Offset = 0)
            Return reply.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' Return a list of records for a given matching foreign key of the underlying table.
    ''' Mandatory: yes.
    ''' <param name="ClearList">Clear the VmList before loading any records, this avoids records that have not been changed from being deleted.</param>
    ''' <param name="EventDelegate">Events foreign key.</param>
    ''' </summary>
    ''' <returns>ServerModelListReplyContext.</returns>
    Public Async Function GetItemsByEventDelegateAsync(EventDelegate As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventEvidenceModel))
        ' ClearList defaults to False, so fetched records are appended by default. LoadListAsync
        ' matches no keys, so records already in the list are added again.
        Dim reply As ServerModelListReplyContext(Of EventEvidenceModel)
        reply = Await New EventEvidenceProxy(UseMaster, False).GetEventEvidenceModelListByEventDelegateAsync(EventDelegate)
        Await LoadListAsync(reply, ClearList)
        If Not Me.IsDependancyViewModel Then Me.LookupsLoaded = Await LoadLookupsAsync()
        Return reply
    End Function

    ''' <summary>
    ''' Load the servers reply into a ViewModel list.
    ''' </summary>
    ''' <param name="ServerReply">Servers reply.</param>
    ''' <param name="ClearList">Clear the existing collection records before loading the dataReply.</param>
    ''' <returns>Task.</returns>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of EventEvidenceModel), Optional ByVal ClearList As Boolean = True) As Task
        ' A failed reply changes nothing and raises no notices; the caller sees the failure only
        ' through the reply it already holds.
        If ServerReply.Success Then
            If ClearList Then
                Me.VmList.Clear()
            End If
            For Each model In ServerReply.ModelList
                Await (New EventEvidenceViewModel(Me, True, model, Nothing, False)).InitialiseDataloadAsync()
            Next
            ' Both VmList and VmFilteredList are announced, so bindings to either view refresh
            ' after the bulk load.
            RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
    End Function


    ''' <summary>
    ''' Load the servers list records against the underlying list of dependant Parent Model List, adding or updating to the VMList as necessary.
    ''' <param name="ItemList">Parrent models list.</param>
    ''' </summary>
    ''' <returns></returns>
    Public Async Function LoadDependantListAsync(ItemList As List(Of EventEvidenceModel)) As Task
        ' Merges by the EventEvidence key: an existing item gets the new model in place, and an
        ' unmatched model gets a new item. Items whose key is absent from ItemList are left
        ' untouched. Every matched or new item is reinitialised and then has its linked tables
        ' loaded, in that order.
        For Each ItemModel In ItemList
            Dim itemVM = VmList.Where(Function(EventEvidenceViewModel) EventEvidenceViewModel.EventEvidence = ItemModel.EventEvidence).FirstOrDefault
            If itemVM Is Nothing Then
                itemVM = New EventEvidenceViewModel(Me, True, ItemModel, Nothing, False)
            Else
                itemVM.ItemModel = ItemModel
            End If
            Await itemVM.InitialiseDataloadAsync()
            Await itemVM.GetLinkedTablesAsync
        Next
    End Function

    ''' <summary>
    ''' Update any changes to all the list records and set them to unchanged.
    ''' Mandatory: Yes.
    ''' <param name="ObjectStateAction">Define wthe state action to take, ensure that this is able to acheive the update in paritcular where actions cascade upwards or downwards to dependant tables.</param>
    ''' </summary>
    ''' <returns>ServerReplyContext.</returns>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.UpdateRecord) As Task(Of ServerReplyContext)

        ' Any failed step below returns its reply at once. AcceptAllChanges at the end is then
        ' never reached, so items keep their pending states.
        Dim sob = New ServerReplyContext
        Dim proxy As New EventEvidenceProxy(UseMaster, False)
        Dim models As New List(Of EventEvidenceModel)
        Dim modelsDeleted As New List(Of Guid)

        ' The process-level hook runs for every item, changed or not, before anything is sent.
        For Each EventEvidence In VmList
            sob = Await EventEvidence.BeforeUpdateProcessUserCodeAsync
            If Not sob.Success Then
                Return sob
            End If
        Next

        ' The per-record hook runs only for items whose model needs an update under
        ' ObjectStateAction.
        For Each EventEvidence In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            sob = Await EventEvidence.BeforeUpdateUserCodeAsync
            If Not sob.Success Then
                Return sob
            End If
        Next

        ' Uses the same filter as the hooks above but runs after them, so the batch holds the
        ' models as the hooks left them.
        Dim modelList = (From EventEvidenceViewModel In VmList Where EventEvidenceViewModel.ItemModelBase IsNot Nothing AndAlso EventEvidenceViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select EventEvidenceViewModel.ItemModel).ToList

        ' All pending models go to the server in a single call. When none are pending, nothing is
        ' sent and the sync, after-update and progress steps are skipped too.
        If modelList.Count > 0 Then
            sob = Await proxy.UpdateEventEvidenceModelListAsync(modelList)
            If Not sob.Success Then
                Return sob
            End If
            If sob.Success Then
                ' After a successful save, the lookup model of each added or modified item is
                ' fetched again so the displayed lookup values match the server. A failed lookup,
                ' or an item without a lookup view model, is skipped without failing the update.
                For Each EventEvidenceViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim reply = Await proxy.EventEvidenceLookupItemAsync(EventEvidenceViewModel.EventEvidence)
                    If reply.Success AndAlso EventEvidenceViewModel.LKEventEvidenceViewModel IsNot Nothing AndAlso reply.Model IsNot Nothing Then
                        EventEvidenceViewModel.LKEventEvidenceViewModel.LKEventEvidenceModel = reply.Model
                    End If
                Next


            End If

            ' In this sync pass, only items with a lookup view model whose ModifyProperties is
            ' True take part. Added or modified items are copied field by field into a fresh
            ' model, so an edited row contributes its seven values, while deleted items contribute
            ' only their key.
            For Each EventEvidenceViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                If EventEvidenceViewModel.LKEventEvidenceViewModel Is Nothing OrElse Not EventEvidenceViewModel.LKEventEvidenceViewModel.ModifyProperties Then
                    Continue For
                End If
                If EventEvidenceViewModel.ItemModel.IsAddedOrModified Then
                    Dim model As New EventEvidenceModel
                    model.EventEvidence = EventEvidenceViewModel.EventEvidence
                    model.EventDelegate = EventEvidenceViewModel.EventDelegate
                    model.EventEvidenceDsc = EventEvidenceViewModel.EventEvidenceDsc
                    model.MediaType = EventEvidenceViewModel.MediaType
                    model.FileExtension = EventEvidenceViewModel.FileExtension
                    model.LinkURL = EventEvidenceViewModel.LinkURL
                    model.DateEvidenceProvided = EventEvidenceViewModel.DateEvidenceProvided
                    models.Add(model)
                ElseIf EventEvidenceViewModel.ItemModelBase.IsDeleted Then
                    modelsDeleted.Add(EventEvidenceViewModel.EventEvidence)
                End If
            Next

            If models.Count > 0 Then
                ' The sync update is sent before the sync delete, and each call is skipped when
                ' its list is empty.
                sob = Await proxy.UpdateEventEvidenceListToSyncAsync(True, models)
                If Not sob.Success Then
                    Return sob
                End If
            End If

            If modelsDeleted.Count > 0 Then
                sob = Await proxy.DeleteEventEvidenceListToSyncAsync(True, modelsDeleted)
                If Not sob.Success Then
                    Return sob
                End If

            End If

            ' The after-update hook runs for items whose model reports it was added, modified or
            ' deleted by the save.
            For Each EventEvidence In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                sob = Await EventEvidence.AfterUpdateUserCodeAsync
                If Not sob.Success Then
                    Return sob
                End If
            Next

            If Not Me.RootViewModel Is Nothing Then
                ' Progress on the root advances by one for each collection save that sent models,
                ' not for each record.
                Me.RootViewModel.UpdateProgress += 1
            End If

        End If

        ' Runs for every item, even when nothing was sent. On the first failure, that item's
        ' Modified flag is cleared before the reply is returned, and the remaining items get no
        ' hook.
        For Each EventEvidence In VmList
            sob = Await EventEvidence.AfterUpdateProcessUserCodeAsync
            If Not sob.Success Then
                EventEvidence.Modified = False
                Return sob
            End If
        Next

        ' ToList takes a snapshot so VmList.Remove can run inside the loop. AcceptAllChanges
        ' settles each pending item, and items left in the Deleted state are then removed from the
        ' list.
        For Each EventEvidence In (From EventEvidenceViewModel In VmList Where EventEvidenceViewModel.ItemModelBase IsNot Nothing AndAlso EventEvidenceViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            EventEvidence.ItemModel.AcceptAllChanges()
            If EventEvidence.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                VmList.Remove(EventEvidence)
            End If
        Next

        ' Returns the last reply produced, or the initial new ServerReplyContext when the list is
        ' empty.
        Return sob
    End Function
#End Region

#Region "LookupLists"
    ''' <summary>
    ''' Load all lookup lists into the ViewModel.
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' No lookup lists are loaded, and the result is always True, which callers store in
        ' LookupsLoaded.
        Return Await Task.FromResult(True)
    End Function
#End Region


End Class
