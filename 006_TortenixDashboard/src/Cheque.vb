Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class Cheque
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.ICheque)

    Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(Tortenix.CoreV4.DashboardCloudService.getEndpointAddress("Cheque", "EducationFinance"))
    End Function

    ''' <summary>
    ''' Tracking starts on load so later edits register with HasChanges in UpdateCheque.
    ''' </summary>
    Public Function GetCheque(ByVal TransID As Guid) As tblCheque
        Dim tblCheque As tblCheque

        tblCheque = Client.GetCheque(ConnectionKey, TransID)
        Call tblCheque.StartTrackingAll()
        Return tblCheque
    End Function

    ''' <summary>
    ''' Does nothing when unchanged. Changes are accepted only after the service call returns,
    ''' so a failed save leaves them pending for a retry.
    ''' </summary>
    Public Sub UpdateCheque(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCheque As tblCheque)

        If tblCheque.HasChanges() Then
            Call Client.UpdateCheque(ConnectionKey, UpdateContext, tblCheque)
            Call tblCheque.AcceptAllChanges()
        End If
    End Sub

End Class
