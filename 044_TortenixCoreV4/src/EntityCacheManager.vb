Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Designed to cache the lookup classes needed to correlate strings based on id's like regions and industry categories
''' </summary>
''' <typeparam name="T"></typeparam>
''' <remarks></remarks>
Public Class EntityCacheManager(Of T As IObjectWithChangeTracker)

    Private ConnectionKey As ConnectionContext

    Public Sub New(ConnectionKey As ConnectionContext)
        Me.ConnectionKey = ConnectionKey
    End Sub

    ''' <summary>
    ''' General methods to return the cache for a given table.
    ''' </summary>
    ''' <param name="TableName">Name of the tabled these list reside</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCache(TableName As String) As List(Of T)
        TableName = TableName
        'getting list of the different tables
        If Not CacheList.GetTableList(Me.ConnectionKey).ContainsKey(TableName.ToLower) Then
            'table does not exist add it to the list of request tables.
            Using CacheMng As New CacheManager(Me.ConnectionKey)
                CacheMng.EnsureTableIsInLookupTable(TableName)
            End Using
            'since we do not have the table to use we will load false.
            Return Nothing
        End If
        Dim RefreshDateTime As Date = CacheList.GetTableList(Me.ConnectionKey).Item(TableName.ToLower)

        Dim eCache = LoadEntityTableCache()
        If eCache?.LastServerRefresh > RefreshDateTime Then
            'the cache out on disk is new enough to use so will will not send a refresh request.
            'return the cache and stream on.

            For Each entity In eCache.EntityList
                'We can't make the objects we pull off to disk productive because that will flag all the data as altered, and cause the system to 
                'unnecessarily try to resave everything to the server.
                entity.ChangeTracker.AcceptChanges()
                entity.StartTrackingAll()
            Next

            Return eCache.EntityList
        End If

        Return Nothing

    End Function

    Private Function LoadEntityTableCache() As dtoCacheItem(Of T)
        Try
            Dim fp As String = getEntityCacheFilePath()
            If System.IO.File.Exists(fp) Then

                Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                Dim ds As dtoCacheItem(Of T)
                Using fs As New System.IO.FileStream(fp, System.IO.FileMode.Open, System.IO.FileAccess.Read)
                    ds = bf.Deserialize(fs)
                    fs.Flush()
                End Using
                Return ds
            End If
        Catch ex As System.Exception
            'lets not report this error, because its the same as the cache file not being found.
        End Try

        Return Nothing
    End Function

    ''' <summary>
    ''' This system should be called by the repository.
    ''' </summary>
    ''' <param name="CacheEntry">A obect of the old repository.</param>
    ''' <remarks></remarks>
    Public Sub SaveCache(CacheEntry As dtoCacheItem(Of T))
        Try
            Dim fp As String = getEntityCacheFilePath()
            Using fs As New System.IO.FileStream(fp, System.IO.FileMode.Create)

                Dim bf As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter
                bf.Serialize(fs, CacheEntry)
                fs.Flush()
            End Using
        Catch ex As System.Exception
            ShowErrorMessage("Failed to Write Entity Cache - " & ex.Message, "Save Entity Cache")
        End Try
    End Sub

    Private Function getEntityCacheFilePath() As String
        Dim sDir As New System.IO.DirectoryInfo(System.IO.Path.Combine(System.IO.Path.Combine(CStr(TortenixUserSettings.GetUserSettingsDirectory), "LocalCache"), String.Format("Cloud_{0}", Connector.ConnectorSharedData.curConnection.TortenixCustomerNo)))
        If Not sDir.Exists Then
            sDir.Create()
        End If
        Return System.IO.Path.Combine(sDir.FullName, GetType(T).Name)
    End Function

End Class
