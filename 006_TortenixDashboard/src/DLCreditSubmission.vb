' Forwards credit-submission reads, updates, numbering and listing to a remote service through the
' client from DashboardWCFClientBase, always passing the stored connection context. Unlike
' DLCredit, the update here has no HasChanges check, so it always calls the service before
' accepting changes.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess

Public Class DLCreditSubmission
    Inherits DashboardWCFClientBase(Of IDLCreditSubmission)

    Public Sub New(connectionKey As ConnectionContext)
        MyBase.New(connectionKey)
    End Sub

    ''' <summary>
    ''' This abstract method needs to be overwritten by each Worker base class.
    ''' It's purpose is to provide the endpoint information for the service.
    ''' </summary>
    Protected Overrides Function GetEndPoint() As EndpointAddress
        ' The endpoint is resolved by the service name "DLCreditSubmission" under
        ' "EducationFinance".
        Dim EndPoint As New EndpointAddress(DashboardCloudService.getEndpointAddress("DLCreditSubmission", "EducationFinance"))
        Return EndPoint
    End Function

#Region "Public facing interface"

    Public Function GetDLCreditSubmission(TransId As Guid) As tblDLCreditSubmission
        Dim tblDLCreditSubmission As New tblDLCreditSubmission
        tblDLCreditSubmission = client.GetDLCreditSubmission(Me.ConnectionKey, TransId)

        Return tblDLCreditSubmission
    End Function

    Public Sub UpdateDLCreditSubmission(UpdateContext As UpdateContext, tblDLCreditSubmission As tblDLCreditSubmission)
        ' Every call reaches the service, even for an unchanged object. AcceptAllChanges runs only
        ' if this call returns without throwing.
        client.UpdateDLCreditSubmission(Me.ConnectionKey, UpdateContext, tblDLCreditSubmission)
        tblDLCreditSubmission.AcceptAllChanges()
    End Sub

    Public Function GetDLGetNextCreditSubmissionNo(CreditRangeFrom As Integer) As Integer
        Dim NextCrediSubmissionNo As Integer = 0
        NextCrediSubmissionNo = client.GetDLGetNextCreditSubmissionNo(ConnectionKey, CreditRangeFrom)

        Return NextCrediSubmissionNo
    End Function

    Public Function GetDLCreditSubmissionList() As List(Of tblDLCreditSubmission)
        ' The service's list is returned as is, with no filtering or change tracking added here.
        Return client.GetDLCreditSubmissionList(ConnectionKey)
    End Function

#End Region

End Class
