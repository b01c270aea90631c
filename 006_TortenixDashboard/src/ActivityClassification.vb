' Client for the ActivityClassification service. A record is fetched with tracking started,
' checked by ValidateActivityClassification and saved by UpdateActivityClassification only when it
' has changes. ActivityClassificationLookup returns the classification lookup list, reusing a
' locally cached copy when not live, and narrows it by archive state and exact description.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports Tortenix.Manager.DataObject
Imports System.ServiceModel
Imports System.ServiceModel.Channels

Public Class ActivityClassification
    Inherits DashboardWCFClientBase(Of IActivityClassification)
#Region "Constructor"
    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
#End Region

#Region "Endpoints"
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return _
            New EndpointAddress(
                DashboardCloudService.getEndpointAddress("ActivityClassification", "Education"),
                New AddressHeader() {})
    End Function
#End Region

#Region "Activity Classification"

    Function GetActivityClassification(ByVal ActivityClassification As Guid) As tblActivityClassification
        Dim _tblActivityClassification As tblActivityClassification
        _tblActivityClassification = Client.GetActivityClassification(ConnectionKey, ActivityClassification)
        ' Tracking starts before return so edits made by the caller count toward HasChanges in
        ' UpdateActivityClassification.
        _tblActivityClassification.StartTrackingAll()
        Return _tblActivityClassification
    End Function

    Sub UpdateActivityClassification(ByVal UpdateContext As UpdateContext, ByVal tblActivityClassification As tblActivityClassification)
        ' Unchanged records cause no service call; AcceptAllChanges afterwards resets the change
        ' state.
        If tblActivityClassification.HasChanges Then
            Client.UpdateActivityClassification(ConnectionKey, UpdateContext, tblActivityClassification)
            tblActivityClassification.AcceptAllChanges()
        End If
    End Sub

    Function ValidateActivityClassification(ByVal tblActivityClassification As tblActivityClassification) As String
        ' An empty string means valid; a Nothing description equals "" in VB and also fails.
        If tblActivityClassification.ActivityClassificationDsc = "" Then Return "Please enter the activity classification description"
        Return ""
    End Function

#End Region

#Region "Lookup"
    Function ActivityClassificationLookup(ByVal ActivityClassificationDsc As String, ByVal IncludeArchive As Boolean) As List(Of dtoActivityClassificationLookup)
        Dim acl As DataObjectLookupBase(Of dtoActivityClassificationLookup) = Nothing
        Dim Cache As New LookupBase(Of dtoActivityClassificationLookup)(ConnectionKey)
        ' The cache is read and written only when not live; a cache miss loads from the service
        ' and stores the result.
        If Connector.ConnectorSharedData.isTortenixLive = False Then
            acl = Cache.GetLookupCache("ActivityClassification")
        End If
        If acl Is Nothing Then
            acl = Client.ActivityClassificationLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then
                Cache.SaveLookupCache(acl)
            End If
        End If

        ' Filter Out archive
        If IncludeArchive = False Then
            acl.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equal, False)
        End If

        If ActivityClassificationDsc <> "" Then
            ' This is an Equal match, so passing a name keeps only rows whose description is
            ' exactly that value.
            acl.AddFilter("ActivityClassificationDsc", DataObjectLookupRowBase.FilterOperator.Equal, ActivityClassificationDsc)
        End If

        Return acl.GetFilteredLookupList
    End Function

#End Region

End Class
