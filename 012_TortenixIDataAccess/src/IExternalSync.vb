' Declares the WCF service contract for external sync: building, reading and saving sync batches,
' reading a batch's items and number, running single-value queries, and fetching dto objects such
' as invoices, credits, debtors, pupils, ledger codes, journals and payslip lines by Guid. Every
' operation takes a ConnectionContext first, and the one write also takes an UpdateContext. All
' operations except UpdateSyncBatch set an explicit Name in OperationContract. That Name fixes the
' operation's name on the wire apart from the .NET method name, so renaming a method leaves
' clients working but changing a Name does not.
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject.ExternalSync
Imports Tortenix.Manager.DataObject
Imports System.ServiceModel
''' <summary>
''' ServiceContract is what lets WCF expose the interface; a member without OperationContract would
''' not be part of the service.
''' </summary>
<ServiceContract()>
Public Interface IExternalSync

#Region "Batch CRUD"
    ''' <summary>
    ''' Returns a single batch built from a customer number, batch date and integer request type;
    ''' the meaning of ReqType values is not fixed by this contract.
    ''' </summary>
    <OperationContract(Name:="BuildSyncBatch")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function BuildSyncBatch(ConnectionKey As ConnectionContext, CustomerNo As Integer, BatchDate As Date, ReqType As Integer) As tblExternalSyncBatch
    ''' <summary>
    ''' The wire name GetSyncBatchListCustomerNoBatchDate differs from the method name GetSyncBatch,
    ''' and clients generated from metadata see only the wire name. It takes one BatchID yet returns
    ''' a list.
    ''' </summary>
    <OperationContract(Name:="GetSyncBatchListCustomerNoBatchDate")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetSyncBatch(ConnectionKey As ConnectionContext, BatchID As Guid, IncludeConfirmedBatches As Boolean) As List(Of tblExternalSyncBatch)
#End Region
#Region "Batch Worker"
    <OperationContract(Name:="GetSyncBatchItems")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetSyncBatchItems(ConnectionKey As ConnectionContext, BatchID As Guid) As List(Of tblExternalSyncBatchItem)
    <OperationContract(Name:="GetSyncBatchNumber")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetSyncBatchNumber(ConnectionKey As ConnectionContext, BatchID As Guid) As Integer
    ''' <summary>
    ''' Its wire name is the method name, so renaming it changes the contract. The parameter shares
    ''' its type's name, so in implementing code the bare name tblExternalSyncBatch refers to the
    ''' argument.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateSyncBatch(ConnectionKey As ConnectionContext, UpdateContext As UpdateContext, tblExternalSyncBatch As Models.tblExternalSyncBatch)
    ''' <summary>
    ''' Returns the result of SQLcmd as one String; GetSQLResultGuid takes the same argument and
    ''' returns a Guid instead.
    ''' </summary>
    <OperationContract(Name:="GetSQLResult")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetSQLResult(ConnectionKey As ConnectionContext, ByVal SQLcmd As String) As String
    <OperationContract(Name:="GetSQLResultGuid")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetSQLResultGuid(ConnectionKey As ConnectionContext, ByVal SQLcmd As String) As Guid

    ''' <summary>
    ''' Returns the venue type as a plain String rather than a typed value.
    ''' </summary>
    <OperationContract(Name:="GetVenueTypeFromPupilTuitionDetail")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetVenueTypeFromPupilTuitionDetail(ConnectionKey As ConnectionContext, ByVal PupilTUitionDetail As Guid) As String

#End Region
#Region "dtoObjects"
    <OperationContract(Name:="GetPayslipLine")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetPayslipLine(ConnectionKey As ConnectionContext, TransLineid As Guid) As dtoPayslipLine

    <OperationContract(Name:="GetInvoice")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetInvoice(ConnectionKey As ConnectionContext, ByVal Transid As Guid) As dtoInvoice

    ''' <summary>
    ''' Unlike GetInvoice it is keyed by a DebtorID rather than a transaction id, but it returns the
    ''' same dtoInvoice shape.
    ''' </summary>
    <OperationContract(Name:="GetInvoice2084")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetInvoice2084(ConnectionKey As ConnectionContext, ByVal DebtorID As Guid) As dtoInvoice

    <OperationContract(Name:="GetCredit")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetCredit(ConnectionKey As ConnectionContext, ByVal Transid As Guid) As dtoCredit

    ''' <summary>
    ''' Among the dto reads, this is the only one that also takes a BatchID.
    ''' </summary>
    <OperationContract(Name:="GetDebtor")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetDebtor(ConnectionKey As ConnectionContext, ByVal DebtorID As Guid, BatchID As Guid) As dtoDebtor

    <OperationContract(Name:="GetPupil")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetPupil(ConnectionKey As ConnectionContext, PupilID As Guid) As ExternalSync.dtoPupil

    <OperationContract(Name:="GetLedgerCode")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetLedgerCode(ConnectionKey As ConnectionContext, LedgerCodeID As Guid) As ExternalSync.dtoLedgerCode

    <OperationContract(Name:="GetJournal")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetJournal(ConnectionKey As ConnectionContext, Transid As Guid) As dtoJournal

    ''' <summary>
    ''' Takes no filter beyond the connection; the implementation decides which batches count as
    ''' requiring export.
    ''' </summary>
    <OperationContract(Name:="GetSyncBatchListWithItemsRequiringExport")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetSyncBatchListWithItemsRequiringExport(ConnectionKey As ConnectionContext) As List(Of tblExternalSyncBatch)

    ''' <summary>
    ''' Returns the lighter dtoDebtorSimple rather than the dtoDebtor that GetDebtor returns.
    ''' </summary>
    <OperationContract(Name:="GetNewDebtorList")>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetNewDebtorList(ConnectionKey As ConnectionContext) As List(Of dtoDebtorSimple)


#End Region

End Interface
