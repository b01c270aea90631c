Public Class DataEnums
    Public Enum DistributionTypeEnum
        Production = 0
        Staging = 1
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
    End Enum
    ''' <summary>Determines what records are updated when a major data update is undertaken</summary>
    Public Enum SyncSplitModeEnum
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
    End Enum

    Public Enum SetCurrentRecordEnum
        None = 0
        SetFirstCurrent = 1
        SetLastCurrent = 2
        DoNotSetCurrent = 3
    End Enum

    Public Enum AzureStoreAccountEnum
        XperiosAccount = 0
        CustomerPrivateAccount = 1
        CustomerPublicAccount = 2
        ' The sync database upload names the program's own account, which holds each customer's
        ' Sync folder, Application (054) or Main (039).
        Application = XperiosAccount
        Main = XperiosAccount
    End Enum

    Public Enum BlobCreateOptionEnum
        DoNotCreate = 0
        CreateAsPrivate = 1
        CreateAsPublic = 2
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
