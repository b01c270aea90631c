Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Colors
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

''' <summary>
''' The Root ViewModel is either the ViewModel that is showing the list, or the viewmodel that is
''' showing allowing the user to edit this particular contract type record.
''' </summary>
Public Class TeacherContractAgreementViewModelCollection
    Inherits ListBaseViewModelCollection(Of TeacherContractAgreementViewModel)

#Region "Construction and Destruction"

    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)

        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        'this viewmodel populates its own list?
        ComplexViewModel = False

        ' This is called only after the root, parent and dependency flag have been assigned.
        InitialiseViewModel()

    End Sub

#End Region

#Region " Column Header labels "

    Public ReadOnly Property AcademicYear_ColLabel As String
        Get
            Dim Dsc As String = ""
            ' A user-defined label takes precedence. Otherwise the language string is used, with
            ' the English text as its default.
            If UserGetLabelDsc("AcademicYear", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("AcademicYear", "Academic Year")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_ColLabel As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("AcademicYearTerm", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("AcademicYearTerm", "Academic Year Term")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property AgreementDate_ColLabel As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("AgreementDate", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("AgreementDate", "Agreement Date")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property TeacherContract_ColLabel As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherContract", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("TeacherContract", "Teacher Contract")
            End If
            Return Dsc
        End Get
    End Property

    Public ReadOnly Property TeacherContractAgreement_ColLabel As String
        Get
            Dim Dsc As String = ""
            If UserGetLabelDsc("TeacherContractAgreement", Dsc) = False Then
                Dsc = XperiosLanguage.GetLanguageString("TeacherContractAgreement", "Teacher Contract Agreement")
            End If
            Return Dsc
        End Get
    End Property

#End Region

#Region "Dependent Update Progress Bar"

    ''' <summary>
    ''' Increment the update stage by 1 if the VMList contains new, edited or deleted records, and processes must be carried out
    ''' </summary>
    Public Sub IncrementUpdateStages()

        If RootViewModel IsNot Nothing Then
            ' This adds one stage per collection, however many records changed. It pairs with the
            ' single UpdateProgress increment in UpdateListAsync.
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                RootViewModel.UpdateStages += 1
            End If
        End If

    End Sub

#End Region

#Region " Class Specific list accessors "

    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            ' A dependency view model reads the lookup from its parent by property name, so the
            ' string must match the parent's property. The setter only writes the local field,
            ' which this getter ignores while IsDependancyViewModel is True.
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
            Else
                Return m_AcademicYearLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            m_AcademicYearLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
            Else
                'return all items
                Return FilterLookup(Of LKAcademicYearViewModel)("AcademicYear", AcademicYearLK)
            End If
        End Get
    End Property

    Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearTermViewModel))("AcademicYearTermLK")
            Else
                Return m_AcademicYearTermLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearTermViewModel))
            m_AcademicYearTermLK = value
        End Set
    End Property
    Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearTermViewModel))("AvailableAcademicYearTermLK")
            Else
                'return all items
                Return FilterLookup(Of LKAcademicYearTermViewModel)("AcademicYearTerm", AcademicYearTermLK)
            End If
        End Get
    End Property

#End Region

#Region "Filtered List"

    ''' <summary>
    ''' Return a filtered list
    ''' </summary>
    Public Overrides Function GetFilteredList() As IEnumerable(Of TeacherContractAgreementViewModel)

        ' This returns Nothing rather than an empty sequence, so callers must check for it.
        If VmList Is Nothing Then Return Nothing

        ' Deleted items stay in VmList until a save removes them, so they are hidden here. OrderBy
        ' sorts by AgreementDate, earliest first, and keeps list order for equal dates. The query
        ' is lazy, so it reads VmList again on each enumeration.
        Return VmList.Where(Function(x) x IsNot Nothing AndAlso x.ObjectState <> DataEnums.ObjectStateEnum.Deleted).OrderBy(Function(x) x.AgreementDate)


    End Function

#End Region

#Region "GetRecord -GetLookupListAsync, GetLookupItemAsync, GetItemAsync, [GetListAsync]"

    ''' <summary>
    ''' Load a single item for the list, and add it to the list if not already loaded. 
    ''' Should also populate the navigation properties for the item
    ''' </summary>
    Public Async Function GetLookupItemAsync(ID As Guid) As Task(Of ServerObjectReplyContext(Of TeacherContractAgreementViewModel))

        Dim Result As New ServerObjectReplyContext(Of TeacherContractAgreementViewModel)

        'create database proxy
        Using DBProxy As New TeacherContractAgreementProxy(UseMaster, False)

            'call load method
            Dim RC As ServerLKModelReplyContext(Of LKTeacherContractAgreementModel) = Await DBProxy.TeacherContractAgreementLookupItemAsync(ID)
            ' On failure the reply carries the server error and no item is set as current.
            If RC.Success = False Then
                Result.SetError(RC.ErrorContext, "")
                Return Result
            End If

            '**
            'add rec to list
            '**
            Dim ContractTypeVM = New TeacherContractAgreementViewModel(Me, True, Nothing, New LKTeacherContractAgreementViewModel With {.LKTeacherContractAgreementModel = RC.Model}, False)
            Await ContractTypeVM.InitialiseDataloadAsync

            Result.ReplyObject = ContractTypeVM

            'set this as the current record
            Await SetCurrentListItemAsync(ContractTypeVM)

        End Using

        Return Result

    End Function

    ''' <summary>
    ''' Get a list of all the available entitys in the database, and create entries on the client system
    ''' </summary>
    Public Async Function GetLookupListAsync(Optional Predicate As String = "", Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        'clear current list
        If ClearList Then
            ' The list is cleared before the server call, so a failed call leaves it empty.
            VmList.Clear()
        End If

        'get all entity records
        Using DBProxy As New TeacherContractAgreementProxy(UseMaster, False)

            Dim ServerReply As ServerLKModelListReplyContext(Of LKTeacherContractAgreementModel) = Await DBProxy.TeacherContractAgreementLookupAsync(Predicate)
            ' An early return here skips the RefreshCollectionList call below.
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext

            'add all to list
            For Each item As LKTeacherContractAgreementModel In ServerReply.ModelList
                Await New TeacherContractAgreementViewModel(Me, True, Nothing, New LKTeacherContractAgreementViewModel With {.LKTeacherContractAgreementModel = item}, False).InitialiseDataloadAsync
            Next

        End Using

        'reset current record and refresh screen
        RefreshCollectionList(DataEnums.SetCurrentRecordEnum.Reset)

        ' On success a new empty context is returned, not the server reply.
        Return New ServerReplyContext()

    End Function


    ''' <summary>
    ''' Get a list of all the available entitys in the database, and create entries on the client system
    ''' </summary>
    Public Async Function GetLookupByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        'clear current list
        If ClearList Then
            VmList.Clear()
        End If

        'get all entity records
        Using DBProxy As New TeacherContractAgreementProxy(UseMaster, False)

            Dim ServerReply As ServerLKModelListReplyContext(Of LKTeacherContractAgreementModel) = Await DBProxy.TeacherContractAgreementLookupByAcademicYearAsync(AcademicYear)
            ' On failure the list may already be cleared, and the server's error is returned.
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext

            'add all to list
            For Each item As LKTeacherContractAgreementModel In ServerReply.ModelList
                ' When appending, records whose key is already in the list are skipped. When the
                ' list was cleared, the check is not needed. Each check scans the whole list.
                If ClearList = False Then
                    If VmList.Any(Function(x) x.TeacherContractAgreement = item.TeacherContractAgreement) Then Continue For
                End If
                Await New TeacherContractAgreementViewModel(Me, True, Nothing, New LKTeacherContractAgreementViewModel With {.LKTeacherContractAgreementModel = item}, False).InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext()

    End Function
    ''' <summary>
    ''' Get a list of all the available entitys in the database, and create entries on the client system
    ''' </summary>
    Public Async Function GetLookupByAcademicYearTermAsync(AcademicYearTerm As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        'clear current list
        If ClearList Then
            VmList.Clear()
        End If

        'get all entity records
        Using DBProxy As New TeacherContractAgreementProxy(UseMaster, False)

            Dim ServerReply As ServerLKModelListReplyContext(Of LKTeacherContractAgreementModel) = Await DBProxy.TeacherContractAgreementLookupByAcademicYearTermAsync(AcademicYearTerm)
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext

            'add all to list
            For Each item As LKTeacherContractAgreementModel In ServerReply.ModelList
                If ClearList = False Then
                    If VmList.Any(Function(x) x.TeacherContractAgreement = item.TeacherContractAgreement) Then Continue For
                End If
                Await New TeacherContractAgreementViewModel(Me, True, Nothing, New LKTeacherContractAgreementViewModel With {.LKTeacherContractAgreementModel = item}, False).InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext()

    End Function

    ''' <summary>
    ''' Get a list of all the available entitys in the database, and create entries on the client system
    ''' </summary>
    Public Async Function GetLookupByTeacherContractAsync(TeacherContract As Guid, Optional ClearList As Boolean = True) As Task(Of ServerReplyContext)

        'clear current list
        If ClearList Then
            VmList.Clear()
        End If

        'get all entity records
        Using DBProxy As New TeacherContractAgreementProxy(UseMaster, False)

            Dim ServerReply As ServerLKModelListReplyContext(Of LKTeacherContractAgreementModel) = Await DBProxy.TeacherContractAgreementLookupByTeacherContractAsync(TeacherContract)
            If ServerReply.Success = False Then Return ServerReply.ToServerReplyContext

            'add all to list
            For Each item As LKTeacherContractAgreementModel In ServerReply.ModelList
                If ClearList = False Then
                    If VmList.Any(Function(x) x.TeacherContractAgreement = item.TeacherContractAgreement) Then Continue For
                End If
                Await New TeacherContractAgreementViewModel(Me, True, Nothing, New LKTeacherContractAgreementViewModel With {.LKTeacherContractAgreementModel = item}, False).InitialiseDataloadAsync
            Next

        End Using

        Return New ServerReplyContext()

    End Function


    ''' <summary>
    ''' Return a list of all entity records
    ''' </summary>
    Public Async Function GetItemAsync(ID As Guid) As Task(Of ServerReplyContext)

        'get the entity record
        Dim rc = Await New TeacherContractAgreementProxy(UseMaster, False).GetTeacherContractAgreementModelAsync(ID)

        'if we are loadinmg teh entire ist again. i.e. the current rec us NULL
        If rc.Success AndAlso rc.Model IsNot Nothing Then

            ' The list is cleared only when the record was found. On failure or a missing model
            ' the old list stays, and rc is still returned.
            VmList.Clear()

            'add all to list
            Await New TeacherContractAgreementViewModel(Me, True, rc.Model, Nothing, False).InitialiseDataloadAsync

            'load lookups
            If IsDependancyViewModel = False Then
                ' Only a standalone view model loads its own lookups. A dependency one reads them
                ' through the parent.
                LookupsLoaded = Await LoadLookupsAsync()
            End If

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

        End If

        Return rc

    End Function

    ''' <summary>
    ''' Return a list of all entity records
    ''' </summary>
    Public Async Function GetListAsync(Offset As Integer, Take As Integer) As Task(Of ServerReplyContext)

        'get all entity records
        Using DBProxy As New TeacherContractAgreementProxy(UseMaster, False)

            Dim ServerReply As ServerModelListReplyContext(Of TeacherContractAgreementModel) = Await DBProxy.GetTeacherContractAgreementModelListAsync(XperiosViewModel.IncludeArchive, Offset, Take)
            ' Offset 0 replaces the list and any later page appends. For example, Offset 0 with
            ' Take 50 loads the first page fresh, and Offset 50 adds the next 50 after it.
            Await LoadListAsync(ServerReply, Offset = 0)

            Return ServerReply.ToServerReplyContext


        End Using

    End Function


    ''' <summary>
    ''' Return a list of all entity records
    ''' </summary>
    Public Async Function GetItemsByAcademicYearAsync(AcademicYear As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherContractAgreementModel))

        'get all entity records
        Dim ServerReply As ServerModelListReplyContext(Of TeacherContractAgreementModel) = Await New TeacherContractAgreementProxy(UseMaster, False).GetTeacherContractAgreementModelListByAcademicYearAsync(AcademicYear)

        'if we are loadinmg teh entire ist again. i.e. the current rec us NULL
        Await LoadListAsync(ServerReply, ClearList)

        'load lookups
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply

    End Function


    ''' <summary>
    ''' Return a list of all entity records
    ''' </summary>
    Public Async Function GetItemsByAcademicYearTermAsync(AcademicYearTerm As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherContractAgreementModel))

        'get all entity records
        Dim ServerReply As ServerModelListReplyContext(Of TeacherContractAgreementModel) = Await New TeacherContractAgreementProxy(UseMaster, False).GetTeacherContractAgreementModelListByAcademicYearTermAsync(AcademicYearTerm)

        'if we are loadinmg teh entire ist again. i.e. the current rec us NULL
        Await LoadListAsync(ServerReply, ClearList)

        'load lookups
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply

    End Function


    ''' <summary>
    ''' Return a list of all entity records
    ''' </summary>
    Public Async Function GetItemsByTeacherContractAsync(TeacherContract As Guid, Optional ClearList As Boolean = False) As Task(Of ServerModelListReplyContext(Of TeacherContractAgreementModel))

        'get all entity records
        Dim ServerReply As ServerModelListReplyContext(Of TeacherContractAgreementModel) = Await New TeacherContractAgreementProxy(UseMaster, False).GetTeacherContractAgreementModelListByTeacherContractAsync(TeacherContract)

        'if we are loadinmg teh entire ist again. i.e. the current rec us NULL
        Await LoadListAsync(ServerReply, ClearList)

        'load lookups
        If IsDependancyViewModel = False Then
            LookupsLoaded = Await LoadLookupsAsync()
        End If

        Return ServerReply

    End Function

    Private Async Function LoadListAsync(ServerReply As ServerModelListReplyContext(Of TeacherContractAgreementModel), Optional ClearList As Boolean = True) As Task

        ' A failed reply leaves the list untouched, even when ClearList is True.
        If ServerReply.Success Then
            'clear current list
            If ClearList Then
                VmList.Clear()
            End If


            'add all to list
            For Each item As TeacherContractAgreementModel In ServerReply.ModelList
                ' There is no duplicate check here, so appending a reply that repeats a loaded
                ' record gives two entries.
                Await New TeacherContractAgreementViewModel(Me, True, item, Nothing, False).InitialiseDataloadAsync

            Next

            RaisePropertyChanged("VmList")
            RaisePropertyChanged("VmFilteredList")

        End If

    End Function

    ''' <summary>
    ''' load a linked collection, i.e. Collection linked to a root entity. and load with the dependent items
    ''' </summary>
    Public Async Function LoadDependantListAsync(ItemList As List(Of TeacherContractAgreementModel)) As Task

        ' ItemList must not be Nothing. Items already in VmList but absent from ItemList are left
        ' in place.
        For Each item In ItemList

            'check if already in list
            Dim ViewModel As TeacherContractAgreementViewModel = VmList.Where(Function(x) x.TeacherContractAgreement = item.TeacherContractAgreement).FirstOrDefault
            If ViewModel Is Nothing Then
                ViewModel = New TeacherContractAgreementViewModel(Me, True, item, Nothing, False)
            Else
                ' A record already loaded under the same key keeps its view model and has only its
                ' model replaced.
                ViewModel.ItemModel = item
            End If

            Await ViewModel.InitialiseDataloadAsync
            ' Linked tables load after InitialiseDataloadAsync, once for each item.
            Await ViewModel.GetLinkedTablesAsync

        Next

    End Function

#End Region

#Region " Save Changes "

    ''' <summary>
    ''' Save all new, edited and deleted records in the list to the database
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As DataEnums.ObjectStateActionEnum = DataEnums.ObjectStateActionEnum.All) As Task(Of ServerReplyContext)

        Dim Result As New ServerReplyContext
        Dim DBProxy As New TeacherContractAgreementProxy(UseMaster, False)
        Dim SyncModelList As New List(Of TeacherContractAgreementModel)
        Dim DeletedList As New List(Of Guid)

        'do any pre update processing
        For Each TeacherContractAgreementVM In VmList
            ' This hook runs for every item, changed or not. The first failure stops the save
            ' before anything reaches the server.
            Result = Await TeacherContractAgreementVM.BeforeUpdateProcessUserCodeAsync()
            If Result.Success = False Then Return Result
        Next

        ' Only items that need an update under ObjectStateAction get this hook.
        For Each TeacherContractAgreementVM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            Result = Await TeacherContractAgreementVM.BeforeUpdateUserCodeAsync()
            If Result.Success = False Then Return Result
        Next

        'get all the records to update
        Dim ItemModelList As List(Of TeacherContractAgreementModel) = (From x In VmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction) Select x.ItemModel).ToList

        ' When nothing needs saving, the server calls and the progress step are skipped. The
        ' after-process hooks and the accept loop below still run.
        If ItemModelList.Count > 0 Then

            'update all the records
            Result = Await DBProxy.UpdateTeacherContractAgreementModelListAsync(ItemModelList)
            ' On failure nothing is accepted locally, so every added, modified and deleted state
            ' is kept and the save can be called again.
            If Result.Success = False Then Return Result

            'refresh the lookup record of each added or modified record
            For Each TeacherContractAgreementVM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified())
                ' This makes one server call per added or modified record.
                Dim LKResult As ServerLKModelReplyContext(Of LKTeacherContractAgreementModel) = Await DBProxy.TeacherContractAgreementLookupItemAsync(TeacherContractAgreementVM.TeacherContractAgreement)
                ' The lookup row is replaced only when the call succeeded and both objects exist.
                ' Otherwise the item keeps its earlier display values.
                If LKResult.Success AndAlso TeacherContractAgreementVM.LKTeacherContractAgreementViewModel IsNot Nothing AndAlso LKResult.Model IsNot Nothing Then
                    TeacherContractAgreementVM.LKTeacherContractAgreementViewModel.LKTeacherContractAgreementModel = LKResult.Model
                End If
            Next

            'collect the records to sync and delete
            For Each TeacherContractAgreementVM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
                ' Records are queued for sync only when their lookup view model has
                ' ModifyProperties set. Added or modified records go to the sync list, and deleted
                ' ones go to the delete list by key.
                If TeacherContractAgreementVM.LKTeacherContractAgreementViewModel IsNot Nothing AndAlso TeacherContractAgreementVM.LKTeacherContractAgreementViewModel.ModifyProperties Then
                    If TeacherContractAgreementVM.ItemModel.IsAddedOrModified() Then
                        ' The sync model carries only the key, contract, year, term and agreement
                        ' date, not the full record.
                        Dim SyncModel As New TeacherContractAgreementModel
                        SyncModel.TeacherContractAgreement = TeacherContractAgreementVM.TeacherContractAgreement
                        SyncModel.TeacherContract = TeacherContractAgreementVM.TeacherContract
                        SyncModel.AcademicYear = TeacherContractAgreementVM.AcademicYear
                        SyncModel.AcademicYearTerm = TeacherContractAgreementVM.AcademicYearTerm
                        SyncModel.AgreementDate = TeacherContractAgreementVM.AgreementDate
                        SyncModelList.Add(SyncModel)
                    ElseIf TeacherContractAgreementVM.ItemModelBase.IsDeleted() Then
                        DeletedList.Add(TeacherContractAgreementVM.TeacherContractAgreement)
                    End If
                End If
            Next

            If SyncModelList.Count > 0 Then
                ' If this sync call fails, the main records were already saved at the server, but
                ' no local states have been accepted yet, so they still show as pending.
                Result = Await DBProxy.UpdateTeacherContractAgreementListToSyncAsync(True, SyncModelList)
                If Result.Success = False Then Return Result
            End If

            If DeletedList.Count > 0 Then
                Result = Await DBProxy.DeleteTeacherContractAgreementListToSyncAsync(True, DeletedList)
                If Result.Success = False Then Return Result
            End If

            'do any post update processing on the updated records
            For Each TeacherContractAgreementVM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted())
                Result = Await TeacherContractAgreementVM.AfterUpdateUserCodeAsync()
                If Result.Success = False Then Return Result
            Next

            'update the progress bar
            If RootViewModel IsNot Nothing Then
                ' This adds one step per collection, and only when at least one record was sent.
                ' It matches the one stage added by IncrementUpdateStages.
                RootViewModel.UpdateProgress += 1
            End If

        End If

        'loop thru eneities and perform post update processing
        For Each TeacherContractAgreementVM In VmList

            ' This runs for every item, including unchanged ones and lists where nothing was
            ' saved.
            Result = Await TeacherContractAgreementVM.AfterUpdateProcessUserCodeAsync()
            If Result.Success = False Then
                'exit if erroe
                TeacherContractAgreementVM.Modified = False
                Return Result
            End If

        Next

        'remove any deleted items from the list
        For Each TeacherContractAgreementVM In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList

            TeacherContractAgreementVM.ItemModel.AcceptAllChanges()
            If TeacherContractAgreementVM.ItemModel.ObjectState = DataEnums.ObjectStateEnum.Deleted Then
                VmList.Remove(TeacherContractAgreementVM)
            End If

        Next

        ' This returns the last result set. With an empty list it is the fresh context created at
        ' the start.
        Return Result

    End Function


#End Region

#Region " Perform Data Validation "
#End Region

#Region " Load Lookup Data "

    ''' <summary>
    ''' Load any lookup data for this platform
    ''' </summary>
    Public Overrides Async Function LoadLookupsAsync() As Task(Of Boolean)

        ' Once LookupsLoaded is True, later calls do nothing and still return True.
        If LookupsLoaded = False Then

            'only load lookups if we are not a dependant viewmodel
            If IsDependancyViewModel = False Then

                Dim LKResult As ServerLKModelListReplyContext(Of LKAcademicYearModel) = Await New AcademicYearProxy(UseMaster, False).AcademicYearLookupAsync("")
                Dim LkList As New List(Of LKAcademicYearViewModel)
                ' On failure an empty list is assigned instead of Nothing, so bound lists are
                ' never left unset.
                If LKResult.Success Then
                    'add all items to list
                    For Each item As LKAcademicYearModel In LKResult.ModelList
                        LkList.Add(New LKAcademicYearViewModel With {.LKAcademicYearModel = item})
                    Next
                    AcademicYearLK = LkList
                Else
                    AcademicYearLK = New List(Of LKAcademicYearViewModel)
                End If

                ' The Available list is built from AcademicYearLK, so it must be raised after the
                ' assignment.
                RaisePropertyChanged("AvailableAcademicYearLK")
                RaisePropertyChanged("AcademicYear_DisplayName")


                Dim LKTermResult As ServerLKModelListReplyContext(Of LKAcademicYearTermModel) = Await New AcademicYearTermProxy(UseMaster, False).AcademicYearTermLookupAsync("")
                Dim LkTermList As New List(Of LKAcademicYearTermViewModel)
                If LKTermResult.Success Then
                    'add all items to list
                    For Each item As LKAcademicYearTermModel In LKTermResult.ModelList
                        LkTermList.Add(New LKAcademicYearTermViewModel With {.LKAcademicYearTermModel = item})
                    Next
                    AcademicYearTermLK = LkTermList
                Else
                    AcademicYearTermLK = New List(Of LKAcademicYearTermViewModel)
                End If

                RaisePropertyChanged("AvailableAcademicYearTermLK")
                RaisePropertyChanged("AcademicYearTerm_DisplayName")

            End If

            'set flag
            LookupsLoaded = True

        End If

        ' This always returns True, even when a lookup call failed. That failure only shows as an
        ' empty list.
        Return True

    End Function


#End Region

End Class
