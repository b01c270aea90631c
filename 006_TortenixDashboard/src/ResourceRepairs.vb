' Fetches and saves resource repair records and repairers through a WCF client, with every call
' passing the ConnectionKey held by the base class. The loaders attach fetched repair rows to a
' parent resource or repairer while change tracking is paused. The update methods send records
' only when they report changes, then accept those changes locally. The repairer lookup fetches
' the whole list and filters it on the client.
Imports System.ServiceModel
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTabControl
Imports Tortenix.Core
Imports Tortenix.Connector
Imports Tortenix.CoreV4
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject

Public Class ResourceRepairs
    Inherits DashboardWCFClientBase(Of IDataAccess.IResourceRepairs)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        ' The address comes from the shared cloud service lookup, keyed by this service name and
        ' the Education area.
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ResourceRepairs", "Education"))
    End Function

    Public Function GetResourceRepair(ByVal ResourceRepair As Guid) As tblResourceRepair
        Dim tblResourceRepair As tblResourceRepair
        tblResourceRepair = Client.GetResourceRepair(ConnectionKey, ResourceRepair)
        Return tblResourceRepair
    End Function
    Public Sub UpdateResourceRepair(ByVal UpdateContext As UpdateContext, tblResourceRepair As tblResourceRepair)
        ' When the record has no edits, nothing is sent and its state is left alone;
        ' AcceptAllChanges runs only after the service call returns without throwing.
        If tblResourceRepair.HasChanges Then
            Client.UpdateResourceRepair(ConnectionKey, UpdateContext, tblResourceRepair)
            tblResourceRepair.AcceptAllChanges()
        End If
    End Sub
    Public Sub GetResourceRepairs(tblResource As tblResource)

        Dim tblResourceRepairs As New List(Of tblResourceRepair)(Client.GetResourceRepairs(ConnectionKey, tblResource.ResourceID))
        ' Tracking is switched off on the parent and on each fetched row while the rows are
        ' appended, then restarted with StartTrackingAll; rows already in the collection are kept.
        tblResource.StopTracking()
        For Each tblResourceRepair In tblResourceRepairs
            tblResourceRepair.StopTracking()
            tblResource.tblResourceRepairs.Add(tblResourceRepair)
        Next
        tblResource.StartTrackingAll()
    End Sub
    Public Sub GetResourceRepairsByRepairer(tblRepairer As tblRepairer)

        Dim tblResourceRepairs As New List(Of tblResourceRepair)(Client.GetResourceRepairsForRepairer(ConnectionKey, tblRepairer.RepairerID))
        tblRepairer.StopTracking()
        For Each tblResourceRepair In tblResourceRepairs
            tblResourceRepair.StopTracking()
            tblRepairer.tblResourceRepairs.Add(tblResourceRepair)
        Next
        tblRepairer.StartTrackingAll()
    End Sub
    Public Function UpdateResourceRepairs(ByVal UpdateContext As UpdateContext, tblResourceRepairList As List(Of tblResourceRepair)) As Integer
        ' Only changed rows go to the service, in one batch. The returned count is the size of the
        ' whole input list, so a list of 5 with 2 edits sends 2 and returns 5.
        Dim lUpdatedResourceRepairs As List(Of tblResourceRepair) = (From O As tblResourceRepair In tblResourceRepairList
                Where O.HasChanges).ToList
        If lUpdatedResourceRepairs.Count > 0 Then
            Client.UpdateResourceRepairs(ConnectionKey, UpdateContext, lUpdatedResourceRepairs)

            tblResourceRepairList.AcceptAllChanges()
        End If
        Return tblResourceRepairList.Count
    End Function
    Public Function GetRepairer(ByVal Repairer As Guid) As tblRepairer
        Dim tblRepairer As tblRepairer
        tblRepairer = Client.GetRepairer(ConnectionKey, Repairer)
        Return tblRepairer
    End Function
    Public Sub UpdateRepairer(ByVal UpdateContext As UpdateContext, tblRepairer As tblRepairer)
        ' An edit made only on the attached contact still triggers saving the repairer, and a
        ' repairer with no contact is checked on its own changes alone.
        If (tblRepairer.HasChanges OrElse (tblRepairer.tblContact IsNot Nothing AndAlso tblRepairer.tblContact.HasChanges)) Then
            Client.UpdateRepairer(ConnectionKey, UpdateContext, tblRepairer)
            tblRepairer.AcceptAllChanges()
        End If
    End Sub
    Public Function RepairerLookup(IncludeArchive As Boolean) As List(Of dtoRepairerLookup)
        ' With IncludeArchive True every row is kept; with False only rows whose Archive is False
        ' remain.
        Return (From R In Client.RepairerLK(ConnectionKey) Where IncludeArchive OrElse R.Archive = False).ToList
    End Function
End Class
