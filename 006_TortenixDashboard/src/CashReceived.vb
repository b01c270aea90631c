' Wraps the CashReceived service for single tblCashReceived records. GetCashReceived starts change
' tracking on the fetched record. UpdateCashReceived sends the record only when HasChanges is True
' and then accepts the changes, so repeating the call without further edits makes no service call.
Imports Tortenix.CoreV4
Imports Tortenix.Connector
Imports Tortenix.IDataAccess

Public Class CashReceived
    Inherits DashboardWCFClientBase(Of ICashReceived)

    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("CashReceived", "EducationFinance"))
    End Function

    Public Function GetCashReceived(TransID As Guid) As DataObject.Models.tblCashReceived
        Dim res = Client.GetCashReceived(ConnectionKey, TransID)
        res.StartTrackingAll()
        Return res
    End Function
    ''' <summary>
    ''' If the service call throws, AcceptAllChanges is skipped and the record keeps its pending
    ''' changes for another attempt.
    ''' </summary>
    Public Sub UpdateCashReceived(UpdateContext As DataObject.UpdateContext, tblCashReceived As DataObject.Models.tblCashReceived)
        If tblCashReceived.HasChanges Then
            Client.UpdateCashReceived(ConnectionKey, UpdateContext, tblCashReceived)
            tblCashReceived.AcceptAllChanges()
        End If
    End Sub
End Class
