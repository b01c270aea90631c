' Client wrapper for coach routes on the Education cloud service. It fetches routes with change
' tracking on, saves them only when edited, and checks that a description is present. Route and
' stop lookups read from the local cache when not live, and otherwise from the service. They
' filter the rows and can add a "(None)" entry after the filtered rows.
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject


Public Class CoachRoute
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.ICoachRoute)

    Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(Tortenix.CoreV4.DashboardCloudService.getEndpointAddress("CoachRoute", "Education"))
    End Function

    Public Function GetCoachRoute(ByVal CoachRoute As Guid) As tblCoachRoute
        Dim tblCoachRoute As tblCoachRoute

        tblCoachRoute = Client.GetCoachRoute(ConnectionKey, CoachRoute)
        Call tblCoachRoute.StartTrackingAll()
        Return tblCoachRoute
    End Function

    Public Sub UpdateCoachRoute(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCoachRoute As tblCoachRoute)

        If tblCoachRoute.HasChanges() Then
            Call Client.UpdateCoachRoute(ConnectionKey, UpdateContext, tblCoachRoute)
            ' Runs only after the service call succeeds, so a failed update keeps its edits
            ' pending.
            Call tblCoachRoute.AcceptAllChanges()
        End If

    End Sub

    Public Function ValidateCoachRoute(tblCoachRoute As tblCoachRoute) As String
        ValidateCoachRoute = ""

        ' A Nothing description compares equal to "" in Visual Basic, so a missing description
        ' also produces the message. A valid route returns an empty string.
        If tblCoachRoute.CoachRouteDsc = "" Then
            ValidateCoachRoute = "Please enter the CoachRoute description"
        End If
    End Function

    ''' <summary>
    ''' Does a full service fetch with tracking just to read the description.
    ''' </summary>
    Public Function GetCoachRouteDsc(ByVal CoachRoute As Guid) As String
        Return GetCoachRoute(CoachRoute).CoachRouteDsc
    End Function

    Public Function CoachRouteLookup(IncludeArchive As Boolean) As List(Of dtoCoachRouteLookup)
        ' This overload never adds the "(None)" entry.
        Return CoachRouteLookup(IncludeArchive, False)
    End Function

    Public Function CoachRouteLookup(IncludeArchive As Boolean, IncludeNone As Boolean) As List(Of dtoCoachRouteLookup)

        Dim LookupObj As Manager.DataObject.DataObjectLookupBase(Of dtoCoachRouteLookup) = Nothing
        Dim LookupBase As New LookupBase(Of dtoCoachRouteLookup)(ConnectionKey)

        ' The cache is used only off the live system. A miss or a live connection loads from the
        ' service.
        If Not Connector.ConnectorSharedData.isTortenixLive Then
            LookupObj = LookupBase.GetLookupCache("CoachRoute")
        End If
        If LookupObj Is Nothing Then
            LookupObj = Client.CoachRouteLK(ConnectionKey)
            ' Saves the loaded lookup so later non-live calls can skip the service.
            If Not Connector.ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(LookupObj)
        End If

        If Not IncludeArchive Then
            Call LookupObj.AddFilter("Archive", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equals, False)
        End If

        Dim Result As List(Of dtoCoachRouteLookup) = LookupObj.GetFilteredLookupList()

        ' The "(None)" row is added after filtering, so the archive filter never removes it. It
        ' goes at the end of the list and has ID Guid.Empty. For example, two active routes give
        ' three entries, the last one "(None)".
        If IncludeNone = True Then
            Dim New_dtoCoachRouteLookup As New dtoCoachRouteLookup()
            New_dtoCoachRouteLookup.ID = Guid.Empty
            New_dtoCoachRouteLookup.CoachRouteDsc = "(None)"

            Result.Add(New_dtoCoachRouteLookup)
        End If

        Return Result

    End Function

    Public Function CoachRouteStopLookup(CoachRoute As Guid, IncludeNone As Boolean) As List(Of dtoCoachRouteStopLookup)

        Dim LookupObj As Manager.DataObject.DataObjectLookupBase(Of dtoCoachRouteStopLookup) = Nothing
        Dim LookupBase As New LookupBase(Of dtoCoachRouteStopLookup)(ConnectionKey)

        If Not Connector.ConnectorSharedData.isTortenixLive Then
            LookupObj = LookupBase.GetLookupCache("CoachRouteStop")
        End If
        If LookupObj Is Nothing Then
            LookupObj = Client.CoachRouteStopLK(ConnectionKey)
            If Not Connector.ConnectorSharedData.isTortenixLive Then LookupBase.SaveLookupCache(LookupObj)
        End If

        ' A CoachRoute of Guid.Empty adds no filter, so stops for every route are returned.
        If CoachRoute <> Guid.Empty Then
            Call LookupObj.AddFilter("CoachRoute", Manager.DataObject.DataObjectLookupRowBase.FilterOperator.Equals, CoachRoute)
        End If

        Dim Result As List(Of dtoCoachRouteStopLookup) = LookupObj.GetFilteredLookupList()

        If IncludeNone = True Then
            Dim New_dtoCoachRouteStopLookup As New dtoCoachRouteStopLookup()
            ' ID is set to Nothing, the default value of its type, so the "(None)" stop carries no
            ' stop id. It is appended after the filtered stops.
            New_dtoCoachRouteStopLookup.ID = Nothing
            New_dtoCoachRouteStopLookup.CoachRouteStopDsc = "(None)"

            Result.Add(New_dtoCoachRouteStopLookup)
        End If

        Return Result

    End Function

End Class
