' Client for the online tuition service. Each method forwards to the base class's Client and
' passes the connection context given to the constructor. GetEndPoint supplies the address, built
' from the OnlineTuition and EducationOnLine names.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4

Public Class OnlineTuition
    Inherits DashboardWCFClientBase(Of IDataAccess.IOnlineTuition)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As ServiceModel.EndpointAddress
        Return New ServiceModel.EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("OnlineTuition", "EducationOnLine"))
    End Function

    Public Function GetOnlineTuition(OnlineTuition As Guid) As tblOnlineTuition
        Try
            Return Client.GetOnlineTuition(ConnectionKey, OnlineTuition)
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Sub UpdateOnlineTuition(UpdateContext As UpdateContext, tblOnlineTuition As tblOnlineTuition)
        Client.UpdateOnlineTuition(ConnectionKey, UpdateContext, tblOnlineTuition)
        ' This runs only if the service call returned without throwing, so a failed update leaves
        ' the entity's pending changes in place.
        tblOnlineTuition.AcceptAllChanges()
    End Sub

    Public Sub UpdateOnlineTuitionLine(UpdateContext As UpdateContext, tblOnlineTuitionLine As tblOnlineTuitionLine)
        Client.UpdateOnlineTuitionLine(ConnectionKey, UpdateContext, tblOnlineTuitionLine)
        tblOnlineTuitionLine.AcceptAllChanges()
    End Sub

    Public Function GetOnlineTuitionID(PaymentID As Guid) As Guid
        Return Client.GetOnlineTuitionID(ConnectionKey, PaymentID)
    End Function

    Public Sub UpdateOnlineApplication(UpdateContext As UpdateContext, tblOnlineApplication As tblOnlineApplication)
        Client.UpdateOnlineApplication(ConnectionKey, UpdateContext, tblOnlineApplication)
    End Sub

End Class
