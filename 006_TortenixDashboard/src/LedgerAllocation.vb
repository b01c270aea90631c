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

End Class
