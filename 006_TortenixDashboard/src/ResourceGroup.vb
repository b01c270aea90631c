' Wraps the ResourceGroup WCF service: it fetches a group with or without its types, saves edits
' only when the record has changes, validates the description, and returns lookup lists. All three
' ResourceGrouplookup overloads end in the last one. That overload takes the lookup from a local
' cache when not live, or otherwise from the service. It then adds optional category and archive
' filters before reading the filtered list.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess

Public Class ResourceGroup
    Inherits DashboardWCFClientBase(Of IResourceGroup)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ResourceGroup", "Education"))
    End Function

    Public Function GetResourceGroup(ResourceGroup As Guid) As tblResourceGroup
        Return Client.GetResourceGroup(ConnectionKey, ResourceGroup)
    End Function

    Public Function GetResourceGroupWithTypes(ResourceGroup As Guid) As tblResourceGroup
        Return Client.GetResourceGroupWithTypes(ConnectionKey, ResourceGroup)
    End Function

    Public Sub UpdateResourceGroup(UpdateContext As UpdateContext, tblResourceGroup As tblResourceGroup)
        If tblResourceGroup.HasChanges Then
            ' The record is accepted only after the service call returns, so a failed save leaves
            ' its changes pending for another attempt.
            Client.UpdateResourceGroup(ConnectionKey, UpdateContext, tblResourceGroup)
            tblResourceGroup.AcceptAllChanges()
        End If

    End Sub

    Public Function ValidateResourceGroup(tblResourceGroup As tblResourceGroup) As String
        If tblResourceGroup.ResourceGroupDsc = "" Then
            Return "Please enter the Resource group description"
        End If
        Return ""
    End Function

    Public Function ResourceGrouplookup(IncludeArchive As Boolean) As List(Of dtoResourceGroupLookup)
        ' Guid.Empty means no category filter, so ResourceGrouplookup(True) adds neither filter to
        ' the lookup.
        Return ResourceGrouplookup(IncludeArchive, Guid.Empty, False)
    End Function
    Public Function ResourceGrouplookup(IncludeArchive As Boolean,
                                       ResourceCategory As Guid) As List(Of dtoResourceGroupLookup)
        Return ResourceGrouplookup(IncludeArchive, ResourceCategory, False)
    End Function
    Public Function ResourceGrouplookup(IncludeArchive As Boolean,
                                       ResourceCategory As Guid,
                                       IncludeUnspecified As Boolean) As List(Of dtoResourceGroupLookup)
        Dim lk As Manager.DataObject.DataObjectLookupBase(Of dtoResourceGroupLookup) = Nothing
        Dim lkb As New LookupBase(Of dtoResourceGroupLookup)(ConnectionKey)


        ' When live, the cache is skipped and lk stays Nothing, so the service is always called.
        ' When not live, a cache miss also calls the service, and the result is stored for later
        ' calls.
        If Connector.ConnectorSharedData.isTortenixLive = False Then lk = lkb.GetLookupCache("ResourceGroup")
        If lk Is Nothing Then
            lk = Client.ResourceGroupLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then lkb.SaveLookupCache(lk)
        End If

        ' With category X and IncludeArchive False, both EqualTo filters, ResourceCategory = X and
        ' Archive = False, are added to lk before the list is read.
        If ResourceCategory <> Guid.Empty Then lk.AddFilter("ResourceCategory", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.EqualTo, ResourceCategory)
        If IncludeArchive = False Then lk.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.EqualTo, False)

        Return lk.GetFilteredLookupList


    End Function
End Class
