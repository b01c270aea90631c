Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models

Partial Public Class TortenixLedger

    ''' <summary>
    ''' The view of the ledger the control's display tools select.
    ''' </summary>
    Private Enum DisplayType
        DisplayBalance
        DisplayPrevious
        DisplayMonth0
        DisplayMonth1
        DisplayMonth2
        DisplayUnallocated
        DisplayDisputed
    End Enum

    ''' <summary>
    ''' A ledger row's paid value from the allocations held in the control; the row is
    ''' outstanding by TransValue + PaidValue.
    ''' </summary>
    Private Function GetLedgerPaidValue(ByVal drLedger As vw_DebtorsLedger) As Decimal
        Using daLedgerAllocation As New LedgerAllocation(Common.ConnectionKey)
            Return daLedgerAllocation.GetLineAllocatedValue(drLedger.TransType, drLedger.TransLineID, m_tblLedgerAllocationList)
        End Using
    End Function

    ''' <summary>
    ''' Recomputes the paid value of every ledger row.
    ''' </summary>
    Private Sub UpdateAllLedgerPaidValue()
        For Each drLedger As vw_DebtorsLedger In vw_LedgerList
            drLedger.PaidValue = GetLedgerPaidValue(drLedger)
        Next
    End Sub

End Class
