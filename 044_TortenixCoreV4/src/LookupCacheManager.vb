' Keeps one lookup list per row type T, both in memory and in a binary file under the user
' settings folder. The file's folder depends on the current connection. Saving puts the object in
' a shared hashtable keyed by that file path, then writes the file. Loading checks the hashtable
' first and reads the file only when the hashtable has no entry. Each load returns a new object
' holding a fresh list, so callers can change the list without touching the held copy.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports Tortenix.Connector
Imports Tortenix.Manager.DataObject.DataObjectLookupRowBase

Public Class LookupCacheManager(Of T As Tortenix.Manager.DataObject.DataObjectLookupRowBase)

    ''' <summary>
    ''' Being Shared in a generic class, each closed type T has its own table.
    ''' </summary>
    Private Shared m_HashTable As Hashtable

    ''' <summary>
    ''' A hash table that stores hot in memory copy of the disk based cache. Helps speed up the loading cache.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared ReadOnly Property HashTable As Hashtable
        Get
            If m_HashTable Is Nothing Then
                m_HashTable = New Hashtable
            End If
            Return m_HashTable
        End Get
    End Property

    Friend Function LoadLookupTableCache() As Tortenix.Manager.DataObject.DataObjectLookupBase(Of T)
        ' Any failure here, including a bad file, ends up returning Nothing with no message shown.
        Try
            Dim fp As String = getLookupCacheFilePath()
            If HashTable.ContainsKey(fp) Then
                Dim cacheObject As New Tortenix.Manager.DataObject.DataObjectLookupBase(Of T)
                ' ToList builds a new list, but the rows it holds are the same objects as in the
                ' cached copy.
                cacheObject.LookupList = (CType(HashTable.Item(fp), Tortenix.Manager.DataObject.DataObjectLookupBase(Of T))).LookupList.ToList
                cacheObject.LastServerRefresh = CType(HashTable.Item(fp), Tortenix.Manager.DataObject.DataObjectLookupBase(Of T)).LastServerRefresh
                Return cacheObject
            End If
            If File.Exists(fp) Then
                Dim dsCacheObject As Tortenix.Manager.DataObject.DataObjectLookupBase(Of T)
                Using fs As New FileStream(fp, FileMode.Open, FileAccess.Read)
                    Dim bf As New BinaryFormatter
                    dsCacheObject = bf.Deserialize(fs)
                    fs.Flush()
                End Using
                ' Later loads with the same path are served from memory without reading the disk
                ' again.
                HashTable.Item(fp) = dsCacheObject
                Dim loadedObject As New Tortenix.Manager.DataObject.DataObjectLookupBase(Of T)
                loadedObject.LookupList = dsCacheObject.LookupList.ToList
                loadedObject.LastServerRefresh = dsCacheObject.LastServerRefresh
                Return loadedObject
            End If
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    Friend Sub SaveLookupTableCache(objectForCache As Tortenix.Manager.DataObject.DataObjectLookupBase(Of T))
        Try
            Dim cacheFileName As String = getLookupCacheFilePath()
            ' The object is held by reference, so changes the caller makes to it afterwards show
            ' up in later loads before any reload.
            HashTable.Item(cacheFileName) = objectForCache
            Using fs As New FileStream(cacheFileName, FileMode.Create)
                Dim bf As New BinaryFormatter
                bf.Serialize(fs, objectForCache)
                fs.Flush()
            End Using
        Catch ex As System.Exception
            ' Failures are reported to the user but not rethrown, so a failed write leaves the
            ' in-memory copy updated and the disk copy not.
            ShowErrorMessage("Failed to Write Lookup Cache - " & ex.Message, "Save Lookup Cache")
        End Try
    End Sub

    Private Function getLookupCacheFilePath() As String
        'Cloud and local connections keep their caches in separate folders.
        Dim sDir As DirectoryInfo
        If ConnectorSharedData.curConnection.ConnectionType = Connector.Connection.ConnectionTypeEnum.Cloud Then
            ' For example, a cloud connection with customer number 123 and a row type named Foo
            ' gives <settings>\LocalCache\Cloud_123\Foo_lk.
            sDir = New IO.DirectoryInfo(System.IO.Path.Combine(System.IO.Path.Combine(CStr(TortenixUserSettings.GetUserSettingsDirectory), "LocalCache"), String.Format("Cloud_{0}", ConnectorSharedData.curConnection.TortenixCustomerNo)))
        Else
            sDir = New IO.DirectoryInfo(System.IO.Path.Combine(System.IO.Path.Combine(CStr(TortenixUserSettings.GetUserSettingsDirectory), "LocalCache"), String.Format("Local_{0}", ConnectorSharedData.curConnection.TortenixCustomerNo)))

        End If

        If Not sDir.Exists Then
            sDir.Create()
        End If
        Return System.IO.Path.Combine(sDir.FullName, String.Format("{0}_lk", GetType(T).Name))
    End Function

End Class
