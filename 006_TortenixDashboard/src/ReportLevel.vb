' Client for report levels. It fetches a level with tracking started, offers its description
' alone, validates that description, and saves a level only when it has changes. The level lookup
' uses the local cache outside live mode and the service otherwise, then filters out archived rows
' unless they are requested.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports dlkr = Tortenix.Manager.DataObject.DataObjectLookupRowBase

Public Class ReportLevel
    Inherits DashboardWCFClientBase(Of IReportLevel)

#Region " Construction / Destruction "

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

#End Region

#Region " Service Endpointaddress "

    Protected Overrides Function GetEndPoint() As EndpointAddress

        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ReportLevel", "Education"))

    End Function

#End Region

#Region " Service Calls - Read "


    Public Function GetReportLevelDsc(ReportLevel As Guid) As String

        ' Built on GetReportLevel, so it makes a full service call and starts tracking just to
        ' read LevelDsc.
        Return Me.GetReportLevel(ReportLevel).LevelDsc

    End Function

    Public Function GetReportLevel(ReportLevel As Guid) As tblReportLevel

        Dim Result As tblReportLevel = Me.Client.GetReportLevel(Me.ConnectionKey, ReportLevel)
        ' Tracking is started before the level reaches callers, ahead of their edits.
        Result.StartTrackingAll

        Return Result

    End Function

#End Region

#Region " Service Calls - Validate / Update "

    ''' <summary>
    ''' Returns the description message when LevelDsc is empty or Nothing, otherwise an empty
    ''' string.
    ''' </summary>
    Public Function ValidateReportLevel(tblReportLevel As tblReportLevel) As String

        ' Validation?
        If tblReportLevel.LevelDsc = "" Then
            Return "Please enter the Level description"
        End If

        Return ""

    End Function

    Public Sub UpdateReportLevel(UpdateContext As UpdateContext,
                                    tblReportLevel As tblReportLevel)

        ' No service call happens for an unchanged level. AcceptAllChanges runs only after the
        ' save returns, so a failure leaves the edits pending.
        If tblReportLevel.HasChanges Then

            Me.Client.UpdateReportLevel(Me.ConnectionKey, UpdateContext, tblReportLevel)
            tblReportLevel.AcceptAllChanges()

        End If

    End Sub

#End Region


    ''' <summary>
    ''' Query to return all the data as a lookup
    ''' </summary>
    Public Function ReportLevelLookup(IncludeArchive As Boolean) As List(Of dtoReportLevelLookup)

        Dim lk As Manager.DataObject.DataObjectLookupBase(Of dtoReportLevelLookup) = Nothing

        Dim L As New LookupBase(Of dtoReportLevelLookup)(ConnectionKey)
        ' Skipped in live mode, which leaves lk Nothing and sends the request to ReportLevelLK.
        If Connector.ConnectorSharedData.isTortenixLive = False Then lk = L.GetLookupCache("ReportLevel")

        If lk Is Nothing Then
            lk = Me.Client.ReportLevelLK(Me.ConnectionKey)
            ' The service result is cached only outside live mode, so the next non-live call reads
            ' from the cache instead.
            If Connector.ConnectorSharedData.isTortenixLive = False Then L.SaveLookupCache(lk)
        End If

        If IncludeArchive = False Then
            ' Example: ReportLevelLookup(False) adds Archive = False and drops archived levels.
            ' ReportLevelLookup(True) adds no filter.
            lk.AddFilter("Archive", dlkr.FilterOperator.Equals, False)
        End If

        Dim Result = lk.GetFilteredLookupList

        Return Result

    End Function

End Class
