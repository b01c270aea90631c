' Wraps the ResourceCategory WCF service for the dashboard: it reads one category, saves edits
' only when the record reports changes, checks that a description was entered, and builds a lookup
' list. The lookup is read from a local cache unless ConnectorSharedData.isTortenixLive is True.
' On a cache miss it is fetched from the service. An archive filter is then added before the
' filtered list is returned.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess

Public Class ResourceCategory
    Inherits DashboardWCFClientBase(Of IResourceCategory)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ResourceCategory", "Education"))
    End Function

    Public Function GetResourceCategory(ResourceCategory As Guid, IncludeArchive As Boolean) As tblResourceCategory
        Return Client.GetResourceCategory(ConnectionKey, ResourceCategory)
    End Function

    Public Sub UpdateResourceCategory(UpdateContext As UpdateContext, tblResourceCategory As tblResourceCategory)
        If tblResourceCategory.HasChanges Then
            ' AcceptAllChanges runs only after the service call returns, so if the call throws,
            ' the record keeps its pending changes.
            Client.UpdateResourceCategory(ConnectionKey, UpdateContext, tblResourceCategory)
            tblResourceCategory.AcceptAllChanges()
        End If

    End Sub

    Public Function ValidateResourceCategory(tblResourceCategory As tblResourceCategory) As String
        ' VB string equality treats Nothing as "", so a missing description also gets the message;
        ' an empty return means the record is valid.
        If tblResourceCategory.ResourceCategoryDsc = "" Then
            Return "Please enter the Resource Category Description."
        End If
        Return ""
    End Function
    Public Function ResourceCategorylookup(IncludeArchive As Boolean, IncludeUnspecified As Boolean) As List(Of dtoResourceCategoryLookup)
        Dim lk As Manager.DataObject.DataObjectLookupBase(Of dtoResourceCategoryLookup) = Nothing
        Dim lkb As New LookupBase(Of dtoResourceCategoryLookup)(ConnectionKey)


        If Connector.ConnectorSharedData.isTortenixLive = False Then lk = lkb.GetLookupCache("ResourceCategory")
        If lk Is Nothing Then
            lk = Client.ResourceCategoryLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then lkb.SaveLookupCache(lk)
        End If

        If IncludeArchive = False Then lk.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.EqualTo, False)

        Return lk.GetFilteredLookupList


    End Function
End Class
