' Client wrapper for centre records on the Education cloud service. It fetches centres with change
' tracking on, saves them when the centre or its contact has edits, validates them, and runs
' extracts and name searches. The lookup methods load a lookup object from the local cache when
' the connection is not live, and otherwise from the service. They then add filters and return
' only the rows that match.
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

Public Class Centre
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.ICentre)

    Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(Tortenix.CoreV4.DashboardCloudService.getEndpointAddress("Centre", "Education"))
    End Function

    Public Function GetCentre(ByVal Centre As Guid) As tblCentre
        Dim tblCentre As Tortenix.DataObject.Models.tblCentre

        tblCentre = Client.GetCentre(ConnectionKey, Centre)
        Call tblCentre.StartTrackingAll()
        Return tblCentre
    End Function
    Public Sub UpdateCentre(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCentre As tblCentre)

        ' The contact is checked separately because edits to the linked contact row are tested
        ' apart from the centre's own HasChanges. A centre with only its contact name changed is
        ' still sent.
        If tblCentre.HasChanges() OrElse (tblCentre.tblContactByCentreID IsNot Nothing AndAlso tblCentre.tblContactByCentreID.HasChanges) Then
            Call Client.UpdateCentre(ConnectionKey, UpdateContext, tblCentre)
            Call tblCentre.AcceptAllChanges()
        End If
    End Sub

    Public Function CheckCentre(Centre As Guid) As tblCentre
        Return Client.CheckCentre(ConnectionKey, Centre)
    End Function

    Public Function MergeCentre(tblCentreExisting As tblCentre, tblCentreNew As tblCentre) As Object

        Return tblCentreNew

    End Function

    ''' <summary>
    ''' Returns an empty string when the centre is valid and a message otherwise.
    ''' tblContactByCentreID must not be Nothing. A Nothing name compares equal to "" in Visual
    ''' Basic, so a missing name also fails.
    ''' </summary>
    Public Function ValidateCentre(tblCentre As tblCentre) As String
        ValidateCentre = ""

        If tblCentre.tblContactByCentreID.ContactName = "" Then
            ValidateCentre = "Please enter the Centre's Name"
        End If
    End Function

    Public Function GetCentreExtract(ByVal dtoExtractCentreParameters As Tortenix.DataObject.dtoExtractCentreParameters) As dtoExtactResult

        GetCentreExtract = Client.GetCentreExtract(ConnectionKey, dtoExtractCentreParameters)
    End Function


    ''' <summary>
    ''' Makes a full service fetch with change tracking just to read one name. tblContactByCentreID
    ''' must be set, or this throws.
    ''' </summary>
    Public Function GetCentreName(ByVal CentreID As Guid) As String
        Return GetCentre(CentreID).tblContactByCentreID.ContactName
    End Function

    ''' <summary>
    ''' Guid.Empty means no provision-type filter, so only the archive setting narrows the list.
    ''' </summary>
    Public Function CentreLookup(IncludeArchive As Boolean) As List(Of dtoCentreLookup)

        Return CentreLookup(IncludeArchive, Guid.Empty)

    End Function

    Public Function CentreLookup(IncludeArchive As Boolean, ActivityPlanProvisionType As Guid) As List(Of dtoCentreLookup)

        Dim LookupObj As Manager.DataObject.DataObjectLookupBase(Of dtoCentreLookup) = Nothing
        Dim LookupBase As New LookupBase(Of dtoCentreLookup)(ConnectionKey)

        ' On a live connection the cache is skipped, so every call goes to the service.
        If Not Connector.ConnectorSharedData.isTortenixLive Then
            LookupObj = LookupBase.GetLookupCache("Centre")
        End If
        If LookupObj Is Nothing Then
            LookupObj = Client.CentreLK(ConnectionKey)
            ' Saves the service result so the next call on a non-live connection can use the cache
            ' instead of the service.
            If Not Connector.ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(LookupObj)
        End If

        ' Archived centres are dropped unless asked for. For example, CentreLookup(False) adds
        ' only Archive = False, because the provision type is Guid.Empty.
        If Not IncludeArchive Then
            Call LookupObj.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equals, False)
        End If

        If ActivityPlanProvisionType <> Guid.Empty Then
            Call LookupObj.AddFilter("ActivityPlanProvisionType", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equals, ActivityPlanProvisionType)
        End If

        Return LookupObj.GetFilteredLookupList()

    End Function

    ''' <summary>
    ''' Uses the same cache-then-service load as CentreLookup. A CentreId of Guid.Empty returns
    ''' rooms for every centre.
    ''' </summary>
    Public Function CentreRoomLookup(IncludeArchive As Boolean, ByVal CentreId As Guid) As List(Of dtoVenueRoomLookup)

        Dim LookupObj As Manager.DataObject.DataObjectLookupBase(Of dtoVenueRoomLookup) = Nothing
        Dim LookupBase As New LookupBase(Of dtoVenueRoomLookup)(ConnectionKey)

        If Not Connector.ConnectorSharedData.isTortenixLive Then
            LookupObj = LookupBase.GetLookupCache("CentreRoom")
        End If
        If LookupObj Is Nothing Then
            LookupObj = Client.CentreRoomLK(ConnectionKey)
            If Not Connector.ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(LookupObj)
        End If

        If Not IncludeArchive Then
            Call LookupObj.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equals, False)
        End If

        If CentreId <> Guid.Empty Then
            Call LookupObj.AddFilter("CentreId", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equals, CentreId)
        End If

        Return LookupObj.GetFilteredLookupList()

    End Function

    Public Function GetCentresWithProspectus() As List(Of dtoLiveVenueLookup)
        ' The service result is copied into a new List before it is returned.
        Return New List(Of dtoLiveVenueLookup)(Client.GetCentresWithProspectus(ConnectionKey))
    End Function

    Public Function GetCentreByName(ByVal CentreName As String) As tblCentre
        Return Client.GetCentreByName(ConnectionKey, CentreName)
    End Function
End Class
