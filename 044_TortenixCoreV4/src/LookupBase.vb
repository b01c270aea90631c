Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports Tortenix.DataObject

''' <summary>
''' Designed to cache the lookup classes needed to correlate strings based on id's like regions and industry categories
''' </summary>
''' <typeparam name="T"></typeparam>
''' <remarks></remarks>
Public Class LookupBase(Of T As DataObjectLookupRowBase)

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
    Public Function GetLookupCache(TableName As String) As DataObjectLookupBase(Of T)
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
        Dim lkCache As New LookupCacheManager(Of T)
        Dim DataObjectLookupBase As DataObjectLookupBase(Of T)
        DataObjectLookupBase = lkCache.LoadLookupTableCache()

        If DataObjectLookupBase IsNot Nothing AndAlso DataObjectLookupBase.LastServerRefresh > RefreshDateTime Then
            'the cache out on disk is new enough to use so will will not send a refresh request.
            'return the cache and stream on.
            Return DataObjectLookupBase
        End If

        Return Nothing

    End Function

    Public Sub SaveLookupCache(lookuplist As DataObjectLookupBase(Of T))
        Dim lkCache As New LookupCacheManager(Of T)
        lkCache.SaveLookupTableCache(lookuplist)
    End Sub

End Class
