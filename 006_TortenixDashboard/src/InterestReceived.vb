' Talks to the remote interest-received service in the EducationFinance area. One record is
' fetched by ID with tracking started. An update sends it back only when it has tracked changes,
' and its changes are then accepted locally.
Imports System.ServiceModel
Imports Tortenix.CoreV4

Public Class InterestReceived
    Inherits DashboardWCFClientBase(Of IDataAccess.IInterestReceived)

    Public Sub New(ByVal ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("InterestReceived", "EducationFinance"))
    End Function

    Public Function GetInterestReceived(ByVal InterestReceived As Guid) As DataObject.Models.tblInterestReceived

        Dim dto As DataObject.Models.tblInterestReceived = Client.GetInterestReceived(ConnectionKey, InterestReceived)
        ' Tracking starts before the record is returned; UpdateInterestReceived sends nothing
        ' unless HasChanges is true.
        dto.StartTrackingAll()
        Return dto
    End Function

    Public Sub UpdateInterestReceived(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblInterestReceived As DataObject.Models.tblInterestReceived)
        'Check Payload
        If tblInterestReceived.HasChanges = False Then
            Exit Sub
        End If

        ' Changes are accepted only after the service call returns, so a call that throws leaves
        ' the record's edits pending.
        Client.UpdateInterestReceived(ConnectionKey, UpdateContext, tblInterestReceived)
        tblInterestReceived.AcceptAllChanges()

    End Sub

End Class
