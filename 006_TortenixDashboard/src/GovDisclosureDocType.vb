' Wraps a WCF service client for governor disclosure document types. It reads a record or just its
' description, validates it, sends edits and builds a lookup list. GetGovDisclosureDocType starts
' change tracking, and UpdateGovDisclosureDocType depends on that through HasChanges. After a
' saved edit, UpdateGovDisclosureDocType also invalidates the CacheList entry named
' "GovDisclosureDocType", the same name the lookup reads its cache by.
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports Tortenix.Core

Public Class GovDisclosureDocType
    Inherits DashboardWCFClientBase(Of IGovDisclosureDocType)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        ' The address comes from DashboardCloudService.getEndpointAddress called with
        ' "GovDisclosureDocType" and "Education".
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("GovDisclosureDocType", "Education"))
    End Function

#Region "Read/Update"

    Public Function GetGovDisclosureDocTypeDsc(GovDisclosureDocType As Guid) As String
        ' Fetches the whole record, with tracking started, in one service call and returns only
        ' its description.
        Return GetGovDisclosureDocType(GovDisclosureDocType).GovDisclosureDocTypeDsc
    End Function

    Public Function GetGovDisclosureDocType(GovDisclosureDocType As Guid) As tblGovDisclosureDocType

        Dim _instance As tblGovDisclosureDocType

        _instance = Me.Client.GetGovDisclosureDocType(ConnectionKey, GovDisclosureDocType)
        _instance.StartTrackingAll
        Return _instance

    End Function


    Public Function ValidateGovDisclosureDocType(tblGovDisclosureDocType As tblGovDisclosureDocType) As String
        ' An empty string means the record is valid.
        If tblGovDisclosureDocType.GovDisclosureDocTypeDsc = "" Then
            Return "Please enter the Governor Disclosure Document Type description"
        End If
        Return ""
    End Function

    Public Sub UpdateGovDisclosureDocType(UpdateContext As UpdateContext, tblGovDisclosureDocType As tblGovDisclosureDocType)

        ' Unchanged records are skipped. AcceptAllChanges and the cache invalidation run only if
        ' the service call returns without throwing.
        If tblGovDisclosureDocType.HasChanges Then

            Me.Client.UpdateGovDisclosureDocType(ConnectionKey, UpdateContext, tblGovDisclosureDocType)
            tblGovDisclosureDocType.AcceptAllChanges
            CacheList.InvalidateCache("GovDisclosureDocType")

        End If

    End Sub
#End Region

#Region "Lookups"

    Public Function GovDisclosureDocTypeLookup(IncludeArchive As Boolean) As List(Of dtoGovDisclosureDocTypeLookup)

        Dim LK As Manager.DataObject.DataObjectLookupBase(Of dtoGovDisclosureDocTypeLookup) = Nothing
        Dim LC As LookupBase(Of dtoGovDisclosureDocTypeLookup) = New LookupBase(Of dtoGovDisclosureDocTypeLookup)(ConnectionKey)

        ' Outside live mode, the named cache is tried first and a fetched list is saved into it.
        ' In live mode the service is always called. Archived rows are filtered out unless
        ' IncludeArchive is True.
        If Connector.ConnectorSharedData.isTortenixLive = False Then LK = LC.GetLookupCache("GovDisclosureDocType")
        If LK Is Nothing Then
            LK = Client.GovDisclosureDocTypeLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then LC.SaveLookupCache(LK)
        End If
        If Not IncludeArchive Then LK.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equal, False)

        Return LK.GetFilteredLookupList

    End Function

#End Region

End Class
