' Fetches and saves interest paid records through a dashboard service client whose endpoint is
' supplied by GetEndPoint; fetched records get change tracking, and updates send only records with
' tracked changes.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

''' <summary>
''' Client for interest paid records, served from the "InterestPaid" endpoint in the
''' "EducationFinance" area.
''' </summary>
Public Class InterestPaid
    Inherits DashboardWCFClientBase(Of IDataAccess.IInterestPaid)

    Public Sub New(ByVal ConnectionKey As DataObject.ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub
    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress
        Return New System.ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("InterestPaid", "EducationFinance"))
    End Function

    ''' <summary>
    ''' A record the service doesn't find comes back as Nothing, without tracking; otherwise
    ''' tracking starts so later edits show in HasChanges for UpdateInterestPaid.
    ''' </summary>
    Public Function GetInterestPaid(ByVal InterestPaid As Guid) As DataObject.Models.tblInterestPaid

        Dim dto As DataObject.Models.tblInterestPaid = Client.GetInterestPaid(ConnectionKey, InterestPaid)
        If dto IsNot Nothing Then
            dto.StartTracking()
        End If

        Return dto
    End Function

    Public Sub UpdateInterestPaid(ByVal UpdateContext As DataObject.UpdateContext, ByVal tblInterestPaid As DataObject.Models.tblInterestPaid)
        'Check Payload
        If tblInterestPaid.HasChanges = False Then
            ' An unchanged record makes no service call.
            Exit Sub
        End If

        Client.UpdateInterestPaid(ConnectionKey, UpdateContext, tblInterestPaid)
        ' Changes are accepted only after the call returns, so a call that throws leaves them
        ' pending.
        tblInterestPaid.AcceptAllChanges()

    End Sub

End Class
