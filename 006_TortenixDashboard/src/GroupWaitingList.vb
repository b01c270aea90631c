' Wraps the remote group waiting-list service for the dashboard, resolving its endpoint in the
' Education area and passing the connection key on every call. Reads by pupil return records with
' change tracking started, while reads by group return records as the service sent them. Updates
' reach the service only when tracked changes exist, and the records then accept their changes, so
' a repeated update with no new edits sends nothing.
Imports System.ServiceModel
Imports Tortenix.CoreV4

Public Class GroupWaitingList
    Inherits DashboardWCFClientBase(Of IDataAccess.IGroupWaitingList)

    Private m_FunctionLog As Integer

    Public Sub New(ByVal ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("GroupWaitingList", "Education"))
    End Function


    Public Function GetGroupWaitingListByPupil(ByVal PupilID As Guid) As List(Of DataObject.Models.tblGroupWaitingList)
        ' The service result is copied into a new List, and each record starts tracking before the
        ' list is returned.
        Dim d As List(Of DataObject.Models.tblGroupWaitingList) = New List(Of DataObject.Models.tblGroupWaitingList)(Client.GetGroupWaitingListByPupil(ConnectionKey, PupilID))
        For Each O In d
            O.StartTrackingAll()
        Next

        Return d
    End Function

    Public Sub UpdateGroupWaiting(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblGroupWaitingList As DataObject.Models.tblGroupWaitingList)
        'Check Payload
        If tblGroupWaitingList.HasChanges = False Then
            Exit Sub
        End If
        Client.UpdateGroupWaiting(ConnectionKey, UpdateContext, tblGroupWaitingList)
        tblGroupWaitingList.AcceptAllChanges()
    End Sub

    Public Sub UpdateGroupWaitingList(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblGroupWaitingList As List(Of DataObject.Models.tblGroupWaitingList))
        'Check Payload
        Dim UpdatePayload = tblGroupWaitingList.Where(Function(O) O.HasChanges = True).ToList()
        If UpdatePayload.Count > 0 Then
            Client.UpdateGroupWaitingList(ConnectionKey, UpdateContext, tblGroupWaitingList)
            tblGroupWaitingList.AcceptAllChanges()
        End If

    End Sub
    Public Function GetPupilWaitingForGroup(ByVal GroupID As Guid,
                                                  ByVal IncludeSatisfiedItems As Boolean) As List(Of DataObject.Models.tblGroupWaitingList)
        Dim GroupWaitingList = New List(Of DataObject.Models.tblGroupWaitingList)
        ' Records from this read have no tracking started, unlike GetGroupWaitingListByPupil.
        GroupWaitingList = New List(Of DataObject.Models.tblGroupWaitingList)(Client.GetGroupWaitingForGroup(ConnectionKey, GroupID, IncludeSatisfiedItems))
        Return GroupWaitingList
    End Function

    Sub ProcessGroupWaitingList(tblGroupWaitingList As DataObject.Models.tblGroupWaitingList)

    End Sub

End Class
