' Handles the debtor ledger's ribbon commands and the automatic pairing of outstanding ledger
' items so they cancel each other out. RibbonToolClick maps a tool key to an action, then redraws
' balances and, for actions that alter allocations, sets m_Modified and raises LedgerChanged.
' BestAllocate walks vw_LedgerList, matches each negative-outstanding item with
' positive-outstanding items of the same billing type, adjusts PaidValue in memory and passes each
' pair to AllocateLedgerItems. That dispatcher picks a line-level routine by the items' TransType,
' and each routine appends allocation records to the shared m_tblLedgerAllocationList through
' LedgerAllocation.GetNewLedgerAllocation.
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports System.Drawing.Printing
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.CoreV4
Imports Tortenix.Insight
Imports Zendevio.Models
Imports Tortenix.DataObject.Transactions
Imports Tortenix.DataObject
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataProxy

#Region "Parent Form"
Partial Public Class TortenixLedger
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Returns True only for keys that set blnChanged, so unrecognised keys and the print commands
    ''' return False and leave the balances untouched; the caller can use the result to see whether
    ''' the ledger handled the click.
    ''' </summary>
    Public Function RibbonToolClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean

        Dim blnChanged As Boolean = False
        Dim blnModified As Boolean = False

        Select Case e.Tool.Key

            ' In detail mode the allocation is only marked as changed, not modified, so m_Modified
            ' stays as it was and LedgerChanged is not raised for it.
            Case "Ledger_AllocateItem"
                If m_LedgerDetail = True Then
                    DetailAllocateItem()
                Else
                    AllocateItem(False)
                    blnModified = True
                End If
                blnChanged = True

            Case "Ledger_AllocateBalance"
                AllocateItem(True)
                blnChanged = True
                blnModified = True

            Case "Ledger_BestAllocation"
                BestAllocate()
                blnChanged = True
                blnModified = True

            Case "Ledger_ClearAllocation"
                ClearItem()
                blnChanged = True
                blnModified = True

            Case "Ledger_ResetAccount"
                ResetLedger()
                blnChanged = True
                blnModified = True

            Case "Ledger_WriteOff"
                WriteOff()
                blnChanged = True
                blnModified = True

            Case "Ledger_Disputed"
                SetDisputed()
                blnChanged = True
                blnModified = True

            ' Only flips the filter flag; it counts as a change for the balance redraw but not as
            ' a modification needing a save.
            Case "Ledger_AllTransactions"
                'Show All Transactions (not just the OutStanding Items)
                IncludeAllTransactions = Not IncludeAllTransactions
                blnChanged = True

            ' Nothing is opened when the grid has no active row, but the balances are still
            ' redrawn.
            Case "Ledger_ViewTransaction"
                'View Details relating to the selected Transaction
                If Not dgLedger.ActiveRow Is Nothing Then
                    DisplayRegister(CInt(dgLedger.ActiveRow.Cells.Item("TransType").Value), _
                                               dgLedger.ActiveRow.Cells.Item("TransId").Value)
                End If
                blnChanged = True

            ' The allocation itself happens later, when the form raises DateSelected and
            ' AllocateUntilDate runs; the ledger is flagged modified as soon as the form is shown.
            Case "Ledger_AllocateToDate"
                'Show Allocate Until Date Form
                Dim AllocateTillDate As New frmAllocateTillDate
                AddHandler AllocateTillDate.DateSelected, AddressOf AllocateUntilDate
                AllocateTillDate.Display()
                blnChanged = True
                blnModified = True

            Case "Ledger_PrintInvoice"
                'Print invoices
                Dim frmPrintInvoice As New frmPrintInvoices
                ' The print cases leave blnChanged False, so the function returns False and
                ' DisplayBalances is not called for them.
                frmPrintInvoice.PrintFromLedger(GetCurrentDocumentNo(), GetCurrentBillingType(), m_DebtorClassification, m_DDEnabled)

            Case "Ledger_PrintStatement"
                'Print Statement
                Dim frmPrintStatement As New frmPrintDebtorStatement()
                frmPrintStatement.Show()
                frmPrintStatement.PrintFromLedger(m_Debtor)

            Case "Ledger_PrintConfirmation"
                'Print Confirmation
                If TypeOf ParentForm Is frmPupilPayer Then
                End If

            ' Shows the warning only when unsaved changes exist; in either case the case counts as
            ' changed, so balances are redrawn.
            Case "Ledger_BillingTypeTransfer"
                If m_Modified = True Then
                    CoreFunctions.ShowErrorMessage("Please save changes before posting a balance transfer", "Ledger")
                End If

                blnChanged = True

        End Select

        ' Balances are redrawn for every handled action; m_Modified and LedgerChanged follow only
        ' for actions that altered allocations.
        If blnChanged = True Then
            DisplayBalances()

            If blnModified = True Then
                m_Modified = True
                RaiseEvent LedgerChanged()
            End If

            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Supplies the current debtor as the sole report argument; the key is ignored and the result
    ''' is always True.
    ''' </summary>
    Private Function getReportParameters( _
        ByVal FunctionKey As String, _
        ByVal Arguments As List(Of Object)) As Boolean

        Arguments.Add(m_Debtor)
        Return True

    End Function

    ''' <summary>
    ''' Reloads the ledger after a journal is posted so the new entries show.
    ''' </summary>
    Private Sub JournalPosted()
        RefreshLedger()
    End Sub

    ''' <summary>
    ''' A Date cannot be null, so Nothing here is the default date; only a date actually chosen on
    ''' the form triggers the dated allocation.
    ''' </summary>
    Private Sub AllocateUntilDate(ByVal UntilDate As Date)
        If UntilDate <> Nothing Then
            BestAllocate(UntilDate)
            setMenu()
        End If

    End Sub

    ''' <summary>
    ''' Works entirely on the in-memory vw_LedgerList rows and m_tblLedgerAllocationList; nothing is
    ''' saved here, and the grid and menu are refreshed at the end. With UntilDate left at its
    ''' default, items of every date take part.
    ''' </summary>
    Public Sub BestAllocate(Optional ByVal UntilDate As Date = Nothing)

        Dim drLedgerDebit As vw_DebtorsLedger
        Dim drLedgerCredit As vw_DebtorsLedger

        Dim dblAllocationToFind As Double

        Dim bytStatusFlag1 As Boolean?
        Dim bytStatusFlag2 As Boolean?

        For Each drLedgerDebit In vw_LedgerList
            ' Outstanding amount is TransValue + PaidValue; a row qualifies as the item to clear
            ' when that is negative and it is on or before the cutoff. A null sum makes the flag
            ' Nothing, which If treats as False, so that row is skipped.
            bytStatusFlag1 = (drLedgerDebit.TransValue + drLedgerDebit.PaidValue < 0) _
                                AndAlso (UntilDate = Nothing OrElse drLedgerDebit.TransDate <= UntilDate)

            If bytStatusFlag1 AndAlso drLedgerDebit.IncludeInAllocation Then
                ' Converts the negative outstanding amount into a positive total still to be
                ' matched.
                dblAllocationToFind = Convert.ToDouble((-(drLedgerDebit.TransValue + drLedgerDebit.PaidValue)).Value)

                For Each drLedgerCredit In vw_LedgerList
                    ' Candidate items must have a positive outstanding amount, the same cutoff and
                    ' the same BillingType, so allocation never crosses billing types.
                    bytStatusFlag2 = (drLedgerCredit.TransValue + drLedgerCredit.PaidValue > 0) AndAlso (UntilDate = Nothing OrElse drLedgerCredit.TransDate <= UntilDate)

                    If bytStatusFlag2 AndAlso (drLedgerCredit.BillingType = drLedgerDebit.BillingType) AndAlso drLedgerCredit.IncludeInAllocation Then
                        Dim allocationValue = Convert.ToDouble((drLedgerCredit.TransValue + drLedgerCredit.PaidValue).Value)

                        ' Takes the smaller of the candidate's outstanding amount and what is
                        ' still to be found, so neither item is over-allocated.
                        If dblAllocationToFind < allocationValue Then
                            allocationValue = dblAllocationToFind
                        End If

                        ' The positive-outstanding row is passed first, so inside
                        ' AllocateLedgerItems the parameter named drLedgerDebit holds this
                        ' credit-side row and the value is positive.
                        AllocateLedgerItems(drLedgerCredit, drLedgerDebit, allocationValue)

                        ' Lowering PaidValue by the allocated amount reduces the candidate's
                        ' outstanding amount, so later debit rows in the outer loop see only what
                        ' is left of it.
                        drLedgerCredit.PaidValue = drLedgerCredit.PaidValue - allocationValue
                        dblAllocationToFind -= allocationValue
                        ' Stops scanning once the debit is fully matched; remaining candidates
                        ' stay untouched.
                        If dblAllocationToFind = 0 Then Exit For

                    End If
                Next

                ' Example: TransValue -100 with candidates of 60 and 80 outstanding gives
                ' allocations 60 then 40, remaining 0 and PaidValue 100, so the outstanding amount
                ' is 0; with only the 60 candidate, remaining is 40 and PaidValue is 60, leaving
                ' -40 outstanding.
                drLedgerDebit.PaidValue = -(drLedgerDebit.TransValue + dblAllocationToFind)
            End If

        Next

        ' Refreshes the grid once after every pair is processed, not on each allocation.
        RefreshLedgerGrid()
        setMenu()

    End Sub

    ''' <summary>
    ''' Chooses the line-level routine from the first item's TransType and whether the second item's
    ''' TransType is 120; for any other first-item type, no allocation record is written.
    ''' </summary>
    Private Sub AllocateLedgerItems( _
ByVal drLedgerDebit As vw_DebtorsLedger, _
ByVal drLedgerCredit As vw_DebtorsLedger, _
ByVal AllocationValue As Decimal)


        Select Case drLedgerDebit.TransType

            Case Ledger.PostType.SalesInvoices

                If drLedgerCredit.TransType = 120 Then
                    AllocateInvoiceToDLCredit(drLedgerDebit, drLedgerCredit, AllocationValue)
                Else
                    AllocateInvoiceToJournalOrReceipt(drLedgerDebit, drLedgerCredit, AllocationValue)
                End If

            Case Ledger.PostType.BankReceipts, Ledger.PostType.Journals

                If drLedgerCredit.TransType = 120 Then
                    AllocateJournalOrReceiptToDLCredit(drLedgerDebit, drLedgerCredit, AllocationValue)
                Else
                    AllocateJournalOrReceiptToJournalOrReceipt(drLedgerDebit, drLedgerCredit, AllocationValue)
                End If

            Case Ledger.PostType.SalesCredits

                If drLedgerCredit.TransType = 120 Then
                    AllocateDLCreditToDLCredit(drLedgerDebit, drLedgerCredit, AllocationValue)
                Else
                    AllocateDLCreditToJournalOrReceipt(drLedgerDebit, drLedgerCredit, AllocationValue)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' Spreads the allocation over the lines of the first item's credit document, pairing each line
    ''' with the second item's single line, and uses AllocationValue as a running remainder.
    ''' </summary>
    Private Sub AllocateDLCreditToJournalOrReceipt( _
ByVal drLedgerDebit As vw_DebtorsLedger, _
ByVal drLedgerCredit As vw_DebtorsLedger, _
ByVal AllocationValue As Decimal)

        Dim tblDLCredit As tblDLCredit
        Dim dblPaidValue As Decimal
        Dim dblAmount As Decimal
        Dim dblAllocation As Decimal

        tblDLCredit = GetDLCredit(drLedgerDebit.TransId)

        Using clsLedgerAllocation As New LedgerAllocation(Common.ConnectionKey)
            For Each drTransactionLine In tblDLCredit.tblDLCreditLines
                ' Line's open amount: the negated line value plus what is already allocated to
                ' that line in m_tblLedgerAllocationList; fully allocated lines give 0 and are
                ' skipped.
                dblPaidValue = -drTransactionLine.LineValue + clsLedgerAllocation.GetLineAllocatedValue(120, drTransactionLine.TransLineId, m_tblLedgerAllocationList)

                If dblPaidValue <> 0 Then

                    ' Open amount of the other item's line, computed the same way from its header
                    ' value and its existing allocations.
                    dblAmount = (drLedgerCredit.TransValue + clsLedgerAllocation.GetLineAllocatedValue(drLedgerCredit.TransType, _
                                                                                                                                        drLedgerCredit.TransLineId, _
                                                                                                                                        m_tblLedgerAllocationList))

                    ' The two open amounts must have opposite signs to offset each other; the
                    ' allocation is the smaller in size, expressed with the sign of the other
                    ' item's amount.
                    If dblAmount <> 0 AndAlso Math.Sign(dblPaidValue) <> Math.Sign(dblAmount) Then

                        dblAllocation = If(Math.Abs(dblPaidValue) > Math.Abs(dblAmount), dblAmount, -dblPaidValue)

                        ' Caps the line allocation at the remainder, so the total recorded never
                        ' exceeds the value passed in.
                        If Math.Sign(dblAllocation) = Math.Sign(-AllocationValue) And Math.Abs(dblAllocation) > Math.Abs(AllocationValue) Then dblAllocation = -AllocationValue


                        ' The allocation must carry the sign opposite to AllocationValue. Example:
                        ' remainder 50, line open 30, other item -80 gives -30, leaving 20; a
                        ' later line producing -40 is capped to -20, leaving 0.
                        If dblAllocation <> 0 AndAlso Math.Sign(dblAllocation) = Math.Sign(-AllocationValue) Then
                            clsLedgerAllocation.GetNewLedgerAllocation(drLedgerDebit.TransType, _
                                                                                                drLedgerDebit.TransId, _
                                                                                                drTransactionLine.TransLineId, _
                                                                                                drLedgerCredit.TransType, _
                                                                                                drLedgerCredit.TransId, _
                                                                                                drLedgerCredit.TransLineId, _
                                                                                                dblAllocation, _
                                                                                                m_tblLedgerAllocationList)
                            dblPaidValue += dblAllocation
                            dblAmount -= dblAllocation
                            ' Adding the opposite-signed allocation moves the remainder toward
                            ' zero; once it is zero, Sign(-AllocationValue) is 0 and no further
                            ' line can match, so allocation stops.
                            AllocationValue += dblAllocation
                        End If
                    End If
                End If
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Pairs every line of the first credit document with every line of the second, recording
    ''' line-to-line allocations until the remainder AllocationValue reaches zero.
    ''' </summary>
    Private Sub AllocateDLCreditToDLCredit( _
ByVal drLedgerDebit As vw_DebtorsLedger, _
ByVal drLedgerCredit As vw_DebtorsLedger, _
ByVal AllocationValue As Decimal)

        Dim tblDLCreditDebit As tblDLCredit
        Dim tblDLCreditCredit As tblDLCredit

        tblDLCreditDebit = GetDLCredit(drLedgerDebit.TransId)
        tblDLCreditCredit = GetDLCredit(drLedgerCredit.TransId)

        Dim dblPaidValue1 As Decimal
        Dim dblPaidValue2 As Decimal
        Dim dblAmount1 As Decimal

        Using clsLedgerAllocation As New LedgerAllocation(Common.ConnectionKey)

            For Each drTransactionLine1 In tblDLCreditDebit.tblDLCreditLines
                dblPaidValue1 = -drTransactionLine1.LineValue + clsLedgerAllocation.GetLineAllocatedValue(120, _
                                                                                                                                                drTransactionLine1.TransLineId, _
                                                                                                                                                m_tblLedgerAllocationList)

                If dblPaidValue1 <> 0 Then

                    For Each drTransactionLine2 In tblDLCreditCredit.tblDLCreditLines
                        ' The first line's open amount is re-read from m_tblLedgerAllocationList,
                        ' the same list GetNewLedgerAllocation is given, on each pass of the inner
                        ' loop.
                        dblPaidValue1 = -drTransactionLine1.LineValue + clsLedgerAllocation.GetLineAllocatedValue(120, _
                                                                                                                                                           drTransactionLine1.TransLineId, _
                                                                                                                                                           m_tblLedgerAllocationList)
                        dblPaidValue2 = -drTransactionLine2.LineValue + clsLedgerAllocation.GetLineAllocatedValue(120, _
                                                                                                                                                                  drTransactionLine2.TransLineId, _
                                                                                                                                                                  m_tblLedgerAllocationList)

                        If dblPaidValue2 <> 0 AndAlso Math.Sign(dblPaidValue1) <> Math.Sign(dblPaidValue2) Then
                            ' Offsetting lines need opposite signs; the amount is the smaller open
                            ' value in size, with the sign of the second line's amount.
                            dblAmount1 = If(Math.Abs(dblPaidValue1) > Math.Abs(dblPaidValue2), dblPaidValue2, -dblPaidValue1)

                            ' Only amounts opposite in sign to the remainder are recorded, capped
                            ' so the total stays within AllocationValue.
                            If Math.Sign(dblAmount1) = Math.Sign(-AllocationValue) Then
                                If Math.Abs(dblAmount1) > Math.Abs(AllocationValue) Then dblAmount1 = -AllocationValue

                                If dblAmount1 <> 0 Then
                                    clsLedgerAllocation.GetNewLedgerAllocation(drLedgerDebit.TransType, _
                                                                                                        drLedgerDebit.TransId, _
                                                                                                        drTransactionLine1.TransLineId, _
                                                                                                        drLedgerCredit.TransType, _
                                                                                                        drLedgerCredit.TransId, _
                                                                                                        drTransactionLine2.TransLineId, _
                                                                                                        dblAmount1, _
                                                                                                        m_tblLedgerAllocationList)
                                    dblPaidValue1 += dblAmount1
                                    dblPaidValue2 -= dblAmount1
                                    AllocationValue += dblAmount1
                                End If
                            End If
                        End If
                    Next
                End If
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Header-to-header case: a single allocation of the negated value between the two items' own
    ''' line ids, with no document lines loaded.
    ''' </summary>
    Private Sub AllocateJournalOrReceiptToJournalOrReceipt( _
ByVal drLedgerDebit As vw_DebtorsLedger, _
ByVal drLedgerCredit As vw_DebtorsLedger, _
ByVal AllocationValue As Decimal)

        Using clsLedgerAllocation As New LedgerAllocation(Common.ConnectionKey)

            ' A zero value writes no allocation record.
            If AllocationValue <> 0 Then
                clsLedgerAllocation.GetNewLedgerAllocation(drLedgerDebit.TransType, _
                                                                                    drLedgerDebit.TransId, _
                                                                                    drLedgerDebit.TransLineId, _
                                                                                    drLedgerCredit.TransType, _
                                                                                    drLedgerCredit.TransId, _
                                                                                    drLedgerCredit.TransLineId, _
                                                                                     -AllocationValue, _
                                                                                    m_tblLedgerAllocationList)
            End If

        End Using

    End Sub

    ''' <summary>
    ''' Spreads the first item's value across the lines of the second item's credit document, using
    ''' AllocationValue as a remainder that moves toward zero.
    ''' </summary>
    Private Sub AllocateJournalOrReceiptToDLCredit( _
ByVal drLedgerDebit As vw_DebtorsLedger, _
ByVal drLedgerDLCredit As vw_DebtorsLedger, _
ByVal AllocationValue As Decimal)

        Dim tblDLCredit As tblDLCredit
        Dim dblPaidValue As Decimal
        Dim dblAmount As Decimal

        tblDLCredit = GetDLCredit(drLedgerDLCredit.TransId)

        Using clsLedgerAllocation As New LedgerAllocation(Common.ConnectionKey)
            For Each drTransactionLine In tblDLCredit.tblDLCreditLines
                ' Open amount of the credit line: negated line value plus allocations already held
                ' in m_tblLedgerAllocationList.
                dblPaidValue = -drTransactionLine.LineValue + clsLedgerAllocation.GetLineAllocatedValue(120, _
                                                                                                                                        drTransactionLine.TransLineId, _
                                                                                                                                        m_tblLedgerAllocationList)

                If dblPaidValue <> 0 AndAlso Math.Sign(AllocationValue) <> Math.Sign(dblPaidValue) Then
                    ' Takes the whole line when the remainder is larger, otherwise the remainder.
                    ' Example: remainder 50, lines with LineValue 30 and 40 and no prior
                    ' allocations give -30 (remainder 20), then -20 (remainder 0).
                    dblAmount = If(Math.Abs(AllocationValue) > Math.Abs(dblPaidValue), dblPaidValue, -AllocationValue)

                    If Math.Sign(dblAmount) = Math.Sign(-AllocationValue) Then
                        If Math.Abs(dblAmount) > Math.Abs(AllocationValue) Then dblAmount = -AllocationValue

                        If dblAmount <> 0 Then
                            clsLedgerAllocation.GetNewLedgerAllocation(drLedgerDebit.TransType, _
                                                                                                drLedgerDebit.TransId, _
                                                                                                drLedgerDebit.TransLineId, _
                                                                                                drLedgerDLCredit.TransType, _
                                                                                                drLedgerDLCredit.TransId, _
                                                                                                drTransactionLine.TransLineId, _
                                                                                                dblAmount, _
                                                                                                m_tblLedgerAllocationList)
                            ' With the remainder at zero, later lines compute an amount of 0,
                            ' which is not recorded.
                            AllocationValue += dblAmount
                        End If
                    End If
                End If
            Next
        End Using

    End Sub

    ''' <summary>
    ''' Allocates the second item against the lines of the first item's invoice, one line at a time,
    ''' within the limit of AllocationValue.
    ''' </summary>
    Private Sub AllocateInvoiceToJournalOrReceipt( _
ByVal drLedgerDLInvoice As vw_DebtorsLedger, _
ByVal drLedgerCredit As vw_DebtorsLedger, _
ByVal AllocationValue As Decimal)

        Dim tblDLInvoice As tblDLInvoice

        Dim dblPaidValue As Decimal
        Dim dblAmount As Decimal

        Using clsLedgerAllocation As New LedgerAllocation(Common.ConnectionKey)
            tblDLInvoice = GetDLInvoice(drLedgerDLInvoice.TransId)

            For Each drTransactionLine In tblDLInvoice.tblDLInvoiceLines
                ' Line's open amount is the line value plus its existing allocations under type
                ' 110; lines already settled give 0 and are skipped.
                dblPaidValue = drTransactionLine.LineValue + clsLedgerAllocation.GetLineAllocatedValue(110, drTransactionLine.TransLineId, m_tblLedgerAllocationList)

                If dblPaidValue <> 0 Then
                    ' Open amount of the other item, taken from its header value and
                    ' GetLedgerPaidValue; it is recomputed for every invoice line.
                    dblAmount = drLedgerCredit.TransValue + GetLedgerPaidValue(drLedgerCredit)

                    If dblAmount <> 0 AndAlso Math.Sign(dblPaidValue) <> Math.Sign(dblAmount) Then
                        ' Same offset rule as the credit routines: opposite signs required, and
                        ' the amount is the smaller in size, carrying the sign of the other item.
                        dblAmount = If(Math.Abs(dblPaidValue) > Math.Abs(dblAmount), dblAmount, -dblPaidValue)

                        If Math.Sign(dblAmount) = Math.Sign(-AllocationValue) Then
                            If Math.Abs(dblAmount) > (Math.Abs(-AllocationValue)) Then dblAmount = -AllocationValue

                            If dblAmount <> 0 Then
                                clsLedgerAllocation.GetNewLedgerAllocation(drLedgerDLInvoice.TransType, _
                                                                                                    drLedgerDLInvoice.TransId, _
                                                                                                    drTransactionLine.TransLineId, _
                                                                                                    drLedgerCredit.TransType, _
                                                                                                    drLedgerCredit.TransId, _
                                                                                                    drLedgerCredit.TransLineId, _
                                                                                                    dblAmount, _
                                                                                                    m_tblLedgerAllocationList)
                                AllocationValue += dblAmount
                                ' Re-reads the line's open amount after recording; the next line's
                                ' amounts are recomputed independently.
                                dblPaidValue = drTransactionLine.LineValue + clsLedgerAllocation.GetLineAllocatedValue(110, _
                                                                                                                                                     drTransactionLine.TransLineId, _
                                                                                                                                                     m_tblLedgerAllocationList)
                            End If
                        End If
                    End If
                End If
            Next
        End Using

    End Sub

End Class
#End Region
