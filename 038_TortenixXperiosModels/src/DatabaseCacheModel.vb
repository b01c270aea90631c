''' <summary>
''' Describes the sync state of a local database cache: which tables are cached and when each last
''' changed or synced, which records are to be deleted, and whether a full sync is needed. Cached
''' tables and deletions are nested item types. Both carry a UseMasterDatabase flag, but only the
''' cached-table item turns it into a table name. The two lists start empty rather than Nothing, so
''' items can be added without a null check.
''' </summary>
Public Class DatabaseCacheModel

    Public Sub New()

    End Sub
    <Runtime.Serialization.DataMember>
    Public Property DatabaseMajor As Integer
    <Runtime.Serialization.DataMember>
    Public Property [CacheList] As New List(Of CacheListItem)
    <Runtime.Serialization.DataMember>
    Public Property DeleteList As New List(Of CacheDelete)
    <Runtime.Serialization.DataMember>
    Public Property LastSyncDateTime As Date
    <Runtime.Serialization.DataMember>
    Public Property FullSyncRequired As Boolean = False

    Public Class CacheListItem
        Public Sub New()

        End Sub
        <Runtime.Serialization.DataMember>
        Public Property SharedTable As Boolean
        <Runtime.Serialization.DataMember>
        Public Property TableName As String
        <Runtime.Serialization.DataMember>
        Public Property LastChanged As Date
        <Runtime.Serialization.DataMember>
        Public Property LargeTable As Boolean
        <Runtime.Serialization.DataMember>
        Public Property UseMasterDatabase As Boolean
        <Runtime.Serialization.DataMember>
        Public Property LastSync As Date


        ''' <summary>
        ''' Appends "Master" when UseMasterDatabase is set, so table Customer becomes
        ''' CustomerMaster; otherwise the name is returned unchanged.
        ''' </summary>
        Public ReadOnly Property ResolvedTableName As String
            Get
                If (UseMasterDatabase = False) Then
                    Return TableName
                Else
                    Return TableName + "Master"
                End If
            End Get
        End Property

    End Class

    Public Class CacheDelete

        <Runtime.Serialization.DataMember>
        Public Property SharedTable As Boolean
        <Runtime.Serialization.DataMember>
        Public Property TableName As String
        <Runtime.Serialization.DataMember>
        Public Property RecordID As Guid
        <Runtime.Serialization.DataMember>
        Public Property UseMasterDatabase As Boolean

        Public Sub New()

        End Sub

    End Class
End Class
