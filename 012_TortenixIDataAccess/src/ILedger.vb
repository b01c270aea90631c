' A WCF service contract for reading a debtor's ledger, saving allocations with journals, running
' direct-debit batches, allocating ledger balances and raising late payment charges. Each
' operation takes a ConnectionContext as its first argument, and each one that changes data also
' takes an UpdateContext, so a caller must build both before calling.
' GetDirectDebitDebtorIDListForCalculate returns a List(Of Guid), which is the type
' CalculateDirectDebitsForDebtorList takes as DebtorIDList. A caller can therefore pass one call's
' result, with the same BillingType, into the next.
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

''' <summary>
''' ServiceContract puts this interface on the wire, and OperationContract exposes each method as an
''' operation. Every method here also carries the Operation and SvcErrorHandlerBehaviour attributes.
''' </summary>
<ServiceContract()>
Public Interface ILedger

    ''' <summary>
    ''' Allocations and journals arrive as two lists in a single message, so both sets are handed to
    ''' one call rather than sent separately.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub UpdateLedger(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblLedgerAllocationList As List(Of Tortenix.DataObject.Models.tblLedgerAllocation), ByVal tblJournalList As List(Of Tortenix.DataObject.Models.tblJournal))
    ''' <summary>
    ''' AccountType is declared as Int16 here and as Short on GetLedgerSummary. These are the same
    ''' VB type, so both accept -32768 to 32767.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetLedger(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal AccountNo As Guid, AccountType As Int16) As List(Of Tortenix.DataObject.Models.vw_DebtorsLedger)

    ''' <summary>
    ''' Returns the same vw_DebtorsLedger row type as GetLedger, so client code that handles one
    ''' list can handle the other.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetLedgerSummary(ByVal ConnectionKey As Tortenix.DataObject.ConnectionContext, ByVal AccountNo As Guid, AccountType As Short) As List(Of Tortenix.DataObject.Models.vw_DebtorsLedger)

    ''' <summary>
    ''' Identifies the customer by an Integer CustomerNo, unlike the Guid debtor keys used elsewhere
    ''' in this contract. It returns one tblJournal rather than a list.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function ProcessDirectDebits(ByVal ConnectionKey As ConnectionContext, CustomerNo As Integer, PostDate As Date, ByVal tblParameterFinance As Models.tblParameterFinance, UpdateContext As UpdateContext) As Models.tblJournal

    ''' <summary>
    ''' BillingType is Nullable(Of Guid), so a client may send Nothing as well as a specific Guid.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function GetDirectDebitDebtorIDListForCalculate(ByVal ConnectionKey As ConnectionContext, BillingType As Nullable(Of Guid)) As List(Of Guid)

    ''' <summary>
    ''' As a Sub it returns nothing to the caller, so a client sees any effect of the calculation
    ''' only through later reads.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub CalculateDirectDebitsForDebtorList(ByVal ConnectionKey As ConnectionContext, DebtorIDList As List(Of Guid), BillingType As Nullable(Of Guid), BillingPeriodFromDate As Date, NoOfMonths As Integer, UpdateContext As UpdateContext)

    ''' <summary>
    ''' Allocates a debtor's open ledger items against each other, taking those posted before
    ''' UntilDate.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Sub AllocateDebtorLedgerBalances(ByVal ConnectionKey As ConnectionContext, ByVal Debtor As Guid, ByVal UntilDate As Date, ByVal UpdateContext As UpdateContext)

    ''' <summary>
    ''' Raises the late payment charges due at ProcessDate and returns how many were raised.
    ''' </summary>
    <OperationContract()>
    <Operation()>
    <SvcErrorHandlerBehaviour()>
    Function ProcessLatePayment(ByVal ConnectionKey As ConnectionContext, ByVal ProcessDate As Date) As Integer

End Interface
