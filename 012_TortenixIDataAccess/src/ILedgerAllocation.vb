' A WCF service contract for reading and saving ledger allocation records by allocation key, by
' debtor and by invoice transaction. All operations take a ConnectionContext first, and the update
' operations also take an UpdateContext. Three update forms exist: one record, a plain list, and a
' list sent together with journals and invoice status changes in one message.
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

''' <summary>
''' Every member is exposed through OperationContract and also carries the Operation and
''' SvcErrorHandlerBehaviour attributes.
''' </summary>
<ServiceContract()>
Public Interface ILedgerAllocation

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetLedgerAllocation(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal LedgerAllocation As System.Guid) As Tortenix.DataObject.Models.tblLedgerAllocation
    
 
    ''' <summary>
    ''' Has the same parameters and return type as GetLedgerAllocationListByDebtorOutstanding, so
    ''' the two differ only by operation name on the wire.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetLedgerAllocationListByDebtor(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal DebtorId As Guid) As List(Of Tortenix.DataObject.Models.tblLedgerAllocation)

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateLedgerAllocation(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblLedgerAllocation As Tortenix.DataObject.Models.tblLedgerAllocation)

    ''' <summary>
    ''' The lookup key is passed as TransID, a Guid, even though the operation is named by invoice.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetLedgerAllocationListByInvoice(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal TransID As Guid) As List(Of Tortenix.DataObject.Models.tblLedgerAllocation)
    
    ''' <summary>
    ''' Takes only allocations. For journals or invoice status changes in the same call, use
    ''' UpdateLedgerAllocationList.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateListOfLedgerAllocations(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ListLedgerAllocation As List(Of Models.tblLedgerAllocation))

    ''' <summary>
    ''' InvoiceStatusChanges maps a Guid key to a String value. A Dictionary cannot hold duplicate
    ''' keys, so each Guid carries at most one string per call.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateLedgerAllocationList(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext,
                                    ByVal tblLedgerAllocationList As List(Of Tortenix.DataObject.Models.tblLedgerAllocation),
                                    ByVal tblJournalList As List(Of Tortenix.DataObject.Models.tblJournal),
                                    ByVal InvoiceStatusChanges As Dictionary(Of Guid, String))

    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetLedgerAllocationListByDebtorOutstanding(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal DebtorId As Guid) As List(Of Tortenix.DataObject.Models.tblLedgerAllocation)

End Interface
