' Client wrapper for the finish-reason reference table, built on DashboardWCFClientBase over the
' IGovFinishReason contract. A record is fetched with change tracking started, checked by
' ValidateGovFinishReason, and sent back by UpdateGovFinishReason only when it has changes. After
' a save, the "GovFinishReason" cache entry is invalidated. GovFinishReasonLookup reads that same
' cache name, so the next lookup after a save reloads from the service.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess

Public Class GovFinishReason
    Inherits DashboardWCFClientBase(Of IGovFinishReason)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As EndpointAddress
        ' The service address is resolved by name within the "Education" group, and the empty
        ' array adds no address headers.
        Return New EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("GovFinishReason", "Education"), {})
    End Function

    Public Function GetGovFinishReasonDsc(GovFinishReason As Guid) As String

        Dim GovFinishReasonDsc As String

        ' Goes through GetGovFinishReason, so each description read costs one service call and
        ' returns a tracked record that is then discarded.
        GovFinishReasonDsc = GetGovFinishReason(GovFinishReason).GovFinishReasonDsc

        Return GovFinishReasonDsc

    End Function

    Public Function GetGovFinishReason(GovFinishReason As Guid) As tblGovFinishReason

        Dim tblGovFinishReason As tblGovFinishReason = Client.GetGovFinishReason(ConnectionKey, GovFinishReason)

        ' Tracking starts before the record reaches the caller, so edits made afterwards are the
        ' ones HasChanges in UpdateGovFinishReason can report.
        tblGovFinishReason.StartTrackingAll()

        Return tblGovFinishReason

    End Function

    Public Function ValidateGovFinishReason(tblGovFinishReason As tblGovFinishReason) As String

        ' VB string equality treats Nothing as equal to "", so a missing description also fails,
        ' while a description of a single space passes. Callers treat an empty return as valid.
        If tblGovFinishReason.GovFinishReasonDsc = "" Then
            Return "Please enter the GovFinishReason description"
        Else
            Return ""
        End If
    End Function

    Public Sub UpdateGovFinishReason(UpdateContext As Tortenix.DataObject.UpdateContext, tblGovFinishReason As tblGovFinishReason)

        If tblGovFinishReason.HasChanges Then

            Client.UpdateGovFinishReason(ConnectionKey, UpdateContext, tblGovFinishReason)
            ' Runs only after the service call returns. If that call throws, the record keeps its
            ' pending changes and the cache is not invalidated.
            tblGovFinishReason.AcceptAllChanges()

            CacheList.InvalidateCache("GovFinishReason")

        End If

    End Sub

    Public Function GovFinishReasonLookup(IncludeArchive As Boolean) As List(Of dtoGovFinishReasonLookup)

        'THE STOP NAME KEY RELATES TO THE CACHE NAME
        Dim cacheName As String = "GovFinishReason"

        Dim LookupData As Manager.DataObject.DataObjectLookupBase(Of dtoGovFinishReasonLookup) = Nothing

        Dim Cache As New LookupBase(Of dtoGovFinishReasonLookup)(ConnectionKey)

        ' When the live flag is set, the cache is neither read nor written, and every lookup goes
        ' to the service.
        If Not Connector.ConnectorSharedData.isTortenixLive Then LookupData = Cache.GetLookupCache(cacheName)

        If LookupData Is Nothing Then

            LookupData = Client.GovFinishReasonLK(ConnectionKey)

            If Not Connector.ConnectorSharedData.isTortenixLive Then Cache.SaveLookupCache(LookupData)

        End If

        If Not IncludeArchive Then
            LookupData.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equals, False)
        End If

        Return LookupData.GetFilteredLookupList

    End Function

End Class
