Public Class DataEnums
    Public Enum DistributionTypeEnum
        Production = 0
        Staging = 1
        StagingDistribution = Staging
    End Enum
    Public Enum DataMgrInstanceEnum
        ''' <summary>
        ''' None is 0, which is the value an unset field of this type holds.
        ''' </summary>
        None = 0
        LocalDirect = 1
        Staging = 2
        Production = 3
        ' The callers name each instance several ways: the local data manager (run in process or on
        ' this machine's web service), the staging server and the live server; ApplicationDataFolder's
        ' IsProduction reads are made against the live one.
        Local = LocalDirect
        LocalDataMgr = LocalDirect
        LocalStaging = LocalDirect
        LocalInProcess = LocalDirect
        InMemoryDB = LocalDirect
        DevInstance = LocalDirect
        Test = LocalDirect
        ThisSolutionInstance = LocalDirect
        Stage = Staging
        StagingInstance = Staging
        StagingDataMgr = Staging
        Live = Production
        LiveData = Production
        LiveServer = Production
        Prod = Production
        ProductionDataMgr = Production
        Both = Production
        FileBased = Production
        OfflineLocalDataBase = Production
        Development = Production
        Demo = Production
        Import = Production
        Offline = Production
        RemoteUser = Production
        SQLite = Production
        TortenixSupport = Production
        V1_API = Production
        XamarinUser = Production
        XperiosClient = Production
    End Enum
    Public Enum ObjectStateEnum
        Unchanged = 0
        Modified = 1
        Added = 2
        ''' <summary>
        ''' Deleted is 4, not 3, so each state is its own bit. Each value matches the same name
        ''' in ObjectStateActionEnum.
        ''' </summary>
        Deleted = 4
        ' Callers' spellings of Deleted: rows still in this state after AcceptAllChanges are
        ' dropped from the list.
        DeletedEnum = Deleted
        DeleteNew = Deleted
        ToBeDeleted = Deleted
        ' Callers' spellings of Added: a record not yet saved, which has no stored row to read.
        Created = Added
        Create = Added
        ToBeCreated = Added
        IsNew = Added
        NewObject = Added
        AddNew = Added
        Adding = Added
        Insert = Added
        Inserted = Added
        DoesNotExist = Added
        ' A study member entry never saved, dropped from the list rather than marked removed.
        Template = Added
        ' Callers' spellings of Modified.
        Amended = Modified
        Updated = Modified
        Update = Modified
        ' Callers' spellings of Deleted: entries kept in the list but left out of processing.
        LogicalDelete = Deleted
        MarkedForDelete = Deleted
        Removed = Deleted
        ' The sign-in's spelling of Unchanged.
        NoChange = Unchanged
        ' The knowledge base's spelling of Unchanged: a pair reset after a successful save.
        Persistent = Unchanged
        ' The non-working-time screens' spellings: a loaded row, one to insert or update, and an
        ' inactivated row dropped from the list after AcceptAllChanges.
        AllPropertiesLoaded = Unchanged
        MarkedAsNew = Added
        MarkedAsModified = Modified
        Inactive = Deleted
        ' Further callers' spellings: a record not yet saved; rows dropped after AcceptAllChanges;
        ' a deleted row restored to its unchanged state.
        [New] = Added
        DeleteRequired = Deleted
        Archived = Deleted
        Original = Unchanged
        ' The teacher screens' spellings: children marked to go, change or be added when the teacher
        ' is saved; DeleteSuccessful is a deleted row after AcceptAllChanges.
        PendingDelete = Deleted
        DeleteOnSave = Deleted
        DeleteSuccessful = Deleted
        DeletedAndAccepted = Deleted
        UpdateOnSave = Modified
        InsertOnSave = Added
        ' The view models' further spellings: a row to insert, to update (a session waiting to be
        ' ended is a changed row), to delete, or clean again.
        Add = Added
        DB_Insert = Added
        DBNew = Added
        DataRowObjectState_Insert = Added
        Changed = Modified
        DataRowObjectState_Update = Modified
        ReadyToBeSaved = Modified
        Clean = Unchanged
        Unmodified = Unchanged
        Delete = Deleted
        DataRowObjectState_Delete = Deleted
        DeletePending = Deleted
        EntityDeleted = Deleted
        IsDeleted = Deleted
        Removal = Deleted
        ' Further spellings: archived rows as deleted ones, unposted ledger rows and dirty new rows as added,
        ' a restored (undeleted) row as unchanged.
        Archive = Deleted
        DeletedNew = Deleted
        ObjectIsDeleted = Deleted
        DirtyNew = Added
        AwaitingPost = Added
        Undeleted = Unchanged
        ' The diary lists' spellings of Deleted: entries left in the list but not shown.
        DeletedInStore = Deleted
        X210_Deleted = Deleted
        ' The exam session and teacher screens' spellings: a deleted row, a row not yet saved.
        DeletedRecord = Deleted
        NewRecord = Added
        ' The grade, group-evidence, library and group-member screens' spellings: a row marked to go
        ' or deleted, a rated log to update, a member not yet saved.
        MarkForDelete = Deleted
        ObjectState_Deleted = Deleted
        Edited = Modified
        CreatingState = Added
    End Enum
    ''' <summary>Determines what records are updated when a major data update is undertaken</summary>
    Public Enum SyncSplitModeEnum
        ' The cache sync asks for no split: the full update. Declared before Full, so that the
        ' shared value still reads back as Full in the sync call's query string.
        None = 0
        ' The database manager's cache sync spells the same full update Tasks.
        Tasks = 0
        ''' <summary>Full update</summary>
        Full = 0

        ''' <summary>Update everything before the current academic year</summary>
        BeforeSplit = 1

        ''' <summary>Update everything since the academic year split</summary>
        SinceSplit = 2
    End Enum

    Public Enum ObjectStateActionEnum
        None = 0
        Modified = 1
        Added = 2
        Deleted = 4
        ''' <summary>
        ''' All is Modified + Added + Deleted (1 + 2 + 4). The values are powers of two, so they
        ''' can be combined.
        ''' </summary>
        All = 7
        ''' <summary>
        ''' Add 8 to All: the list update also runs every row's after-update process code.
        ''' </summary>
        UpdateListProcessUserCode = 15
        UpdateListWithProcessUserCode = UpdateListProcessUserCode
        AfterUpdateProcessUserCode = UpdateListProcessUserCode
        ' Callers' spellings of single states and pairs: Insert Or Update Or Delete, Save Or Delete
        ' and the like combine them; DL_Delete sends the diary deletions before the other saves;
        ' UpdateChangesOnly saves the changed ledger entries and collects no new ones.
        Insert = Added
        Create = Added
        Delete = Deleted
        DL_Delete = Deleted
        UpdateChangesOnly = Modified
        AddModify = Modified Or Added
        ' Callers' spellings of None: no row is sent. The exam session adds ValidateAfterList,
        ' UpdateAfterValidate (All) and CommitUpdates, which must come to All for the ledger's
        ' full save; ValidateList checks the event's delegate changes before they are saved; Read
        ' re-reads a tab and writes nothing.
        ValidateAfterList = None
        ValidateList = None
        CommitUpdates = None
        Read = None
        ' Callers' spellings of All: the list's default save, every pending change is sent.
        ActGeneral = All
        ActiveObjects = All
        ActivityPlanYearUpdate = All
        AddAndUpdateChanges = All
        AddModDel = All
        AddModif_AddModifContainer_AddModifRemove_HardDelete = All
        AddModifyDelete = All
        AddOrRestoreNewOrDeleted = All
        AfterUpdate = All
        AllAction = All
        AllActions = All
        AllChanges = All
        AllFlagged = All
        AllItems = All
        AllModified = All
        AllModifyActions = All
        AllObjects = All
        Any = All
        AppState = All
        AsRequired = All
        AttendanceSilentUpdateNoChildUpdate = All
        Auto = All
        AutoDetect = All
        AutoSave = All
        AutosaveRecord = All
        CanUpdate = All
        CascadeUpdateCall = All
        Clean = All
        ClientSave = All
        Commit_Modifications = All
        CorrectObjectState = All
        CreateUpdateOrDelete = All
        DataChangeUpdateListState = All
        [Default] = All
        DefaultAction = All
        DefaultEnum = All
        DL_Save = All
        Idle = All
        IncludeAllEdited = All
        Insert_Update_and_Delete = All
        InsertUpdateDelete = All
        IsAddedOrModifiedOrDeleted = All
        IsAddOrModOrDel = All
        LeaveAll = All
        LeaveDeleted = All
        ListFetchAfterUpdate = All
        ModifiedandChildren = All
        NotSet = All
        ObjectStateActionAll = All
        OK = All
        ParentItemComparison = All
        Persist = All
        Prepare = All
        ProcessAllUpdates = All
        ProgressAll = All
        RefreshCurrentListState = All
        RefreshListState = All
        Save = All
        SaveAll = All
        SaveChanges = All
        SaveDataAndUpdateListItem = All
        SaveDescendantState = All
        State_ClearSelection = All
        StateAction_ModifiedAdded = All
        StateApproveUpdate = All
        StateGet = All
        StatePut = All
        StateRestore = All
        StateSave = All
        Sync = All
        Synchronise = All
        Synchronised = All
        SystemOrUserModified = All
        Undefined = All
        UodateAndAccept = All
        Update = All
        UpdateAcademicYearNo = All
        UpdateAfterValidate = All
        UpdateAll = All
        UpdateAllChanges = All
        UpdateAllDirty = All
        UpdateChildren = All
        UpdateDelete = All
        Updated = All
        UpdateDescrambleButNoChildUpdate = All
        UpdateIfRequired = All
        UpdateList = All
        UpdateListData = All
        UpdateLoadedObjectLists = All
        UpdateLocalRemote = All
        UpdateModelAndClientAccessTable = All
        UpdateNoChildCollectionCall = All
        UpdateOnly = All
        UpdateOrInsert = All
        UpdateParent = All
        UpdateRecord = All
        UpdateToLocalAndServer = All
        UseBaseModelState = All
        UserDefault = All
        UserUpdateAction = All
    End Enum

    Public Enum SetCurrentRecordEnum
        None = 0
        SetFirstCurrent = 1
        SetLastCurrent = 2
        DoNotSetCurrent = 3
        ' Callers' spellings of None: the selection is cleared.
        ClearCurrent = None
        ClearCurrentList = None
        CurrentReset = None
        MoveNone = None
        NoSelection = None
        None_ = None
        Nullify = None
        Reset = None
        SetCurrentRecord_None = None
        SetNone = None
        ShowReset = None
        ' Callers' spellings of SetFirstCurrent: the first item not deleted is selected.
        ActiveOrOnlyListItem = SetFirstCurrent
        Call_SetCurrentRecordWithFirst = SetFirstCurrent
        ClearAndFirst = SetFirstCurrent
        FIRSTINDEX = SetFirstCurrent
        FIRST_RECORD = SetFirstCurrent
        FetchFirst = SetFirstCurrent
        First = SetFirstCurrent
        FirstItem = SetFirstCurrent
        FirstItemInList = SetFirstCurrent
        FirstOrDefault = SetFirstCurrent
        FirstRecord = SetFirstCurrent
        FirstRecordSelected = SetFirstCurrent
        FirstRow = SetFirstCurrent
        FirstRowInList = SetFirstCurrent
        ForceFirstRecord = SetFirstCurrent
        ForceToFirstMatchingRecord = SetFirstCurrent
        InitialRecord = SetFirstCurrent
        MakeFirstrecordCurrent = SetFirstCurrent
        MoveFirst = SetFirstCurrent
        NavigateFirst = SetFirstCurrent
        SCR_SetCurrentFirst = SetFirstCurrent
        SelectFirst = SetFirstCurrent
        SelectFirstAvailableRecord = SetFirstCurrent
        SelectFirstElement = SetFirstCurrent
        SelectFirstItem = SetFirstCurrent
        SelectFirstRecord = SetFirstCurrent
        SetAsFirst = SetFirstCurrent
        SetAsFirstRecord = SetFirstCurrent
        SetCurrentAtTop = SetFirstCurrent
        SetCurrentFirstItem = SetFirstCurrent
        SetCurrentItemAtPosition1 = SetFirstCurrent
        SetCurrentRecordToFirstInCollectionList = SetFirstCurrent
        SetCurrentRecord_To_First_Item = SetFirstCurrent
        SetCurrentToFirst = SetFirstCurrent
        SetCurrentToFirstItem = SetFirstCurrent
        SetFirst = SetFirstCurrent
        SetFirstActive = SetFirstCurrent
        SetFirstRecord = SetFirstCurrent
        SetInitialRow = SetFirstCurrent
        SetNewAtTop = SetFirstCurrent
        SetToFirst = SetFirstCurrent
        SetToFirstItem = SetFirstCurrent
        SetToFirstRecord = SetFirstCurrent
        SetToStart = SetFirstCurrent
        SetTopListItem = SetFirstCurrent
        ToFirstActiveRecord = SetFirstCurrent
        Top = SetFirstCurrent
        TopOfList = SetFirstCurrent
        Yes = SetFirstCurrent
        ' Callers' spellings of SetLastCurrent: the last item not deleted is selected.
        Added = SetLastCurrent
        Adder = SetLastCurrent
        CREATE_NEW = SetLastCurrent
        CurrentPlusNew = SetLastCurrent
        GotoNewLastRecord = SetLastCurrent
        Last = SetLastCurrent
        LastItem = SetLastCurrent
        LastRecord = SetLastCurrent
        MakeCurrentLast = SetLastCurrent
        MakeLastItemCurrent = SetLastCurrent
        MovetoLastRec = SetLastCurrent
        NewRecord = SetLastCurrent
        SelectLastOrFirst = SetLastCurrent
        SetCurrentRecordNew = SetLastCurrent
        SetCurrentRecord_Latest = SetLastCurrent
        SetCurrentToEndOfList = SetLastCurrent
        SetCurrentToLast = SetLastCurrent
        SetCurrentToLastItem = SetLastCurrent
        SetCurrentToNewItem = SetLastCurrent
        SetNew = SetLastCurrent
        SetToEndOfList = SetLastCurrent
        SetToLast = SetLastCurrent
        SetToLastRecord = SetLastCurrent
        SetToNewItem = SetLastCurrent
        SetToNewRecord = SetLastCurrent
        last_inserted = SetLastCurrent
        last_updated = SetLastCurrent
        ' Callers' spellings of DoNotSetCurrent: RefreshCollectionList leaves the selection as it is.
        ActiveRecord = DoNotSetCurrent
        AfterCurrent = DoNotSetCurrent
        AllSelected = DoNotSetCurrent
        ApplicationSettingSelected = DoNotSetCurrent
        ApplyFilter = DoNotSetCurrent
        AtPosition = DoNotSetCurrent
        [Auto] = DoNotSetCurrent
        Bookmark = DoNotSetCurrent
        ByIndex = DoNotSetCurrent
        CheckCurrent = DoNotSetCurrent
        ChildViewModel = DoNotSetCurrent
        Current = DoNotSetCurrent
        CurrentItemUnchanged = DoNotSetCurrent
        CurrentOrFirst = DoNotSetCurrent
        CurrentRecord = DoNotSetCurrent
        CurrentRecordDeleted = DoNotSetCurrent
        CurrentRecordUnchanged = DoNotSetCurrent
        CurrentRow = DoNotSetCurrent
        CurrentSelectedRow = DoNotSetCurrent
        CurrentSingleRecord = DoNotSetCurrent
        Current_Loaded = DoNotSetCurrent
        DataRowState_Modified = DoNotSetCurrent
        DatabaseRefetch = DoNotSetCurrent
        [Default] = DoNotSetCurrent
        DefaultRecord = DoNotSetCurrent
        DoNotAdjust = DoNotSetCurrent
        DoNotChange = DoNotSetCurrent
        DoNotChangeCurrent = DoNotSetCurrent
        DoNotChangeCurrentRecord = DoNotSetCurrent
        DoNotSet = DoNotSetCurrent
        DoNothing = DoNotSetCurrent
        Do_Nothing = DoNotSetCurrent
        DontChange = DoNotSetCurrent
        EnsureCurrentRecord = DoNotSetCurrent
        ExistingRecord = DoNotSetCurrent
        [False] = DoNotSetCurrent
        FindIndex = DoNotSetCurrent
        ForceSet = DoNotSetCurrent
        IdsSet = DoNotSetCurrent
        IfNotSet = DoNotSetCurrent
        KeepCurrent = DoNotSetCurrent
        KeepCurrentRecord = DoNotSetCurrent
        KeepCurrentRecordIfPossible = DoNotSetCurrent
        KeepCurrentSelection = DoNotSetCurrent
        LeaveCurrent = DoNotSetCurrent
        ListDefault = DoNotSetCurrent
        LoadPrevious = DoNotSetCurrent
        LoadingRecordList = DoNotSetCurrent
        ModelList = DoNotSetCurrent
        No = DoNotSetCurrent
        NoChange = DoNotSetCurrent
        NoChnage = DoNotSetCurrent
        NoRecord = DoNotSetCurrent
        NoSet = DoNotSetCurrent
        NoSetCurrent = DoNotSetCurrent
        ObjectValue = DoNotSetCurrent
        Persist = DoNotSetCurrent
        Pk = DoNotSetCurrent
        PreserveCurrent = DoNotSetCurrent
        PreserveCurrentRecord = DoNotSetCurrent
        PreserveSetCurrentRecord = DoNotSetCurrent
        Previous = DoNotSetCurrent
        RaiseCurrentChanged = DoNotSetCurrent
        Refresh = DoNotSetCurrent
        RefreshCurrentList = DoNotSetCurrent
        RefreshCurrentRecord = DoNotSetCurrent
        RefreshFullList = DoNotSetCurrent
        ReloadAndSelect = DoNotSetCurrent
        ReloadList = DoNotSetCurrent
        ResetToLastVersionOfCurrentModel = DoNotSetCurrent
        RetainCurrent = DoNotSetCurrent
        RetainCurrentRecord = DoNotSetCurrent
        Same = DoNotSetCurrent
        SearchIfIsNothing = DoNotSetCurrent
        Second = DoNotSetCurrent
        Selected = DoNotSetCurrent
        SelectedListIndex = DoNotSetCurrent
        SetCurrency = DoNotSetCurrent
        SetCurrentAfterDeleteOrUnDo = DoNotSetCurrent
        SetCurrentItem = DoNotSetCurrent
        SetCurrentListFromItems = DoNotSetCurrent
        SetCurrentOnSave = DoNotSetCurrent
        SetCurrentRecord = DoNotSetCurrent
        SetCurrentRecordByCollection = DoNotSetCurrent
        SetCurrentRecord_NoChange = DoNotSetCurrent
        SetCurrentRecord_Oldest = DoNotSetCurrent
        SetCurrentToNext = DoNotSetCurrent
        SetExisting = DoNotSetCurrent
        SetFirstOrCurrentRecord = DoNotSetCurrent
        SetFromSelectedList = DoNotSetCurrent
        SetMatchingRecord = DoNotSetCurrent
        SetNullIfMissing = DoNotSetCurrent
        SetSequenceNo = DoNotSetCurrent
        SetToCurrent = DoNotSetCurrent
        SetToCurrentID = DoNotSetCurrent
        SetToNoAction = DoNotSetCurrent
        SetToSelectedItem = DoNotSetCurrent
        ShowRecords = DoNotSetCurrent
        Skip = DoNotSetCurrent
        SpecificRecord = DoNotSetCurrent
        ToCurrent = DoNotSetCurrent
        Unchanged = DoNotSetCurrent
        UpdateIndex = DoNotSetCurrent
        UpdateListAfterSave = DoNotSetCurrent
        ping = DoNotSetCurrent
    End Enum

    Public Enum AzureStoreAccountEnum
        XperiosAccount = 0
        CustomerPrivateAccount = 1
        CustomerPublicAccount = 2
        ' The sync database upload names the program's own account, which holds each customer's
        ' Sync folder, Application (054) or Main (039).
        Application = XperiosAccount
        Main = XperiosAccount
        ' V5 names the program's account after its product (Ensemble) and after what it stores in
        ' each customer's Media folders (Media, TestData, TortenixSubscriberContent); a customer's
        ' own attachments stand in the customer's private account.
        Ensemble = XperiosAccount
        Media = XperiosAccount
        TestData = XperiosAccount
        TortenixSubscriberContent = XperiosAccount
        Customer = CustomerPrivateAccount
        ' The console's welcome images (QuickLaunchStore) and release notes (Marketing) are the program's own content.
        QuickLaunchStore = XperiosAccount
        Marketing = XperiosAccount
        ' The image manager names the program's storage account; issue attachments are the customer's own documents.
        xperiosstorage = XperiosAccount
        XperiosData = XperiosAccount
        Document = CustomerPrivateAccount
        ' Event evidence attachments are the customer's own documents.
        Attachments = CustomerPrivateAccount
        ' Group evidence attachments likewise.
        Evidence = CustomerPrivateAccount
        ' The system manager, portal parameters and remission evidence name the program's account
        ' (Production, API, Xperios, its media and portal content); public images go to the
        ' customer's public account.
        Production = XperiosAccount
        API = XperiosAccount
        Xperios = XperiosAccount
        MediaStore = XperiosAccount
        PortalContent = XperiosAccount
        ContainerPublicAccess = CustomerPublicAccount
        ' The library items name the customer's two accounts after the product.
        TortenixCustomer = CustomerPrivateAccount
        TortenixCustomerPublic = CustomerPublicAccount
        ' The contact activities' attachments are stored in the customer's private account.
        DB = CustomerPrivateAccount
        UmdTransient = CustomerPrivateAccount
    End Enum

    Public Enum BlobCreateOptionEnum
        DoNotCreate = 0
        CreateAsPrivate = 1
        CreateAsPublic = 2
        ' A save that replaces the blob creates the customer's container, private, where it is missing.
        Overwrite = CreateAsPrivate
        ReplaceIfExists = CreateAsPrivate
        CreateOverwriteAlways = CreateAsPrivate
        ReplaceAlways = CreateAsPrivate
        ' A library resource saved again over its blob: the last save wins.
        AllowModificationLastWriteWins = Overwrite
        ' A new issue attachment, saved under a fresh name in the customer's private container.
        FailIfExists = CreateAsPrivate
        ' Further spellings of a save that creates the private container where it is missing;
        ' a save to the public account creates it public.
        CreateOrOverride = CreateAsPrivate
        CreateNewOrUpdate = CreateAsPrivate
        ReplaceItem = CreateAsPrivate
        NoOverwrite = CreateAsPublic
    End Enum

    Public Enum PaymentProviderEnum
        ''' <summary>
        ''' Every value is explicit, so reordering names does not change the stored number of
        ''' any provider.
        ''' </summary>
        None = 0
        ZendevioPay = 1
        WorldPay = 2
        SagePay = 3
        StripeDD = 4
        StripeDirectDebit = StripeDD
        WorldPayGateway = 5
        CivicaIcon = 6
        GlobalPayments = 7
        CivicaPaylink = 8
        ManualDD = 9
        StripeCard = 10
        GovPay = 11
        Pay360 = 12
        GoCardless = 13
        TortenixPay = 14
    End Enum

    Public Enum PaymentProviderDetailsEnum
        ServiceKey = 0
        PortalURL = 1
        ClientKey = 2
        Password = 3
        APIURL = 4
        APIClientKey = 5
        APIPassword = 6
        Ref = 7
        ' The customer record keeps eight provider fields; CustomerModel's provider lists and the
        ' customer view model name them after what each provider calls them.
        PaymentProviderServiceKey = ServiceKey
        ProviderPortalUrl = PortalURL
        PaymentProviderClientKey = ClientKey
        PaymentProviderPassword = Password
        PaymentProviderAPIUrl = APIURL
        PaymentProviderAPIClientKey = APIClientKey
        PaymentProviderAPIPassword = APIPassword
        PaymentProviderRef = Ref
        InstallationId = ServiceKey
        DisplayName = PortalURL
        ApiUserName = ClientKey
        SecretKey = Password
        ReplyPass = APIURL
        MerchantCode = Ref
    End Enum

End Class
