' Edits allocations on the debtors ledger grid, always acting on the active row of dgLedger. It
' can adjust that row's paid value, toggle its disputed status or clear its allocations. It can
' also auto-match the row against queued rows of opposite sign, or open frmLedgerAllocation with
' items for its lines, its counterparts and all outstanding transactions. The item-building
' methods read already-allocated values from m_tblLedgerAllocationList and skip any line already
' in the target list, so a transaction reached by several paths appears only once. Paid values
' carry the opposite sign to TransValue, and the public actions other than DetailAllocateItem
' finish by calling setMenu.
Imports Tortenix
Imports Tortenix.CoreV4.Common
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models


Partial Public Class TortenixLedger

	Inherits System.Windows.Forms.UserControl

	''' <summary>
	''' Adds AllocatedBalance to the active row's PaidValue only when its sign is opposite to
	''' TransValue; a same-sign or zero amount changes nothing, but setMenu still runs.
	''' </summary>
	Public Sub AllocateBalance(ByVal AllocatedBalance As Double)

		If Not (dgLedger.ActiveRow Is Nothing) Then

			Dim drLedger As vw_DebtorsLedger = dgLedger.ActiveRow.ListObject

			With drLedger

				If .TransValue > 0 And AllocatedBalance < 0 Then

					' Caps the amount at the outstanding value: with OutStanding 40 and
					' AllocatedBalance -60 the amount becomes -40, so PaidValue cannot overshoot
					' the debit.
					If -AllocatedBalance > .OutStanding Then AllocatedBalance = -.OutStanding

					.PaidValue = .PaidValue + AllocatedBalance

				ElseIf .TransValue < 0 And AllocatedBalance > 0 Then

					' Credit rows carry a negative OutStanding, so the cap is its negation:
					' OutStanding -25 with AllocatedBalance 70 gives 25.
					If AllocatedBalance > -.OutStanding Then AllocatedBalance = -.OutStanding

					.PaidValue = .PaidValue + AllocatedBalance

				End If

			End With

			setMenu()

		End If

	End Sub

	''' <summary>
	''' Zeroes the row's paid value and drops its allocation records, but leaves grid refresh and
	''' recalculation of the other rows to the caller, as ClearItem and ResetLedger do.
	''' </summary>
	Private Sub ClearLedgerRow(ByVal drLedger As vw_DebtorsLedger)

		drLedger.PaidValue = 0

		RemoveInvoiceAllocations(drLedger)

	End Sub

	Public Sub ClearItem()

		If Not (dgLedger.ActiveRow Is Nothing) Then

			ClearLedgerRow(dgLedger.ActiveRow.ListObject)

			' Recomputes paid values across the whole list after this row's allocations are
			' removed, before the grid is reloaded.
			UpdateAllLedgerPaidValue()

			'Load the Ledger List into the Grid 
			RefreshLedgerGrid()

			setMenu()

		End If

	End Sub
	''' <summary>
	''' Toggles the active row between status "D" and "N"; any status other than "D" becomes "D",
	''' and the Disputed icon cell follows the new status.
	''' </summary>
	Public Sub SetDisputed()

		If Not (dgLedger.ActiveRow Is Nothing) Then

			Dim drLedger As vw_DebtorsLedger = CType(dgLedger.ActiveRow.ListObject, vw_DebtorsLedger)

			If drLedger.Status = "D" Then
				drLedger.Status = "N"
				dgLedger.ActiveRow.Cells("Disputed").Value = Nothing
			Else
				drLedger.Status = "D"
				dgLedger.ActiveRow.Cells("Disputed").Value = m_bmpDisputed
			End If

			' Keeps one entry per TransId holding the latest status, which UpdateOK hands to
			' UpdateLedgerAllocationList; toggling back leaves an "N" entry rather than removing
			' it.
			If m_InvoiceStatusChanges.Keys.Contains(drLedger.TransId) Then
				m_InvoiceStatusChanges(drLedger.TransId) = drLedger.Status
			Else
				m_InvoiceStatusChanges.Add(drLedger.TransId, drLedger.Status)
			End If

			setMenu()

		End If

	End Sub
	''' <summary>
	''' Gathers the active transaction's own lines into AllocationItemList. AllocationItemListFinal
	''' receives the lines of each transaction it is allocated against, plus every other row with a
	''' balance, and both lists are shown in frmLedgerAllocation.
	''' </summary>
	Public Sub DetailAllocateItem()

		If Not (dgLedger.ActiveRow Is Nothing) Then

			Dim drLedger As vw_DebtorsLedger = dgLedger.ActiveRow.ListObject

			Dim AllocationItemList As New List(Of frmLedgerAllocation.AllocationItem)

			' Every item and the form are given this cloned list, while the original
			' m_tblLedgerAllocationList is passed to the form separately, so both reach it.
			Dim tblLedgerAllocationListTemp As List(Of tblLedgerAllocation) = m_tblLedgerAllocationList.Clone
			Select Case drLedger.TransType
				Case Ledger.PostType.SalesCredits 'DL Credit 
					Dim tblDLCredit As tblDLCredit = GetDLCredit(drLedger.TransId)
					CreateCreditAllocationItems(tblDLCredit, AllocationItemList, tblLedgerAllocationListTemp)

				Case Ledger.PostType.SalesInvoices 'DL Invoice
					Dim tblDLInvoice As tblDLInvoice = GetDLInvoice(drLedger.TransId)
					CreateInvoiceAllocationItems(tblDLInvoice, AllocationItemList, tblLedgerAllocationListTemp)

				Case Else

					' Any type other than credits and invoices becomes a single item built from
					' the ledger row itself.
					CreateJournalOrPayslipAllocationItem(drLedger, AllocationItemList, tblLedgerAllocationListTemp)

			End Select

			Dim AllocationItemListFinal As New List(Of frmLedgerAllocation.AllocationItem)

			For Each AllocationItem As frmLedgerAllocation.AllocationItem In AllocationItemList

				With AllocationItem
					For Each tblLedgerAllocation As tblLedgerAllocation In .LedgerAllocationList

						Dim drLedgerAllocationTrans As vw_DebtorsLedger

						Dim PostType As Ledger.PostType
						Dim TransID As Guid
						Dim TransLineID As Guid

						With tblLedgerAllocation
							' Each allocation links a credit line to a debit line; whichever side
							' is not this item's line is the counterpart whose transaction gets
							' loaded.
							If .CreditTransLineID = AllocationItem.TransLineID Then
								PostType = .DebitTransType
								TransID = .DebitTransID
								TransLineID = .DebitTransLineID
							Else
								PostType = .CreditTransType
								TransID = .CreditTransID
								TransLineID = .CreditTransLineID
							End If
						End With

						Select Case PostType

							Case Ledger.PostType.SalesCredits
								Dim tblDLCredit As tblDLCredit = GetDLCredit(TransID)
								CreateCreditAllocationItems(tblDLCredit, AllocationItemListFinal, tblLedgerAllocationListTemp)

							Case Ledger.PostType.SalesInvoices
								Dim tblDLInvoice As tblDLInvoice = GetDLInvoice(TransID)
								CreateInvoiceAllocationItems(tblDLInvoice, AllocationItemListFinal, tblLedgerAllocationListTemp)

							Case Ledger.PostType.Journals, Ledger.PostType.BankReceipts
								' Single throws unless exactly one ledger row has this line id;
								' counterparts of post types not listed here fall through and are
								' not added.
								drLedgerAllocationTrans = vw_LedgerList.Single(Function(n) (n.TransLineID = TransLineID))
								CreateJournalOrPayslipAllocationItem(drLedgerAllocationTrans, AllocationItemListFinal, tblLedgerAllocationListTemp)
						End Select

					Next tblLedgerAllocation
				End With

			Next AllocationItem

			For Each drLedgerOutstanding As vw_DebtorsLedger In vw_LedgerList

				' Skips settled rows and the active row itself (compared by reference); the
				' duplicate check in the Create methods stops counterparts added above from
				' appearing twice.
				If drLedgerOutstanding.OutStanding = 0 Then Continue For
				If drLedgerOutstanding Is drLedger Then Continue For

				Select Case drLedgerOutstanding.TransType

					Case Ledger.PostType.SalesCredits
						Dim tblDLCredit As tblDLCredit = GetDLCredit(drLedgerOutstanding.TransId)
						CreateCreditAllocationItems(tblDLCredit, AllocationItemListFinal, tblLedgerAllocationListTemp)

					Case Ledger.PostType.SalesInvoices
						Dim tblDLInvoice As tblDLInvoice = GetDLInvoice(drLedgerOutstanding.TransId)
						CreateInvoiceAllocationItems(tblDLInvoice, AllocationItemListFinal, tblLedgerAllocationListTemp)

					Case Ledger.PostType.Journals, Ledger.PostType.BankReceipts
						CreateJournalOrPayslipAllocationItem(drLedgerOutstanding, AllocationItemListFinal, tblLedgerAllocationListTemp)

				End Select

			Next

			Dim LedgerAllocationForm As New Tortenix.Dashboard.frmLedgerAllocation
			' When the form applies its changes, AllocationApplied recalculates all paid values
			' and calls FormDataChanged.
			AddHandler LedgerAllocationForm.ChangesApplied, AddressOf AllocationApplied

			LedgerAllocationForm.Display(m_Debtor, drLedger, AllocationItemList, AllocationItemListFinal, vw_LedgerList, tblLedgerAllocationListTemp, m_tblLedgerAllocationList)

		End If

	End Sub

	Private Sub AllocationApplied(ByVal sender As Object, ByVal e As EventArgs)

		UpdateAllLedgerPaidValue()
		FormDataChanged(sender, e)

	End Sub
	Private Sub CreateCreditAllocationItems(ByVal tblDLCredit As tblDLCredit, ByVal AllocationItemList As List(Of frmLedgerAllocation.AllocationItem), ByVal tblLedgerAllocationListTemp As List(Of tblLedgerAllocation))

		Using daLedgerAllocation As New LedgerAllocation(ConnectionKey)

			For Each tblDLCreditLine As tblDLCreditLine In tblDLCredit.tblDLCreditLines

				If AllocationItemList.Any(Function(n) (tblDLCreditLine.TransLineID = n.TransLineID)) Then Continue For

				Dim AllocationItem As New frmLedgerAllocation.AllocationItem(tblLedgerAllocationListTemp)
				With AllocationItem
					' The stored credit line value is negated, matching the negation in
					' AllocateInvoiceToDLCredit; PaidValue is read from m_tblLedgerAllocationList,
					' not the temp list.
					.LineValue = -tblDLCreditLine.LineValue
					.PaidValue = daLedgerAllocation.GetLineAllocatedValue(Ledger.PostType.SalesCredits, tblDLCreditLine.TransLineID, m_tblLedgerAllocationList)
					.TransLineID = tblDLCreditLine.TransLineID
					.TransType = Ledger.PostType.SalesCredits
					.TransLineNo = tblDLCreditLine.TransLineNo
					.TransID = tblDLCreditLine.TransId
					.TransNo = tblDLCredit.TransNo
					.Narrative = tblDLCreditLine.Narrative
				End With

				AllocationItemList.Add(AllocationItem)

			Next

		End Using

	End Sub
	''' <summary>
	''' Mirrors CreateCreditAllocationItems for invoice lines, keeping LineValue's stored sign.
	''' </summary>
	Private Sub CreateInvoiceAllocationItems(ByVal tblDLInvoice As tblDLInvoice, ByVal AllocationItemList As List(Of frmLedgerAllocation.AllocationItem), ByVal tblLedgerAllocationListTemp As List(Of tblLedgerAllocation))

		Using daLedgerAllocation As New LedgerAllocation(ConnectionKey)

			For Each tblDLInvoiceLine As tblDLInvoiceLine In tblDLInvoice.tblDLInvoiceLines

				If AllocationItemList.Any(Function(n) (tblDLInvoiceLine.TransLineID = n.TransLineID)) Then Continue For

				Dim AllocationItem As New frmLedgerAllocation.AllocationItem(tblLedgerAllocationListTemp)
				With AllocationItem
					.LineValue = tblDLInvoiceLine.LineValue
					.PaidValue = daLedgerAllocation.GetLineAllocatedValue(Ledger.PostType.SalesInvoices, tblDLInvoiceLine.TransLineID, m_tblLedgerAllocationList)
					.TransLineID = tblDLInvoiceLine.TransLineID
					.TransType = Ledger.PostType.SalesInvoices
					.TransLineNo = tblDLInvoiceLine.TransLineNo
					.TransID = tblDLInvoiceLine.TransID
					.TransNo = tblDLInvoice.TransNo
					.Narrative = tblDLInvoiceLine.Narrative
				End With

				AllocationItemList.Add(AllocationItem)

			Next

		End Using

	End Sub
	''' <summary>
	''' Adds one item for the ledger row, using its TransValue and DocumentNo; the Exit Sub inside
	''' Using still disposes the data-access object.
	''' </summary>
	Private Sub CreateJournalOrPayslipAllocationItem(ByVal drLedger As vw_DebtorsLedger, ByVal AllocationItemList As List(Of frmLedgerAllocation.AllocationItem), ByVal tblLedgerAllocationListTemp As List(Of tblLedgerAllocation))

		Using daLedgerAllocation As New LedgerAllocation(ConnectionKey)

			If AllocationItemList.Any(Function(n) (drLedger.TransLineID = n.TransLineID)) Then Exit Sub

			Dim AllocationItem As New frmLedgerAllocation.AllocationItem(tblLedgerAllocationListTemp)
			With AllocationItem
				.LineValue = drLedger.TransValue
				.PaidValue = daLedgerAllocation.GetLineAllocatedValue(drLedger.TransType, drLedger.TransLineID, m_tblLedgerAllocationList)
				.TransLineID = drLedger.TransLineID
				.TransType = drLedger.TransType
				.TransLineNo = drLedger.TransLineNo
				.TransID = drLedger.TransId
				.TransNo = drLedger.DocumentNo
				.Narrative = drLedger.Narrative
			End With

			AllocationItemList.Add(AllocationItem)

		End Using

	End Sub
	''' <summary>
	''' Matches the active row against rows queued by earlier calls. A debit (TransValue above zero)
	''' is set against queued credits and a credit against queued debits, and any remainder is
	''' queued for later calls. PaidValue then comes from the allocations when allocateBalanceOnly
	''' is set, otherwise it is forced to -TransValue.
	''' </summary>
	Public Sub AllocateItem(ByVal allocateBalanceOnly As Boolean)

		If Not (dgLedger.ActiveRow Is Nothing) Then

			Dim drLedger As vw_DebtorsLedger = dgLedger.ActiveRow.ListObject

			With drLedger

				'No transaction value, don't try to allocate
				If .TransValue <> 0 And .OutStanding <> 0 Then

					If .TransValue > 0 Then

						' Allocated values carry the opposite sign, so Outstanding falls to zero
						' once the row is fully matched.
						Dim Outstanding As Decimal = .TransValue + GetLedgerPaidValue(drLedger)
						Dim drLedgerAllocationList As New List(Of vw_DebtorsLedger)

						'check for unallocated credits
						If drLedgercreditAllocationList.Count <> 0 Then

							For Each drLedgerCredit As vw_DebtorsLedger In drLedgercreditAllocationList

								Dim OutstandingLedgerCredit As Decimal = drLedgerCredit.TransValue + GetLedgerPaidValue(drLedgerCredit)

								If Outstanding <> 0 Then

									Dim AllocationValue As Decimal = Outstanding

									' Takes the smaller balance: debit 100 against queued credits
									' of -30 and -50 allocates 30, then 50. That leaves
									' Outstanding 20, so the debit is queued and both credits
									' leave the queue.
									If AllocationValue > -OutstandingLedgerCredit Then AllocationValue = -OutstandingLedgerCredit

									AllocateLedgerItems(drLedger, drLedgerCredit, AllocationValue)

									OutstandingLedgerCredit = drLedgerCredit.TransValue + GetLedgerPaidValue(drLedgerCredit)
									Outstanding = drLedger.TransValue + GetLedgerPaidValue(drLedger)

								End If

								' Settled rows are collected and removed only after the loop,
								' since removing from a List inside For Each makes the enumeration
								' throw.
								If OutstandingLedgerCredit = 0 Then drLedgerAllocationList.Add(drLedgerCredit)

							Next

							For Each drLedgerAllocated As vw_DebtorsLedger In drLedgerAllocationList
								drLedgercreditAllocationList.Remove(drLedgerAllocated)
							Next

						End If

						If Outstanding <> 0 Then
							drLedgerDebitAllocationList.Add(drLedger)
						End If

					Else
						Dim Outstanding As Decimal = .TransValue + GetLedgerPaidValue(drLedger)
						Dim drLedgerAllocationList As New List(Of vw_DebtorsLedger)


						'check for unallocated debits
						If drLedgerDebitAllocationList.Count <> 0 Then

							For Each drLedgerDebit As vw_DebtorsLedger In drLedgerDebitAllocationList

								Dim OutstandingLedgerDebit As Decimal = drLedgerDebit.TransValue + GetLedgerPaidValue(drLedgerDebit)

								If Outstanding <> 0 Then

									Dim AllocationValue As Decimal = Outstanding

									' Outstanding is negative here, so the cap uses less-than:
									' credit -80 against a queued debit with 50 outstanding gives
									' -50, passed as +50 with the debit first.
									If AllocationValue < -OutstandingLedgerDebit Then AllocationValue = -OutstandingLedgerDebit

									AllocateLedgerItems(drLedgerDebit, drLedger, -AllocationValue)

									OutstandingLedgerDebit = drLedgerDebit.TransValue + GetLedgerPaidValue(drLedgerDebit)
									Outstanding = drLedger.TransValue + GetLedgerPaidValue(drLedger)

								End If

								If OutstandingLedgerDebit = 0 Then drLedgerAllocationList.Add(drLedgerDebit)

							Next

							For Each drLedgerAllocated As vw_DebtorsLedger In drLedgerAllocationList
								drLedgerDebitAllocationList.Remove(drLedgerAllocated)
							Next

						End If

						If Outstanding <> 0 Then
							drLedgerCreditAllocationList.Add(drLedger)
						End If

					End If

				End If

			End With

			' Runs even when the matching above was skipped because TransValue or OutStanding is
			' zero.
			If allocateBalanceOnly Then
				drLedger.PaidValue = GetLedgerPaidValue(drLedger)
			Else
				drLedger.PaidValue = -drLedger.TransValue
			End If

			'Load the Ledger List into the Grid 
			RefreshLedgerGrid()

			setMenu()

		End If

	End Sub

End Class
