' Pairs invoice lines with credit lines to record allocations, fetches invoices and credits from
' the in-memory lists or the database, and resets or saves the ledger. Allocations accumulate in
' m_tblLedgerAllocationList. UpdateOK saves them together with journals and status changes, then
' clears that list before reloading the ledger.
Imports Tortenix
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject.Models

Partial Public Class TortenixLedger

	''' <summary>
	''' Walks each invoice line against each credit line, allocating the smaller of two
	''' opposite-sign outstanding amounts, capped by what remains of AllocationValue. Example:
	''' invoice line outstanding 100, credit line stored 60 (outstanding -60), AllocationValue 80:
	''' the item is -60 and AllocationValue becomes 20.
	''' </summary>
	Private Sub AllocateInvoiceToDLCredit(ByVal drLedgerDLInvoice As vw_DebtorsLedger, ByVal drLedgerDLCredit As vw_DebtorsLedger, ByVal AllocationValue As Decimal)

		Dim tblDLInvoice As tblDLInvoice = GetDLInvoice(drLedgerDLInvoice.TransId)
		Dim tblDLCredit As tblDLCredit = GetDLCredit(drLedgerDLCredit.TransId)

		Using daLedgerAllocation As New LedgerAllocation(ConnectionKey)

			For Each tblDLInvoiceLine As tblDLInvoiceLine In tblDLInvoice.tblDLInvoiceLines

				Dim OutstandingLineValue As Decimal = tblDLInvoiceLine.LineValue + daLedgerAllocation.GetLineAllocatedValue(Ledger.PostType.SalesInvoices, tblDLInvoiceLine.TransLineID, m_tblLedgerAllocationList)

				'Have we allocated all of the invoice items ?
				If OutstandingLineValue = 0 Then Continue For

				For Each tblDLCreditLine As tblDLCreditLine In tblDLCredit.tblDLCreditLines

					' Recomputed for each credit line because an allocation against the previous
					' credit line lowers it.
					OutstandingLineValue = tblDLInvoiceLine.LineValue + daLedgerAllocation.GetLineAllocatedValue(Ledger.PostType.SalesInvoices, tblDLInvoiceLine.TransLineID, m_tblLedgerAllocationList)

					'Check Outstanding Value of DLCreditLine 
					Dim OutstandingCreditValue As Decimal = tblDLCreditLine.LineValue * -1 - daLedgerAllocation.GetLineAllocatedValue(Ledger.PostType.SalesCredits, tblDLCreditLine.TransLineID, m_tblLedgerAllocationList)

					'Have we allocated all of the credit items ?
					If OutstandingCreditValue = 0 Then Continue For

					'Do we have outstanding Payment and Invoice lines ?
					If Math.Sign(OutstandingLineValue) = Math.Sign(OutstandingCreditValue) Then Continue For

					'Is the Outstanding Invoice amount less than the outstanding credit amount ?
					Dim AllocationItem As Decimal = If(Math.Abs(OutstandingLineValue) > Math.Abs(OutstandingCreditValue), OutstandingCreditValue, OutstandingLineValue * -1)

					'Are we allocating an Invoice with a Refund
					If Math.Sign(AllocationItem) = Math.Sign(AllocationValue * -1) Then

						'Is the allocated Invoice amount less than the outstanding refund amount ?
						If Math.Abs(AllocationItem) > Math.Abs(AllocationValue) Then AllocationItem = AllocationValue * -1

						' A zero item can reach here only when the invoice line is already settled
						' and AllocationValue is exhausted; no record is created then.
						If (AllocationItem <> 0) Then

							daLedgerAllocation.GetNewLedgerAllocation(drLedgerDLInvoice.TransType, drLedgerDLInvoice.TransId, tblDLInvoiceLine.TransLineID, drLedgerDLCredit.TransType, drLedgerDLCredit.TransId, tblDLCreditLine.TransLineID, AllocationItem, m_tblLedgerAllocationList)

							AllocationValue += AllocationItem
							OutstandingLineValue = tblDLInvoiceLine.LineValue + daLedgerAllocation.GetLineAllocatedValue(Ledger.PostType.SalesInvoices, tblDLInvoiceLine.TransLineID, m_tblLedgerAllocationList)

						End If

					End If

				Next

			Next

		End Using

	End Sub

	''' <summary>
	''' Returns the invoice from m_tblDLInvoiceList when present, otherwise loads it by TransId; a
	''' loaded invoice is not added to the list, so each miss queries again. SingleOrDefault throws
	''' if the list holds the TransId twice.
	''' </summary>
	Private Function GetDLInvoice(ByVal TransId As Guid) As tblDLInvoice


		Dim tblDLInvoice As tblDLInvoice = m_tblDLInvoiceList.Where(Function(n) (n.TransID = TransId)).SingleOrDefault()

		If IsNothing(tblDLInvoice) Then

			Using daDLInvoice As New DLInvoice(ConnectionKey)
				tblDLInvoice = daDLInvoice.GetDLInvoice(TransId)
			End Using

		End If

		Return tblDLInvoice

	End Function
	''' <summary>
	''' Same lookup as GetDLInvoice, over m_tblDLCreditList.
	''' </summary>
	Private Function GetDLCredit(ByVal TransId As Guid) As tblDLCredit


		Dim tblDLCredit As tblDLCredit = m_tblDLCreditList.Where(Function(n) (n.TransID = TransId)).SingleOrDefault()

		If IsNothing(tblDLCredit) Then

			Using daDLCredit As New DLCredit(ConnectionKey)
				tblDLCredit = daDLCredit.GetDLCredit(TransId)
			End Using

		End If

		Return tblDLCredit

	End Function


	''' <summary>
	''' Clears paid values and allocations on every row, then redraws and restyles the grid.
	''' </summary>
	Public Sub ResetLedger()

		For Each drLedger As vw_DebtorsLedger In vw_LedgerList
			ClearLedgerRow(drLedger)
		Next

		RefreshLedgerGrid()
		StyleGrid()
		setMenu()

	End Sub
	''' <summary>
	''' Returns True without saving when the ledger is empty. It returns False while Allocated lies
	''' outside plus or minus 0.01, so 0.005 passes and 0.02 fails.
	''' </summary>
	Public Function UpdateOK() As Boolean

		If vw_LedgerList.Count = 0 Then Return True

		'Ledger has not been reconciled, do not update ...
		If (Allocated < -0.01 Or Allocated > 0.01) Then Return False

		'Save the Allocations
		Dim cUpdateContext As New Tortenix.DataObject.UpdateContext(CurrenttblUser.UserID, m_Functionkey)

		Using daLedgerAllocation As New LedgerAllocation(ConnectionKey)
			daLedgerAllocation.UpdateLedgerAllocationList(cUpdateContext, m_tblLedgerAllocationList, m_tblJournalList, m_InvoiceStatusChanges)
		End Using

		' The cached documents and allocation list are emptied after saving, before RefreshLedger
		' reloads the ledger.
		m_tblDLCreditList.Clear()
		m_tblDLInvoiceList.Clear()
		m_tblLedgerAllocationList.Clear()

		m_Modified = False

		'Refresh the Ledger 
		RefreshLedger()

		Return True

	End Function

End Class
