' Client-side wrapper for the share service in the "EducationFinance" group that fetches, saves
' and validates share records and builds a lookup list of shares. The lookup uses a local cache
' that is filled on first use. In the live release every call goes to the service instead.
Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Public Class Share
    Inherits CoreV4.DashboardWCFClientBase(Of IDataAccess.IShare)

    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("Share", "EducationFinance"))
    End Function
    Public Function GetShare(Share As System.Guid) As DataObject.Models.tblShare

        GetShare = Client.GetShare(ConnectionKey, Share)

    End Function
    Public Sub UpdateShare(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblShare As DataObject.Models.tblShare)


        ' An unchanged record skips the call but is still marked accepted. If the call fails, the
        ' changes stay pending for a retry.
        If tblShare.HasChanges Then
            Client.UpdateShare(ConnectionKey, UpdateContext, tblShare)
        End If

        ' We need to accept all changes on the object, so if we save again, no change is detected
        tblShare.AcceptAllChanges()

    End Sub
    Public Function GetShareDsc(Share As System.Guid) As String

        GetShareDsc = GetShare(Share).ShareDsc

    End Function

    Public Function ValidateShare(tblShare As DataObject.Models.tblShare) As String

        ' The description is compared without trimming, so one made only of spaces passes.
        If tblShare.ShareDsc = "" Then
            Return "Please enter the Share description"
        End If


        Return ""

    End Function
    Public Function ShareLookup(ByVal IncludeArchive As Boolean) As List(Of DataObject.dtoShareLookup)
        Dim ShareList As Manager.DataObject.DataObjectLookupBase(Of DataObject.dtoShareLookup) = Nothing
        Dim LookupBase As New CoreV4.LookupBase(Of DataObject.dtoShareLookup)(ConnectionKey)
        ' The cache key is "Share". On a cache miss the service is called and its result is saved
        ' for later calls.
        If Not Connector.ConnectorSharedData.isTortenixLive Then ShareList = LookupBase.GetLookupCache("Share")
        If ShareList Is Nothing Then
            ShareList = Client.ShareLK(ConnectionKey)
            If Not Connector.ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(ShareList)
        End If
        If Not IncludeArchive Then
            ' Without IncludeArchive, archived rows are filtered out before the list is returned.
            ShareList.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.EqualTo, False)
        End If
        ShareLookup = ShareList.GetFilteredLookupList
    End Function

End Class
