' Client-side wrapper over a bank charge service that fetches a charge by transaction id and saves
' it back. GetBankCharge starts change tracking on the returned record. UpdateBankCharge calls the
' service only when that tracking shows edits, and it then accepts the changes so they are not
' sent twice.
Imports Tortenix.DataObject.Models

Public Class BankCharge
    Inherits CoreV4.DashboardWCFClientBase(Of IDataAccess.IBankCharge)

    Public Sub New(ByVal ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(CoreV4.DashboardCloudService.getEndpointAddress("BankCharge", "EducationFinance"))
    End Function

    Public Function GetBankCharge(ByVal TransId As System.Guid) As DataObject.Models.tblBankCharge
        Dim tblBankCharge As DataObject.Models.tblBankCharge
        tblBankCharge = Client.GetBankCharge(ConnectionKey, TransId)
        tblBankCharge.StartTrackingAll()
        Return tblBankCharge
    End Function
    Public Sub UpdateBankCharge(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblBankCharge As DataObject.Models.tblBankCharge)
        If tblBankCharge.HasChanges Then
            Client.UpdateBankCharge(ConnectionKey, UpdateContext, tblBankCharge)
            tblBankCharge.AcceptAllChanges()
        End If
    End Sub
End Class
