' Wraps the Dashboard current-user service. GetCurrentUser starts tracking on the fetched record,
' and UpdateCurrentUser sends it back only when HasChanges is set, then accepts the changes.
Imports System.Runtime.CompilerServices
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataProxy
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject
Imports Tortenix.IDataAccess
Imports System.Xml.Serialization
Imports Tortenix.Insight

Public Class CurrentUser
    Inherits DashboardWCFClientBase(Of ICurrentUser)

    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("CurrentUser", "Dashboard"))
    End Function


    Public Function GetCurrentUser(ByVal CurrentUser As Guid) As Tortenix.DataObject.Models.tblCurrentUser
        Dim o = Client.GetCurrentUser(ConnectionKey, CurrentUser)
        o.StartTrackingAll()
        Return o
    End Function

    Public Sub UpdateCurrentUser(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCurrentUser As tblCurrentUser)
        ' An unchanged record causes no service call.
        If tblCurrentUser.HasChanges Then
            Client.UpdateCurrentUser(ConnectionKey, UpdateContext, tblCurrentUser)
            tblCurrentUser.AcceptAllChanges()
        End If
    End Sub


End Class
