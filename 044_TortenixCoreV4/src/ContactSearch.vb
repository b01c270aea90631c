Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class ContactSearch
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.IContactSearch)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    'If you need to add service, go into app.config and web.config and add endpoint and binding config.
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("ContactSearch", "Dashboard"))
    End Function

    Public Function EmailContactLookup(ContactCategory As Integer, SearchType As Integer, SearchText As String) As List(Of dtoContactLookup)
        Return Client.EmailContactLK(Me.ConnectionKey, ContactCategory, SearchType, SearchText)
    End Function

End Class
