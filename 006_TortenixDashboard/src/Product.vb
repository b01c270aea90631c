' Client for product and product group records: it fetches each by id, saves each when changed,
' and builds lookup lists. Both lookups share one flow. Outside live mode a cached lookup is read
' by key, the service is called only on a cache miss and its result is saved back, and archived
' rows are filtered out unless requested.
Option Explicit On
Option Strict On

Imports Tortenix.ComTortenix
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports Tortenix.Connector
Imports Tortenix.Manager.DataObject

Public Class Product

    Inherits DashboardWCFClientBase(Of IProducts)

    Sub New(ByVal ConnectionKey As ConnectionContext)

        MyBase.New(ConnectionKey)

    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress

        Dim address As EndpointAddress = New EndpointAddress(DashboardCloudService.getEndpointAddress("Product", "Education"))
        Return address

    End Function

    Public Function GetProductGroup(ProductGroup As System.Guid) As DataObject.Models.tblProductGroup

        Return Client.GetProductGroup(ConnectionKey, ProductGroup)

    End Function

    Public Function GetProduct(Product As System.Guid) As DataObject.Models.tblProduct

        Return Client.GetProduct(ConnectionKey, Product)

    End Function

    Public Sub UpdateProductGroup(UpdateContext As UpdateContext, tblProductGroup As DataObject.Models.tblProductGroup)

        ' Skips the round trip when nothing changed. AcceptAllChanges after the call clears the
        ' change state, so the same edits are not sent twice.
        If tblProductGroup.HasChanges Then
            Client.UpdateProductGroup(ConnectionKey, UpdateContext, tblProductGroup)
            tblProductGroup.AcceptAllChanges()
        End If

    End Sub

    Public Sub UpdateProduct(UpdateContext As UpdateContext, tblProduct As DataObject.Models.tblProduct)

        If tblProduct.HasChanges Then
            Client.UpdateProduct(ConnectionKey, UpdateContext, tblProduct)
            tblProduct.AcceptAllChanges()
        End If

    End Sub

    Public Function ProductLookup(IncludeArchive As Boolean) As List(Of dtoProductLookup)

        Dim tortenixlookup As DataObjectLookupBase(Of dtoProductLookup) = Nothing
        Dim lookupBase As New LookupBase(Of dtoProductLookup)(ConnectionKey)

        ' In live mode the cache is bypassed for both reading and saving, so each call fetches
        ' fresh data from the service.
        If ConnectorSharedData.isTortenixLive = False Then
            tortenixlookup = lookupBase.GetLookupCache("Product")
        End If

        ' Reached on a cache miss or in live mode, and the fetched lookup is saved only outside
        ' live mode.
        If tortenixlookup Is Nothing Then
            tortenixlookup = Client.ProductLK(ConnectionKey)
            If ConnectorSharedData.isTortenixLive = False Then
                lookupBase.SaveLookupCache(tortenixlookup)
            End If
        End If

        ' The filter keeps rows whose Archive column equals False; with IncludeArchive True every
        ' row is returned.
        If IncludeArchive = False Then
            tortenixlookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equal, False)
        End If
        Return tortenixlookup.GetFilteredLookupList

    End Function

    Public Function ProductGroupLookup(IncludeArchive As Boolean) As List(Of dtoProductGroupLookup)

        Dim tortenixlookup As DataObjectLookupBase(Of dtoProductGroupLookup) = Nothing
        Dim lookupBase As New LookupBase(Of dtoProductGroupLookup)(ConnectionKey)

        If ConnectorSharedData.isTortenixLive = False Then
            ' Uses its own cache key, "ProductGroup", separate from the product lookup's key.
            tortenixlookup = lookupBase.GetLookupCache("ProductGroup")
        End If

        If tortenixlookup Is Nothing Then
            tortenixlookup = Client.ProductGroupLK(ConnectionKey)
            If ConnectorSharedData.isTortenixLive = False Then
                lookupBase.SaveLookupCache(tortenixlookup)
            End If
        End If

        If IncludeArchive = False Then
            tortenixlookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equal, False)
        End If
        Return tortenixlookup.GetFilteredLookupList

    End Function

End Class
