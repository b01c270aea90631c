' Client wrapper for the LiveProspectus service, reached through DashboardCloudService's "Live"
' endpoint. Every call forwards the shared ConnectionKey and its arguments to the WCF Client from
' DashboardWCFClientBase and returns the result. A record is read by id, edited by the caller, and
' saved through UpdateProspectu, which uses the record's change tracking to skip saves when
' nothing changed. ProspectusLookup returns lookup rows, read from a local cache when not running
' against live, and can hide archived rows.
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.IDataAccess
Imports Tortenix.Manager.Data
Imports Tortenix.Manager.Providers
Imports Tortenix.Connector

Public Class LiveProspectus

    Inherits DashboardWCFClientBase(Of ILiveProspectus)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        ' Overrides the base address using service name "LiveProspectus" with the second argument
        ' "Live", resolved through DashboardCloudService.
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("LiveProspectus", "Live"))
    End Function

    Public Function GetProspectu(Prospectu As Guid) As tblLiveProspectu
        Dim ProspectuData As tblLiveProspectu = Client.GetProspectu(ConnectionKey, Prospectu)
        Return ProspectuData
    End Function

    Public Sub UpdateProspectu(UpdateContext As UpdateContext, tblLiveProspectu As tblLiveProspectu)

        ' Saves only when the record reports changes. AcceptAllChanges runs after the service
        ' call, so if that call throws, the record keeps its pending changes for a retry. A second
        ' call with no new edits sends nothing.
        If tblLiveProspectu.HasChanges Then
            Call Client.UpdateProspectu(ConnectionKey, UpdateContext, tblLiveProspectu)
            tblLiveProspectu.AcceptAllChanges()
        End If

    End Sub

    ''' <summary>
    ''' Checks that the Prospectus Description has been entered
    ''' </summary>
    ''' <param name="tblLiveProspectu">Prospectus record</param>
    ''' <returns>String containing the error message if a problem is found, empty string otherwise</returns>
    Public Function ValidateProspectus(tblLiveProspectu As tblLiveProspectu) As String

        ' Trim makes a description of only spaces count as missing; an empty return string means
        ' the record is valid.
        If tblLiveProspectu.ProspectusDsc.Trim() = "" Then
            Return "Please enter the Prospectus Description"
        End If

        Return ""

    End Function

    Public Function ProspectusLookup(IncludeArchive As Boolean) As List(Of dtoProspectusLookup)

        Const strTable As String = "LiveProspectus"

        Dim Prospectus As DataObjectLookupBase(Of dtoProspectusLookup) = Nothing

        Dim Lookup As New LookupBase(Of dtoProspectusLookup)(ConnectionKey)
        ' The cache is read only when isTortenixLive is False. When running against live, or when
        ' the cache returns Nothing, the list comes from ProspectuLK, and it is cached only
        ' outside live.
        If ConnectorSharedData.isTortenixLive = False Then Prospectus = CType(Lookup.GetLookupCache(strTable), DataObjectLookupBase(Of dtoProspectusLookup))

        If Prospectus Is Nothing Then
            Prospectus = Client.ProspectuLK(ConnectionKey)
            If ConnectorSharedData.isTortenixLive = False Then Call Lookup.SaveLookupCache(Prospectus)
        End If

        ' With IncludeArchive True no filter is added, so archived rows are returned as well.
        If IncludeArchive = False Then Call Prospectus.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equals, False)

        Return Prospectus.GetFilteredLookupList

    End Function

    Public Function GetProspectusActivitiesByVenue(VenueID As Guid) As List(Of dtoLiveProspectusActivities)
        Dim ProspectusActivitiesList As New List(Of dtoLiveProspectusActivities)(Me.Client.GetProspectusActivitiesByVenue(ConnectionKey, VenueID))
        Return ProspectusActivitiesList
    End Function

    Public Function GetActivityRatesByProspectusActivity(ProspectusActivityID As Guid, ByRef HireAvailable As Boolean) As List(Of dtoLiveProspectusActivityRates)
        ' HireAvailable is passed by reference into the service call, so the value the client
        ' leaves in it reaches the caller.
        Dim ActivityRatesList As New List(Of dtoLiveProspectusActivityRates)(Me.Client.GetActivityRatesByProspectusActivity(ConnectionKey, ProspectusActivityID, HireAvailable))
        Return ActivityRatesList
    End Function

    Public Function GetProspectusActivity(ProspectusActivityID As Guid) As tblLiveProspectusActivity
        Dim ProspectusActivity As tblLiveProspectusActivity = Me.Client.GetProspectusActivity(ConnectionKey, ProspectusActivityID)
        Return ProspectusActivity
    End Function

End Class
