' Client for the ActivityGroup service, which also serves the activity type lookup.
' GetActivityGroup returns a tracked record that the caller edits, checks with
' VaidateActivityGroup and saves with UpdateActivityGroup, which calls the service only when
' something changed. Both lookups read a local cache when not live and fall back to the service on
' a miss. They then add filters only for arguments that are non-empty, or for IncludeArchive when
' it is False.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports Tortenix.Manager.DataObject
Imports Tortenix.CoreV4

Public Class ActivityGroup
    Inherits DashboardWCFClientBase(Of IActivityGroup)

#Region "Constructor"
    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
#End Region

#Region "Endpoints"
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return _
            New EndpointAddress(
                DashboardCloudService.getEndpointAddress("ActivityGroup", "Education"),
                New AddressHeader() {})
    End Function
#End Region

#Region "ActivityGroup"

    Function GetActivityGroup(ByVal ActivityGroup As Guid) As tblActivityGroup
        Dim Result As tblActivityGroup = Nothing
        Result = Client.GetActivityGroup(ConnectionKey, ActivityGroup)
        ' Starting tracking here lets UpdateActivityGroup detect edits through HasChanges.
        Result.StartTrackingAll()
        Return Result
    End Function

    Sub UpdateActivityGroup(ByVal UpdateContext As UpdateContext, ByVal tblActivityGroup As tblActivityGroup)
        ' AcceptAllChanges runs only after the service call returns, so if the call throws, the
        ' record keeps its pending changes.
        If tblActivityGroup.HasChanges Then
            Client.UpdateActivityGroup(ConnectionKey, UpdateContext, tblActivityGroup)
            tblActivityGroup.AcceptAllChanges()
        End If
    End Sub

    Function VaidateActivityGroup(ByVal tblActivityGroup As tblActivityGroup) As String
        ' Checks run in order and the first failure's message is returned: description, then
        ' classification, then type; "" means valid. E.g. a group with a description but no
        ' classification gets the classification message, even if its type is also unset.
        If tblActivityGroup.ActivityGroupDsc = "" Then Return "Please enter the Activity Group description"
        If tblActivityGroup.ActivityClassification = Nothing Then Return "Please select an Activity Classification"
        If tblActivityGroup.ActivityType = Nothing Then Return "Please select an Activity Type"
        Return ""
    End Function
#End Region

#Region "Lookup"
    Function ActivityGroupLookup(ByVal IncludeArchive As Boolean) As List(Of dtoActivityGroupLookup)
        Return ActivityGroupLookup("", IncludeArchive)
    End Function

    Function ActivityGroupLookup(ByVal ContractType As String, ByVal IncludeArchive As Boolean) As List(Of dtoActivityGroupLookup)
        ' Both shorter overloads pass empty strings, so neither kind of ActivityType filter is
        ' added.
        Return ActivityGroupLookup(ContractType, IncludeArchive, "", "")
    End Function

    Function ActivityGroupLookup(ByVal ContractType As String, ByVal IncludeArchive As Boolean, ByVal ActivityType As String, ByVal FilterOutActivityType As String) As List(Of dtoActivityGroupLookup)
        Dim ActivityGroupLK As DataObjectLookupBase(Of dtoActivityGroupLookup) = Nothing
        Dim Cache As New LookupBase(Of dtoActivityGroupLookup)(ConnectionKey)
        ' The cache is used only when not live; a miss fetches from the service and saves the
        ' result.
        If Connector.ConnectorSharedData.isTortenixLive = False Then
            ActivityGroupLK = Cache.GetLookupCache("ActivityGroup")
        End If
        If ActivityGroupLK Is Nothing Then
            ActivityGroupLK = Client.ActivityGroupLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then
                Cache.SaveLookupCache(ActivityGroupLK)
            End If
        End If

        If ContractType <> "" Then
            ActivityGroupLK.AddFilter("ContractType", DataObjectLookupRowBase.FilterOperator.Equal, ContractType)
        End If

        If IncludeArchive = False Then
            ActivityGroupLK.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equal, False)
        End If

        ' ActivityType can get both an Equal and a NotEqual filter on the same column when both
        ' arguments are given.
        If ActivityType <> "" Then
            ActivityGroupLK.AddFilter("ActivityType", DataObjectLookupRowBase.FilterOperator.Equal, ActivityType)
        End If

        If FilterOutActivityType <> "" Then
            ' E.g. ActivityGroupLookup("", False, "", t) returns non-archived groups whose
            ' ActivityType is not t.
            ActivityGroupLK.AddFilter("ActivityType", DataObjectLookupRowBase.FilterOperator.NotEqual, FilterOutActivityType)
        End If

        Return ActivityGroupLK.GetFilteredLookupList
    End Function

    Function ActivityTypeLookup(ByVal ActivityTypeDsc As String) As List(Of dtoActivityTypeLookup)
        Dim ActivityTypeLK As DataObjectLookupBase(Of dtoActivityTypeLookup) = Nothing
        Dim Cache As New LookupBase(Of dtoActivityTypeLookup)(ConnectionKey)
        If Connector.ConnectorSharedData.isTortenixLive = False Then
            ActivityTypeLK = Cache.GetLookupCache("ActivityType")
        End If
        If ActivityTypeLK Is Nothing Then
            ActivityTypeLK = Client.ActivityTypeLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then
                Cache.SaveLookupCache(ActivityTypeLK)
            End If
        End If

        ' An empty description adds no filter and returns the whole type list.
        If Not ActivityTypeDsc = "" Then
            ActivityTypeLK.AddFilter("ActivityTypeDsc", DataObjectLookupRowBase.FilterOperator.Equal, ActivityTypeDsc)
        End If

        Return ActivityTypeLK.GetFilteredLookupList
    End Function
#End Region

End Class
