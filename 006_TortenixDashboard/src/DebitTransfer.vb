' Wraps the EducationFinance debit-transfer service. GetDebitTransfer fetches a record by
' transaction ID and starts tracking on it. UpdateDebitTransfer sends the record only when it
' reports changes, then accepts them.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataProxy
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports Tortenix.Manager.DataObject
Imports Tortenix.IDataAccess
Imports Tortenix.Insight

Public Class DebitTransfer
    Inherits DashboardWCFClientBase(Of IDebitTransfer)

    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("DebitTransfer", "EducationFinance"))
    End Function


    Public Function GetDebitTransfer(ByVal TransID As Guid) As tblDebitTransfer
        Dim o = Client.GetDebitTransfer(ConnectionKey, TransID)
        ' Tracking starts here, so edits made after the fetch can be seen by the HasChanges check
        ' in UpdateDebitTransfer.
        o.StartTrackingAll()
        Return o
    End Function

    Public Sub UpdateDebitTransfer(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, tblDebitTransfer As tblDebitTransfer)
        If tblDebitTransfer.HasChanges Then
            Client.UpdateDebitTransfer(ConnectionKey, UpdateContext, tblDebitTransfer)
            ' Reached only after the service call returns, so a call that throws leaves the record
            ' still marked as changed.
            tblDebitTransfer.AcceptAllChanges()
        End If
    End Sub


End Class
