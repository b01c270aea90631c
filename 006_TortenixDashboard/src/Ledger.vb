Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

''' <summary>
''' Client for the ledger service; every call passes this instance's ConnectionKey.
''' </summary>
Public Class Ledger
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.ILedger)

    ''' <summary>
    ''' The ledger's transaction type codes (DebitTransType, CreditTransType of an allocation).
    ''' </summary>
    ''' <summary>
    ''' The kind of account a ledger belongs to: a debtor's ledger holds sales invoices (110),
    ''' any other purchase invoices (210).
    ''' </summary>
    Public Enum AccountType As Byte
        Debtor = 0
        Creditor = 1
    End Enum

    Public Enum PostType As Short
        SalesInvoices = 110
        SalesCredits = 120
        BankReceipts = 520
        Journals = 810
    End Enum

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As ServiceModel.EndpointAddress
        Return New ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("Ledger", "Finance"))
    End Function

    Public Sub UpdateLedger(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblLedgerAllocationList As List(Of Tortenix.DataObject.Models.tblLedgerAllocation), ByVal tblJournalList As List(Of Tortenix.DataObject.Models.tblJournal))
        Client.UpdateLedger(ConnectionKey, UpdateContext, tblLedgerAllocationList, tblJournalList)
    End Sub

    Public Function GetLedger(ByVal AccountNo As Guid, AccountType As Int16) As List(Of Tortenix.DataObject.Models.vw_DebtorsLedger)
        Return Client.GetLedger(ConnectionKey, AccountNo, AccountType)
    End Function

    Public Function GetLedgerSummary(ByVal AccountNo As Guid, AccountType As Short) As List(Of Tortenix.DataObject.Models.vw_DebtorsLedger)
        Return Client.GetLedgerSummary(ConnectionKey, AccountNo, AccountType)
    End Function

    Public Function ProcessDirectDebits(CustomerNo As Integer, PostDate As Date, ByVal tblParameterFinance As DataObject.Models.tblParameterFinance, UpdateContext As UpdateContext) As DataObject.Models.tblJournal
        Return Client.ProcessDirectDebits(ConnectionKey, CustomerNo, PostDate, tblParameterFinance, UpdateContext)
    End Function

    Public Function GetDirectDebitDebtorIDListForCalculate(BillingType As Nullable(Of Guid)) As List(Of Guid)
        Return Client.GetDirectDebitDebtorIDListForCalculate(ConnectionKey, BillingType)
    End Function

    Public Sub CalculateDirectDebitsForDebtorList(DebtorIDList As List(Of Guid), BillingType As Nullable(Of Guid), BillingPeriodFromDate As Date, NoOfMonths As Integer, UpdateContext As UpdateContext)
        Client.CalculateDirectDebitsForDebtorList(ConnectionKey, DebtorIDList, BillingType, BillingPeriodFromDate, NoOfMonths, UpdateContext)
    End Sub

    Public Sub AllocateDebtorLedgerBalances(Debtor As Guid, UntilDate As Date, UpdateContext As UpdateContext)
        Client.AllocateDebtorLedgerBalances(ConnectionKey, Debtor, UntilDate, UpdateContext)
    End Sub

    Public Function ProcessLatePayment(ProcessDate As Date) As Integer
        Return Client.ProcessLatePayment(ConnectionKey, ProcessDate)
    End Function

End Class
