' Reads, validates and saves report technique categories through a WCF client aimed at the
' ReportTechniqueCategory endpoint of the Education cloud service. Fetched rows start change
' tracking, so updates reach the service only when the row has changes. Lookups use a local cache
' when isTortenixLive is False, fall back to the service on a miss, and drop archived rows unless
' asked to keep them.
Imports Tortenix
Imports Tortenix.DataObject
Imports System.ServiceModel
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports Tortenix.DataProxy
Imports Tortenix.CoreV4
Imports Tortenix.Models
Imports Tortenix.DataObject.BaseClasses
Imports Tortenix.Connector

Public Class ReportTechniqueCategory
    Inherits DashBoardWCFClientBase(Of IDataAccess.IReportTechniqueCategory)

    Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ReportTechniqueCategory", "Education"))
    End Function

    Public Function GetReportTechniqueCategoryDsc(ReportTechniqueCategory As System.Guid) As String
        Return Me.GetReportTechniqueCategory(ReportTechniqueCategory).CategoryDsc
    End Function

    Public Function GetReportTechniqueCategory(ReportTechniqueCategory As System.Guid) As tblReportTechniqueCategory
        Dim LocalReportTechniqueCategory As tblReportTechniqueCategory
        ' The row is fetched for this connection context, and tracking starts right after so the
        ' caller's edits are recorded for UpdateReportTechniqueCategory to detect.
        LocalReportTechniqueCategory = Me.Client.GetReportTechniqueCategory(Me.ConnectionKey, ReportTechniquecategory)
        LocalReportTechniqueCategory.StartTrackingAll()
        Return LocalReportTechniqueCategory
    End Function

    Public Function ValidateReportTechniqueCategory(tblReportTechniqueCategory As tblReportTechniqueCategory) As String
        ' Only an exactly empty description fails; the empty string returned otherwise means the
        ' row passed.
        If (tblReportTechniqueCategory.CategoryDsc = "") Then
            Return "Please enter the ReportTechniqueCategory description"
        End If
        Return ""
    End Function

    Public Sub UpdateReportTechniqueCategory(UpdateContext As UpdateContext, tblReportTechniqueCategory As tblReportTechniqueCategory)
        ' Unchanged rows skip the service call, and accepting changes after the call resets
        ' tracking so the same edits are not sent again.
        If tblReportTechniqueCategory.HasChanges() Then
            Me.Client.UpdateReportTechniqueCategory(Me.ConnectionKey, UpdateContext, tblReportTechniqueCategory)
            tblReportTechniqueCategory.AcceptAllChanges()
        End If
    End Sub

    ''' <summary>
    ''' Returns a lookup list for report technique categories
    ''' </summary>
    Public Function ReportTechniqueCategoryLookup(IncludeArchive As Boolean) As List(Of dtoReportTechniqueCategoryLookup)

        Dim LookupList As DataObjectLookupBase(Of dtoReportTechniqueCategoryLookup) = Nothing

        Dim LocalDefaultCacheManager As New LookupBase(Of dtoReportTechniqueCategoryLookup)(ConnectionKey)

        ' When isTortenixLive is True the cache is neither read nor saved, so every call queries
        ' the service.
        If ConnectorSharedData.isTortenixLive = False Then
            LookupList = LocalDefaultCacheManager.GetLookupCache("ReportTechniqueCategory")
        End If

        If LookupList Is Nothing Then
            LookupList = Client.ReportTechniqueCategoryLK(ConnectionKey)
            If ConnectorSharedData.isTortenixLive = False Then
                LocalDefaultCacheManager.SaveLookupCache(LookupList)
            End If
        End If

        ' Example: IncludeArchive False adds Archive = False, so archived categories are left out
        ' of the filtered list.
        If IncludeArchive = False Then
            LookupList.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equal, False)
        End If

        Return LookupList.GetFilteredLookupList()

    End Function

End Class
