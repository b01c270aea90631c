' Client-side wrapper that sends pupil application reads, updates and invoice processing to a
' remote IDataAccess.IPupilApplication WCF service through the inherited Client proxy. Every call
' passes the ConnectionKey given at construction as its first argument. The service address is
' looked up through DashboardCloudService under "PupilApplication" in "Education". Reads return
' whatever objects the service sends back. Updates use the entity's change tracking to decide
' whether anything is sent at all.
Imports System.ServiceModel
Imports Tortenix.CoreV4
Imports Tortenix.DataObject

Imports Tortenix.DataObject.Models

Public Class PupilApplication
    Inherits DashboardWCFClientBase(Of IDataAccess.IPupilApplication)

    Public Sub New(ByVal ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)

    End Sub

    ''' <summary>
    ''' Builds the address from the DashboardCloudService lookup by service name and area rather
    ''' than from a fixed URL, so this class targets whatever host that lookup returns.
    ''' </summary>
    Protected Overrides Function GetEndPoint() As EndpointAddress
        Return New EndpointAddress(DashboardCloudService.getEndpointAddress("PupilApplication", "Education"))
    End Function

    Public Function GetPupilApplication(PupilApplication As System.Guid) As tblPupilApplication
        Dim lRtnObj As New tblPupilApplication
        ' The result is the service's return value; the blank instance created above is replaced,
        ' so a Nothing reply reaches the caller as Nothing.
        lRtnObj = Client.GetPupilApplication(ConnectionKey, PupilApplication)
        Return lRtnObj
    End Function

    Public Function GetPupilApplicationByReceipt(ByVal ReceiptNo As Guid, ReceiptLineNo As Integer) As tblPupilApplication
        Dim lRtnObj As New tblPupilApplication
        lRtnObj = Client.GetPupilApplicationByReceipt(ConnectionKey, ReceiptNo, ReceiptLineNo)
        Return lRtnObj
    End Function

    Public Function GetPupilApplicationByPupil(ByVal PupilID As Guid) As List(Of tblPupilApplication)
        Dim lRtnLst As New List(Of tblPupilApplication)
        ' Copies the returned sequence into a new List so the caller gets a list it can change; a
        ' Nothing reply from the service makes the List constructor throw ArgumentNullException.
        lRtnLst = New List(Of tblPupilApplication)(Client.GetPupilApplicationByPupil(ConnectionKey, PupilID))
        Return lRtnLst
    End Function

    Public Sub UpdatePupilApplication(ByVal UpdateContext As UpdateContext, ByVal tblPupilApplication As tblPupilApplication)
        ' Skips the round trip when nothing is tracked as changed. AcceptAllChanges runs only
        ' after the service call returns, so if the call throws, the changes stay pending and a
        ' later call resends them.
        If tblPupilApplication.HasChanges Then
            Client.UpdatePupilApplication(ConnectionKey, UpdateContext, tblPupilApplication)
            tblPupilApplication.AcceptAllChanges()
        End If
    End Sub

    Public Function ProcessPupilApplicationInvoice(ByVal UpdateContext As UpdateContext,
                                                   ByVal TotalCost As Decimal,
                                                   ByVal InvoiceDate As Date,
                                                   ByVal Activity As Guid,
                                                   ByVal pupilTuitionDetail As Guid,
                                                   ByVal tblPupilBillingPeriod As tblPupilBillingPeriod,
                                                   ByVal tblBillingPeriod As tblBillingPeriod,
                                                   ByVal tblpupilApplication As tblPupilApplication,
                                                   ByVal InvoiceSetId As Guid,
                                                   ByVal Funding As Guid,
                                                   ByVal Department As Guid,
                                                   ByVal CreditBased As Boolean) As tblDLInvoice
        Dim lInvoice As tblDLInvoice
        ' Only VATValue and GoodsValue are taken from the pupil billing period, not the object
        ' itself, and the application goes before the billing period in the service's argument
        ' order.
        lInvoice = Client.ProcessPupilApplicationInvoice(Me.ConnectionKey, UpdateContext, TotalCost, InvoiceDate, Activity, pupilTuitionDetail _
                                                            , tblPupilBillingPeriod.VATValue, tblPupilBillingPeriod.GoodsValue, tblpupilApplication, tblBillingPeriod, InvoiceSetId, Funding, Department)
        Return lInvoice
    End Function

End Class
