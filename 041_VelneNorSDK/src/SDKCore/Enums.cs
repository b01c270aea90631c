namespace VelneNor.SDKCore.Enums;

/// <summary>
/// The web api server a proxy talks to.
/// </summary>
public enum DataMgrInstanceEnum
{
    Test,
    Staging,
    Production
}

/// <summary>
/// The database the server works on.
/// </summary>
public enum DatabaseInstanceEnum
{
    Staging,
    Production
}
