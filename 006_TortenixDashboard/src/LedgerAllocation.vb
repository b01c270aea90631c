Imports Tortenix.CoreV4
Imports System.ServiceModel
Imports Tortenix.DataObject.OperationAttribute
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataObject.SvcErrorHandlerBehaviourAttribute
Imports Tortenix.Manager.DataObject

''' <summary>
''' Client for the ledgerAllocation service; every call passes this instance's ConnectionKey.
''' </summary>
Public Class LedgerAllocation
    Inherits DashboardWCFClientBase(Of Tortenix.IDataAccess.ILedgerAllocation)

    Public Sub New(ConnectionKey As ConnectionContext)
        MyBase.New(ConnectionKey)
    End Sub

    Protected Overrides Function GetEndPoint() As ServiceModel.EndpointAddress
        Return New ServiceModel.EndpointAddress(DashboardCloudService.getEndpointAddress("LedgerAllocation", "Finance"))
    End Function

    Public Function GetLedgerAllocation(ByVal LedgerAllocation As System.Guid) As Tortenix.DataObject.Models.tblLedgerAllocation
        Return Client.GetLedgerAllocation(ConnectionKey, LedgerAllocation)
    End Function

    Public Function GetLedgerAllocationListByDebtor(ByVal DebtorId As Guid) As List(Of Tortenix.DataObject.Models.tblLedgerAllocation)
        Return Client.GetLedgerAllocationListByDebtor(ConnectionKey, DebtorId)
    End Function

    Public Sub UpdateLedgerAllocation(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblLedgerAllocation As Tortenix.DataObject.Models.tblLedgerAllocation)
        Client.UpdateLedgerAllocation(ConnectionKey, UpdateContext, tblLedgerAllocation)
    End Sub

    Public Function GetLedgerAllocationListByInvoice(ByVal TransID As Guid) As List(Of Tortenix.DataObject.Models.tblLedgerAllocation)
        Return Client.GetLedgerAllocationListByInvoice(ConnectionKey, TransID)
    End Function

    Public Sub UpdateListOfLedgerAllocations(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ListLedgerAllocation As List(Of DataObject.Models.tblLedgerAllocation))
        Client.UpdateListOfLedgerAllocations(ConnectionKey, UpdateContext, ListLedgerAllocation)
    End Sub

    Public Sub UpdateLedgerAllocationList(ByVal UpdateContext As Tortenix.DataObject.UpdateContext, ByVal tblLedgerAllocationList As List(Of Tortenix.DataObject.Models.tblLedgerAllocation), ByVal tblJournalList As List(Of Tortenix.DataObject.Models.tblJournal), ByVal InvoiceStatusChanges As Dictionary(Of Guid, String))
        Client.UpdateLedgerAllocationList(ConnectionKey, UpdateContext, tblLedgerAllocationList, tblJournalList, InvoiceStatusChanges)
    End Sub

    Public Function GetLedgerAllocationListByDebtorOutstanding(ByVal DebtorId As Guid) As List(Of Tortenix.DataObject.Models.tblLedgerAllocation)
        Return Client.GetLedgerAllocationListByDebtorOutstanding(ConnectionKey, DebtorId)
    End Function

    ''' <summary>
    ''' The value allocated so far to one transaction line, from the allocations in the list
    ''' (deleted ones left out). An allocation's Amount is stored from the debit side (a payment
    ''' of 30.00 against an invoice line is -30.00), so it counts as it stands for the debit line
    ''' and negated for the credit line: an invoice line of 100.00 paid 30.00 gives -30.00, the
    ''' receipt line gives 30.00.
    ''' </summary>
    Public Function GetLineAllocatedValue(ByVal TransType As Short, ByVal TransLineID As Guid, ByVal tblLedgerAllocationList As List(Of Tortenix.DataObject.Models.tblLedgerAllocation)) As Decimal
        Dim AllocatedValue As Decimal = 0
        For Each tblLedgerAllocation In tblLedgerAllocationList
            If tblLedgerAllocation.ChangeTracker.State = ObjectState.Deleted Then Continue For
            If tblLedgerAllocation.DebitTransType = TransType AndAlso tblLedgerAllocation.DebitTransLineID = TransLineID Then
                AllocatedValue += tblLedgerAllocation.Amount
            End If
            If tblLedgerAllocation.CreditTransType = TransType AndAlso tblLedgerAllocation.CreditTransLineID = TransLineID Then
                AllocatedValue -= tblLedgerAllocation.Amount
            End If
        Next
        Return AllocatedValue
    End Function

    ''' <summary>
    ''' A new allocation of Amount between a debit line and a credit line, added to the list;
    ''' it is saved with the list.
    ''' </summary>
    Public Function GetNewLedgerAllocation(ByVal DebitTransType As Short, ByVal DebitTransID As Guid, ByVal DebitTransLineID As Guid,
                                           ByVal CreditTransType As Short, ByVal CreditTransID As Guid, ByVal CreditTransLineID As Guid,
                                           ByVal Amount As Decimal, ByVal tblLedgerAllocationList As List(Of Tortenix.DataObject.Models.tblLedgerAllocation)) As Tortenix.DataObject.Models.tblLedgerAllocation
        Dim tblLedgerAllocation As New Tortenix.DataObject.Models.tblLedgerAllocation
        With tblLedgerAllocation
            .DebitTransType = DebitTransType
            .DebitTransID = DebitTransID
            .DebitTransLineID = DebitTransLineID
            .CreditTransType = CreditTransType
            .CreditTransID = CreditTransID
            .CreditTransLineID = CreditTransLineID
            .Amount = Amount
        End With
        tblLedgerAllocationList.Add(tblLedgerAllocation)
        Return tblLedgerAllocation
    End Function

End Class
