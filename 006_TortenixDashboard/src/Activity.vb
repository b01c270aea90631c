' Wraps the Activity service for the dashboard: each method passes the shared ConnectionKey with
' its arguments to Client and returns or applies the result. Single records come back with change
' tracking started, so the usual cycle is GetActivity, edit, ValidateActivity, then
' UpdateActivity, which sends the record only when it has changes. The ActivityLookup overloads
' all funnel into the four-argument version. That version takes the lookup list from a local cache
' when not live, otherwise from the service, and then narrows it with filters.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports Tortenix.Manager.DataObject
Imports System.ServiceModel
Imports System.ServiceModel.Channels

Public Class Activity
    Inherits DashboardWCFClientBase(Of IActivity)


#Region "Constructor"
    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
#End Region

#Region "Endpoints"
    ''' <summary>
    ''' Resolves the Activity address under the Education group; the empty AddressHeader array adds
    ''' no custom headers to calls.
    ''' </summary>
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return _
            New EndpointAddress(
                DashboardCloudService.getEndpointAddress("Activity", "Education"), New AddressHeader() {})
    End Function
#End Region

#Region "Activity"

    Function GetActivity(ByVal Activity As Guid) As tblActivity
        Dim tblActivity As tblActivity = Nothing
        tblActivity = Client.GetActivity(ConnectionKey, Activity)
        ' Tracking starts here so later edits register and the HasChanges check in UpdateActivity
        ' can see them.
        tblActivity.StartTrackingAll()
        Return tblActivity
    End Function

    Function GetActivityByDescription(ByVal ActivityDescription As String, ByVal ActiviyGroupDsc As String) As tblActivity
        Dim tblActivity As tblActivity = Nothing
        tblActivity = Client.GetActivityByDescription(ConnectionKey, ActivityDescription, ActiviyGroupDsc)
        tblActivity.StartTrackingAll()
        Return tblActivity
    End Function

    Function ValidateActivity(ByVal tblActivity As tblActivity) As String
        ' Returns the first failing rule's message, and an empty string when valid; in VB a
        ' Nothing description also equals "" and fails here.
        If tblActivity.ActivityDsc = "" Then Return "Please enter the Activity description"
        ' Comparing to Nothing tests for the type's default value, so an unset group fails.
        If tblActivity.ActivityGroup = Nothing Then Return "Please select an Activity Group"
        Return ""
    End Function

    Sub UpdateActivity(ByVal tblActivity As tblActivity, ByVal UpdateContext As UpdateContext)

        ' Without changes no call is made; after a successful call AcceptAllChanges clears the
        ' changed state, so a repeat call with no new edits does nothing.
        If tblActivity.HasChanges Then
            Client.UpdateActivity(ConnectionKey, UpdateContext, tblActivity)
            tblActivity.AcceptAllChanges()
        End If
    End Sub

    Function GetActivityDsc(ByVal Activity As Guid) As String
        Return GetActivity(Activity).ActivityDsc
    End Function

    Sub TransferActivity(ByVal UpdateContext As UpdateContext, ByVal ActivityFrom As Guid, ByVal ActivityTo As Guid)
        Client.TransferActivity(ConnectionKey, UpdateContext, ActivityFrom, ActivityTo)
    End Sub

#End Region


#Region "Activity Lookup"
    Function ActivityLookup(ByVal IncludeArchive As Boolean) As List(Of dtoActivityLookup)
        Return ActivityLookup("", "", IncludeArchive)
    End Function

    Function ActivityLookup(ByVal ActivityType As String, ByVal IncludeArchive As Boolean) As List(Of dtoActivityLookup)
        Return ActivityLookup(ActivityType, "", IncludeArchive)
    End Function

    Function ActivityLookup(ByVal ActivityType As String, ByVal ContractType As String, ByVal IncludeArchive As Boolean) As List(Of dtoActivityLookup)
        Return ActivityLookup(ActivityType, ContractType, IncludeArchive, Nothing)
    End Function

    Function ActivityLookup(ByVal ActivityGroup As Guid) As List(Of dtoActivityLookup)
        ' Nothing for the Boolean IncludeArchive becomes False, so this overload excludes archived
        ' rows; e.g. ActivityLookup(g) yields only the non-archived activities of group g.
        Return ActivityLookup("", "", Nothing, ActivityGroup)
    End Function

    Function ActivityLookup(ByVal ActivityType As String, ByVal ContractType As String, ByVal IncludeArchive As Boolean, ByVal ActivityGroup As Guid) As List(Of dtoActivityLookup)
        Dim ActivtyLookup As DataObjectLookupBase(Of dtoActivityLookup) = Nothing
        Dim Cache As New LookupBase(Of dtoActivityLookup)(ConnectionKey)
        ' When not live, a cached lookup stored under "Activity" is tried first; a miss (Nothing)
        ' falls through to the service, whose result is then saved to the cache. When live the
        ' cache is neither read nor written.
        If Connector.ConnectorSharedData.isTortenixLive = False Then
            ActivtyLookup = Cache.GetLookupCache("Activity")
        End If

        If ActivtyLookup Is Nothing Then
            ActivtyLookup = Client.ActivityLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then
                Cache.SaveLookupCache(ActivtyLookup)
            End If
        End If

        If Not ContractType = "" Then
            ActivtyLookup.AddFilter("ContractType", DataObjectLookupRowBase.FilterOperator.Equal, ContractType)
        End If

        If Not ActivityType = "" Then
            ' ActivityType uses LikeMultiple rather than Equal, unlike the other filters here.
            ActivtyLookup.AddFilter("ActivityType", DataObjectLookupRowBase.FilterOperator.LikeMultiple, ActivityType)
        End If

        If Not IncludeArchive Then
            ActivtyLookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equal, False)
        End If

        ' Each empty string or default argument skips its filter; ActivityLookup(True) reaches
        ' here with no filters added and returns every row.
        If Not ActivityGroup = Nothing Then
            ActivtyLookup.AddFilter("ActivityGroup", DataObjectLookupRowBase.FilterOperator.Equal, ActivityGroup)
        End If

        Return ActivtyLookup.GetFilteredLookupList
    End Function

#End Region


End Class
