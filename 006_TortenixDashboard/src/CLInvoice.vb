' Client wrapper for CL invoice records on the EducationFinance cloud service. The single-key
' fetch turns on change tracking, and UpdateCLInvoice sends a record only when tracking reports
' edits, clearing them after a successful call. A second fetch overload looks the record up by
' transaction id.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Public Class CLInvoice
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.ICLInvoice)

    Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(Tortenix.CoreV4.DashboardCloudService.getEndpointAddress("CLInvoice", "EducationFinance"))
    End Function

    Public Function GetCLInvoice(ByVal CLInvoice As Guid) As tblCLInvoice
        Dim tblCLInvoice As tblCLInvoice

        tblCLInvoice = Client.GetCLInvoice(ConnectionKey, CLInvoice)
        Call tblCLInvoice.StartTrackingAll()
        Return tblCLInvoice
    End Function
    Public Sub UpdateCLInvoice(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblCLInvoice As tblCLInvoice)

        If tblCLInvoice.HasChanges() Then
            Call Client.UpdateCLInvoice(ConnectionKey, UpdateContext, tblCLInvoice)
            ' If the service call throws, this line is skipped and the edits stay pending for a
            ' retry.
            Call tblCLInvoice.AcceptAllChanges()
        End If
    End Sub

    ''' <summary>
    ''' Queries the service with TransId. Unlike the other overload, it does not call
    ''' StartTrackingAll on the result.
    ''' </summary>
    Public Function GetCLInvoice(TransId As Guid, ByVal CLInvoice As Guid) As tblCLInvoice
        Return Client.GetCLInvoice(ConnectionKey, TransId)
    End Function
End Class
