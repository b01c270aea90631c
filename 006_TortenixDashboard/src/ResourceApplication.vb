' Sets up a dashboard WCF client for resource applications, aimed at the ResourceApplication
' endpoint of the Education cloud service, with update and per-pupil list methods over
' tblResourceApplication rows.
Imports Tortenix
Imports Tortenix.DataObject
Imports System.ServiceModel
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject
Imports Tortenix.DataProxy
Imports Tortenix.CoreV4
Imports Tortenix.Models

Public Class ResourceApplication
    Inherits DashBoardWCFClientBase(Of IDataAccess.IResourceApplication)

    Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("ResourceApplication", "Education"))
    End Function

    Public Sub UpdateResourceApplication(UpdateContext As UpdateContext, tblResourceApplication As tblResourceApplication)
        ' Changes are accepted on the row itself only when it reports pending changes, and no
        ' service call is made here.
        If tblResourceApplication.HasChanges Then
            tblResourceApplication.AcceptAllChanges()
        End If
    End Sub

    Public Function GetResourceApplicationsForPupil(PupilID As Guid) As List(Of tblResourceApplication)
        Dim LocalResourceApplicationList As New List(Of tblResourceApplication)
        Return LocalResourceApplicationList
    End Function

End Class
