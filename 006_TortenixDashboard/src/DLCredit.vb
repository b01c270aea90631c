' Wraps a remote credit service for the dashboard: each public method forwards to the service
' client supplied by DashboardWCFClientBase, passing the connection context given at construction.
' Reads return the object the service hands back. Updates send an object only when it reports
' changes, then clear its change state.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess

Public Class DLCredit
    Inherits DashboardWCFClientBase(Of IDLCredit)

    Public Sub New(connectionKey As ConnectionContext)
        MyBase.New(connectionKey)
    End Sub

    ''' <summary>
    ''' This abstract method needs to be overwritten by each Worker base class.
    ''' It's purpose is to provide the endpoint information for the service.
    ''' </summary>
    Protected Overrides Function GetEndPoint() As EndpointAddress
        ' The address is looked up from DashboardCloudService by the service name "DLCredit" under
        ' "EducationFinance", so it is not fixed in this class.
        Dim EndPoint As New EndpointAddress(DashboardCloudService.getEndpointAddress("DLCredit", "EducationFinance"))
        Return EndPoint
    End Function

#Region "Public facing interface"

    Public Function GetDLCredit(TransId As Guid) As tblDLCredit
        Dim tblDLCredit As New tblDLCredit
        tblDLCredit = client.GetDLCredit(Me.ConnectionKey, TransId)

        Return tblDLCredit
    End Function

    Public Sub UpdateDLCredit(UpdateContext As UpdateContext, tblDLCredit As tblDLCredit)
        ' An unchanged object skips the service call entirely, so saving a freshly loaded credit
        ' does nothing.
        If tblDLCredit.HasChanges Then
            client.UpdateDLCredit(Me.ConnectionKey, UpdateContext, tblDLCredit)
            ' Change state is cleared only after the service call returns. If the call throws,
            ' this line is skipped and the changes stay flagged, so a retry sends them again.
            tblDLCredit.AcceptAllChanges()
        End If
    End Sub

    Public Function GetDLGetNextCreditNo(CreditRangeFrom As Integer) As Integer
        ' The next number is chosen by the service from CreditRangeFrom. This method adds no
        ' checking of its own.
        Dim NextCrediNo As Integer = client.GetDLGetNextCreditNo(ConnectionKey, CreditRangeFrom)

        Return NextCrediNo
    End Function


    Public Sub UpdateCreditPrintCnt(Classification As Integer, dtoCreditPrintCount As dtoCreditPrintCount)
        client.UpdateCreditPrintCount(ConnectionKey, dtoCreditPrintCount)
    End Sub

#End Region

#Region "Structure"

    ''' <summary>
    ''' Being a Structure, each assignment copies every field, so editing a copy leaves the original
    ''' unchanged.
    ''' </summary>
    Public Structure TempCredit

        Dim Debtor As Guid
        Dim PayerName As String
        Dim Value As Double
        Dim FinishDate As Date
        Dim InvoiceId As Guid
        Dim BillingType As Guid
        Dim BillingPeriod As Guid
        Dim BillingPeriodFromDate As Date
        Dim BillingPeriodToDate As Date
        Dim CreditText As String
        Dim SourceType As Integer
        Dim SourceId As Guid

    End Structure

#End Region

End Class
