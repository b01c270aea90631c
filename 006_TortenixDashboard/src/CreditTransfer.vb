' Wraps the EducationFinance credit-transfer service. Both GetCreditTransfer1 and
' GetCreditTransfer fetch a record by transaction ID and start tracking on it before returning it.
' UpdateCreditTransfer calls the service only when HasChanges is set, then accepts the changes.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataProxy
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject
Imports Tortenix.IDataAccess
Imports Tortenix.Insight

Public Class CreditTransfer
    Inherits DashboardWCFClientBase(Of ICreditTransfer)

    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("CreditTransfer", "EducationFinance"))
    End Function


    Public Function GetCreditTransfer1(ByVal TransID As Guid) As tblCreditTransfer
        Dim o = Client.GetCreditTransfer(ConnectionKey, TransID)
        o.StartTrackingAll()
        Return o
    End Function

    Public Sub UpdateCreditTransfer(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, tblCreditTransfer As tblCreditTransfer)
        ' An unchanged transfer makes no service call at all.
        If tblCreditTransfer.HasChanges Then
            Client.UpdateCreditTransfer(ConnectionKey, UpdateContext, tblCreditTransfer)
            tblCreditTransfer.AcceptAllChanges()
        End If
    End Sub


    Public Function GetCreditTransfer(ByVal TransId As Guid) As Tortenix.DataObject.Models.tblCreditTransfer
        Dim Cte As New Tortenix.DataObject.Models.tblCreditTransfer
        ' The instance created on the line above is replaced by the service result, so only the
        ' fetched record is tracked and returned.
        Cte = Client.GetCreditTransfer(ConnectionKey, TransId)

        Cte.StartTrackingAll()

        Return Cte
    End Function

End Class
