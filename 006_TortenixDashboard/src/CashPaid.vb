' Wraps the CashPaid service for single tblCashPaid records. GetCashPaid starts change tracking on
' the fetched record. UpdateCashPaid sends the record only when HasChanges is True and then
' accepts the changes, so a second call without edits makes no service call.
Imports Tortenix.CoreV4
Imports Tortenix.Connector
Imports Tortenix.IDataAccess

Public Class CashPaid
    Inherits DashboardWCFClientBase(Of ICashPaid)

    Public Sub New(ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("CashPaid", "EducationFinance"))
    End Function

    Public Function GetCashPaid(TransId As Guid) As DataObject.Models.tblCashPaid
        Dim res = Client.GetCashPaid(ConnectionKey, TransId)
        res.StartTrackingAll()
        Return res
    End Function
    ''' <summary>
    ''' If the service call throws, AcceptAllChanges is not reached and the record keeps its pending
    ''' changes.
    ''' </summary>
    Public Sub UpdateCashPaid(UpdateContext As DataObject.UpdateContext, tblCashPaid As DataObject.Models.tblCashPaid)
        If tblCashPaid.HasChanges Then
            Client.UpdateCashPaid(ConnectionKey, UpdateContext, tblCashPaid)
            tblCashPaid.AcceptAllChanges()
        End If
    End Sub
End Class
