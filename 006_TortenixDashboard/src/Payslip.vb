' Client for the payslip service in the finance area. It fetches payslips by id or reference,
' saves a payslip alone or with its ledger allocations, and builds a cached payslip line lookup.
' It also forwards bank paying-in allocation and invoice searches. Saves send only changed data
' and mark it accepted once the call returns, and both save functions hand back the same payslip
' object they were given.
Option Explicit On

Imports Tortenix.ComTortenix
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.DataObject.Models
Imports Tortenix.IDataAccess
Imports Tortenix.Connector
Imports Tortenix.Manager.DataObject

Public Class Payslip

    Inherits DashboardWCFClientBase(Of IPaySlip)

    Private m_FunctionLog As Integer

    Sub New(ByVal ConnectionKey As ConnectionContext)

        MyBase.New(ConnectionKey)

    End Sub

    Protected Overrides Function GetEndPoint() As System.ServiceModel.EndpointAddress


        ' This client resolves its endpoint in the "EducationFinance" area rather than
        ' "Education".
        Dim address As EndpointAddress = New EndpointAddress(DashboardCloudService.getEndpointAddress("Payslip", "EducationFinance"))
        Return address
    End Function

    Public Function GetPayslip(TransId As System.Guid) As DataObject.Models.tblPayslip

        Dim Retval As New tblPayslip

        Retval = Client.GetPayslip(ConnectionKey, TransId)

        Return Retval

    End Function

    Public Function GetPayslipByRef(Ref As String) As DataObject.Models.tblPayslip

        Dim Retval As New tblPayslip

        Retval = Client.GetPayslipByRef(ConnectionKey, Ref)

        Return Retval

    End Function

    Public Function GetPayslipLine(TransLineID As System.Guid) As DataObject.Models.tblPayslipLine
        Return Client.GetPayslipLine(ConnectionKey, TransLineID)

    End Function

    Public Function UpdatePayslip(UpdateContext As UpdateContext, tblPaySlip As DataObject.Models.tblPayslip)

        If tblPaySlip.HasChanges Then
            Client.UpdatePayslip(ConnectionKey, UpdateContext, tblPaySlip)
            tblPaySlip.AcceptAllChanges()
        End If
        Return tblPaySlip

    End Function

    Public Function UpdatePayslipWithLedgerAllocations(UpdateContext As UpdateContext, tblPaySlip As DataObject.Models.tblPayslip, tblLedgerAllocationList As List(Of tblLedgerAllocation))

        Dim changelist As List(Of tblLedgerAllocation)

        ' Only changed allocations are sent: of four allocations with one edited, the service
        ' receives a one-item list.
        changelist = tblLedgerAllocationList.Where(Function(O) O.HasChanges).ToList

        ' The call is skipped only when neither the payslip nor any allocation changed. A changed
        ' allocation alone is enough to resend the payslip as well.
        If tblPaySlip.HasChanges OrElse changelist.Count > 0 Then

            Client.UpdatePayslipWithLedgerAllocations(ConnectionKey, UpdateContext, tblPaySlip, changelist)
            ' The payslip and the sent allocations are accepted only after the service call
            ' returns without throwing, so on failure they stay pending.
            tblPaySlip.AcceptAllChanges()

            changelist.AcceptAllChanges()

        End If

        Return tblPaySlip

    End Function

    Public Function PayslipLineLookup(IncludeArchive As Boolean) As List(Of dtoPayslipLineLookup)

        Dim tortenixlookup As DataObjectLookupBase(Of dtoPayslipLineLookup) = Nothing
        Dim lookupBase As New LookupBase(Of dtoPayslipLineLookup)(ConnectionKey)

        ' Follows the same cache-then-service flow as the other lookups, under the cache key
        ' "PayslipLine", with PayslipLK as the service call.
        If ConnectorSharedData.isTortenixLive = False Then
            tortenixlookup = lookupBase.GetLookupCache("PayslipLine")
        End If

        If tortenixlookup Is Nothing Then
            tortenixlookup = Client.PayslipLK(ConnectionKey)
            If ConnectorSharedData.isTortenixLive = False Then
                lookupBase.SaveLookupCache(tortenixlookup)
            End If
        End If

        If IncludeArchive = False Then
            tortenixlookup.AddFilter("Archive", DataObjectLookupRowBase.FilterOperator.Equal, False)
        End If
        Return tortenixlookup.GetFilteredLookupList

    End Function

    ''' <summary>
    ''' Members take the default values 0 to 6 in declared order, so inserting or reordering members
    ''' changes their numeric values.
    ''' </summary>
    Public Enum ReceiptType
        Cash
        Cheque
        Other
        Card
        Online
        StandingOrder
        PostalOrder
    End Enum

    ''' <summary>
    ''' Every argument, including the Include flags passed as strings, is forwarded unchanged, and
    ''' the allocation itself is done by the service.
    ''' </summary>
    Public Sub AllocateBankPayinginSlip(UpdateContext As UpdateContext, ToDate As Date, IncludeCash As String,
                                        IncludeCheques As String, IncludeOther As String,
                                        PaySlipNo As String, PaySlipDate As Date, UserLoginID As String)

        Client.AllocateBankPayinginSlip(ConnectionKey, UpdateContext, ToDate, IncludeCash, IncludeCheques, IncludeOther, PaySlipNo, PaySlipDate, UserLoginID)

    End Sub

    Public Function FindInvoice(InvoiceNo As Integer) As List(Of dtoDebtorByCheqOrInvo)

        Return New List(Of dtoDebtorByCheqOrInvo)(Client.FindInvoice(ConnectionKey, InvoiceNo))

    End Function

End Class
