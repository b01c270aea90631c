' Reads, saves, validates and lists resource types through a WCF service keyed by the base class's
' ConnectionKey. The lookup reads and writes a local cache unless ConnectorSharedData reports a
' live connection. It then narrows the cached or fetched list with filters for group and archive
' state, and can add an (Unspecified) entry at the top.
Imports System.ServiceModel
Imports Tortenix.Connector
Imports Tortenix.Core
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject

Public Class ResourceType
    Inherits DashboardWCFClientBase(Of IDataAccess.IResourceType)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ResourceType", "Education"))
    End Function

    Public Function GetResourceType(ByVal ResourceType As Guid) As tblResourceType
        Dim tblResourceType As tblResourceType
        tblResourceType = Client.GetResourceType(ConnectionKey, ResourceType)
        Return tblResourceType
    End Function
    Public Sub UpdateResourceType(ByVal UpdateContext As UpdateContext, tblResourceType As tblResourceType)
        ' AcceptAllChanges runs whether or not anything was sent, as long as the update call has
        ' not thrown.
        If tblResourceType.HasChanges Then Client.UpdateResourceType(ConnectionKey, UpdateContext, tblResourceType)
        tblResourceType.AcceptAllChanges()
    End Sub

    Public Function ValidateResourceType(tblResourceType As tblResourceType) As String
        ' VB's = treats Nothing as an empty string, so a missing description also fails here; an
        ' empty return string means the record is valid.
        If tblResourceType.ResourceTypeDsc = "" Then Return "Please enter the Resource type description"
        Return ""
    End Function

    Public Function ResourceTypeLookup(IncludeArchive As Boolean) As List(Of dtoResourceTypeLookup)

        ' Passing Guid.Empty as the group means no group filter, and False leaves out the
        ' (Unspecified) row.
        Return ResourceTypeLookup(IncludeArchive, Guid.Empty, False)
    End Function
    Public Function ResourceTypeLookup(IncludeArchive As Boolean, ResourceGroup As Guid) As List(Of dtoResourceTypeLookup)

        Return ResourceTypeLookup(IncludeArchive, ResourceGroup, False)

    End Function
    Public Function ResourceTypeLookup(IncludeArchive As Boolean, ResourceGroup As Guid, IncludeUnspecified As Boolean) As List(Of dtoResourceTypeLookup)
        Dim Lookup As Manager.DataObject.DataObjectLookupBase(Of dtoResourceTypeLookup) = Nothing
        Dim LookupBase = New LookupBase(Of dtoResourceTypeLookup)(ConnectionKey)

        ' When live, the cache is neither read nor written, so every call fetches from the
        ' service.
        If Not ConnectorSharedData.isTortenixLive Then
            Lookup = LookupBase.GetLookupCache("ResourceType")
        End If

        If Lookup Is Nothing Then
            Lookup = Client.ResourceTypeLK(ConnectionKey)
            If Not ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(Lookup)
        End If

        ' For example, a non-empty group with IncludeArchive False adds two Equal filters, keeping
        ' only unarchived types in that group.
        If ResourceGroup <> Guid.Empty Then Lookup.AddFilter("ResourceGroup", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equal, ResourceGroup)
        If IncludeArchive = False Then Lookup.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equal, False)
        Dim result = Lookup.GetFilteredLookupList()
        ' The placeholder is inserted at index 0, with ID Nothing and an empty group Guid, so it
        ' comes before all the filtered rows.
        If IncludeUnspecified Then result.Insert(0, New dtoResourceTypeLookup() With {
                .Archive = False, .ID = Nothing, .ResourceCategoryDsc = "", .ResourceCategoryType = "", .ResourceGroup = Guid.Empty, .ResourceGroupDsc = "", .ResourceTypeDsc = "(Unspecified)"})
        Return result

    End Function


End Class
