' Client for report techniques. It loads one technique with tracking started, offers its
' description on its own, validates that description, and saves changed records. The technique
' lookup uses the local cache when not live and the service otherwise, and removes archived rows
' unless the caller includes them.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports dlkr = Tortenix.Manager.DataObject.DataObjectLookupRowBase


Public Class ReportTechnique
    Inherits DashboardWCFClientBase(Of IReportTechnique)


#Region " Construction / Destruction "

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

#End Region

#Region " Service Endpointaddress "

    Protected Overrides Function GetEndPoint() As EndpointAddress

        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ReportTechnique", "Education"))

    End Function

#End Region

#Region " Service Calls - Read "


    Public Function GetReportTechniqueDsc(ReportTechnique As Guid) As String

        ' Calls GetReportTechnique, so even reading only TechniqueDsc costs a full service fetch
        ' and starts tracking on the record.
        Return Me.GetReportTechnique(ReportTechnique).TechniqueDsc

    End Function

    Public Function GetReportTechnique(ReportTechnique As Guid) As tblReportTechnique

        Dim Result As tblReportTechnique = Me.Client.GetReportTechnique(Me.ConnectionKey, ReportTechnique)
        ' Tracking is started on the record before it is handed out, ahead of any caller edits.
        Result.StartTrackingAll

        Return Result

    End Function

#End Region

#Region " Service Calls - Validate / Update "

    ''' <summary>
    ''' Returns the description message when TechniqueDsc is empty or Nothing, otherwise an empty
    ''' string.
    ''' </summary>
    Public Function ValidateReportTechnique(tblReportTechnique As tblReportTechnique) As String

        ' Validation?
        If tblReportTechnique.TechniqueDsc = "" Then
            Return "Please enter the Technique description"
        End If

        Return ""

    End Function

    Public Sub UpdateReportTechnique(UpdateContext As UpdateContext,
                                       tblReportTechnique As tblReportTechnique)

        ' An unchanged technique makes no service call. Changes are accepted after the save
        ' returns, so an exception from the service keeps them pending.
        If tblReportTechnique.HasChanges Then

            Me.Client.UpdateReportTechnique(Me.ConnectionKey, UpdateContext, tblReportTechnique)
            tblReportTechnique.AcceptAllChanges()

        End If

    End Sub

#End Region

    ''' <summary>
    ''' Query to return all the data as a lookup
    ''' </summary>
    Public Function ReportTechniqueLookup(IncludeArchive As Boolean) As List(Of dtoReportTechniqueLookup)

        Dim lk As Manager.DataObject.DataObjectLookupBase(Of dtoReportTechniqueLookup) = Nothing

        Dim L As New LookupBase(Of dtoReportTechniqueLookup)(ConnectionKey)
        ' Live mode skips the cache read, leaving lk Nothing so that ReportTechniqueLK is called.
        If Connector.ConnectorSharedData.isTortenixLive = False Then lk = L.GetLookupCache("ReportTechnique")

        If lk Is Nothing Then
            lk = Me.Client.ReportTechniqueLK(Me.ConnectionKey)
            ' Caching the fetched lookup happens only outside live mode, matching the read above.
            If Connector.ConnectorSharedData.isTortenixLive = False Then L.SaveLookupCache(lk)
        End If

        If IncludeArchive = False Then
            ' With IncludeArchive False, an Archive = False filter removes archived techniques.
            ' With True, every row is returned.
            lk.AddFilter("Archive", dlkr.FilterOperator.Equals, False)
        End If

        Dim Result = lk.GetFilteredLookupList

        Return Result

    End Function

End Class
