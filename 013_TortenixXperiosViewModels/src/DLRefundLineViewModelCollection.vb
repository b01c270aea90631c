' Manages the refund-line view models under one parent or root view model: filling the list from
' the server, saving changes back, and giving column captions. Loaders either build items from
' full models or from lookup (LK) models, and clear, append or merge by TransLineID depending on
' their flags. UpdateListAsync runs a fixed sequence: user-code hooks, one batch save, a lookup
' refresh, sync calls, more hooks, then accepting changes. IncrementUpdateStages and
' UpdateListAsync each move a counter on the root by one, and only when this collection has
' pending work.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class DLRefundLineViewModelCollection
    Inherits ListBaseViewModelCollection(Of DLRefundLineViewModel)


    ''' <summary>
    ''' IsDependancyViewModel defaults to True, which makes the item and item-list loaders skip
    ''' LoadLookupsAsync. InitialiseViewModel runs last, after root, parent and flags are set.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        MyBase.New()

        SetRootViewModel(RootViewModel)

        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel

        Me.ComplexViewModel = False

        Me.InitialiseViewModel()
    End Sub
#Region "User Col Labels"
    ''' <summary>
    ''' Each caption prefers the user's own label for the column key; only if UserGetLabelDsc
    ''' returns False does it fall back to the language string, with the English text as its
    ''' default.
    ''' </summary>
    Public ReadOnly Property CardTransaction_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If Not Me.UserGetLabelDsc("CardTransaction", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("CardTransaction", "Card Transaction")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property ManualRef_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If Not Me.UserGetLabelDsc("ManualRef", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("ManualRef", "Manual Ref")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property RefundType_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If Not Me.UserGetLabelDsc("RefundType", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("RefundType", "Refund Type")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property TransID_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If Not Me.UserGetLabelDsc("TransID", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("TransID", "Trans ID")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property TransLineID_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If Not Me.UserGetLabelDsc("TransLineID", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("TransLineID", "Trans Line ID")
            End If
            Return ColLabel
        End Get
    End Property

    Public ReadOnly Property TransValue_ColLabel() As String
        Get
            Dim ColLabel As String = ""
            If Not Me.UserGetLabelDsc("TransValue", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
            End If
            Return ColLabel
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Adds exactly one stage to the root, however many items are pending, and only if at least one
    ''' item with a model is added, modified or deleted. Nothing happens without a root.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If Me.RootViewModel IsNot Nothing Then
            If Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                Me.RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds a single item from the lookup model only, passing Nothing as the full model. On
    ''' failure the reply carries the error and has no ReplyObject, and the current item stays
    ''' unchanged.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of DLRefundLineViewModel))
        Dim ServerReply As New ServerObjectReplyContext(Of DLRefundLineViewModel)
        Using Proxy As New DLRefundLineProxy(Me.UseMaster)
            Dim LookupReply As ServerLKModelReplyContext(Of Models.LKDLRefundLineModel) = Await Proxy.DLRefundLineLookupItemAsync(ID)
            If Not LookupReply.Success Then
                ServerReply.SetError(LookupReply.ErrorContext)
                Return ServerReply
            End If

            ' The view model gets this collection as its owner; the list itself is not changed
            ' here.
            Dim NewViewModel As New DLRefundLineViewModel(Me, True, Nothing,
                                                New LKDLRefundLineViewModel() With {.LKDLRefundLineModel = LookupReply.Model})

            Await NewViewModel.InitialiseDataloadAsync()

            ServerReply.ReplyObject = NewViewModel

            Await Me.SetCurrentListItemAsync(NewViewModel)
        End Using

        Return ServerReply
    End Function

    ''' <summary>
    ''' The list is cleared before the server call, so a failed lookup with ClearList True leaves
    ''' the list empty rather than restoring its old contents.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If
        Using Proxy As New DLRefundLineProxy(Me.UseMaster)
            Dim LookupReply As ServerLKModelListReplyContext(Of Models.LKDLRefundLineModel) = Await Proxy.DLRefundLineLookupAsync(Predicate)
            If Not LookupReply.Success Then
                Return LookupReply.ToServerReplyContext
            End If

            For Each LookupItem In LookupReply.ModelList
                Dim NewViewModel As New DLRefundLineViewModel(Me, True, Nothing,
                                                    New LKDLRefundLineViewModel() With {.LKDLRefundLineModel = LookupItem})
                Await NewViewModel.InitialiseDataloadAsync()
            Next
        End Using

        ' Only this lookup loader picks a current record afterwards; the other lookup loaders
        ' return without calling RefreshCollectionList.
        Me.RefreshCollectionList(Core.DataEnums.SetCurrentRecordEnum.Auto)
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' When ClearList is False, rows whose TransLineID is already in the list are skipped, so
    ''' repeated calls merge instead of duplicating. After a clear, no such check is made.
    ''' </summary>
    Public Async Function GetLookupByCardTransactionAsync(CardTransaction As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If
        Using Proxy As New DLRefundLineProxy(Me.UseMaster)
            Dim LookupReply As ServerLKModelListReplyContext(Of Models.LKDLRefundLineModel) = Await Proxy.DLRefundLineLookupByCardTransactionAsync(CardTransaction)
            If Not LookupReply.Success Then
                Return LookupReply.ToServerReplyContext
            End If

            For Each LookupItem In LookupReply.ModelList
                ' Only existing list entries are compared, so two rows with the same TransLineID
                ' in one reply are not filtered against each other.
                If Not ClearList AndAlso Me.VmList.Any(Function(x) x.TransLineID = LookupItem.TransLineID) Then
                    Continue For
                End If

                Dim NewViewModel As New DLRefundLineViewModel(Me, True, Nothing,
                                                    New LKDLRefundLineViewModel() With {.LKDLRefundLineModel = LookupItem})
                Await NewViewModel.InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Same merge rule as the card-transaction lookup, keyed on TransLineID, but filtered by the
    ''' transaction ID.
    ''' </summary>
    Public Async Function GetLookupByTransIDAsync(TransID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            Me.VmList.Clear()
        End If
        Using Proxy As New DLRefundLineProxy(Me.UseMaster)
            Dim LookupReply As ServerLKModelListReplyContext(Of Models.LKDLRefundLineModel) = Await Proxy.DLRefundLineLookupByTransIDAsync(TransID)
            If Not LookupReply.Success Then
                Return LookupReply.ToServerReplyContext
            End If

            For Each LookupItem In LookupReply.ModelList
                If Not ClearList AndAlso Me.VmList.Any(Function(x) x.TransLineID = LookupItem.TransLineID) Then
                    Continue For
                End If

                Dim NewViewModel As New DLRefundLineViewModel(Me, True, Nothing,
                                                    New LKDLRefundLineViewModel() With {.LKDLRefundLineModel = LookupItem})
                Await NewViewModel.InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext()
    End Function

    ''' <summary>
    ''' Replaces the list with one item only when the server succeeds and returns a model; on
    ''' failure or a missing model the existing list is left as it was and the failed reply is
    ''' returned.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim ModelReply = Await (New DLRefundLineProxy(Me.UseMaster)).GetDLRefundLineModelAsync(ID)
        If ModelReply.Success AndAlso ModelReply.Model IsNot Nothing Then
            Me.VmList.Clear()
            Await (New DLRefundLineViewModel(Me, True, ModelReply.Model, Nothing)).InitialiseDataloadAsync()
            If Not Me.IsDependancyViewModel Then
                Me.LookupsLoaded = Await Me.LoadLookupsAsync
            End If

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
        Return ModelReply
    End Function

    ''' <summary>
    ''' Paging: Offset 0 clears the list, any later offset appends. For example Offset 0, Take 50
    ''' replaces the list; Offset 50, Take 50 adds the next page.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Using Proxy As New DLRefundLineProxy(Me.UseMaster)
            Dim ServerReply As ServerModelListReplyContext(Of DLRefundLineModel) = Await Proxy.GetDLRefundLineModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)

            Await Me.LoadListAsync(ServerReply, Offset = 0)
            Return ServerReply.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' Unlike the lookup variants, ClearList defaults to False here, so results are appended.
    ''' Lookups are loaded for non-dependency collections even when the server call failed.
    ''' </summary>
    Public Async Function GetItemsByCardTransactionAsync(CardTransaction As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLRefundLineModel))
        Dim ServerReply As ServerModelListReplyContext(Of DLRefundLineModel) = Await (New DLRefundLineProxy(Me.UseMaster)).GetDLRefundLineModelListByCardTransactionAsync(CardTransaction)

        Await Me.LoadListAsync(ServerReply, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return ServerReply
    End Function
    Public Async Function GetItemsByTransIDAsync(TransID As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of DLRefundLineModel))
        Dim ServerReply As ServerModelListReplyContext(Of DLRefundLineModel) = Await (New DLRefundLineProxy(Me.UseMaster)).GetDLRefundLineModelListByTransIDAsync(TransID)

        Await Me.LoadListAsync(ServerReply, ClearList)

        If Not Me.IsDependancyViewModel Then
            Me.LookupsLoaded = Await Me.LoadLookupsAsync
        End If

        Return ServerReply
    End Function


    ''' <summary>
    ''' A failed reply changes nothing, not even the change notifications. On success both VmList
    ''' and VmFilteredList notifications are raised so bound views refresh.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of DLRefundLineModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            If ClearList Then
                Me.VmList.Clear()
            End If

            For Each DLRefundLine In ServerReply.ModelList
                Await (New DLRefundLineViewModel(Me, True, DLRefundLine, Nothing)).InitialiseDataloadAsync()
            Next

            Me.RaisePropertyChanged("VmList")
            Me.RaisePropertyChanged("VmFilteredList")
        End If
    End Function


    ''' <summary>
    ''' Merges by TransLineID: a matching view model has its ItemModel replaced, otherwise a new one
    ''' is created. Entries not present in ItemList are left in place. Every item, old or new, is
    ''' then re-initialised and its linked tables reloaded.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of DLRefundLineModel)) As Task

        For Each ItemModel In ItemList
            Dim ViewModel As DLRefundLineViewModel = Me.VmList.Where(Function(x) x.TransLineID = ItemModel.TransLineID).FirstOrDefault
            If ViewModel Is Nothing Then
                ViewModel = New DLRefundLineViewModel(Me, True, ItemModel)
            Else
                ViewModel.ItemModel = ItemModel
            End If

            Await ViewModel.InitialiseDataloadAsync
            Await ViewModel.GetLinkedTablesAsync
        Next

    End Function

    ''' <summary>
    ''' Any failing step returns its reply at once, leaving later steps and AcceptAllChanges undone.
    ''' If nothing needs saving, the batch call, lookup refresh, syncs, after-update hooks and
    ''' progress step are skipped, but the process-level hooks still run.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = Core.DataEnums.ObjectStateActionEnum.Save) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext

        Dim Proxy As New DLRefundLineProxy(Me.UseMaster)

        ' The process-level hook runs on every item, changed or not, before any item-level checks.
        For Each DLRefundLine In Me.VmList
            ServerReply = Await DLRefundLine.BeforeUpdateProcessUserCodeAsync()

            If Not ServerReply.Success Then
                Return ServerReply
            End If
        Next

        ' Only items whose model needs an update for the given action get the item-level hook.
        For Each DLRefundLine In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await DLRefundLine.BeforeUpdateUserCodeAsync()

            If Not ServerReply.Success Then
                Return ServerReply
            End If
        Next

        'Update CollectionList 
        Dim DLRefundLineList As List(Of DLRefundLineModel) = Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(DLRefundLineViewModel) DLRefundLineViewModel.ItemModel).ToList
        If DLRefundLineList.Count > 0 Then
            ServerReply = Await Proxy.UpdateDLRefundLineModelListAsync(DLRefundLineList)

            If Not ServerReply.Success Then
                Return ServerReply
            End If

            If ServerReply.Success Then
                ' After the save each added or modified row's lookup model is reloaded by
                ' TransLineID. Failed or empty lookups are ignored and the old lookup model stays.
                For Each ItemViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    Dim LookupReply As ServerLKModelReplyContext(Of Models.LKDLRefundLineModel) = Await Proxy.DLRefundLineLookupItemAsync(ItemViewModel.TransLineID)
                    If LookupReply.Success AndAlso ItemViewModel.LKDLRefundLineViewModel IsNot Nothing AndAlso LookupReply.Model IsNot Nothing Then
                        ItemViewModel.LKDLRefundLineViewModel.LKDLRefundLineModel = LookupReply.Model
                    End If
                Next

                'Update Set Syncs 
                Dim ItemSyncList As New List(Of DLRefundLineModel)
                Dim ItemDeleteSyncList As New List(Of Guid)

                ' Sync lists are built before AcceptAllChanges, so IsAddedOrModified and IsDeleted
                ' still reflect the pre-save state. Only items whose lookup view model has
                ' ModifyProperties set take part.
                For Each ItemViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                    If ItemViewModel.LKDLRefundLineViewModel IsNot Nothing Then

                        If ItemViewModel.LKDLRefundLineViewModel.ModifyProperties = True Then

                            If ItemViewModel.ItemModel.IsAddedOrModified Then
                                ' RefundType is nullable; .Value requires it to hold a value,
                                ' since reading .Value of an empty Nullable throws.
                                Dim LKItemModel As New DLRefundLineModel With {
                                    .TransLineID = ItemViewModel.TransLineID,
                                    .TransID = ItemViewModel.TransID,
                                    .RefundType = ItemViewModel.RefundType.Value,
                                    .CardTransaction = ItemViewModel.CardTransaction,
                                    .ManualRef = ItemViewModel.ManualRef,
                                    .TransValue = ItemViewModel.TransValue
                                }
                                ItemSyncList.Add(LKItemModel)
                            ElseIf ItemViewModel.ItemModelBase.IsDeleted Then
                                ItemDeleteSyncList.Add(ItemViewModel.TransLineID)
                            End If
                        End If

                    End If
                Next

                If ItemSyncList.Count > 0 Then
                    ' Added or modified rows and deleted IDs go in two separate calls; a failure
                    ' in the first stops the deletes from being sent.
                    ServerReply = Await Proxy.UpdateDLRefundLineListToSyncAsync(True, ItemSyncList)

                    If Not ServerReply.Success Then
                        Return ServerReply
                    End If
                End If


                If ItemDeleteSyncList.Count > 0 Then
                    ServerReply = Await Proxy.DeleteDLRefundLineListToSyncAsync(True, ItemDeleteSyncList)

                    If Not ServerReply.Success Then
                        Return ServerReply
                    End If
                End If

            End If

            ' WasAddedOrModifiedOrDeleted picks the rows touched by the save, including deletions.
            For Each ItemViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                ServerReply = Await ItemViewModel.AfterUpdateUserCodeAsync()
                If Not ServerReply.Success Then
                    Return ServerReply
                End If
            Next

            If Me.RootViewModel IsNot Nothing Then
                ' Progress rises by one per collection that sent a batch, matching the single
                ' stage added in IncrementUpdateStages.
                Me.RootViewModel.UpdateProgress += 1
            End If
        End If

        ' A failing process-level hook clears Modified on that one item before returning, leaving
        ' the rest as they were.
        For Each DLRefundLineViewModel In Me.VmList
            ServerReply = Await DLRefundLineViewModel.AfterUpdateProcessUserCodeAsync()

            If Not ServerReply.Success Then
                DLRefundLineViewModel.Modified = False
                Return ServerReply
            End If
        Next

        ' ToList takes a snapshot so deleted items can be removed from VmList while looping. After
        ' AcceptAllChanges a deleted item still reports Deleted and is dropped from the list,
        ' while others keep their accepted state.
        For Each ItemViewModel In Me.VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ItemViewModel.ItemModel.AcceptAllChanges()

            If ItemViewModel.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                Me.VmList.Remove(ItemViewModel)
            End If
        Next


        ' The reply of the last step run is returned; with an empty list it is the freshly created
        ' default reply.
        Return ServerReply
    End Function
    ''' <summary>
    ''' No lookups are loaded; it completes at once with True, so callers always set LookupsLoaded
    ''' to True.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function
End Class
