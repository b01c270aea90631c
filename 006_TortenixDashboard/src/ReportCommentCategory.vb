' Client for report comment categories. It loads a category with tracking started, returns its
' description on request, validates the description, and saves the category when it has changes.
' The category lookup is fetched from the service and cached outside live mode. Archived rows are
' filtered out of the lookup unless the caller asks for them.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports dlkr = Tortenix.Manager.DataObject.DataObjectLookupRowBase

Public Class ReportCommentCategory
    Inherits DashboardWCFClientBase(Of IReportCommentCategory)


#Region " Construction / Destruction "

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

#End Region

#Region " Service Endpointaddress "

    Protected Overrides Function GetEndPoint() As EndpointAddress

        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ReportCommentCategory", "Education"))

    End Function

#End Region

#Region " Service Calls - Read "


    Public Function GetReportCommentCategoryDsc(ReportCommentCategory As Guid) As String

        ' Delegates to GetReportCommentCategory, so reading only CategoryDsc still performs the
        ' full fetch and starts tracking.
        Return Me.GetReportCommentCategory(ReportCommentCategory).CategoryDsc

    End Function

    Public Function GetReportCommentCategory(ReportCommentCategory As Guid) As tblReportCommentCategory

        Dim Result As tblReportCommentCategory = Me.Client.GetReportCommentCategory(Me.ConnectionKey, ReportCommentCategory)
        ' Tracking is started here, before any caller edits, so later edits happen on a tracked
        ' record.
        Result.StartTrackingAll

        Return Result

    End Function

#End Region

#Region " Service Calls - Validate / Update "

    ''' <summary>
    ''' Returns the description message when CategoryDsc is empty or Nothing, otherwise an empty
    ''' string.
    ''' </summary>
    Public Function ValidateReportCommentCategory(tblReportCommentCategory As tblReportCommentCategory) As String

        ' Validation?
        If tblReportCommentCategory.CategoryDsc = "" Then
            Return "Please enter the Category description"
        End If

        Return ""

    End Function

    Public Sub UpdateReportCommentCategory(UpdateContext As UpdateContext,
                                            tblReportCommentCategory As tblReportCommentCategory)

        ' The service is called only for a changed record. AcceptAllChanges runs after the call,
        ' so an exception from the service leaves the pending changes in place.
        If tblReportCommentCategory.HasChanges Then

            Me.Client.UpdateReportCommentCategory(Me.ConnectionKey, UpdateContext, tblReportCommentCategory)
            tblReportCommentCategory.AcceptAllChanges()

        End If

    End Sub

#End Region


    ''' <summary>
    ''' Query to return all the data as a lookup
    ''' </summary>
    Public Function ReportCommentCategoryLookup(IncludeArchive As Boolean) As List(Of dtoReportCommentCategoryLookup)

        Dim lk As Manager.DataObject.DataObjectLookupBase(Of dtoReportCommentCategoryLookup) = Nothing

        Dim L As New LookupBase(Of dtoReportCommentCategoryLookup)(ConnectionKey)
        ' The cache key "ReportCommentCategory" is read only when not live. In live mode the cache
        ' is bypassed entirely.
        If Connector.ConnectorSharedData.isTortenixLive = False Then lk = L.GetLookupCache("ReportCommentCategory")

        If lk Is Nothing Then
            lk = Me.Client.ReportCommentCategoryLK(Me.ConnectionKey)
            ' Whatever came back from the service is written to the cache for the next call, again
            ' only outside live mode.
            If Connector.ConnectorSharedData.isTortenixLive = False Then L.SaveLookupCache(lk)
        End If

        If IncludeArchive = False Then
            ' Example: IncludeArchive False adds Archive = False, so archived categories drop out.
            ' True keeps every row.
            lk.AddFilter("Archive", dlkr.FilterOperator.Equals, False)
        End If

        Dim Result = lk.GetFilteredLookupList

        Return Result

    End Function


End Class
