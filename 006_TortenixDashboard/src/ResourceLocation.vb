' Wraps the ResourceLocation WCF service: it fetches one location, sends edits only when the
' record has changes, validates the description, and builds a lookup list. The lookup comes from a
' local cache when isTortenixLive is False. It comes from the service when live or on a cache
' miss. It is filtered to non-archived rows unless archived ones are requested.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess

Public Class ResourceLocation
    Inherits DashboardWCFClientBase(Of IResourceLocation)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ResourceLocation", "Education"))
    End Function

    Public Function GetResourceLocation(ResourceLocation As Guid) As tblResourceLocation
        Return Client.GetResourceLocation(ConnectionKey, ResourceLocation)
    End Function

    Public Sub UpdateResourceLocation(UpdateContext As UpdateContext, tblResourceLocation As tblResourceLocation)
        If tblResourceLocation.HasChanges Then
            Client.UpdateResourceLocation(ConnectionKey, UpdateContext, tblResourceLocation)
            tblResourceLocation.AcceptAllChanges()
        End If

    End Sub

    Public Function ValidateResourceLocation(tblResourceLocation As tblResourceLocation) As String
        ' Trim makes whitespace-only input count as empty, so "   " becomes "" and returns the
        ' message; an empty return means the record is valid.
        If tblResourceLocation.ResourceLocationDsc.Trim = "" Then
            Return "Please enter the Resource location description"
        End If
        Return ""
    End Function

    Public Function ResourceLocationLookup(IncludeArchive As Boolean) As List(Of dtoResourceLocationLookup)
        Dim lk As Manager.DataObject.DataObjectLookupBase(Of dtoResourceLocationLookup) = Nothing
        Dim lkb As New LookupBase(Of dtoResourceLocationLookup)(ConnectionKey)


        ' Only a non-live session reads and writes the "ResourceLocation" cache; a live session
        ' fetches from the service on every call.
        If Connector.ConnectorSharedData.isTortenixLive = False Then lk = lkb.GetLookupCache("ResourceLocation")
        If lk Is Nothing Then
            lk = Client.ResourceLocationLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then lkb.SaveLookupCache(lk)
        End If
        If IncludeArchive = False Then lk.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.EqualTo, False)

        Return lk.GetFilteredLookupList

    End Function

End Class
