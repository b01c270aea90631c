' Client-side wrapper for the remote group-member WCF service, found under "GroupMember" in
' "Education", that fetches a pupil's group memberships or group summaries by pupil ID and passes
' the shared ConnectionKey on every call.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class PupilGroup
    Inherits DashboardWCFClientBase(Of IDataAccess.IGroupMember)


    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("GroupMember", "Education"))
    End Function

    Public Function GetPupilGroup(PupilID As Guid) As List(Of tblGroupMember)
        ' Copies the service reply into a new List; a Nothing reply would make the List
        ' constructor throw rather than return an empty list.
        Dim lRtnLst As New List(Of tblGroupMember)(Client.GetPupilGroup(ConnectionKey, PupilID))

        Return lRtnLst
    End Function


    Public Function GetPupilGroupSummary(PupilID As Guid) As List(Of dtoPupilGroupSummary)
        Dim lRtnLst As New List(Of dtoPupilGroupSummary)(Client.GetPupilGroupSummary(ConnectionKey, PupilID))

        Return lRtnLst
    End Function


End Class
