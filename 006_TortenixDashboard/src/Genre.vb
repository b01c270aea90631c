' Wraps a WCF service client for genre records, covering read, validate, update and a lookup list.
' GetGenre starts change tracking on the record it returns. UpdateGenre relies on that tracking
' through HasChanges, so it only contacts the service when an instance from GetGenre has been
' edited.
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports Tortenix.Core

Public Class Genre
    Inherits DashboardWCFClientBase(Of IGenre)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        ' The address comes from DashboardCloudService.getEndpointAddress called with "Genre" and
        ' "Education".
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("Genre", "Education"))
    End Function

#Region "Read/Update"

    Public Function GetGenre(Genre As Guid) As tblGenre

        Dim _instance As tblGenre

        _instance = Me.Client.GetGenre(ConnectionKey, Genre)
        ' Tracking starts right after the fetch so that later edits register in HasChanges.
        _instance.StartTrackingAll
        Return _instance

    End Function

    Public Sub UpdateGenre(UpdateContext As UpdateContext, tblGenre As tblGenre)

        ' An unchanged record is skipped. AcceptAllChanges runs only after a successful service
        ' call; if the call throws, the record keeps its pending edits.
        If tblGenre.HasChanges Then

            Me.Client.UpdateGenre(ConnectionKey, UpdateContext, tblGenre)
            tblGenre.AcceptAllChanges

        End If

    End Sub

    Public Function ValidateGenre(tblGenre As tblGenre) As String
        If tblGenre.GenreDsc.Trim = "" Then
            Return "Please enter the Genre description"
        End If
        Return ""
    End Function
#End Region

#Region "Lookups"

    Public Function GenreLookup(IncludeArchive As Boolean) As List(Of dtoGenreLookup)

        Dim LK As Manager.DataObject.DataObjectLookupBase(Of dtoGenreLookup) = Nothing
        Dim LC As LookupBase(Of dtoGenreLookup) = New LookupBase(Of dtoGenreLookup)(ConnectionKey)

        ' Outside live mode, the "Genre" cache is read first and a fetched list is saved back. In
        ' live mode the service is always called. Unless IncludeArchive is True, archived rows are
        ' then filtered out.
        If Connector.ConnectorSharedData.isTortenixLive = False Then LK = LC.GetLookupCache("Genre")
        If LK Is Nothing Then
            LK = Client.GenreLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then LC.SaveLookupCache(LK)
        End If
        If Not IncludeArchive Then LK.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equal, False)

        Return LK.GetFilteredLookupList

    End Function


#End Region

End Class
