' Manages the list of bank holiday view models. It loads them from the bank holiday data proxy as
' full records, lookup records or dependant records, and saves pending changes back through the
' same proxy. Each loader builds a BankHolidayViewModel with this collection as its owner and
' awaits its data load. Saving runs user-code hooks in a fixed order around the server update,
' then accepts changes and drops deleted items. Stage and progress counters on the root view model
' are shared with the wider update run.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models

Public Class BankHolidayViewModelCollection
     
    Inherits ListBaseViewModelCollection(Of BankHolidayViewModel)

#Region "Constructors"


    ''' <summary>
    ''' ComplexViewModel is always False for this collection. IsDependancyViewModel defaults to True
    ''' and later decides whether GetItemAsync loads lookups.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel as boolean = True) 'Navigation Constructor

        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ComplexViewModel = False
        InitialiseViewModel()
    End Sub

#End Region

#Region "Validation"

    ''' <summary>
    ''' A user-defined label for the key wins; otherwise the language string is used, with Bank
    ''' Holiday as its fallback text.
    ''' </summary>
    Public ReadOnly Property BankHoliday_ColLabel As String
        Get
            Dim ColLabel As String = ""
            If Not UserGetLabelDsc("BankHoliday", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("BankHoliday", "Bank Holiday")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property HolidayDate_ColLabel As String
        Get
            Dim ColLabel As String = ""
            If Not UserGetLabelDsc("HolidayDate", ColLabel) Then
                ColLabel = XperiosLanguage.GetLanguageString("HolidayDate", "Holiday Date")
            End If
            Return ColLabel
        End Get
    End Property
#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Adds at most one stage per call, however many items are pending, because the count is used
    ''' as a condition and any nonzero count is true. Example: three changed items still add 1.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            If vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count() Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub


#End Region

#Region "Load overrides"

    ''' <summary>
    ''' Merges records into the list by the BankHoliday key. A match gets the record as its
    ''' ItemModel, otherwise a new view model is built; either way its data load runs before its
    ''' linked tables. View models whose key is absent from ItemList stay in place.
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of BankHolidayModel)) as Task
        
        for each BankHolidayRecord In ItemList
            Dim CurrentVM = vmList.Where(Function(x) x.BankHoliday = BankHolidayRecord.BankHoliday).FirstOrDefault()
            If CurrentVM Is Nothing Then
                CurrentVM = new BankHolidayViewModel(Me, True, BankHolidayRecord, Nothing)
            Else
                CurrentVM.ItemModel = BankHolidayRecord
            End If
            Await CurrentVM.InitialiseDataloadAsync()
            Await CurrentVM.GetLinkedTablesAsync()
        next
        
    End Function

#End Region

    #Region "Update`"

    ''' <summary>
    ''' The first failing reply is returned at once, which also skips the accept-changes block, so
    ''' items keep their pending state.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.InsertUpdateDelete) As Task(Of ServerReplyContext)

        Dim ReplyContext = New ServerReplyContext
        Dim ModelProxy = New Xperios.DataProxy.BankHolidayProxy(UseMaster)

        Dim InsertUpdateModelList = New List(Of Xperios.Models.BankHolidayModel)
        Dim DeleteModelList = New List(Of Guid)

        For Each ViewModel As BankHolidayViewModel In VmList
            ReplyContext = Await ViewModel.BeforeUpdateProcessUserCodeAsync
            If Not ReplyContext.Success Then Return ReplyContext
        Next

        ' Only items needing a save for ObjectStateAction get this hook, unlike the process hook
        ' above, which runs on every item.
        For Each ViewModel As BankHolidayViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ReplyContext = Await ViewModel.BeforeUpdateUserCodeAsync
            If Not ReplyContext.Success Then Return ReplyContext
        Next

        'Main Begin Block
        Dim ModelList = vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(BankHolidayViewModel) BankHolidayViewModel.ItemModel).ToList()

        ' With nothing to save, the server calls, after-update hooks and progress increment are
        ' skipped, but the process hooks and accept block still run.
        If ModelList.Count() > 0 Then
            ReplyContext = Await ModelProxy.UpdateBankHolidayModelListAsync(ModelList)
            If Not ReplyContext.Success Then Return ReplyContext

            'Lookups Begin Block
            If ReplyContext.Success Then
                ' Each added or modified item's lookup model is reloaded by its key; a failed or
                ' empty lookup leaves the old one in place.
                For Each BankHolidayViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                    Dim LookupReplyContext = Await ModelProxy.BankHolidayLookupItemAsync(BankHolidayViewModel.BankHoliday)
                    If LookupReplyContext.Success AndAlso BankHolidayViewModel.LKBankHolidayViewModel IsNot Nothing AndAlso LookupReplyContext.Model IsNot Nothing Then
                        BankHolidayViewModel.LKBankHolidayViewModel.LKBankHolidayModel = LookupReplyContext.Model
                    End If
                Next
            Else
                Return ReplyContext
            End If
            'Lookups End Block

            'Main.ViewModelCollection Additional Insert Update Block
            'Sync VMs with additional updates
            For Each BankHolidayViewModel In vmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))

                ' Items still carry their pending state here because changes are accepted only at
                ' the end. Only items whose lookup view model allows ModifyProperties join the
                ' sync lists: added or modified ones as a new model holding just BankHoliday and
                ' HolidayDate, deleted ones as their key. Example: one added and one deleted item
                ' give one model and one Guid, so both sync calls below run.
                If BankHolidayViewModel.LKBankHolidayViewModel IsNot Nothing AndAlso BankHolidayViewModel.LKBankHolidayViewModel.ModifyProperties Then
                    If BankHolidayViewModel.ItemModel.IsAddedOrModified Then
                        Dim ModelSync = New BankHolidayModel()
                        ModelSync.BankHoliday = BankHolidayViewModel.BankHoliday
                        ModelSync.HolidayDate = BankHolidayViewModel.HolidayDate
                        InsertUpdateModelList.Add(ModelSync)
                    ElseIf BankHolidayViewModel.ItemModelBase.IsDeleted Then
                        DeleteModelList.Add(BankHolidayViewModel.BankHoliday)
                    End If
                End If
            Next

            If InsertUpdateModelList.Count > 0 Then
                ReplyContext = Await ModelProxy.UpdateBankHolidayListToSyncAsync(True, InsertUpdateModelList)
                If Not ReplyContext.Success Then Return ReplyContext
            End If

            If DeleteModelList.Count > 0 Then
                ReplyContext = Await ModelProxy.DeleteBankHolidayListToSyncAsync(True, DeleteModelList)
                If Not ReplyContext.Success Then Return ReplyContext
            End If

            'Main Block
            For Each ViewModel As BankHolidayViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ' After-update hooks run only on items the save marked as added, modified or
                ' deleted.
                ReplyContext = Await ViewModel.AfterUpdateUserCodeAsync
                If Not ReplyContext.Success Then Return ReplyContext
            Next


            'Post List Update Block
            If RootViewModel IsNot Nothing Then
                ' Counts one finished step on the root view model per save that had changes.
                RootViewModel.UpdateProgress += 1
            End If
        End If

        'Fix Update Progress
        For Each ViewModel As BankHolidayViewModel In VmList
            ' When a process hook fails, only that item's Modified flag is cleared; items after it
            ' get no hook call.
            ReplyContext = Await ViewModel.AfterUpdateProcessUserCodeAsync()
            If Not ReplyContext.Success Then
                ViewModel.Modified = False
                Return ReplyContext
            End If
        Next

        'Accept Changes Block
        For Each ViewModel As BankHolidayViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ' The loop walks a ToList snapshot because deleted items are removed from VmList
            ' inside it. An item still marked Deleted after AcceptAllChanges is dropped.
            ViewModel.ItemModel.AcceptAllChanges()
            If ViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                VmList.Remove(ViewModel)
            End If
        Next

        ' Returns the last reply produced; with an empty VmList that is the context created at the
        ' start.
        Return ReplyContext
    End Function


#End Region

#Region "Lookups"

    ''' <summary>
    ''' There are no lookups to load, so success is reported at once.
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        Return Await Task.FromResult(True)
    End Function

    ''' <summary>
    ''' Builds a view model holding only the lookup record, with no ItemModel, and makes it current.
    ''' On a failed lookup the error context is copied and nothing is set current.
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As System.Guid) As Task(Of ServerObjectReplyContext(Of BankHolidayViewModel))
        Dim ReturnReplyContext = New ServerObjectReplyContext(Of BankHolidayViewModel)
        Using ModelProxy = new Xperios.DataProxy.BankHolidayProxy(UseMaster)
            Dim LookupReplyContext = Await ModelProxy.BankHolidayLookupItemAsync(ID)
            If Not LookupReplyContext.Success Then
                ReturnReplyContext.SetError(LookupReplyContext.ErrorContext, "")
                Return ReturnReplyContext
            End If
            Dim NewViewModel As new BankHolidayViewModel(Me, True, Nothing, new LKBankHolidayViewModel with {.LKBankHolidayModel = LookupReplyContext.Model})
            Await NewViewModel.InitialiseDataloadAsync()
            ReturnReplyContext.ReplyObject = NewViewModel
            Await SetCurrentListItemAsync(NewViewModel)
        End Using
        Return ReturnReplyContext
    End Function

    ''' <summary>
    ''' ClearList empties VmList before the server call, so a failed lookup leaves it empty and
    ''' skips RefreshCollectionList. On success each lookup model gets a view model, and the list
    ''' refreshes without moving the current record.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList = True Then
            VmList.Clear()
        End If
        Using ModelProxy = new Xperios.DataProxy.BankHolidayProxy(UseMaster)
            Dim LookupReplyContext = Await ModelProxy.BankHolidayLookupAsync(Predicate)
            If Not LookupReplyContext.Success Then
                Return LookupReplyContext.ToServerReplyContext
            Else
                For Each Model In LookupReplyContext.ModelList
                    Await New BankHolidayViewModel(Me, True, Nothing, new LKBankHolidayViewModel with {.LKBankHolidayModel = Model}).InitialiseDataloadAsync()
                Next
            End If
        End Using
        RefreshCollectionList(SetCurrentRecordEnum.NoChange)
        Return New ServerReplyContext
    End Function

#End Region

#Region "Load"

    ''' <summary>
    ''' VmList is cleared only when the server returns a model; a failed or empty reply leaves it
    ''' untouched and is still returned.
    ''' </summary>
    Public Async Function GetItemAsync(ID As System.Guid) As Task(Of ServerReplyContext)
        Dim ModelReplyContext As ServerModelReplyContext(Of Xperios.Models.BankHolidayModel)
        Dim ModelProxy = New Xperios.DataProxy.BankHolidayProxy(UseMaster)
        ModelReplyContext = Await ModelProxy.GetBankHolidayModelAsync(ID)
        If ModelReplyContext.Success AndAlso ModelReplyContext.Model IsNot Nothing Then
            VmList.Clear()
            Await (New BankHolidayViewModel(Me, True, ModelReplyContext.Model)).InitialiseDataloadAsync()
            If Not IsDependancyViewModel Then
                LookupsLoaded = Await LoadLookupsAsync()
            End If
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
        Return ModelReplyContext
    End Function

    ''' <summary>
    ''' Offset = 0 sets ClearList: Offset 0 replaces the list, while Offset 50 with the same Take
    ''' appends the next page.
    ''' </summary>
    Public Async Function GetListAsync(Offset As Int32, Take As Int32) As Task(Of ServerReplyContext)
        Dim ModelReplyContext As ServerModelListReplyContext(Of Xperios.Models.BankHolidayModel)
        Using ModelProxy = new Xperios.DataProxy.BankHolidayProxy(UseMaster)
            ModelReplyContext = Await ModelProxy.GetBankHolidayModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            Await LoadListAsync(ModelReplyContext, Offset = 0)
            Return ModelReplyContext.ToServerReplyContext
        End Using
    End Function

    ''' <summary>
    ''' A failed reply changes nothing and raises no notifications; on success both lists are
    ''' announced once, after every item loads.
    ''' </summary>
    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of Xperios.Models.BankHolidayModel), Optional ClearList As Boolean = True) As Task
        If ServerReply.Success Then
            If ClearList Then
                VmList.Clear()
            End If
            For Each ModelRecord As BankHolidayModel In ServerReply.ModelList

                Await CType(New BankHolidayViewModel(Me, True, ModelRecord), ListItemBaseViewModel).InitialiseDataloadAsync

            Next
            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")
        End If
    End Function

#End Region
End Class
