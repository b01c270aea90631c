Imports System.IO
Imports Tortenix.Core
Imports Tortenix.Xperios.Shared.DataProxy
Imports Xunit

' The local SQLite cache (054 LocalDatabase): opened offline it gets a fresh schema, keeps the rows
' stored in it across a reopen, and throws away a file written under another schema version.
<Collection("LocalDatabase")>
Public Class LocalCacheTests

    Private Shared Function NewCacheFolder() As String
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "tortenix-localcache-" & Guid.NewGuid.ToString("N"))
        LocalDatabase.LocalDatabasePath = Folder
        LocalDatabase.IsMobile = False
        ' Offline, the check for a cloud copy fails without a request and a fresh schema is made.
        BaseProxy.WorkOffline = True
        Return Folder
    End Function

    <Fact>
    Public Async Function OpenedCacheStoresAndReadsBackRows() As Task
        Dim Folder As String = NewCacheFolder()
        Dim ZendevioID As Guid = Guid.NewGuid
        Dim Synced As New DateTime(2024, 3, 5, 14, 30, 15, 250)

        Dim Opened = Await LocalDatabase.OpenLocalDatabase(100042, False)
        Assert.True(Opened.Success, Opened.ErrorContext?.Message)
        Assert.True(File.Exists(Path.Combine(Folder, "TortenixLocal_100042.sync")))
        Assert.True(LocalDatabase.IsNewDatabase)
        ' A fresh cache reports the floor date until a sync is recorded.
        Assert.Equal(New DateTime(2000, 1, 1), LocalDatabase.GetLastSyncDateTime().ReplyObject)

        Assert.True(LocalDatabase.SaveZendevioID(ZendevioID, 4711).Success)
        Assert.True(LocalDatabase.UpdateLastSyncDateTime(Synced).Success)

        ' Reopening the same file keeps its rows: its schema version matches.
        LocalDatabase.IsNewDatabase = False
        Dim Reopened = Await LocalDatabase.OpenLocalDatabase(100042, False)
        Assert.True(Reopened.Success, Reopened.ErrorContext?.Message)
        Assert.False(LocalDatabase.IsNewDatabase)

        Dim ByPIN = LocalDatabase.GetZendevioID(4711)
        Assert.True(ByPIN.Success, ByPIN.ErrorContext?.Message)
        Assert.Equal(ZendevioID, ByPIN.ReplyObject)
        Assert.Equal("4711", CStr(LocalDatabase.GetPIN(ZendevioID).ResultInformation))
        Dim LastSync = LocalDatabase.GetLastSyncDateTime()
        Assert.True(LastSync.Success, LastSync.ErrorContext?.Message)
        Assert.Equal(Synced, LastSync.ReplyObject)

        Await LocalDatabase.CloseConnections()
    End Function

    <Fact>
    Public Async Function CacheOfAnotherSchemaVersionIsReplaced() As Task
        NewCacheFolder()
        Dim ZendevioID As Guid = Guid.NewGuid
        Assert.True((Await LocalDatabase.OpenLocalDatabase(100043, False)).Success)
        LocalDatabase.SaveZendevioID(ZendevioID, 1234)
        Using cnn As New DatabaseConnection
            Assert.True(LocalDatabase.ExecuteLocalSQL("Update tblSyncControl Set ID = 2", cnn.Connection).Success)
        End Using

        LocalDatabase.IsNewDatabase = False
        Dim Reopened = Await LocalDatabase.OpenLocalDatabase(100043, False)
        Assert.True(Reopened.Success, Reopened.ErrorContext?.Message)
        Assert.True(LocalDatabase.IsNewDatabase)
        Assert.Equal(Guid.Empty, LocalDatabase.GetZendevioID(1234).ReplyObject)

        Await LocalDatabase.CloseConnections()
    End Function

End Class
