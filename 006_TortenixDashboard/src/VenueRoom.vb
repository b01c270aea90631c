' Client wrapper for the VenueRooms service at DashboardCloudService's "Education" endpoint,
' handling a contact's rooms and a room lookup that can be filtered by venue. Saves send only
' changed rows. The lookup follows the same cache-outside-live pattern as the other lookups.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports Tortenix.Manager.Data
Imports Tortenix.Manager.DataObject
Imports System.ServiceModel
Imports Tortenix.Connector

Public Class VenueRoom
    Inherits DashboardWCFClientBase(Of IVenueRooms)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("VenueRooms", "Education"))
    End Function

    Public Function GetVenueRooms(ContactID As Guid) As List(Of tblVenueRoom)
        Dim VenueRooms As New List(Of tblVenueRoom)(Me.Client.GetVenueRooms(ConnectionKey, ContactID))
        Return VenueRooms
    End Function

    Public Sub UpdateVenueRooms(UpdateContext As UpdateContext, tblVenueRoomList As List(Of tblVenueRoom))

        ' Only rows with HasChanges go to the service. Of five rooms with two edited, two are
        ' sent; with none edited, no call is made and nothing is accepted.
        Dim O = (From VenueRooms In tblVenueRoomList Where VenueRooms.HasChanges = True).ToList

        If O.Count > 0 Then
            Call Client.UpdateVenueRooms(ConnectionKey, UpdateContext, O)
            ' AcceptAllChanges is called on the full list, not just on the rows that were sent.
            tblVenueRoomList.AcceptAllChanges()
        End If

    End Sub

    Public Function VenueRoomLookup(IncludeArchive As Boolean, VenueId As Guid) As List(Of dtoVenueRoomLookup)

        Const strTable As String = "VenueRoom"

        Dim VenueRooms As DataObjectLookupBase(Of dtoVenueRoomLookup) = Nothing

        Dim Lookup As New LookupBase(Of dtoVenueRoomLookup)(ConnectionKey)
        If ConnectorSharedData.isTortenixLive = False Then VenueRooms = CType(Lookup.GetLookupCache(strTable), DataObjectLookupBase(Of dtoVenueRoomLookup))

        If VenueRooms Is Nothing Then
            VenueRooms = Client.VenueRoomLK(ConnectionKey)
        End If

        ' Outside live the cache is saved every time, including when the list was just read from
        ' it.
        If ConnectorSharedData.isTortenixLive = False Then Call Lookup.SaveLookupCache(VenueRooms)

        If IncludeArchive = False Then Call VenueRooms.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equals, False)
        ' Guid.Empty means no venue filter, so rooms for every venue are returned.
        If VenueId <> Guid.Empty Then Call VenueRooms.AddFilter("VenueId", DataObjectLookupRowBase.FilterOperator.Equals, VenueId)

        Return VenueRooms.GetFilteredLookupList

    End Function

End Class
