' Forwards user-group reads and saves to a WCF service through the inherited Client, passing
' ConnectionKey each time. A save is sent only when the group reports changes, and local tracking
' is then reset. User.AccessRights creates one of these proxies to fetch each group it needs.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class UserGroup
    Inherits Tortenix.CoreV4.DashboardWCFClientBase(Of Tortenix.IDataAccess.IUserGroup)

    Public Sub New(ByVal ConnectionKey As DataObject.ConnectionContext)

        MyBase.New(ConnectionKey)

    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("UserGroup", "Dashboard"))
    End Function

    Public Function GetUserGroup(ByVal UserGroup As Guid) As tblUserGroup
        Return Client.GetUserGroup(ConnectionKey, UserGroup)
    End Function

    Public Sub UpdateUserGroup(ByVal UpdateContext As UpdateContext, ByVal tblUserGroup As tblUserGroup)

        If tblUserGroup.HasChanges Then

            Client.UpdateUserGroup(ConnectionKey, UpdateContext, tblUserGroup)

            tblUserGroup.AcceptAllChanges()

        End If

    End Sub

    ''' <summary>
    ''' Reads the UserGroup cache unless the live flag is set, falls back to the server on a miss,
    ''' and saves the result, again only when not live. The returned list excludes archived groups
    ''' unless IncludeArchive is True.
    ''' </summary>
    Public Function UserGroupLookup(ByVal IncludeArchive As Boolean) As List(Of dtoUserGroupLookup)

        Dim LookupTable As Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoUserGroupLookup) = Nothing
        Dim DOLookup As New CoreV4.LookupBase(Of DataObject.dtoUserGroupLookup)(ConnectionKey)

        If Not Connector.ConnectorSharedData.isTortenixLive Then
            'LoadCache
            LookupTable = DOLookup.GetLookupCache("UserGroup")

        End If

        If LookupTable Is Nothing Then
            'GetFromServer
            LookupTable = Client.UserGroupLK(ConnectionKey)

            If Not Connector.ConnectorSharedData.isTortenixLive Then
                'SaveCache
                DOLookup.SaveLookupCache(LookupTable)

            End If

        End If

        If Not IncludeArchive Then LookupTable.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.eEquals, False)

        Return LookupTable.GetFilteredLookupList

    End Function

End Class
