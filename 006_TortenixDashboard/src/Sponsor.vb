' Client-side wrapper for the sponsor service that fetches, saves and validates sponsor records
' and provides a sponsor lookup. Outside the live release the lookup reads a local cache first. On
' a miss it calls the service and saves what it fetched. It then drops archived rows unless the
' caller asks to keep them.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess

Public Class Sponsor
    Inherits CoreV4.DashboardWCFClientBase(Of IDataAccess.ISponsor)

    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("Sponsor", "Education"))
    End Function
    Public Function GetSponsor(Sponsor As System.Guid) As DataObject.Models.tblSponsor

        GetSponsor = Client.GetSponsor(ConnectionKey, Sponsor)

    End Function
    Public Sub UpdateSponsor(ByVal UpdateContext As DataObject.UpdateContext, tblSponsor As DataObject.Models.tblSponsor)

        ' An unchanged sponsor skips the service call but is still marked accepted. If the call
        ' throws, its changes stay pending.
        If tblSponsor.HasChanges Then
            Client.UpdateSponsor(ConnectionKey, UpdateContext, tblSponsor)
        End If
        ' We need to accept all changes on the object, so if we save again, no change is detected
        tblSponsor.AcceptAllChanges()

    End Sub
    ''' <summary>
    ''' Checks run in order and the first failure is returned. A description or debtor name that is
    ''' blank after trimming is rejected, and "" means the sponsor is valid. Both strings must be
    ''' set before this is called.
    ''' </summary>
    Public Function ValidateSponsor(tblSponsor As DataObject.Models.tblSponsor) As String

        If tblSponsor.SponsorDsc.Trim = "" Then
            Return "Please enter the Sponsor description"
        End If

        If tblSponsor.DebtorName.Trim = "" Then
            Return "Please choose a debtor"
        End If

        Return ""

    End Function
    Public Function SponsorLookup(ByVal IncludeArchive As Boolean) As List(Of DataObject.dtoSponsorLookup)
        ' Forwards to the two-argument overload with IncludeUnspecified set to False.
        Return SponsorLookup(IncludeArchive, False)
    End Function
    Public Function SponsorLookup(ByVal IncludeArchive As Boolean, IncludeUnspecified As Boolean) As List(Of DataObject.dtoSponsorLookup)
        Dim SponsorList As Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoSponsorLookup) = Nothing
        Dim LookupBase As New CoreV4.LookupBase(Of DataObject.dtoSponsorLookup)(ConnectionKey)
        ' The cache key is "Sponsor", and the cache is consulted only when the live flag is off.
        If Not Connector.ConnectorSharedData.isTortenixLive Then SponsorList = LookupBase.GetLookupCache("Sponsor")
        If SponsorList Is Nothing Then
            SponsorList = Client.SponsorLK(ConnectionKey)
            If Not Connector.ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(SponsorList)
        End If
        If Not IncludeArchive Then
            SponsorList.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        End If
        SponsorLookup = SponsorList.GetFilteredLookupList
    End Function

End Class
