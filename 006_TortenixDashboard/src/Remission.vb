' Client for remissions. It reads and saves single records, validates the description, and builds
' a lookup list. The one-argument RemissionLookup delegates to the three-argument overload. That
' overload loads the lookup from the cache or the service and then adds one filter for each
' category the caller excludes.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports dlkr = Tortenix.Manager.DataObject.DataObjectLookupRowBase

Public Class Remission
    Inherits DashboardWCFClientBase(Of IRemission)


#Region " Construction / Destruction "

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

#End Region

#Region " Service Endpointaddress "

    Protected Overrides Function GetEndPoint() As EndpointAddress

        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("Remission", "Education"))

    End Function

#End Region

#Region " Service Calls - Read "




    Public Function GetRemission(Remission As Guid) As tblRemission

        ' This read goes straight to the service. It uses no cache and starts no tracking.
        Dim Result As tblRemission = Me.Client.GetRemission(Me.ConnectionKey, Remission)

        Return Result

    End Function

    Public Sub UpdateRemission(UpdateContext As UpdateContext,
                                 tblRemission As tblRemission)

        ' Unchanged records are skipped. AcceptAllChanges follows the save, so a failed call
        ' leaves the edits pending.
        If tblRemission.HasChanges Then

            Me.Client.UpdateRemission(Me.ConnectionKey, UpdateContext, tblRemission)
            tblRemission.AcceptAllChanges()

        End If

    End Sub

    Public Function ValidateRemission(tblRemission As tblRemission) As String

        ' Validation?
        If tblRemission.RemissionDsc = "" Then
            Return "Please enter the Remission description"
        End If

        Return ""

    End Function

#End Region

    Public Function RemissionLookup(ByVal IncludeArchive As Boolean) As List(Of dtoRemissionLookup)

        ' The defaults drop the row keyed by Guid.Empty and do not restrict the list to
        ' online-available rows.
        Return RemissionLookup(IncludeArchive, False, False)

    End Function

    ''' <summary>
    ''' <i>(Overloaded)</i> 
    ''' Query to return all the data as a lookup
    ''' </summary>
    Public Function RemissionLookup(ByVal IncludeArchive As Boolean, ByVal IncludeUnspecified As Boolean, ByVal OnLineOnly As Boolean) As List(Of dtoRemissionLookup)

        Dim lk As Manager.DataObject.DataObjectLookupBase(Of dtoRemissionLookup) = Nothing

        Dim L As New LookupBase(Of dtoRemissionLookup)(ConnectionKey)

        ' The cache is consulted, and later filled, only outside live mode. In live mode every
        ' call goes to the service.
        If Connector.ConnectorSharedData.isTortenixLive = False Then lk = L.GetLookupCache("Remission")


        If lk Is Nothing Then
            lk = Me.Client.RemissionLK(Me.ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then L.SaveLookupCache(lk)
        End If

        If IncludeArchive = False Then
            lk.AddFilter("Archive", dlkr.FilterOperator.Equals, False)
        End If

        ' Example: RemissionLookup(False, False, True) adds three filters: Archive = False,
        ' AvailableOnline = True and ID <> Guid.Empty. The list is then taken from
        ' GetFilteredLookupList with those filters in place.
        If OnLineOnly Then
            lk.AddFilter("AvailableOnline", dlkr.FilterOperator.Equals, True)
        End If

        If IncludeUnspecified = False Then
            lk.AddFilter("ID", dlkr.FilterOperator.NotEquals, Guid.Empty)
        End If

        Dim Result = lk.GetFilteredLookupList

        Return Result

    End Function


End Class
