' Keeps a process-wide copy of a table-to-date map fetched through a service client, and lets
' callers mark single tables stale. GetTableList refetches only when nothing is held or the last
' fetch is over five seconds old; InvalidateCache edits the held map in place.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class CacheList

    Private Shared m_CacheList As Dictionary(Of String, Date)
    Public Shared Property LastUpdate As Date

    Public Shared Function GetTableList(ConnectionKey As ConnectionContext) As Dictionary(Of String, Date)
        ' Whole seconds are compared, so with LastUpdate at 10:00:00 a call at 10:00:05 reuses the
        ' map and one at 10:00:06 refetches.
        If m_CacheList Is Nothing OrElse DateDiff(DateInterval.Second, LastUpdate, Now) > 5 Then
            ' Set before the fetch, so if the fetch throws while an older map is held, that map is
            ' still served for five seconds.
            LastUpdate = Now
            Using CacheMng As New CacheManager(ConnectionKey)
                m_CacheList = CacheMng.GetCacheList
            End Using
        End If
        Return m_CacheList
    End Function

    Public Shared Sub InvalidateCache(TableName As String)
        If m_CacheList IsNot Nothing AndAlso m_CacheList.ContainsKey(TableName) Then
            ' Date.MinValue is earlier than any real date. Unknown tables, or a map not yet
            ' loaded, are left unchanged, and the next refetch replaces the value.
            m_CacheList(TableName) = Date.MinValue
        End If
    End Sub

End Class

Public Class CacheManager
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.ICacheManager)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("CacheManager", "Dashboard"))
    End Function

    Public Function GetCacheList() As Dictionary(Of String, Date)
        ' Every call here forwards the ConnectionKey passed to the constructor.
        Return Me.Client.GetCacheList(Me.ConnectionKey)
    End Function

    Public Sub UpdateSortableLookupList(UpdateContext As UpdateContext, RecordType As String, dtoSortableRecordCardUpdateList As List(Of dtoSortableRecordCardUpdate))
        Me.Client.UpdateSortableLookupList(Me.ConnectionKey, UpdateContext, RecordType, dtoSortableRecordCardUpdateList)
    End Sub


    Public Sub EnsureTableIsInLookupTable(TableName As String)
        Me.Client.EnsureTableIsInLookupTable(Me.ConnectionKey, TableName)
    End Sub

End Class
