' Keeps the client-side list of task item view models and moves it to and from the server through
' TaskItemProxy. Lookup methods wrap light models in LKTaskItemViewModel, while the Get methods
' build items from full TaskItemModel records. No method here calls Add on VmList: each new
' TaskItemViewModel gets this collection as its first argument and then has
' InitialiseDataloadAsync awaited. UpdateListAsync saves pending changes in a fixed order: user
' hooks, one batch save, lookup refresh, sync lists, more hooks, then accepting changes and
' dropping deleted rows. When IsDependancyViewModel is False, the Get methods also set
' LookupsLoaded from LoadLookupsAsync.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models
Imports System.ComponentModel
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Core.ServiceTools.DataValidation
Imports VelneNor.SDK
Public Class TaskItemViewModelCollection
    Inherits ListBaseViewModelCollection(Of TaskItemViewModel)
    ''' <summary>
    ''' InitialiseViewModel runs last, after the root, parent, dependency flag and ComplexViewModel
    ''' are set. IsDependancyViewModel defaults to True, so GetItemAsync and the GetItemsBy methods
    ''' skip LoadLookupsAsync unless the caller passes False.
    ''' </summary>
    Public Sub New(ByVal RootViewModel As IUpdateableViewModel, ByVal ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        MyBase.New()
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ComplexViewModel = False
        InitialiseViewModel()
    End Sub
    ''' <summary>
    ''' Each _ColLabel property works the same way. UserGetLabelDsc is tried first with the field
    ''' name. If it returns False, the label comes from XperiosLanguage under the same key, with the
    ''' English text as the default. With no user label, this one yields "Assigned To Contact ID".
    ''' </summary>
    Public ReadOnly Property AssignedToContactID_ColLabel() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("AssignedToContactID", str) Then
                str = XperiosLanguage.GetLanguageString("AssignedToContactID", "Assigned To Contact ID")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property CompletedByContactID_ColLabel() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("CompletedByContactID", str) Then
                str = XperiosLanguage.GetLanguageString("CompletedByContactID", "Completed By Contact ID")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property CompletedDate_ColLabel() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("CompletedDate", str) Then
                str = XperiosLanguage.GetLanguageString("CompletedDate", "Completed Date")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property Notes_ColLabel() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("Notes", str) Then
                str = XperiosLanguage.GetLanguageString("Notes", "Notes")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property RaisedByContactID_ColLabel() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("RaisedByContactID", str) Then
                str = XperiosLanguage.GetLanguageString("RaisedByContactID", "Raised By Contact ID")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property RaisedDate_ColLabel() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("RaisedDate", str) Then
                str = XperiosLanguage.GetLanguageString("RaisedDate", "Raised Date")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property RelatesToContactID_ColLabel() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("RelatesToContactID", str) Then
                str = XperiosLanguage.GetLanguageString("RelatesToContactID", "Relates To Contact ID")
            End If
            Return str
        End Get
    End Property
    ''' <summary>
    ''' The language key and the default differ here: key "TaskDsc" falls back to the shorter text
    ''' "Task".
    ''' </summary>
    Public ReadOnly Property TaskDsc_ColLabel() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("TaskDsc", str) Then
                str = XperiosLanguage.GetLanguageString("TaskDsc", "Task")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property TaskItem_ColLabel() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("TaskItem", str) Then
                str = XperiosLanguage.GetLanguageString("TaskItem", "Task Item")
            End If
            Return str
        End Get
    End Property
    Public ReadOnly Property TaskType_ColLabel() As String
        Get
            Dim str As String = ""
            If Not UserGetLabelDsc("TaskType", str) Then
                str = XperiosLanguage.GetLanguageString("TaskType", "Task Type")
            End If
            Return str
        End Get
    End Property

    ''' <summary>
    ''' Adds at most 1 to UpdateStages, however many items are pending. Three modified rows and one
    ''' deleted row still give +1, and a list with no pending rows gives 0. Items with no
    ''' ItemModelBase are not counted. Nothing happens when there is no root.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Not RootViewModel Is Nothing Then
            If VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso
                                         x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count <> 0 Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' On a failed lookup the reply carries the error and ReplyObject stays Nothing, and the
    ''' current item is left alone. On success the single lookup row becomes the current list item.
    ''' The proxy is disposed when the Using block ends.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ByVal ID As Guid) As Task(Of ServerObjectReplyContext(Of TaskItemViewModel))
        Dim objReply As New ServerObjectReplyContext(Of TaskItemViewModel)
        Using obj As New TaskItemProxy(UseMaster, False)
            Dim rcModel = Await obj.TaskItemLookupItemAsync(ID)
            If Not rcModel.Success Then
                objReply.SetError(rcModel.ErrorContext, "")
                Return objReply
            End If
            Dim item = New TaskItemViewModel(Me, True, Nothing,
                       New LKTaskItemViewModel With {.LKTaskItemModel = rcModel.Model}, False)
            Await item.InitialiseDataloadAsync()
            objReply.ReplyObject = item
            Await SetCurrentListItemAsync(item)
        End Using
        Return objReply
    End Function

    ''' <summary>
    ''' The predicate is passed to the proxy unchanged. With ClearList False, rows are appended with
    ''' no check against TaskItem, so repeat calls can add duplicates. On failure the list is
    ''' already cleared and no refresh runs. Only this lookup calls RefreshCollectionList, with
    ''' SetToNoAction.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If
        Using obj As New TaskItemProxy(UseMaster, False)
            Dim rcModel = Await obj.TaskItemLookupAsync(Predicate)
            If Not rcModel.Success Then
                Return rcModel.ToServerReplyContext
            End If
            For Each _obj In rcModel.ModelList
                Dim item = New TaskItemViewModel(Me, True, Nothing,
                               New LKTaskItemViewModel With {.LKTaskItemModel = _obj}, False)
                Await item.InitialiseDataloadAsync()
            Next
        End Using
        Me.RefreshCollectionList(SetCurrentRecordEnum.SetToNoAction)
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' When appending, rows whose TaskItem is already in VmList are skipped. After a clear, the
    ''' check is not needed. For example, if VmList holds A and the server returns A and B, only B
    ''' is built.
    ''' </summary>
    Public Async Function GetLookupByRaisedByContactIDAsync(ByVal RaisedByContactID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If
        Using obj As New TaskItemProxy(UseMaster, False)
            Dim rcModel = Await obj.TaskItemLookupByRaisedByContactIDAsync(RaisedByContactID)
            If Not rcModel.Success Then
                Return rcModel.ToServerReplyContext
            End If
            For Each _obj In rcModel.ModelList
                If ClearList OrElse VmList.Any(Function(x) x.TaskItem = _obj.TaskItem) = False Then
                    Dim item = New TaskItemViewModel(Me, True, Nothing,
                                   New LKTaskItemViewModel With {.LKTaskItemModel = _obj}, False)
                    Await item.InitialiseDataloadAsync()
                End If
            Next
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Follows the RaisedByContactID lookup, but filters by the relates-to contact and uses the
    ''' same skip-by-TaskItem rule when appending.
    ''' </summary>
    Public Async Function GetLookupByRelatesToContactIDAsync(ByVal RelatesToContactID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If
        Using obj As New TaskItemProxy(UseMaster, False)
            Dim rcModel = Await obj.TaskItemLookupByRelatesToContactIDAsync(RelatesToContactID)
            If Not rcModel.Success Then
                Return rcModel.ToServerReplyContext
            End If
            For Each _obj In rcModel.ModelList
                If ClearList OrElse VmList.Any(Function(x) x.TaskItem = _obj.TaskItem) = False Then
                    Dim item = New TaskItemViewModel(Me, True, Nothing,
                                   New LKTaskItemViewModel With {.LKTaskItemModel = _obj}, False)
                    Await item.InitialiseDataloadAsync()
                End If
            Next
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same clear-or-merge pattern as the other contact lookups, here keyed on the completing
    ''' contact.
    ''' </summary>
    Public Async Function GetLookupByCompletedByContactIDAsync(ByVal CompletedByContactID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If
        Using obj As New TaskItemProxy(UseMaster, False)
            Dim rcModel = Await obj.TaskItemLookupByCompletedByContactIDAsync(CompletedByContactID)
            If Not rcModel.Success Then
                Return rcModel.ToServerReplyContext
            End If
            For Each _obj In rcModel.ModelList
                If ClearList OrElse VmList.Any(Function(x) x.TaskItem = _obj.TaskItem) = False Then
                    Dim item = New TaskItemViewModel(Me, True, Nothing,
                                   New LKTaskItemViewModel With {.LKTaskItemModel = _obj}, False)
                    Await item.InitialiseDataloadAsync()
                End If
            Next
        End Using
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Same clear-or-merge pattern as the other contact lookups, here keyed on the assigned
    ''' contact.
    ''' </summary>
    Public Async Function GetLookupByAssignedToContactIDAsync(ByVal AssignedToContactID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If
        Using obj As New TaskItemProxy(UseMaster, False)
            Dim rcModel = Await obj.TaskItemLookupByAssignedToContactIDAsync(AssignedToContactID)
            If Not rcModel.Success Then
                Return rcModel.ToServerReplyContext
            End If
            For Each _obj In rcModel.ModelList
                If ClearList OrElse VmList.Any(Function(x) x.TaskItem = _obj.TaskItem) = False Then
                    Dim item = New TaskItemViewModel(Me, True, Nothing,
                                   New LKTaskItemViewModel With {.LKTaskItemModel = _obj}, False)
                    Await item.InitialiseDataloadAsync()
                End If
            Next
        End Using
        Return New ServerReplyContext
    End Function


    ''' <summary>
    ''' VmList is cleared only when the call succeeds and returns a model, so a failed fetch leaves
    ''' the current list unchanged. A successful reply whose Model is Nothing goes down the Else
    ''' path and is returned as it is, with nothing loaded.
    ''' </summary>
    Public Async Function GetItemAsync(ByVal ID As Guid) As Task(Of ServerReplyContext)
        Dim rcGetModel = Await New TaskItemProxy(UseMaster, False).GetTaskItemModelAsync(ID)
        If rcGetModel.Success AndAlso Not rcGetModel.Model Is Nothing Then
            VmList.Clear()
            Dim itm = Await New TaskItemViewModel(Me, True, rcGetModel.Model, Nothing, False).InitialiseDataloadAsync()
            If Not IsDependancyViewModel Then
                Dim objVMTaskItemViewModelCollection = Me
                objVMTaskItemViewModelCollection.LookupsLoaded = Await LoadLookupsAsync()
            End If
        Else
            Return rcGetModel
        End If
        ' Both notifications are raised so that bindings on the raw list and on the filtered list
        ' both re-read after the rebuild.
        RaisePropertyChanged(NameOf(VmList))
        RaisePropertyChanged(NameOf(VmFilteredList))
        Return rcGetModel
    End Function

    ''' <summary>
    ''' Paging: only the first page (Offset 0) clears the list. For example, Offset 0 with Take 50
    ''' replaces the contents, and a later call with Offset 50 appends the next 50. Whether archived
    ''' rows are included comes from XperiosViewModel.IncludeArchive.
    ''' </summary>
    Public Async Function GetListAsync(ByVal Offset As Integer, ByVal Take As Integer) As Task(Of ServerReplyContext)
        Using obj As New TaskItemProxy(UseMaster, False)
            Dim rcGetList = Await obj.GetTaskItemModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            Await Me.LoadListAsync(rcGetList, Offset = 0)
            Return rcGetList.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' Unlike the lookup methods, ClearList defaults to False here, so results are appended to what
    ''' is already loaded. The raw server reply is returned, so callers can still inspect ModelList.
    ''' </summary>
    Public Async Function GetItemsByRaisedByContactIDAsync(ByVal RaisedByContactID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TaskItemModel))
        Dim rcGetList = Await New TaskItemProxy(UseMaster, False).GetTaskItemModelListByRaisedByContactIDAsync(RaisedByContactID)
        Await LoadListAsync(rcGetList, ClearList)
        If Not IsDependancyViewModel Then
            Dim objVMTaskItemViewModelCollection = Me
            objVMTaskItemViewModelCollection.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return rcGetList
    End Function


    ''' <summary>
    ''' Works like GetItemsByRaisedByContactIDAsync, filtered by the relates-to contact.
    ''' </summary>
    Public Async Function GetItemsByRelatesToContactIDAsync(ByVal RelatesToContactID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TaskItemModel))
        Dim rcGetList = Await New TaskItemProxy(UseMaster, False).GetTaskItemModelListByRelatesToContactIDAsync(RelatesToContactID)
        Await LoadListAsync(rcGetList, ClearList)
        If Not IsDependancyViewModel Then
            Dim objVMTaskItemViewModelCollection = Me
            objVMTaskItemViewModelCollection.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return rcGetList
    End Function


    ''' <summary>
    ''' Works like GetItemsByRaisedByContactIDAsync, filtered by the completing contact.
    ''' </summary>
    Public Async Function GetItemsByCompletedByContactIDAsync(ByVal CompletedByContactID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TaskItemModel))
        Dim rcGetList = Await New TaskItemProxy(UseMaster, False).GetTaskItemModelListByCompletedByContactIDAsync(CompletedByContactID)
        Await LoadListAsync(rcGetList, ClearList)
        If Not IsDependancyViewModel Then
            Dim objVMTaskItemViewModelCollection = Me
            objVMTaskItemViewModelCollection.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return rcGetList
    End Function


    ''' <summary>
    ''' Works like GetItemsByRaisedByContactIDAsync, filtered by the assigned contact.
    ''' </summary>
    Public Async Function GetItemsByAssignedToContactIDAsync(ByVal AssignedToContactID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TaskItemModel))
        Dim rcGetList = Await New TaskItemProxy(UseMaster, False).GetTaskItemModelListByAssignedToContactIDAsync(AssignedToContactID)
        Await LoadListAsync(rcGetList, ClearList)
        If Not IsDependancyViewModel Then
            Dim objVMTaskItemViewModelCollection = Me
            objVMTaskItemViewModelCollection.LookupsLoaded = Await LoadLookupsAsync()
        End If
        Return rcGetList
    End Function


    ''' <summary>
    ''' A failed reply returns before any clearing, so the existing items stay and no change
    ''' notification is raised. An empty successful reply with ClearList True leaves an empty list
    ''' and still notifies.
    ''' </summary>
    Private Async Function LoadListAsync(ByVal ServerReply As ServerModelListReplyContext(Of TaskItemModel), Optional ByVal ClearList As Boolean = True) As Task
        If Not ServerReply.Success() Then
            Return
        End If
        If ClearList Then
            VmList.Clear()
        End If
        For Each dbo In ServerReply.ModelList
            Dim itm = Await New TaskItemViewModel(Me, True, dbo, Nothing, False).InitialiseDataloadAsync()
        Next
        RaisePropertyChanged(NameOf(VmList))
        RaisePropertyChanged(NameOf(VmFilteredList))
    End Function

    ''' <summary>
    ''' Merges by TaskItem key. An existing view model gets the new model swapped in, and an unknown
    ''' key gets a new view model. Items already in VmList that are absent from ItemList are kept.
    ''' Every merged item is re-initialised and then has its linked tables loaded, in that order.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ByVal ItemList As List(Of TaskItemModel)) As Task
        For Each mitm In ItemList
            Dim itm = (From vm In VmList Where vm.TaskItem = mitm.TaskItem).FirstOrDefault
            If itm Is Nothing Then
                itm = New TaskItemViewModel(Me, True, mitm, Nothing, False)
            Else
                itm.ItemModel = mitm
            End If
            Await itm.InitialiseDataloadAsync()
            Await itm.GetLinkedTablesAsync()
        Next

    End Function

    ''' <summary>
    ''' A failing hook or server call returns at once. Anything saved before that point stays saved,
    ''' and AcceptAllChanges is not run.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ByVal ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.ProcessAllUpdates) As Task(Of ServerReplyContext)
        Dim ObjectStateActionN = ObjectStateAction
        Dim Reply = New ServerReplyContext
        Dim obj As New TaskItemProxy(UseMaster, False)
        Dim updList As New List(Of TaskItemModel)
        Dim delList As New List(Of Guid)
        ' This pre-process hook runs for every item, changed or not, so one failure stops the save
        ' before anything reaches the server.
        For Each item In VmList
            Reply = Await item.BeforeUpdateProcessUserCodeAsync()
            If Not Reply.Success Then Return Reply
        Next
        For Each item In VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateActionN))
            Reply = Await item.BeforeUpdateUserCodeAsync()
            If Not Reply.Success Then Return Reply
        Next
        ' All models needing an update under the chosen ObjectStateAction go to the server in one
        ' batch call. When nothing needs saving, the save, sync and after-update steps are
        ' skipped, but the after-process hooks below still run.
        Dim DsignChangedList = VmList.Where(Function(TaskItemViewModel) Not TaskItemViewModel.ItemModelBase Is Nothing AndAlso TaskItemViewModel.ItemModelBase.IsUpdateRequired(ObjectStateActionN)).Select(Function(TaskItemViewModel) TaskItemViewModel.ItemModel).ToList
        If DsignChangedList.Count > 0 Then
            Reply = Await obj.UpdateTaskItemModelListAsync(DsignChangedList)
            If Not Reply.Success Then Return Reply
            If Reply.Success Then
                ' After the batch save, each added or modified row gets its lookup model fetched
                ' again by TaskItem. The lookup model is replaced only when the fetch succeeds and
                ' both the lookup view model and the returned model exist.
                For Each item In VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim LKTaskItemModel = Await obj.TaskItemLookupItemAsync(item.TaskItem)
                    If LKTaskItemModel.Success AndAlso Not item.LKTaskItemViewModel Is Nothing AndAlso Not LKTaskItemModel.Model Is Nothing Then
                        item.LKTaskItemViewModel.LKTaskItemModel = LKTaskItemModel.Model
                    End If
                Next
            Else
                Return Reply
            End If
            For Each _obj In VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateActionN))
                ' Only rows whose lookup view model has ModifyProperties set go to the sync lists.
                ' Added or modified rows are copied field by field into a new TaskItemModel.
                ' Deleted rows contribute only their TaskItem key.
                If Not _obj.LKTaskItemViewModel Is Nothing AndAlso _obj.LKTaskItemViewModel.ModifyProperties Then
                    If _obj.ItemModel.IsAddedOrModified Then
                        updList.Add(New TaskItemModel With {
                    .TaskItem = _obj.TaskItem,
                    .RaisedByContactID = _obj.RaisedByContactID,
                    .RaisedDate = _obj.RaisedDate,
                    .RelatesToContactID = _obj.RelatesToContactID,
                    .CompletedByContactID = _obj.CompletedByContactID,
                    .CompletedDate = _obj.CompletedDate,
                    .AssignedToContactID = _obj.AssignedToContactID,
                        .TaskType = _obj.TaskType.Value,
                        .TaskDsc = _obj.TaskDsc,
                        .Notes = _obj.Notes
                })
                    ElseIf _obj.ItemModelBase.IsDeleted Then
                        delList.Add(_obj.TaskItem)
                    End If
                End If
            Next
            If updList.Count > 0 Then
                Reply = Await obj.UpdateTaskItemListToSyncAsync(True, updList)
                If Not Reply.Success Then Return Reply
            End If
            If delList.Count > 0 Then
                Reply = Await obj.DeleteTaskItemListToSyncAsync(True, delList)
                If Not Reply.Success Then Return Reply
            End If
            For Each item In VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                Reply = Await item.AfterUpdateUserCodeAsync()
                If Not Reply.Success Then Return Reply
            Next
            ' UpdateProgress goes up once per successful batch, not once per row.
            If Not RootViewModel Is Nothing Then
                RootViewModel.UpdateProgress += 1
            End If
        End If
        ' This post-process hook runs for every item. On failure, only the failing item has
        ' Modified reset before returning, and no row reaches AcceptAllChanges.
        For Each item In VmList
            Reply = Await item.AfterUpdateProcessUserCodeAsync()
            If Not Reply.Success Then
                item.Modified = False
                Return Reply
            End If
        Next
        ' ToList takes a snapshot first, because removing deleted rows from VmList while
        ' enumerating the live Where query would break the loop. Each row's changes are accepted
        ' before its state is checked for Deleted.
        For Each _obj In VmList.Where(Function(x) Not x.ItemModelBase Is Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateActionN)).ToList
            _obj.ItemModel.AcceptAllChanges()
            If _obj.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                VmList.Remove(_obj)
            End If
        Next
        Return Reply
    End Function

    ''' <summary>
    ''' No lookups are loaded here. The task always completes with True, so callers that set
    ''' LookupsLoaded from it always get True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function


End Class
