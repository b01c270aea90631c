Public Class DataEnums
  Public Enum DataMgrInstanceEnum
    None
    LocalDirect
    Staging
    Production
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

  Public Enum SyncSplitModeEnum
    Full
    BeforeSplit
    SinceSplit
  End Enum

  Public Enum SetCurrentRecordEnum
    None
    SetFirstCurrent
    SetLastCurrent
    NoRefresh
  End Enum

  Public Enum AzureStoreAccountEnum
    GalsaniaAccount
    CustomerPrivateAccount
    CustomerPublicAccount
  End Enum

  Public Enum BlobCreateOptionEnum
    DoNotCreate
    CreateAsPrivate
    CreateAsPublic
  End Enum

  Public Enum ObjectStateEnum
    Unchanged = 0
    Modified = 1
    Added = 2
    [Deleted] = 4
  End Enum

  Public Enum ObjectStateActionEnum
    None = 0
    Modified = 1
    Added = 2
    [Deleted] = 4
    All = 7
  End Enum

  Public Enum DistributionTypeEnum
    Production
    Staging
  End Enum
End Class
