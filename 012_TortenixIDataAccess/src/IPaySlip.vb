Imports System.ServiceModel
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject

<ServiceContract>
Public Interface IPaySlip

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetPayslip(ByVal ConnectionKey As ConnectionContext, ByVal TransId As Guid) As tblPayslip

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetPayslipByRef(ByVal ConnectionKey As ConnectionContext, ByVal Ref As String) As tblPayslip

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function GetPayslipLine(ByVal ConnectionKey As ConnectionContext, ByVal TransLineID As Guid) As tblPayslipLine

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdatePayslip(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblPayslip As tblPayslip)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub UpdatePayslipWithLedgerAllocations(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal tblPayslip As tblPayslip, ByVal listLedgerAllocation As List(Of tblLedgerAllocation))

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function PayslipLK(ByVal ConnectionKey As ConnectionContext) As DataObjectLookupBase(Of dtoPayslipLineLookup)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Sub AllocateBankPayinginSlip(ByVal ConnectionKey As ConnectionContext, ByVal UpdateContext As UpdateContext, ByVal ToDate As Date, ByVal IncludeCash As String, ByVal IncludeCheques As String, ByVal IncludeOther As String, ByVal PaySlipNo As String, ByVal PaySlipDate As Date, ByVal UserLoginID As String)

    <OperationContract>
    <OperationAttribute>
    <SvcErrorHandlerBehaviour>
    Function FindInvoice(ByVal ConnectionKey As ConnectionContext, ByVal InvoiceNo As Integer) As List(Of dtoDebtorByCheqOrInvo)

End Interface
