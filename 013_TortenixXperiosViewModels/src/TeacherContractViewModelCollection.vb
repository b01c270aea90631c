' Manages a list of teacher-contract view models: it loads them through a teacher-contract data
' proxy in several ways, supplies localised column labels and lookup lists, and writes changes
' back. The lookup lists for academic years, terms, pay scales and teaching contracts are held in
' this class only when it is not a dependency view model. Otherwise every lookup getter reads the
' parent view model's property of the same name. UpdateListAsync runs a fixed pipeline: pre-update
' hooks, a batch update, a lookup refresh, sync updates and deletes, post-update hooks, then
' accepting changes and dropping deleted items. OKToSaveAsync allows at most one primary contract
' before the base save check runs.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataEnums

Public Class TeacherContractViewModelCollection
    Inherits ListBaseViewModelCollection(Of TeacherContractViewModel)

#Region "Constructors"
    ''' <summary>
    ''' The root, parent and dependency flag are set before InitialiseViewModel so that
    ''' initialisation sees them. IsDependancyViewModel defaults to True, so the lookup properties
    ''' read from the parent unless a caller passes False.
    ''' </summary>
    Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ComplexViewModel = False
        InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' Each _ColLabel property asks UserGetLabelDsc for a user-defined label by key. Only when that
    ''' returns False does it fall back to the language string, whose second argument is the default
    ''' text. For example, with no user label for "Archive", the result is the language entry for
    ''' "Archive", or "Archive" if that entry is absent.
    ''' </summary>
    Public ReadOnly Property Archive_ColLabel() As String
        Get
            Dim ColLabel = ""
            If UserGetLabelDsc("Archive", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("Archive", "Archive")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property PrimaryContract_ColLabel() As String
        Get
            Dim ColLabel = ""
            If UserGetLabelDsc("PrimaryContract", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("PrimaryContract", "Primary Contract")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property TeacherContract_ColLabel() As String
        Get
            Dim ColLabel = ""
            If UserGetLabelDsc("TeacherContract", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property TeacherID_ColLabel() As String
        Get
            Dim ColLabel = ""
            If UserGetLabelDsc("TeacherID", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("TeacherID", "Teacher ID")
            End If
            Return ColLabel
        End Get
    End Property
    Public ReadOnly Property TeachingContract_ColLabel() As String
        Get
            Dim ColLabel = ""
            If UserGetLabelDsc("TeachingContract", ColLabel) = False Then
                ColLabel = XperiosLanguage.GetLanguageString("TeachingContract", "Teaching Contract")
            End If
            Return ColLabel
        End Get
    End Property

    ''' <summary>
    ''' Shadows the base member. It adds exactly one update stage to the root when at least one
    ''' item's model is added, modified or deleted, however many such items there are. Items with no
    ''' ItemModelBase are ignored, and nothing happens without a root.
    ''' </summary>
    Public Shadows Sub IncrementUpdateStages()
        If RootViewModel IsNot Nothing Then
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count Then
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

    ''' <summary>
    ''' This backing field is read only in standalone mode. The setter always writes it, but in
    ''' dependency mode the getter returns the parent's list instead, so a value set here is not
    ''' seen.
    ''' </summary>
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
            Return m_AcademicYearLK
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            m_AcademicYearLK = value
        End Set
    End Property
    ''' <summary>
    ''' In dependency mode the parent's AvailableAcademicYearLK is returned as is. Standalone, the
    ''' full AcademicYearLK list is passed through FilterLookup under the key "AcademicYear". The
    ''' three Available properties below follow the same pattern with their own keys.
    ''' </summary>
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")

            Return FilterLookup("AcademicYear", AcademicYearLK)
        End Get
    End Property

    Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKAcademicYearTermViewModel))("AcademicYearTermLK")
            Return m_AcademicYearTermLK
        End Get
        Set(value As List(Of LKAcademicYearTermViewModel))
            m_AcademicYearTermLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKAcademicYearTermViewModel))("AvailableAcademicYearTermLK")

            Return FilterLookup("AcademicYearTerm", AcademicYearTermLK)
        End Get
    End Property

    Private m_PayScaleLK As List(Of LKPayScaleViewModel)
    Public Property PayScaleLK As List(Of LKPayScaleViewModel)
        Get
            If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKPayScaleViewModel))("PayScaleLK")
            Return m_PayScaleLK
        End Get
        Set(value As List(Of LKPayScaleViewModel))
            m_PayScaleLK = value
        End Set
    End Property
    Public ReadOnly Property AvailablePayScaleLK As List(Of LKPayScaleViewModel)
        Get
            If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKPayScaleViewModel))("AvailablePayScaleLK")

            Return FilterLookup("PayScale", PayScaleLK)
        End Get
    End Property

    Private m_TeachingContractLK As List(Of LKTeachingContractViewModel)
    Public Property TeachingContractLK As List(Of LKTeachingContractViewModel)
        Get
            If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKTeachingContractViewModel))("TeachingContractLK")
            Return m_TeachingContractLK
        End Get
        Set(value As List(Of LKTeachingContractViewModel))
            m_TeachingContractLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableTeachingContractLK As List(Of LKTeachingContractViewModel)
        Get
            If IsDependancyViewModel Then Return ParentViewModel.GetValue(Of List(Of LKTeachingContractViewModel))("AvailableTeachingContractLK")

            Return FilterLookup("TeachingContract", TeachingContractLK)
        End Get
    End Property

    ''' <summary>
    ''' Unlike the column labels, this tooltip skips the user-label check and comes straight from
    ''' the language string with its default.
    ''' </summary>
    Public ReadOnly Property TeacherContractSelect_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("TeacherContractSelect_ToolTip", "Select Teacher Contract")
        End Get
    End Property

    ''' <summary>
    ''' ParentViewModel is converted implicitly to TeacherViewModel, so a parent of any other type
    ''' fails at run time when this property is read.
    ''' </summary>
    Public ReadOnly Property TeacherViewModel As TeacherViewModel
        Get
            Return ParentViewModel
        End Get
    End Property

#End Region


#Region "Overrides Functions"
    ''' <summary>
    ''' Pushes the collection's ViewMode down to the current item and to its pay-scale and FTE child
    ''' collections. It raises change notifications for the visibility flags, which views reading
    ''' them need in order to re-evaluate after a mode switch. The base handler runs last.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        If CurrentListViewModel IsNot Nothing Then
            CurrentListViewModel.ViewMode = ViewMode
            CurrentListViewModel.RaisePropertyChanged(NameOf(CurrentListViewModel.PayScaleVisible))
            CurrentListViewModel.RaisePropertyChanged(NameOf(CurrentListViewModel.FTEVisible))
            CurrentListViewModel.RaisePropertyChanged(NameOf(CurrentListViewModel.EditModeVisible))
            If CurrentListViewModel.TeacherPayScaleViewModelCollection IsNot Nothing Then CurrentListViewModel.TeacherPayScaleViewModelCollection.ViewMode = ViewMode
            If CurrentListViewModel.TeacherContractFTEViewModelCollection IsNot Nothing Then CurrentListViewModel.TeacherContractFTEViewModelCollection.ViewMode = ViewMode
        End If
        MyBase.ViewModeChanged()
    End Sub
#End Region


    ' Retrieve a single item from the datamapper and it to the Collection
    Public Shadows Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of TeacherContractViewModel))
        ' On a failed lookup the error is copied and returned with no ReplyObject. On success the
        ' view model is built from the lookup model alone (no item model), initialised, returned
        ' and made the current list item.
        Dim DbReturn As New ServerObjectReplyContext(Of TeacherContractViewModel)()
        Using Dbconnection As New DataProxy.TeacherContractProxy(UseMaster)
            Dim Dbreply = Await Dbconnection.TeacherContractLookupItemAsync(ID)
            If Dbreply.Success = False Then
                DbReturn.SetError(Dbreply.ErrorContext)
                Return DbReturn
            End If
            Dim NewVM = New TeacherContractViewModel(Me, True, Nothing, New LKTeacherContractViewModel With {.LKTeacherContractModel = Dbreply.Model})
            Dim ServerReply = Await NewVM.InitialiseDataloadAsync()
            DbReturn.ReplyObject = NewVM
            Await SetCurrentListItemAsync(NewVM)
        End Using
        Return DbReturn
    End Function

    ''' <summary>
    ''' With ClearList True the list is emptied before the fetch, so a failed fetch leaves it empty.
    ''' Each lookup row is wrapped in a view model built only from its lookup model.
    ''' RefreshCollectionList runs with DoNotSet, so the current record is not moved.
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()
        Using Dbconnection As New DataProxy.TeacherContractProxy(UseMaster)
            Dim Dbreply = Await Dbconnection.TeacherContractLookupAsync(Predicate)
            If Dbreply.Success = False Then Return Dbreply.ToServerReplyContext
            For Each item In Dbreply.ModelList
                Dim NewItem = New TeacherContractViewModel(Me, True, Nothing, New LKTeacherContractViewModel() With {.LKTeacherContractModel = item})
                Await NewItem.InitialiseDataloadAsync()
            Next
        End Using
        RefreshCollectionList(SetCurrentRecordEnum.DoNotSet)
        Return New ServerReplyContext()
    End Function

    Public Async Function GetLookupByTeacherIDAsync(TeacherID As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()
        Using Dbconnection As New DataProxy.TeacherContractProxy(UseMaster)
            Dim Dbreply = Await Dbconnection.TeacherContractLookupByTeacherIDAsync(TeacherID)
            If Dbreply.Success = False Then Return Dbreply.ToServerReplyContext
            For Each item In Dbreply.ModelList
                ' When appending (ClearList False), rows whose TeacherContract key is already in
                ' VmList are skipped, so repeated calls do not duplicate entries. After a clear
                ' the check is skipped because nothing can match.
                If ClearList = False AndAlso VmList.Any(Function(x) x.TeacherContract = item.TeacherContract) Then Continue For
                Dim NewItem = New TeacherContractViewModel(Me, True, Nothing, New LKTeacherContractViewModel() With {.LKTeacherContractModel = item})
                Await NewItem.InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext()
    End Function

    Public Async Function GetLookupByTeachingContractAsync(TeachingContract As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)
        If ClearList Then VmList.Clear()
        Using Dbconnection As New DataProxy.TeacherContractProxy(UseMaster)
            Dim Dbreply = Await Dbconnection.TeacherContractLookupByTeachingContractAsync(TeachingContract)
            If Dbreply.Success = False Then Return Dbreply.ToServerReplyContext
            For Each item In Dbreply.ModelList
                ' Same de-duplication by TeacherContract key as GetLookupByTeacherIDAsync, keyed
                ' here on the teaching contract query.
                If ClearList = False AndAlso VmList.Any(Function(x) x.TeacherContract = item.TeacherContract) Then Continue For
                Dim NewItem = New TeacherContractViewModel(Me, True, Nothing, New LKTeacherContractViewModel() With {.LKTeacherContractModel = item})
                Await NewItem.InitialiseDataloadAsync()
            Next
        End Using
        Return New ServerReplyContext()
    End Function

    ' Retrieve a single item from the datamapper and it to the Collection
    Public Async Function GetItemAsync(ID As Guid, TeacherContractDependantsFlag As TeacherContractDependantEnum) As Task(Of ServerReplyContext)
        ' A failed reply or an empty model is returned before VmList.Clear, so the existing items
        ' stay in place when nothing is found.
        Dim DbReply = Await New DataProxy.TeacherContractProxy(UseMaster).GetTeacherContractModelAsync(ID, TeacherContractDependantsFlag)
        If DbReply.Success = False Then Return DbReply
        If DbReply.Model Is Nothing Then Return DbReply

        VmList.Clear()
        Dim NewVM = New TeacherContractViewModel(Me, True, DbReply.Model)
        Await NewVM.InitialiseDataloadAsync()
        ' The dependants flag is tested bitwise, and each set bit loads one child collection from
        ' the models returned with the item. For example, PayScales Or FTEs fills the pay-scale
        ' and FTE collections and leaves agreements unloaded.
        If TeacherContractDependantsFlag And TeacherContractDependantEnum.PayScales Then
            Await NewVM.TeacherPayScaleViewModelCollection.LoadDependantListAsync(DbReply.Model.TeacherPayScaleModels)
        End If
        If TeacherContractDependantsFlag And TeacherContractDependantEnum.FTEs Then
            Await NewVM.TeacherContractFTEViewModelCollection.LoadDependantListAsync(DbReply.Model.TeacherContractFTEModels)
        End If
        If TeacherContractDependantsFlag And TeacherContractDependantEnum.Agreements Then
            Await NewVM.TeacherContractAgreementViewModelCollection.LoadDependantListAsync(DbReply.Model.TeacherContractAgreementModels)
        End If

        ' Lookups are fetched here only for a standalone collection; LoadLookupsAsync itself
        ' returns at once if they are already loaded.
        If IsDependancyViewModel = False Then LookupsLoaded = Await LoadLookupsAsync()

        RaisePropertyChanged(NameOf(VmList))
        RaisePropertyChanged(NameOf(VmFilteredList))

        Return DbReply
    End Function

    Public Shadows Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)
        Using Dbconnection As New DataProxy.TeacherContractProxy(UseMaster)
            ' Paging: Offset 0 makes LoadListAsync clear the list, so the first page replaces the
            ' contents and later pages append. For example, (0, 50) replaces and then (50, 50)
            ' adds the next fifty. Whether archived rows are included follows the global
            ' IncludeArchive setting.
            Dim DbReply = Await Dbconnection.GetTeacherContractModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            Await LoadListAsync(DbReply, (Offset = 0))
            Return DbReply.ToServerReplyContext()
        End Using
    End Function

    Public Async Function GetItemsByTeacherIDAsync(TeacherID As Guid, Optional IncludeTeacherContractDependantsMask As Integer = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherContractModel))
        ' ClearList defaults to False here, so repeated calls append. LoadListAsync does not check
        ' appended rows against existing TeacherContract keys.
        Dim DbReply = Await New DataProxy.TeacherContractProxy(UseMaster).GetTeacherContractModelListByTeacherIDAsync(TeacherID, IncludeTeacherContractDependantsMask)
        Await LoadListAsync(DbReply, ClearList)
        If IsDependancyViewModel = False Then LookupsLoaded = Await LoadLookupsAsync()
        Return DbReply
    End Function

    Private Shadows Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TeacherContractModel), Optional ClearList As Boolean = True) As Task
        ' A failed reply returns before any clearing, so the current items are kept and no change
        ' notifications are raised.
        If ServerReply.Success = False Then Return
        If ClearList Then VmList.Clear()
        For Each item As TeacherContractModel In ServerReply.ModelList
            Dim NewVM = New TeacherContractViewModel(Me, True, item)
            Await NewVM.InitialiseDataloadAsync
        Next
        RaisePropertyChanged(NameOf(VmList))
        RaisePropertyChanged(NameOf(VmFilteredList))
    End Function

    Public Async Function GetItemsByTeachingContractAsync(TeachingContract As Guid, Optional IncludeTeacherContractDependantsMask As Integer = 0, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherContractModel))
        ' Same as GetItemsByTeacherIDAsync, but filtered by teaching contract and with the same
        ' append default.
        Dim DbReply = Await New DataProxy.TeacherContractProxy(UseMaster).GetTeacherContractModelListByTeachingContractAsync(TeachingContract, IncludeTeacherContractDependantsMask)
        Await LoadListAsync(DbReply, ClearList)
        If IsDependancyViewModel = False Then LookupsLoaded = Await LoadLookupsAsync()
        Return DbReply
    End Function


    ' Load Dependant list into the collection
    Public Shadows Async Function LoadDependantListAsync(ItemList As List(Of TeacherContractModel)) As Task
        For Each item As TeacherContractModel In ItemList
            ' Items are matched on the TeacherContract key. A match has its model replaced, and a
            ' miss gets a new view model. Either way it is re-initialised and its linked tables
            ' reloaded. Existing items absent from ItemList are left untouched, and a Nothing
            ' ItemList throws when enumerated.
            Dim NewVM = VmList.Where(Function(x) x.TeacherContract = item.TeacherContract).FirstOrDefault
            If NewVM Is Nothing Then
                NewVM = New TeacherContractViewModel(Me, True, item)
            Else
                NewVM.ItemModel = item
            End If
            Await NewVM.InitialiseDataloadAsync()
            Await NewVM.GetLinkedTablesAsync()
        Next
    End Function

    ' Commit Changes to Database
    Public Shadows Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.AllChanges) As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext()
        Dim DBConnection As New DataProxy.TeacherContractProxy(UseMaster)
        Dim UpdateToSync = New List(Of TeacherContractModel)
        Dim DeleteToSync = New List(Of Guid)
        'Run Children Before Update Code
        For Each VM In VmList
            ServerReply = Await VM.BeforeUpdateProcessUserCodeAsync()
            If ServerReply.Success = False Then Return ServerReply
        Next
        ' Item-level hooks run only for items needing an update under ObjectStateAction. They run
        ' before UpdateList is built, so changes they make to a model are included in the batch.
        For Each VM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ServerReply = Await VM.BeforeUpdateUserCodeAsync()
            If ServerReply.Success = False Then Return ServerReply
        Next

        Dim UpdateList = VmList.Where(Function(TeacherContractViewModel) TeacherContractViewModel.ItemModelBase IsNot Nothing AndAlso TeacherContractViewModel.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(TeacherContractViewModel) TeacherContractViewModel.ItemModel).ToList
        ' With nothing to update, the whole write and sync block is skipped and the root's
        ' progress is not advanced. The after-process hooks still run.
        If UpdateList.Count > 0 Then
            ServerReply = Await DBConnection.UpdateTeacherContractModelListAsync(UpdateList)
            If ServerReply.Success = False Then Return ServerReply

            If ServerReply.Success Then
                ' After the batch write, the lookup row of each added or modified item is re-read,
                ' so its displayed lookup data matches the server. A failed or empty read keeps
                ' the old lookup model.
                For Each VM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                    Dim lkReply = Await DBConnection.TeacherContractLookupItemAsync(VM.TeacherContract)
                    If lkReply.Success AndAlso VM.LKTeacherContractViewModel IsNot Nothing AndAlso lkReply.Model IsNot Nothing Then VM.LKTeacherContractViewModel.LKTeacherContractModel = lkReply.Model
                Next
            Else
                Return ServerReply
            End If
            'Update updateable lists
            For Each VM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                ' Sync writes apply only to items whose lookup view model has ModifyProperties. An
                ' added or modified item is sent as a new model carrying just the five key fields,
                ' and a deleted item is sent by its TeacherContract key.
                If VM.LKTeacherContractViewModel IsNot Nothing AndAlso VM.LKTeacherContractViewModel.ModifyProperties Then
                    'Do Update to Sync
                    If VM.ItemModel.IsAddedOrModified Then
                        Dim SyncModel = New TeacherContractModel()
                        SyncModel.TeacherContract = VM.TeacherContract
                        SyncModel.TeacherID = VM.TeacherID
                        SyncModel.TeachingContract = VM.TeachingContract
                        SyncModel.PrimaryContract = VM.PrimaryContract
                        SyncModel.Archive = VM.Archive
                        UpdateToSync.Add(SyncModel)
                    ElseIf VM.ItemModelBase.IsDeleted Then
                        DeleteToSync.Add(VM.TeacherContract)
                    End If
                End If
            Next
            ' Sync updates go before sync deletes. A failure in either returns at once, skipping
            ' the after-update hooks and AcceptAllChanges, so the models keep their pending state
            ' for a retry.
            If UpdateToSync.Count > 0 Then
                ServerReply = Await DBConnection.UpdateTeacherContractListToSyncAsync(True, UpdateToSync)
                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            End If
            If DeleteToSync.Count > 0 Then
                ServerReply = Await DBConnection.DeleteTeacherContractListToSyncAsync(True, DeleteToSync)
                If ServerReply.Success = False Then
                    Return ServerReply
                End If
            End If

            'Run Children After update Code
            For Each VM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                ' After-update hooks use WasAddedOrModifiedOrDeleted, which picks out items whose
                ' change was just committed.
                ServerReply = Await VM.AfterUpdateUserCodeAsync()
                If ServerReply.Success = False Then Return ServerReply
            Next
            ' Progress advances once per successful write pass, not once per item.
            If RootViewModel IsNot Nothing Then RootViewModel.UpdateProgress += 1
        End If
        For Each VM In VmList
            ServerReply = Await VM.AfterUpdateProcessUserCodeAsync()
            ' If an after-process hook fails, that item's Modified flag is cleared before the
            ' failure is returned. Items later in the list then get neither their hooks nor
            ' AcceptAllChanges.
            If ServerReply.Success = False Then
                VM.Modified = False
                Return ServerReply
            End If
        Next
        ' ToList takes a snapshot so that removing items from VmList inside the loop does not
        ' alter the sequence being enumerated.
        For Each VM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            'Accepts Changes
            VM.ItemModel.AcceptAllChanges()
            ' Only models whose state becomes DeleteSuccessful after AcceptAllChanges are dropped
            ' from the list. Added and modified items stay, with their changes accepted.
            If VM.ItemModel.ObjectState = ObjectStateEnum.DeleteSuccessful Then
                VmList.Remove(VM)
            End If
        Next

        ' The reply from the last step that ran is returned, which is normally the last
        ' after-process hook or the initial empty reply.
        Return ServerReply
    End Function

    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)
        ' LookupsLoaded guards against repeat fetches. In dependency mode nothing is fetched but
        ' the flag is still set, because the getters read from the parent.
        If LookupsLoaded Then Return True

        If IsDependancyViewModel = False Then
            Dim AcademicYearReply = Await New DataProxy.AcademicYearProxy(UseMaster).AcademicYearLookupAsync()
            Dim AcademicYearList As New List(Of LKAcademicYearViewModel)
            ' A failed lookup fetch yields an empty list rather than Nothing, so FilterLookup and
            ' the bindings always receive a list. The method returns True even when every fetch
            ' fails. The same pattern repeats for each lookup below.
            If AcademicYearReply.Success Then
                For Each item In AcademicYearReply.ModelList
                    AcademicYearList.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = item})
                Next
                AcademicYearLK = AcademicYearList
            Else
                AcademicYearLK = New List(Of LKAcademicYearViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableAcademicYearLK))
            Dim AcademicYearTermReply = Await New DataProxy.AcademicYearTermProxy(UseMaster).AcademicYearTermLookupAsync
            Dim AcademicYearTermList As New List(Of LKAcademicYearTermViewModel)
            If AcademicYearTermReply.Success Then
                For Each item In AcademicYearTermReply.ModelList
                    AcademicYearTermList.Add(New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = item})
                Next
                AcademicYearTermLK = AcademicYearTermList
            Else
                AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableAcademicYearTermLK))
            Dim PayScaleReply = Await New DataProxy.PayScaleProxy(UseMaster).PayScaleLookupAsync
            Dim PayScaleList As New List(Of LKPayScaleViewModel)
            If PayScaleReply.Success Then
                For Each item In PayScaleReply.ModelList
                    PayScaleList.Add(New LKPayScaleViewModel With {.LKPayScaleModel = item})
                Next
                PayScaleLK = PayScaleList
            Else
                PayScaleLK = New List(Of LKPayScaleViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailablePayScaleLK))
            Dim TeachingContractReply = Await New DataProxy.TeachingContractProxy(UseMaster).TeachingContractLookupAsync
            Dim TeachingContractList As New List(Of LKTeachingContractViewModel)
            If TeachingContractReply.Success Then
                For Each item In TeachingContractReply.ModelList
                    TeachingContractList.Add(New LKTeachingContractViewModel With {.LKTeachingContractModel = item})
                Next
                TeachingContractLK = TeachingContractList
            Else
                TeachingContractLK = New List(Of LKTeachingContractViewModel)
            End If
            RaisePropertyChanged(NameOf(AvailableTeachingContractLK))
            ' TeachingContract_DisplayName is refreshed by name once the teaching contract list it
            ' depends on has been replaced.
            RaisePropertyChanged("TeachingContract_DisplayName")
        End If
        LookupsLoaded = True
        Return True
    End Function

    Public Overrides Async Function CurrentListViewModelChangedAsync(Value As TeacherContractViewModel) As Task(Of Boolean)
        ' When a new item becomes current, its pay scales, FTEs and agreements are loaded in that
        ' order. Its teaching contract is loaded only while the parent teacher shows tab 0 with
        ' dashboard index 1, using the root's academic year. The root is cast with DirectCast,
        ' which throws if it is not a ContactViewModel.
        If Value IsNot Nothing Then
            Await Value.LoadPayScalesAsync()
            Await Value.LoadContractFTEAsync()
            Await Value.LoadContractAgreementsAsync()
            If TeacherViewModel.SelectedTabIndex = 0 AndAlso TeacherViewModel.TabDashboardIndex = 1 Then
                Await CurrentListViewModel.LoadTeachingContract(DirectCast(RootViewModel, ContactViewModel).ActivityPlanViewModelCollection.LKAcademicYearViewModel)
            End If
        End If
        ' The toolbar is refreshed even when the selection is cleared to Nothing.
        ToolbarCoordinator.RefreshToolbarOnce()

        Return Await MyBase.CurrentListViewModelChangedAsync(Value)
    End Function
    Public Overrides Async Function OKToSaveAsync() As Task(Of ServerReplyContext)
        Dim ServerReply As New ServerReplyContext
        ' Only VmFilteredList is checked, so hidden items do not count. For example, three visible
        ' contracts with two marked primary produce an error, and the base check is not reached.
        If VmFilteredList.Where(Function(x) x.PrimaryContract).Count > 1 Then
            'More than one Primary contract selected, notifiy the user
            ServerReply.SetError("Save Teacher Contract", "You can only specify one Primary Teacher Contract")
            Return ServerReply
        End If
        ' If visible items exist but none is primary, the first visible one is made primary before
        ' the base check. An empty filtered list passes both rules unchanged.
        If VmFilteredList.Count > 0 AndAlso VmFilteredList.Where(Function(x) x.PrimaryContract).Count = 0 Then
            'No contract specified as primary so define the first one
            VmFilteredList(0).PrimaryContract = True
        End If
        Return Await MyBase.OKToSaveAsync
    End Function

End Class
