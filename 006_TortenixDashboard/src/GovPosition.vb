' Client wrapper for the governor position reference table, built on DashboardWCFClientBase over
' the IGovPosition contract. Reads start change tracking on the returned record. Saves happen only
' for changed records and end by clearing the "GovPosition" cache entry. The lookup method serves
' from that cache when it is allowed, so a save makes the following lookup fetch fresh rows from
' the service.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess

Public Class GovPosition
    Inherits DashboardWCFClientBase(Of IGovPosition)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("GovPosition", "Education"), {})
    End Function

    Public Function GetGovPositionDsc(GovPosition As Guid) As String

        Dim GovPositionDsc As String

        ' Fetches the whole record through GetGovPosition just to read its description.
        GovPositionDsc = GetGovPosition(GovPosition).GovPositionDsc

        Return GovPositionDsc

    End Function

    Public Function GetGovPosition(GovPosition As Guid) As tblGovPosition

        Dim tblGovPosition As tblGovPosition = Client.GetGovPosition(ConnectionKey, GovPosition)

        ' Tracking is switched on here, so UpdateGovPosition only sees changes made after this
        ' call.
        tblGovPosition.StartTrackingAll()

        Return tblGovPosition

    End Function

    Public Function ValidateGovPosition(tblGovPosition As tblGovPosition) As String

        ' Nothing compares equal to "" in VB, so a null or empty description returns the message.
        ' Any other text, including whitespace, returns "" meaning valid.
        If tblGovPosition.GovPositionDsc = "" Then
            Return "Please enter the GovPosition description"
        Else
            Return ""
        End If
    End Function

    Public Sub UpdateGovPosition(UpdateContext As Tortenix.DataObject.UpdateContext, tblGovPosition As tblGovPosition)

        If tblGovPosition.HasChanges Then

            ' Skipped entirely for an unchanged record, so there is no round trip and no cache
            ' invalidation.
            Client.UpdateGovPosition(ConnectionKey, UpdateContext, tblGovPosition)
            tblGovPosition.AcceptAllChanges()

            ' Uses the same key that GovPositionLookup passes as its cache name, which ties the
            ' save to the lookup's next reload.
            CacheList.InvalidateCache("GovPosition")

        End If

    End Sub

    Public Function GovPositionLookup(IncludeArchive As Boolean) As List(Of dtoGovPositionLookup)

        'THE STOP NAME KEY RELATES TO THE CACHE NAME
        Dim cacheName As String = "GovPosition"

        Dim LookupData As Manager.DataObject.DataObjectLookupBase(Of dtoGovPositionLookup) = Nothing

        Dim Cache As New LookupBase(Of dtoGovPositionLookup)(ConnectionKey)

        If Not Connector.ConnectorSharedData.isTortenixLive Then LookupData = Cache.GetLookupCache(cacheName)

        If LookupData Is Nothing Then

            LookupData = Client.GovPositionLK(ConnectionKey)

            If Not Connector.ConnectorSharedData.isTortenixLive Then Cache.SaveLookupCache(LookupData)

        End If

        If Not IncludeArchive Then
            ' Without this filter, archived rows are returned along with active ones. With
            ' IncludeArchive False, only rows whose Archive column equals False remain.
            LookupData.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equals, False)
        End If

        Return LookupData.GetFilteredLookupList

    End Function

End Class
