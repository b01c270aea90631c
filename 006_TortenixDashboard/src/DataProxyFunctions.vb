' Groups shared helpers for the dashboard's ManageDatabase service and for local data handling.
' The service helpers each open a short-lived DataProxyFunctions in a Using block, so its client
' is released after one call. The rest read and write XML lookup cache files, filter or accept
' changed rows, get the current user ID and get the first ID of a lookup list.
Imports System.ComponentModel
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataProxy
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject
Imports Tortenix.IDataAccess
Imports System.Xml.Serialization
Imports Tortenix.Insight

Public Class DataProxyFunctions
    Inherits DashboardWCFClientBase(Of IManageDatabase)

    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ManageDatabase", "Dashboard"))
    End Function

    Public Shared Function CheckDeleteAllowed(ByVal ConnectionKey As ConnectionContext, ByVal ID As Guid, ByVal KeyFieldName As String) As String
        Using DataProxyFunctions As New DataProxyFunctions(ConnectionKey)
            ' Returns the service's string result unchanged; the meaning of its contents is
            ' decided by the service.
            Return DataProxyFunctions.Client.CheckDeleteAllowed(ConnectionKey, ID, KeyFieldName)
        End Using
    End Function

    Public Shared Function AnonyniseDataCreate(ByVal ConnectionKey As ConnectionContext, ByVal CutOffDate As Date, ByVal IgnoreDebtorBalances As Boolean) As String
        Using DataProxyFunctions As New DataProxyFunctions(ConnectionKey)
            Return DataProxyFunctions.Client.AnonyniseDataCreate(ConnectionKey, CutOffDate, IgnoreDebtorBalances)
        End Using
    End Function

    Public Shared Function AnonyniseData(ByVal ConnectionKey As ConnectionContext) As String
        Using DataProxyFunctions As New DataProxyFunctions(ConnectionKey)
            Return DataProxyFunctions.Client.AnonyniseData(ConnectionKey)
        End Using
    End Function

    ''' <summary>
    ''' Reads an XML-serialised List(Of T) from the given path. Any failure, whether a missing file
    ''' or unreadable content, gives a new empty list. Callers therefore cannot tell a missing cache
    ''' from an empty one.
    ''' </summary>
    Public Shared Function GetLookupCache(Of T)(ByVal LookupCacheName As String) As List(Of T)
        Dim lkList As List(Of T)
        Try
            Dim reader As XmlSerializer
            reader = New XmlSerializer(GetType(List(Of T)))
            Using file As IO.FileStream = New IO.FileStream(LookupCacheName, IO.FileMode.Open)
                lkList = CType(reader.Deserialize(file), List(Of T))
            End Using
        Catch ex As Exception
            'error will happen if file not in place, so create the list new
            lkList = New List(Of T)
        End Try
        Return lkList

    End Function

    Public Shared Sub SaveLookupCache(Of T)(ByVal LookupCacheName As String, ByVal lkList As List(Of T))
        Try
            ' write the file
            Dim writer As New XmlSerializer(GetType(List(Of T)))
            ' The False argument overwrites any existing file instead of appending to it.
            Using file As New System.IO.StreamWriter(LookupCacheName, False)
                writer.Serialize(file, lkList)
            End Using
        Catch ex As Exception
            'if there is an error, just do not even try to write the file
        End Try
    End Sub

    ''' <summary>
    ''' Keeps every row whose RowState is anything but Unchanged. The same row objects are
    ''' returned, not copies. An empty list gives an empty list.
    ''' </summary>
    Public Shared Function GetListChanges(Of T As Manager.DataObject.DataObjectRowBase)(ByVal OrgList As List(Of T)) As List(Of T)
        Dim NewList As New List(Of T)
        For Each Obj As Manager.DataObject.DataObjectRowBase In OrgList
            If Obj.RowState <> Manager.DataObject.DataObjectRowBase.enumRowState.Unchanged Then
                NewList.Add(Obj)
            End If
        Next
        Return NewList
    End Function

    Public Shared Sub AcceptChangesToList(Of T As Manager.DataObject.DataObjectRowBase)(ByRef OrgList As List(Of T))
        For Each Obj As Manager.DataObject.DataObjectRowBase In OrgList
            ' Only rows not in the Unchanged state have AcceptChanges called.
            If Obj.RowState <> Manager.DataObject.DataObjectRowBase.enumRowState.Unchanged Then
                Obj.AcceptChanges()
            End If
        Next
    End Sub

    Public Shared Function CurrentUserID() As Guid
        ' Returns Guid.Empty when running live; otherwise it returns the UserID of CoreV4's
        ' current user.
        If Connector.ConnectorSharedData.isTortenixLive Then Return Nothing
        Return CoreV4.Common.CurrenttblUser.UserID
    End Function

    Public Shared Function GetFirstID(Of T As Manager.DataObject.DataObjectLookupRowBase)(ByVal list As BindingList(Of T)) As Guid
        ' Reads the first row's ID.Value, so that ID must be set. An empty list gives Guid.Empty.
        If list.Count > 0 Then Return list(0).ID.Value
        Return Nothing
    End Function

End Class
