' Client for provision records: it resolves its endpoint as "Provision" in the "Education" area,
' fetches a provision by id and saves one. The save sends the record only when it reports changes
' and marks it accepted once the service call returns, so a failed call leaves the edits pending.
Option Explicit On
Option Strict On

Imports Tortenix.ComTortenix
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess

Public Class Provision

    Inherits DashboardWCFClientBase(Of IProvision)

    Sub New(ByVal ConnectionKey As ConnectionContext)

        MyBase.New(ConnectionKey)

    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress


        Dim address As EndpointAddress = New EndpointAddress(DashboardCloudService.getEndpointAddress("Provision", "Education"))
        Return address
    End Function

    Public Function GetProvision(Provision As System.Guid) As DataObject.Models.tblProvision

        Dim retval As tblProvision
        retval = Client.GetProvision(ConnectionKey, Provision)

        Return retval
    End Function

    Public Sub UpdateProvision(UpdateContext As UpdateContext, tblProvision As DataObject.Models.tblProvision)

        If tblProvision.HasChanges Then
            Client.UpdateProvision(ConnectionKey, UpdateContext, tblProvision)
            tblProvision.AcceptAllChanges()
        End If

    End Sub

End Class
