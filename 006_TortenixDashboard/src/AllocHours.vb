' Client for the AllocHours service handling allocated-hours plans: fetching a plan, checking its
' description, saving it only when changed, and listing plans. The lookup follows the same pattern
' as the other dashboard clients. It prefers a local cache when not live and filters out archived
' plans unless asked otherwise.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports Tortenix.Manager.DataObject
Imports System.ServiceModel
Imports System.ServiceModel.Channels

Public Class AllocHours
    Inherits DashboardWCFClientBase(Of IAllocHours)

#Region "Constructor"
    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
#End Region

#Region "Endpoints"
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return _
            New EndpointAddress(
                DashboardCloudService.getEndpointAddress("AllocHours", "Education"), New AddressHeader() {})
    End Function
#End Region

#Region "AllocHours"

    Function GetAllocHours(ByVal AllocHoursPlan As Guid, ByVal IncludeArchive As Boolean) As tblAllocHour
        Return Client.GetAllocHours(ConnectionKey, AllocHoursPlan)
    End Function

    Sub UpdateAllocHours(ByVal UpdateContext As UpdateContext, ByVal tblAllocHour As tblAllocHour)
        ' Skips the service when nothing changed; AcceptAllChanges after the call marks the plan
        ' as saved.
        If tblAllocHour.HasChanges Then
            Client.UpdateAllocHours(ConnectionKey, UpdateContext, tblAllocHour)
            tblAllocHour.AcceptAllChanges()
        End If
    End Sub

    Function VaidateAllocHours(ByVal tblAllocHours As tblAllocHour) As String
        ' Returns "" when valid; a Nothing description also fails, since VB treats it as equal to
        ' "".
        If tblAllocHours.AllocHoursPlanDsc = "" Then Return "Please enter the allocated hours plan description"

        Return ""
    End Function

#End Region

#Region "Allocate Hours Lookup"
    Function AllocHoursLookup(ByVal IncludeArchive As Boolean) As List(Of dtoAllocHoursLookup)
        Dim AllocHoursLK As DataObjectLookupBase(Of dtoAllocHoursLookup) = Nothing
        Dim Cache As New LookupBase(Of dtoAllocHoursLookup)(ConnectionKey)
        ' The cache key "AllocHours" is read and saved only when not live; otherwise each call
        ' loads from the service.
        If Connector.ConnectorSharedData.isTortenixLive = False Then
            AllocHoursLK = Cache.GetLookupCache("AllocHours")
        End If

        If AllocHoursLK Is Nothing Then
            AllocHoursLK = Client.AllocHoursLK(ConnectionKey)
            If Connector.ConnectorSharedData.isTortenixLive = False Then
                Cache.SaveLookupCache(AllocHoursLK)
            End If
        End If

        If IncludeArchive = False Then
            AllocHoursLK.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equal, False)
        End If

        Return AllocHoursLK.GetFilteredLookupList
    End Function

#End Region
End Class
