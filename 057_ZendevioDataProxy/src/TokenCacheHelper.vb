' Persists an MSAL token cache to a per-user file under the roaming AppData "Zendevio" folder,
' encrypted with DPAPI for the current Windows user. EnableSerialization hooks the cache so each
' access first reloads and decrypts the file, and each access that changed state re-encrypts it
' and writes it back. Any read or decrypt failure deletes the file and yields Nothing. FileLock
' serialises file access, and because SyncLock is re-entrant on the same thread,
' MungeUserNameIntoCache can hold it while calling the read and write helpers.
Imports System.IO
Imports System.Security.Cryptography
Imports Microsoft.Identity.Client
Public NotInheritable Class TokenCacheHelper
    'MSAL official docs are here; skip the ADAL part: https://learn.microsoft.com/en-us/azure/active-directory/develop/msal-net-token-cache-serialization?tabs=desktop
    Private Const DreadedB2CUserNameMissing As String = "Missing from the token response"
    Private Shared CacheFileDir As String = System.IO.Path.Combine(Environment.GetFolderPath(
        Environment.SpecialFolder.ApplicationData), "Zendevio")
    Private Shared CacheFileName As String = "ZendevioMSALV3Cache"

    Private Shared ReadOnly FileLock As New Object

    ''' <summary>
    ''' CacheFileName is shared, so the name passed here changes the file used by every later
    ''' caller; for example, "Work" gives AppData\Zendevio\Work.dat.
    ''' </summary>
    Public Shared Sub EnableSerialization(usertokenCache As TokenCache, fileName As String)
        CacheFileName = fileName
        usertokenCache.SetBeforeAccess(AddressOf BeforeAccessNotification)
        usertokenCache.SetAfterAccess(AddressOf AfterAccessNotification)
    End Sub

    Private Shared Function GetCacheFilePath() As String
        Return Path.Combine(CacheFileDir, String.Format("{0}.dat", CacheFileName))
    End Function
    Public Shared Sub BeforeAccessNotification(args As TokenCacheNotificationArgs)
        args.TokenCache.DeserializeMsalV3(DecryptCachedBytes(ReadFromCache()))
    End Sub
    ''' <summary>
    ''' Writes only when MSAL reports a change, and creates the folder first because
    ''' File.WriteAllBytes does not create missing directories.
    ''' </summary>
    Public Shared Sub AfterAccessNotification(args As TokenCacheNotificationArgs)
        If args.HasStateChanged Then

            If Not Directory.Exists(CacheFileDir) Then
                Directory.CreateDirectory(CacheFileDir)
            End If

            WriteToCache(args.TokenCache.SerializeMsalV3())

        End If

    End Sub
    ''' <summary>
    ''' Replaces every occurrence of the placeholder user name in the decrypted cache text with the
    ''' given name, then re-encrypts and saves it. No write happens for a blank name, for a missing
    ''' or undecryptable file (which the read helpers delete), or for text without the placeholder.
    ''' </summary>
    Public Shared Sub MungeUserNameIntoCache(userName As String)
        If Not String.IsNullOrWhiteSpace(userName) Then
            SyncLock FileLock
                Dim rawCached = DecryptCachedBytes(ReadFromCache())
                If rawCached Is Nothing Then Exit Sub
                Dim cachetext As String = System.Text.Encoding.UTF8.GetString(rawCached)
                If cachetext.Contains(DreadedB2CUserNameMissing) Then
                    Dim adjustedText As String = cachetext.Replace(DreadedB2CUserNameMissing, userName)
                    WriteToCache(System.Text.Encoding.UTF8.GetBytes(adjustedText))
                End If
            End SyncLock
        End If
    End Sub
    Private Shared Function ReadFromCache() As Byte()
        SyncLock FileLock
            Try
                Return System.IO.File.ReadAllBytes(GetCacheFilePath)
            Catch ex As Exception
                CleanupCache()
            End Try
        End SyncLock
        Return Nothing
    End Function
    Private Shared Sub WriteToCache(bytesToCache As Byte())
        SyncLock FileLock
            Dim cache = EncryptBytesToCache(bytesToCache)
            System.IO.File.WriteAllBytes(GetCacheFilePath, cache)
        End SyncLock
    End Sub
    Private Shared Function DecryptCachedBytes(cachedBytes As Byte()) As Byte()
        If Not cachedBytes Is Nothing Then
            Try
                Return ProtectedData.Unprotect(cachedBytes, Nothing,
                    DataProtectionScope.CurrentUser)
            Catch ex As Exception
                CleanupCache()
            End Try
        End If
        Return Nothing
    End Function
    Private Shared Function EncryptBytesToCache(bytesToCache As Byte()) As Byte()
        Return ProtectedData.Protect(bytesToCache, Nothing,
            DataProtectionScope.CurrentUser)
    End Function
    Public Shared Sub CleanupCache()
        Try
            If System.IO.File.Exists(GetCacheFilePath) Then
                System.IO.File.Delete(GetCacheFilePath)
            End If
        Catch ex As Exception
            'Don't care
        End Try
    End Sub

    ''' <summary>
    ''' The constructor is private because every member is Shared, so the class is never
    ''' instantiated.
    ''' </summary>
    Private Sub New()
    End Sub
End Class
