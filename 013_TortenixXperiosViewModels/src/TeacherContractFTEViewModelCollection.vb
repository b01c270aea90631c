' Holds the teacher contract FTE rows for a screen as item view models in VmList, loading them
' through TeacherContractFTEProxy as lookup items (no item model), as full models, or page by
' page, and saving them back in staged steps. The loops only build each item view model with this
' collection as its first argument and await its InitialiseDataloadAsync; they never call
' VmList.Add, so the items join the list through that construction or load. The root view model's
' UpdateStages and UpdateProgress counters are shared with the rest of the save process, and the
' parent must be a TeacherContractViewModel for EditItemVisible to work.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class TeacherContractFTEViewModelCollection
    Inherits ListBaseViewModelCollection(Of TeacherContractFTEViewModel)

    ''' <summary>
    ''' The root is set before InitialiseViewModel runs. IsDependancyViewModel defaults to True, so
    ''' GetItemAsync and GetItemsByTeacherContractAsync skip LoadLookupsAsync unless the caller
    ''' passes False.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        MyBase.ComplexViewModel = False
        InitialiseViewModel()
    End Sub

''' <summary>
''' A label stored for the user, which UserGetLabelDsc returns through lbl with a True result, wins
''' over the language string. The second argument to GetLanguageString is the fallback text. The
''' other three column labels follow the same pattern.
''' </summary>
Public ReadOnly Property FTE_ColLabel As String
        Get
            Dim lbl = ""
            If UserGetLabelDsc("FTE", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("FTE", "FTE")
            End If
            Return lbl
        End Get
    End Property

Public ReadOnly Property FTEDate_ColLabel As String
        Get
            Dim lbl = ""
            If UserGetLabelDsc("FTEDate", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("FTEDate", "FTEDate")
            End If
            Return lbl
        End Get
    End Property

Public ReadOnly Property TeacherContract_ColLabel As String
        Get
            Dim lbl = ""
            If UserGetLabelDsc("TeacherContract", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If
            Return lbl
        End Get
    End Property

Public ReadOnly Property TeacherContractFTE_ColLabel As String
        Get
            Dim lbl = ""
            If UserGetLabelDsc("TeacherContractFTE", lbl) = False Then
                lbl = XperiosLanguage.GetLanguageString("TeacherContractFTE", "Teacher Contract FTE")
            End If
            Return lbl
        End Get
    End Property

    ''' <summary>
    ''' Increments the root views model updata process stage by 1.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        ' Adds one stage per collection, not one per item: with three rows and one modified,
        ' UpdateStages rises by 1. Lookup-only rows, which have no ItemModelBase, are not counted.
        If RootViewModel IsNot Nothing Then
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub
''' <summary>
''' Rows that are Nothing or marked Deleted are hidden, so a deleted row stays in VmList until
''' UpdateListAsync saves it. The Order By keeps the parallel query's result sorted by FTEDate. The
''' method returns Nothing when VmList is Nothing.
''' </summary>
Public Overrides Function GetFilteredList() As IEnumerable(Of TeacherContractFTEViewModel)
        Dim CurrentList = VmList

        If CurrentList IsNot Nothing Then
            Return (From x As TeacherContractFTEViewModel In CurrentList.AsParallel
                    Where x IsNot Nothing AndAlso x.ObjectState <> ObjectStateEnum.Deleted
                    Order By x.FTEDate)
        Else
            Return Nothing
        End If
    End Function

#Region "Properties"
    Public ReadOnly Property EditItemVisible As Boolean
        Get
            ' CType requires ParentViewModel to be a TeacherContractViewModel. The button shows
            ' only when the parent is in edit mode and a row is selected.
            If CType(ParentViewModel, TeacherContractViewModel).EditModeVisible AndAlso
                CurrentListViewModel IsNot Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property
#End Region

#Region "Methods"
#Region "Get Lookup"
    ''' <summary>
    ''' Each row is built with a Nothing item model and an LK view model, which marks it as a lookup
    ''' item. The result is a new ServerReplyContext whether or not ServerReply.Success was True, so
    ''' a failed fetch looks the same as an empty one to the caller.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If

        Using dpTeacherContractFTE As New TeacherContractFTEProxy(UseMaster, False)
            'Call the receive method on the proxy to get the results.
            Dim ServerReply = Await dpTeacherContractFTE.TeacherContractFTELookupAsync(Predicate)

            If ServerReply.Success Then
                For Each LKTeacherContractFTE In ServerReply.ModelList

                    'Create the ViewModel to store data in
                    'Make sure the ItemModel is nothing so the ViewModel knows its a Lookupitem
                    Dim NewTeacherContractFTEViewModel As New TeacherContractFTEViewModel(Me, True, Nothing, New LKTeacherContractFTEViewModel With {.LKTeacherContractFTEModel = LKTeacherContractFTE}, False)

                    Await NewTeacherContractFTEViewModel.InitialiseDataloadAsync()
                Next
            End If
        End Using

        ' Unlike GetLookupByTeacherContractAsync, this call moves the current record to the first
        ' row after loading.
        RefreshCollectionList(SetCurrentRecordEnum.FirstRecord)

        Return New ServerReplyContext()
    End Function

    Public Async Function GetLookupByTeacherContractAsync(TeacherContract As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then
            VmList.Clear()
        End If

        Using dpTeacherContractFTE As New TeacherContractFTEProxy(UseMaster, False)
            'Call the receive method on the proxy to get the results.
            Dim ServerReply = Await dpTeacherContractFTE.TeacherContractFTELookupByTeacherContractAsync(TeacherContract)

            If ServerReply.Success Then
                For Each LKTeacherContractFTE In ServerReply.ModelList
                    'Create the ViewModel to store data in
                    'Make sure the ItemModel is nothing so the ViewModel knows its a Lookupitem
                    If ClearList = False AndAlso VmList.Any(Function(x) x.TeacherContractFTE = LKTeacherContractFTE.TeacherContractFTE) Then
                        Continue For
                    End If

                    Dim NewTeacherContractFTEViewModel As New TeacherContractFTEViewModel(Me, True, Nothing, New LKTeacherContractFTEViewModel With {.LKTeacherContractFTEModel = LKTeacherContractFTE}, False)

                    Await NewTeacherContractFTEViewModel.InitialiseDataloadAsync()
                Next
            End If
        End Using

        Return New ServerReplyContext()
    End Function
#End Region

#Region "Get Single Item"
    ''' <summary>
    ''' The proxy is disposed before the view model is built. VmList is cleared only when the reply
    ''' carries a model, so a failed or empty fetch leaves the current rows in place.
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)
        Dim ServerReply As ServerModelReplyContext(Of TeacherContractFTEModel)
        Using DataProxy As New TeacherContractFTEProxy(UseMaster, False)
            'Call the receive method on the proxy to get the results.
            ServerReply = Await DataProxy.GetTeacherContractFTEModelAsync(ID)
        End Using

        If ServerReply.Success AndAlso ServerReply.Model IsNot Nothing Then
            'Serverreply contains the expected values.
            VmList.Clear()

            Await New TeacherContractFTEViewModel(Me, True, ServerReply.Model, Nothing, False).InitialiseDataloadAsync()

            If IsDependancyViewModel = False Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

        End If

        Return ServerReply
    End Function

#End Region

#Region "Receive Full Object List"
    ''' <summary>
    ''' Offset 0 starts a fresh list, and later pages are appended: Offset 0, Take 50 clears and
    ''' loads rows 1 to 50, then Offset 50 adds the next 50.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of Core.ServerReplyContext)
        'Use a Proxy to Download the Server list local list. 
        'Use a using to ensure the Proxy is disposed safely after use.
        Using DataProxy As New TeacherContractFTEProxy(UseMaster, False)
            'Call the receive method on the proxy to get the results.
            Dim ServerReply = Await DataProxy.GetTeacherContractFTEModelListAsync(IncludeArchive, Offset, Take)

            'Serverreply contains the expected values.
            Await LoadListAsync(ServerReply, (Offset = 0))
            Return ServerReply.ToServerReplyContext()
        End Using
    End Function

#End Region

#Region "Receive List By Dependancy"
    ''' <summary>
    ''' ClearList defaults to False, so rows are appended. Unlike the lookup variant, there is no
    ''' duplicate check here.
    ''' </summary>
    Public Async Function GetItemsByTeacherContractAsync(TeacherContract As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherContractFTEModel))
        Dim ServerReply As ServerModelListReplyContext(Of TeacherContractFTEModel)

        Using DataProxy As New TeacherContractFTEProxy(UseMaster, False)
            'Call the receive method on the proxy to get the results.
            ServerReply = Await DataProxy.GetTeacherContractFTEModelListByTeacherContractAsync(TeacherContract)
        End Using
        'Serverreply contains the expected values.
        Await LoadListAsync(ServerReply, ClearList)


        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply
    End Function

#End Region

    ''' <summary>
    ''' On a failed reply nothing is cleared and no change events are raised, so the bound list
    ''' keeps its old rows.
    ''' </summary>
    Private Overloads Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TeacherContractFTEModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            If ClearList Then
                VmList.Clear()
            End If

            For Each TeacherContractFTE In ServerReply.ModelList
                Await New TeacherContractFTEViewModel(Me, True, TeacherContractFTE, Nothing, False).InitialiseDataloadAsync()
            Next

            'Raise all property changed events on the collection.
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function

    ''' <summary>
    ''' Rows are matched on the TeacherContractFTE id. A row already in VmList, for example one
    ''' created by a lookup load, gets the full model assigned instead of being duplicated. ItemList
    ''' is iterated without a null check, and each row then loads its data and its linked tables.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of TeacherContractFTEModel)) As Task
        For Each TeacherContractFTE In ItemList
            'Create a ViewModel for the loaded Model
            Dim vmNew = (From x In VmList
                         Where x.TeacherContractFTE = TeacherContractFTE.TeacherContractFTE).FirstOrDefault

            'If no Viewmodel exists in this collection already, create a new ViewModel.
            '(otherwise it has already been created by the lookupview update process.)
            If vmNew Is Nothing Then
                vmNew = New TeacherContractFTEViewModel(Me, True, TeacherContractFTE, Nothing, False)
            Else
                vmNew.ItemModel = TeacherContractFTE
            End If

            Await vmNew.InitialiseDataloadAsync()
            Await vmNew.GetLinkedTablesAsync
        Next
    End Function

#Region "Update Methods"
    ''' <summary>
    ''' Runs in this order: every row's before-process hook, then the before-update hook for the
    ''' rows needing update, the model list save, lookup refresh, sync-table inserts and deletes,
    ''' the after-update hook, and every row's after-process hook. The first failed reply is
    ''' returned at once. An early return skips the final AcceptAllChanges pass, so the rows keep
    ''' their object state.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of Core.ServerReplyContext)
        Dim AllReply As New ServerReplyContext

        Using DataProxy As New TeacherContractFTEProxy(UseMaster, False)
            'Update any children underneath 'this viewmodel first.

            'Call the before update event code
            For Each Item In VmList
                Dim Reply = Await Item.BeforeUpdateProcessUserCodeAsync

                If Reply.Success = False Then
                    AllReply = Reply
                    Return Reply

                End If
            Next

            'Check to see if this viewmodel requires updating (any childviewmodels might have modified this).
            If (From x In (VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))))).Count > 0 Then
                'Call the before update event code
                For Each Item In VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)))
                    Dim Reply = Await Item.BeforeUpdateUserCodeAsync

                    If Reply.Success = False Then
                        AllReply = Reply
                        Return Reply

                    End If
                Next

                Dim TeacherContractFTEList As List(Of TeacherContractFTEModel) = (From TeacherContractFTEViewModel In VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)))
                                                                                  Select TeacherContractFTEViewModel.ItemModel).ToList

                'Update any changed parent records.
                If TeacherContractFTEList.Count > 0 Then
                    ' AllReply holds this reply from here on, so a successful save lets the
                    ' linked-table steps below run. If nothing needed updating, AllReply keeps the
                    ' initial ServerReplyContext.
                    Dim ParentReply = Await DataProxy.UpdateTeacherContractFTEModelListAsync(TeacherContractFTEList)
                    AllReply = ParentReply

                    If AllReply.Success = False Then
                        Return AllReply

                    End If
                End If
            End If

            'Call any linked table methods to update the data.
            If AllReply.Success Then
                'Update any NM lookup tables
                'Create the lookup items records which need creating.

                For Each Item In (From x In VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)))
                                  Where x.ItemModelBase.WasAddedOrModified)
                    ' Re-reads the saved row's lookup data so the displayed lookup text matches
                    ' the server. A failed reply, or a row without an LK view model, is silently
                    ' left as it was.
                    Dim LKDataReply = Await DataProxy.TeacherContractFTELookupItemAsync(Item.TeacherContractFTE)

                    If LKDataReply.Success AndAlso Item.LKTeacherContractFTEViewModel IsNot Nothing AndAlso LKDataReply.Model IsNot Nothing Then
                        Item.LKTeacherContractFTEViewModel.LKTeacherContractFTEModel = LKDataReply.Model
                    End If

                Next

                'Create a List of new TeacherContractFTE models
                Dim NewModels As New List(Of TeacherContractFTEModel)
                'Create a list of IDs to delete as we go
                Dim IDsToDelete As New List(Of Guid)

                ' Only rows whose LK view model has ModifyProperties set reach the sync table. An
                ' added or modified row is copied field by field (id, contract, FTEDate, FTE) into
                ' a fresh model for insert. A deleted row contributes only its id.
                For Each TeacherContractFTE As TeacherContractFTEViewModel In (From x In VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)))
                                                                               Where x.LKTeacherContractFTEViewModel IsNot Nothing AndAlso x.LKTeacherContractFTEViewModel.ModifyProperties)

                    If TeacherContractFTE.ItemModelBase.IsAddedOrModified Then
                        Dim TeacherContractFTEModel As New TeacherContractFTEModel
                        TeacherContractFTEModel.TeacherContractFTE = TeacherContractFTE.TeacherContractFTE
                        TeacherContractFTEModel.TeacherContract = TeacherContractFTE.TeacherContract
                        TeacherContractFTEModel.FTEDate = TeacherContractFTE.FTEDate
                        TeacherContractFTEModel.FTE = TeacherContractFTE.FTE
                        NewModels.Add(TeacherContractFTEModel)

                    ElseIf TeacherContractFTE.ItemModelBase.IsDeleted Then
                        'Update the synchronising table with the delete on the server.
                        IDsToDelete.Add(TeacherContractFTE.TeacherContractFTE)

                    End If

                Next

                'Insert any new records.
                If NewModels.Count > 0 Then
                    ' Inserts are sent before deletes, and a failed insert returns before any
                    ' delete is sent.
                    Dim ParentReply = Await DataProxy.UpdateTeacherContractFTEListToSyncAsync(True, NewModels)
                    AllReply = ParentReply

                    If AllReply.Success = False Then
                        Return AllReply

                    End If
                End If

                'Delete any records needed to be deleted.
                If IDsToDelete.Count > 0 Then
                    Dim ParentReply = Await DataProxy.DeleteTeacherContractFTEListToSyncAsync(True, IDsToDelete)
                    AllReply = ParentReply

                    If AllReply.Success = False Then
                        Return AllReply

                    End If
                End If
            End If

            'Call the after update event code
            If AllReply.Success Then
                For Each Item In VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)))
                    Dim Reply = Await Item.AfterUpdateUserCodeAsync

                    If Reply.Success = False Then
                        AllReply = Reply
                        Return Reply

                    End If
                Next

                'Update the root views progress.
                If RootViewModel IsNot Nothing Then
                    ' Counts once per successful save of this collection, matching the single
                    ' stage added by IncrementUpdateStages.
                    RootViewModel.UpdateProgress += 1
                End If
            End If

            'Call the after update process event code
            If AllReply.Success Then
                For Each Item In VmList
                    Dim Reply = Await Item.AfterUpdateProcessUserCodeAsync
                    If Reply.Success = False Then
                        ' Before the failure is returned, the row that failed is given Modified =
                        ' False.
                        Item.Modified = False
                        AllReply = Reply
                        Return Reply

                    End If
                Next
            End If

            'Reset the ObjectState back from Modified/Deleted once saved
            'Remove any deleted records.
            For Each item In (From x In VmList.Where(Function(x) (x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))).ToList)
                ' The ToList above takes a snapshot, because VmList is changed inside the loop.
                ' Accepting the changes resets each saved row's state, and rows still marked
                ' Deleted are then removed from the collection.
                item.ItemModel.AcceptAllChanges()
                If item.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                    Me.VmList.Remove(item)
                End If
            Next
        End Using

        Return AllReply
    End Function

#End Region
    ''' <summary>
    ''' This collection has no lookups of its own, so the result is always True; callers store it in
    ''' LookupsLoaded.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' EditItemVisible depends on CurrentListViewModel, so it is re-raised whenever the selection
    ''' changes. The newly selected row re-raises its pay scale selections. In edit mode the row is
    ''' fully loaded before the base handler runs.
    ''' </summary>
    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As TeacherContractFTEViewModel) As Task(Of Boolean)

        RaisePropertyChanged("EditItemVisible")

        If Value IsNot Nothing Then
            Value.RaisePropertyChanged("SelectedPayScalePoint")
            Value.RaisePropertyChanged("SelectedPayScale")
        End If

        ToolbarCoordinator.RefreshToolbarOnce()

        'When the current record changes, Load the cache of linked record data.
        If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso Value IsNot Nothing Then
            Await Value.EnsureItemLoadedAsync()
        End If

        Return Await MyBase.CurrentListViewModelChangedAsync(Value)
    End Function

    ''' <summary>
    ''' Repeats the selection handler's edit-mode load when only the view mode changes. Being an
    ''' Async Sub, its caller does not wait for the load to finish.
    ''' </summary>
    Public Overrides Async Sub ViewModeChanged()
        RaisePropertyChanged("EditItemVisible")
        If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso MyBase.CurrentListViewModel IsNot Nothing Then
            Await CurrentListViewModel.EnsureItemLoadedAsync()
        End If
    End Sub

    ''' <summary>
    ''' Builds a single lookup row for the id and makes it the current item. On failure the proxy's
    ''' error context is copied into the reply, and ReplyObject stays unset.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of TeacherContractFTEViewModel))
        Dim ServerLookupReply As New ServerObjectReplyContext(Of TeacherContractFTEViewModel)

        Using DataProxy As New TeacherContractFTEProxy(UseMaster, False)
            'Call the receive method on the proxy to get the results.
            Dim ServerReply = Await DataProxy.TeacherContractFTELookupItemAsync(ID)

            If ServerReply.Success Then
                Dim NewLookupTeacherContractFTE As New TeacherContractFTEViewModel(Me, True, Nothing, New LKTeacherContractFTEViewModel With {.LKTeacherContractFTEModel = ServerReply.Model}, False)

                Await NewLookupTeacherContractFTE.InitialiseDataloadAsync()

                ServerLookupReply.ReplyObject = NewLookupTeacherContractFTE

                Await SetCurrentListItemAsync(NewLookupTeacherContractFTE)
            Else
                ServerLookupReply.SetError(ServerReply.ErrorContext, "")
            End If
        End Using


        Return ServerLookupReply
    End Function

#End Region

End Class
