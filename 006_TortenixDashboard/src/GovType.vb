' Client wrapper for the governor type reference table over the IGovType contract. It follows the
' same cycle as the other reference tables: fetch with tracking, validate the description, save
' only when changed, then invalidate the "GovType" cache so that GovTypeLookup reloads. Lookups
' use the local cache only when the live flag is off.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess

Public Class GovType
    Inherits DashboardWCFClientBase(Of IGovType)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("GovType", "Education"), {})
    End Function

    Public Function GetGovTypeDsc(GovType As Guid) As String

        Dim GovTypeDsc As String

        ' A Nothing record from GetGovType would fail before this property is read, since tracking
        ' is started on it first.
        GovTypeDsc = GetGovType(GovType).GovTypeDsc

        Return GovTypeDsc

    End Function

    Public Function GetGovType(GovType As Guid) As tblGovType

        Dim tblGovType As tblGovType = Client.GetGovType(ConnectionKey, GovType)

        tblGovType.StartTrackingAll()

        Return tblGovType

    End Function

    Public Function ValidateGovType(tblGovType As tblGovType) As String

        ' An empty return signals a valid record. Because Nothing equals "" in VB, a description
        ' that was never set is rejected as well.
        If tblGovType.GovTypeDsc = "" Then
            Return "Please enter the GovType description"
        Else
            Return ""
        End If
    End Function

    Public Sub UpdateGovType(UpdateContext As Tortenix.DataObject.UpdateContext, tblGovType As tblGovType)

        If tblGovType.HasChanges Then

            Client.UpdateGovType(ConnectionKey, UpdateContext, tblGovType)
            ' Accepting changes only after the service call means a failed save leaves the edits
            ' pending for a retry.
            tblGovType.AcceptAllChanges()

            CacheList.InvalidateCache("GovType")

        End If

    End Sub

    Public Function GovTypeLookup(IncludeArchive As Boolean) As List(Of dtoGovTypeLookup)

        'THE STOP NAME KEY RELATES TO THE CACHE NAME
        Dim cacheName As String = "GovType"

        Dim LookupData As Manager.DataObject.DataObjectLookupBase(Of dtoGovTypeLookup) = Nothing

        Dim Cache As New LookupBase(Of dtoGovTypeLookup)(ConnectionKey)

        ' LookupData stays Nothing unless a cached copy is found, and that is what sends the
        ' method to the service below.
        If Not Connector.ConnectorSharedData.isTortenixLive Then LookupData = Cache.GetLookupCache(cacheName)

        If LookupData Is Nothing Then

            LookupData = Client.GovTypeLK(ConnectionKey)

            ' The freshly fetched list is saved back only in non-live mode, the same condition as
            ' the read above.
            If Not Connector.ConnectorSharedData.isTortenixLive Then Cache.SaveLookupCache(LookupData)

        End If

        If Not IncludeArchive Then
            ' The filter is applied after caching, so the cache holds archived rows too, and
            ' IncludeArchive can differ between calls.
            LookupData.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equals, False)
        End If

        Return LookupData.GetFilteredLookupList

    End Function

End Class
