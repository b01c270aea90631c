Public Class DataEnums
  Public Enum DataMgrInstanceEnum
    None
    LocalDirect
    Staging
    Production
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
