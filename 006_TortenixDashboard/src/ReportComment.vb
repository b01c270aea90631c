' Client for report comments. It fetches a comment with tracking started, exposes its text on its
' own, validates that text, and saves changed records. It also serves a lookup list, which is
' cached outside live mode and filtered on Archive unless archived rows are requested.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports dlkr = Tortenix.Manager.DataObject.DataObjectLookupRowBase

Public Class ReportComment
    Inherits DashboardWCFClientBase(Of IReportComment)


#Region " Construction / Destruction "

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

#End Region

#Region " Service Endpointaddress "

    Protected Overrides Function GetEndPoint() As EndpointAddress

        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ReportComment", "Education"))

    End Function

#End Region

#Region " Service Calls - Read "


    Public Function GetReportCommentDsc(ReportComment As Guid) As String

        ' This goes through GetReportComment, so fetching just the text still costs a full service
        ' call and starts tracking on a record that is then discarded.
        Return Me.GetReportComment(ReportComment).CommentText

    End Function

    Public Function GetReportComment(ReportComment As Guid) As tblReportComment

        Dim Result As tblReportComment = Me.Client.GetReportComment(Me.ConnectionKey, ReportComment)
        ' Tracking starts before the record reaches the caller, ahead of any edits.
        Result.StartTrackingAll

        Return Result

    End Function

#End Region

#Region " Service Calls - Validate / Update "

    ''' <summary>
    ''' Returns the comment-text message when CommentText is empty or Nothing, otherwise an empty
    ''' string.
    ''' </summary>
    Public Function ValidateReportComment(tblReportComment As tblReportComment) As String

        ' Validation?
        If tblReportComment.CommentText = "" Then
            Return "Please enter the comment text"
        End If

        Return ""

    End Function

    Public Sub UpdateReportComment(UpdateContext As UpdateContext,
                                    tblReportComment As tblReportComment)

        ' An unchanged record causes no service call. Changes are accepted only once the save
        ' returns without error.
        If tblReportComment.HasChanges Then

            Me.Client.UpdateReportComment(Me.ConnectionKey, UpdateContext, tblReportComment)
            tblReportComment.AcceptAllChanges()

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Query to return all the data as a lookup
    ''' </summary>
    Public Function ReportCommentLookup(IncludeArchive As Boolean) As List(Of dtoReportCommentLookup)

        Dim lk As Manager.DataObject.DataObjectLookupBase(Of dtoReportCommentLookup) = Nothing

        Dim L As New LookupBase(Of dtoReportCommentLookup)(ConnectionKey)
        ' In live mode lk stays Nothing here, so the service is always queried and the result is
        ' never saved to the cache.
        If Connector.ConnectorSharedData.isTortenixLive = False Then lk = L.GetLookupCache("ReportComment")

        If lk Is Nothing Then
            lk = Me.Client.ReportCommentLK(Me.ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then L.SaveLookupCache(lk)
        End If

        If IncludeArchive = False Then
            ' With IncludeArchive False, rows whose Archive is True are left out. With True, the
            ' list comes back unfiltered.
            lk.AddFilter("Archive", dlkr.FilterOperator.Equals, False)
        End If

        Dim Result = lk.GetFilteredLookupList

        Return Result

    End Function

End Class
