' Client wrapper for CL credit records on the EducationFinance cloud service. GetCLCredit returns
' a record with change tracking switched on. UpdateCLCredit sends a record back only when that
' tracking reports edits, then clears them, so a record should be fetched here before it is
' updated.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models


Public Class CLCredit
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.ICLCredit)

    Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(Tortenix.CoreV4.DashboardCloudService.getEndpointAddress("CLCredit", "EducationFinance"))
    End Function

    Public Function GetCLCredit(ByVal CLCredit As Guid) As tblCLCredit
        Dim tblCLCredit As tblCLCredit

        tblCLCredit = Client.GetCLCredit(ConnectionKey, CLCredit)
        Call tblCLCredit.StartTrackingAll()
        Return tblCLCredit
    End Function
    Public Sub UpdateCLCredit(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCLCredit As tblCLCredit)

        If tblCLCredit.HasChanges() Then
            Call Client.UpdateCLCredit(ConnectionKey, UpdateContext, tblCLCredit)
            ' This line runs only after the service call returns, so a failed call leaves the
            ' edits pending and the same record can be sent again.
            Call tblCLCredit.AcceptAllChanges()
        End If
    End Sub

End Class
