' Runs a receipt-entry form whose lines are added and edited through a separate line form, which
' reports back through the ReceiptLineModified event. The form keeps a working list of ledger
' allocations and a map from subline IDs to allocation IDs that persist across those edits.
' Adding, editing and deleting lines all change the allocation list, and the edit path must take a
' snapshot of the old allocations before the line form opens. On save, lines are renumbered and
' totalled, a write-off journal is built for grid rows flagged for write-off, the journal is saved
' only if it has lines, and the payslip is saved together with all allocations.
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win
Imports Tortenix.DataObject.Models
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinGrid
Imports Tortenix.Manager.DataObject

Public Class frmEnterReceipts

    ''' <summary>
    ''' Set by the two public entry points, EnterReceipts and RecordOnLinePaymets, and kept in
    ''' CurRunMode.
    ''' </summary>
    Private Enum RunMode
        Receipts
        OnLinePayments
    End Enum

    Private m_tblPayslip As tblPayslip
    Private m_tblPayslipLine As tblPayslipLine
    Private m_tblJournal As tblJournal
    Private CurRunMode As RunMode
    ''' <summary>
    ''' Working set of allocations for the whole receipt, passed to the payslip save. Line edits,
    ''' deletes and CreateJournals all add to it or remove from it.
    ''' </summary>
    Private m_listAllocationItem As New List(Of tblLedgerAllocation)
    ''' <summary>
    ''' Allocations taken from the line being edited, so that ReceiptLineModified can swap them for
    ''' the line form's replacements.
    ''' </summary>
    Private m_oldLedgerAlloc As New List(Of tblLedgerAllocation)
    Private m_dictionarySublineAlloc As New Dictionary(Of Guid, Guid)
    Private m_oldDictionarySublineAlloc As New Dictionary(Of Guid, Guid)
    ''' <summary>
    ''' Maps a grid row's TransLineId to the credit reason for its write-off. It is replaced
    ''' wholesale on each line event and is Nothing until the first one.
    ''' </summary>
    Private m_writeOffReasonDict As Dictionary(Of Guid, Guid)
    ''' <summary>
    ''' Allocations that CreateJournals itself added, kept so that the next save can remove them
    ''' before rebuilding instead of adding them twice.
    ''' </summary>
    Private m_writeOffAllocations As New List(Of tblLedgerAllocation)

    Protected Overrides Sub SetFunctionKey()
        Me.m_FunctionKey = "EnterReceipts"
    End Sub


    Public Sub New()
        InitializeComponent()

        'First lookup Billing Type
        ComboLookup.LookupBillingType(cbxBillingType)

        ComboLookup.LookupCreditReason(cbxCreditReason)

        ComboLookup.LookupLedgerCode(cbxLedgerCode)

        ' With only one billing type there is nothing to choose from, so the grid column is
        ' hidden.
        If cbxBillingType.DataSource.count = 1 Then
            dgPayslips.DisplayLayout.Bands(0).Columns.Item("BillingType").Hidden = True
        End If

        Dim Ledgers As New List(Of tblLedgerAllocation)
        Dim hTab As RibbonTab = AddRibbonTab("Home", "Home", True)
        MergeRibbon("PayslipLine_", hTab, Me.tbPayslipLine, 0)

        Me.Size = New System.Drawing.Size(831, 574)
    End Sub
    Public Sub EnterReceipts()
        Me.CurRunMode = RunMode.Receipts
        Me.m_tblPayslip = New tblPayslip
        ' Delete and Edit stay disabled until a grid row is activated (see
        ' dgPayslips_AfterRowActivate).
        tbPayslipLine.Tools.Item("Delete").SharedProps.Enabled = False
        tbPayslipLine.Tools.Item("EditLine").SharedProps.Enabled = False
        MyBase.Show()
    End Sub
    Public Sub RecordOnLinePaymets()
        Me.CurRunMode = RunMode.OnLinePayments
        Me.Text = "Record OnLine Payments"

        Using p_lPayslip As New Payslip(Common.ConnectionKey)
            ' Reloads the payslip from storage by the TransID of the payslip currently held.
            Me.m_tblPayslip = p_lPayslip.GetPayslip(Me.m_tblPayslip.TransID)
        End Using

        MyBase.Show()
    End Sub
    ''' <summary>
    ''' Order matters: UpdateData sets the date, reference and total before Valid runs, and the
    ''' journal is saved before the payslip so both use the same UpdateContext. Any exception is
    ''' shown to the user and reported as a failed save.
    ''' </summary>
    Public Overrides Function UpdateOK() As Boolean

        Try
            UpdateData()

            If Valid() Then

                ' Gives live lines the numbers 1..n in grid order and skips deleted ones, so
                ' deleted lines leave no gaps. For example, lines A, deleted B and C become 1 and
                ' 2.
                Dim lineCount As Integer = 1
                For Each o_Line As tblPayslipLine In Me.bsTblPayslipLine
                    With o_Line
                        If .ChangeTracker.State <> ObjectState.Deleted Then
                            .TransLineNo = CShort(lineCount)
                            lineCount = lineCount + 1
                        End If
                    End With
                Next

                CreateJournals()
                ' If no row qualified for a write-off, the journal is empty and is not saved.
                If m_tblJournal.tblJournalLines.Count <> 0 Then
                    Using j As New Journal(Common.ConnectionKey)
                        j.UpdateJournal(Me.UpdateContext, m_tblJournal)
                    End Using
                End If

                Using l_Pay As New Payslip(Common.ConnectionKey)
                    l_Pay.UpdatePayslipWithLedgerAllocations(Me.UpdateContext, m_tblPayslip, m_listAllocationItem)
                End Using

                Me.Modified = False
                Return True
            Else
                Return False
            End If

        Catch ex As Exception
            ShowErrorMessage(ex.Message, "Update Error")
            Return False
        End Try


    End Function
    Public Overrides Function ClearForm() As Boolean
        Try
            NewReceipt()
            Return True
        Catch

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the header fields onto the payslip and sets its value to the sum of the lines that
    ''' are not deleted.
    ''' </summary>
    Public Overrides Sub UpdateData()
        Dim payslipDouble As Double = 0

        For Each tblPayslipLine As tblPayslipLine In bsTblPayslipLine
            With tblPayslipLine
                If .ChangeTracker.State <> ObjectState.Deleted Then
                    payslipDouble = payslipDouble + (CType(.TransValue, Double))
                End If
            End With
        Next
        With Me.m_tblPayslip
            .TransDate = Me.dtpReceiptDate.Value.Date
            ' Appends the login ID to the typed reference and keeps the first 50 characters, so
            ' "R1" and login "admin" give "R1-admin".
            .Ref = Mid(txtReceiptRef.Text & "-" & CurrenttblUser.ActualLoginID, 1, 50)
            .TransValue = CType(payslipDouble, Decimal)
        End With
    End Sub


    ''' <summary>
    ''' Builds one journal line per grid row flagged for write-off and spreads the write-off amount
    ''' over that invoice's lines as negative allocations. The allocations from any earlier call are
    ''' removed first, so saving twice does not duplicate them.
    ''' </summary>
    Private Sub CreateJournals()

        For Each l_Old In m_writeOffAllocations
            m_listAllocationItem.Remove(l_Old)
        Next
        m_writeOffAllocations.Clear()
        m_tblJournal = New tblJournal
        m_tblJournal.TransNo = 0

        For Each row As UltraGridRow In dgPayslips.DisplayLayout.Rows
            ' A row qualifies only when WriteOffBalance is ticked, it has a non-zero invoice
            ' number, and a credit reason was recorded for its TransLineId.
            If row.Cells("WriteOffBalance").Value = True AndAlso row.Cells("InvoiceNo").Value <> New Integer AndAlso m_writeOffReasonDict.ContainsKey(row.Cells("TransLineId").Value) Then

                Dim l_Invoice As New tblDLInvoice
                Using l_DLInvoice As New DLInvoice(Common.ConnectionKey)
                    l_Invoice = l_DLInvoice.GetDLInvoiceByInvoiceNo(row.Cells("InvoiceNo").Value)
                End Using
                Dim l_JnlLne As New tblJournalLine

                ' Journal lines are numbered from 1 by their position in this journal.
                l_JnlLne.TransLineNo = CShort(m_tblJournal.tblJournalLines.Count + 1)
                l_JnlLne.BillingPeriod = l_Invoice.BillingPeriod
                l_JnlLne.TransValue = -(row.Cells("WriteOffAmount").Value)
                l_JnlLne.Narrative = $"Writing off excess amount for invoice {l_Invoice.TransNo}"
                l_JnlLne.CreditReason = m_writeOffReasonDict(row.Cells("TransLineId").Value)


                Using l_Department As New Department(Common.ConnectionKey)
                    ' The department and the ledger code are both taken from the first entry of
                    ' their lookups.
                    l_JnlLne.Department = l_Department.DepartmentLookup(False).Item(0).ID
                End Using

                Using l_LedgerCode As New LedgerCode(Common.ConnectionKey)
                    l_JnlLne.LedgerCodeId = l_LedgerCode.LedgerCodeLookup(False).Item(0).ID
                End Using

                ' A fixed account type of 127 is used, with the invoice's debtor as the account.
                l_JnlLne.AccountType = 127
                l_JnlLne.AccountNo = l_Invoice.Debtor
                l_JnlLne.InvoiceSetID = l_Invoice.InvoiceSetId
                m_tblJournal.tblJournalLines.Add(l_JnlLne)

                Dim writeOffValue As Decimal = row.Cells("WriteOffAmount").Value

                ' Walks the invoice lines in order and covers each one up to its outstanding
                ' amount until the write-off is used up. For example, a write-off of 30 against
                ' lines of 20 and 50 gives allocations of -20 and then -10, and the loop stops.
                For Each payslipLine In l_Invoice.tblDLInvoiceLines
                    Dim l_OutGoing As Decimal = payslipLine.LineValue
                    ' The outstanding amount is the line value plus the Amount of every allocation
                    ' already in the working list against that invoice line.
                    For Each allocator In m_listAllocationItem
                        If allocator.DebitTransLineID = payslipLine.TransLineID Then
                            l_OutGoing = l_OutGoing + allocator.Amount
                        End If
                    Next
                    ' The remaining write-off fits within this line, so the rest is allocated here
                    ' and the loop ends.
                    If writeOffValue - l_OutGoing <= 0 Then
                        Dim l_LedgerAllocation As New tblLedgerAllocation
                        l_LedgerAllocation.DebitTransType = 110
                        l_LedgerAllocation.DebitTransID = l_Invoice.TransID
                        l_LedgerAllocation.DebitTransLineID = payslipLine.TransLineID
                        l_LedgerAllocation.Amount = -(writeOffValue)
                        l_LedgerAllocation.CreditTransType = 810
                        ' Ties each allocation to the write-off journal and the journal line
                        ' for this row.
                        l_LedgerAllocation.CreditTransID = m_tblJournal.TransID
                        l_LedgerAllocation.CreditTransLineID = l_JnlLne.TransLineID
                        m_listAllocationItem.Add(l_LedgerAllocation)
                        m_writeOffAllocations.Add(l_LedgerAllocation)
                        Exit For
                    Else
                        Dim l_LedgerAllocation As New tblLedgerAllocation
                        l_LedgerAllocation.DebitTransType = 110
                        l_LedgerAllocation.DebitTransID = l_Invoice.TransID
                        l_LedgerAllocation.DebitTransLineID = payslipLine.TransLineID
                        l_LedgerAllocation.Amount = -(l_OutGoing)
                        l_LedgerAllocation.CreditTransType = 810
                        l_LedgerAllocation.CreditTransID = m_tblJournal.TransID
                        l_LedgerAllocation.CreditTransLineID = l_JnlLne.TransLineID
                        m_listAllocationItem.Add(l_LedgerAllocation)
                        m_writeOffAllocations.Add(l_LedgerAllocation)
                        ' This line is fully covered, and what is left carries on to the next
                        ' invoice line.
                        writeOffValue = writeOffValue - l_OutGoing
                    End If
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Handler for the line form's event. It merges the new subline map entries and keeps existing
    ''' keys unchanged, then replaces the allocations snapshotted by the last edit with the new
    ''' ones.
    ''' </summary>
    Private Sub ReceiptLineModified(ByVal newLedgerAlloc As List(Of tblLedgerAllocation), ByVal tblPayslipline As tblPayslipLine, ByVal dictionarySublineAlloc As Dictionary(Of Guid, Guid), ByVal writeOffDictionary As Dictionary(Of Guid, Guid))
        Dim bFound As Boolean = False
        For Each subLineKey In dictionarySublineAlloc.Keys
            Dim obtainedValue As Guid
            dictionarySublineAlloc.TryGetValue(subLineKey, obtainedValue)
            If m_dictionarySublineAlloc.ContainsKey(subLineKey) = False Then
                m_dictionarySublineAlloc.Add(subLineKey, obtainedValue)
            End If
        Next
        Me.Modified = True

        If m_oldLedgerAlloc IsNot Nothing Then
            For Each old In m_oldLedgerAlloc
                m_listAllocationItem.Remove(old)
            Next
        End If

        If newLedgerAlloc IsNot Nothing Then
            For Each allocator In newLedgerAlloc
                m_listAllocationItem.Add(allocator)
            Next
        End If

        ' An edited line returns the same TransLineId, so it is added to the payslip only when it
        ' is new.
        For Each l_Line In m_tblPayslip.tblPayslipLines
            If l_Line.TransLineId = tblPayslipline.TransLineId Then
                bFound = True
            End If
        Next

        If bFound = False Then
            Me.m_tblPayslip.tblPayslipLines.Add(tblPayslipline)
        End If

        m_writeOffReasonDict = writeOffDictionary

        ' Refreshes the total label and rebinds the grid so the changed line shows.
        CalculateBalance()
    End Sub
    Public Overrides Function ToolBarClick(ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Select Case e.Tool.Key
            Case "PayslipLine_NewLine"
                Dim newLine As New frmNewReceiptLine
                ' A new line starts with an empty subline list.
                AddHandler newLine.ReceiptLineModified, AddressOf ReceiptLineModified
                Dim List As New List(Of tblPayslipSubLine)
                newLine.Display(Me.m_tblPayslip, Nothing, Me.dtpReceiptDate.Value, m_listAllocationItem, List, m_oldDictionarySublineAlloc)
                Return True

            Case "PayslipLine_Delete"
                If dgPayslips.ActiveRow IsNot Nothing Then
                    Dim l_chosenLine = CType(dgPayslips.ActiveRow.ListObject, tblPayslipLine)
                    ' Matches allocations on either the credit or the debit side. They are
                    ' collected first and removed afterwards, because removing items from a list
                    ' while looping over it with For Each throws.
                    Dim listAlloccation As New List(Of tblLedgerAllocation)
                    For Each item In m_listAllocationItem
                        If item.CreditTransLineID = l_chosenLine.TransLineId OrElse item.DebitTransLineID = l_chosenLine.TransLineId Then
                            listAlloccation.Add(item)
                        End If

                    Next
                    For Each remove In listAlloccation
                        m_listAllocationItem.Remove(remove)
                    Next

                    dgPayslips.ActiveRow.Delete()
                    Me.Modified = True
                    CalculateBalance()
                    Return True
                End If

            Case "PayslipLine_EditLine"
                If dgPayslips.ActiveRow IsNot Nothing Then
                    Dim editLine As New frmNewReceiptLine
                    AddHandler editLine.ReceiptLineModified, AddressOf ReceiptLineModified
                    m_oldLedgerAlloc.Clear()
                    m_oldDictionarySublineAlloc.Clear()

                    ' Snapshot of the active line's allocations, matched on the credit side only.
                    ' ReceiptLineModified removes these when the edit comes back.
                    For Each allocator In Me.m_listAllocationItem
                        If allocator.CreditTransLineID = dgPayslips.ActiveRow.Cells("TransLineID").Value Then
                            m_oldLedgerAlloc.Add(allocator)
                        End If
                    Next

                    Dim listPayslipSublines As New List(Of tblPayslipSubLine)

                    For Each infragPayslipLines In m_tblPayslip.tblPayslipLines

                        If infragPayslipLines.TransLineId = dgPayslips.ActiveRow.ListObject.translineid Then
                            For Each subline In infragPayslipLines.tblPayslipSubLines
                                listPayslipSublines.Add(subline)
                                ' Moves this line's subline map entries into the old dictionary
                                ' for the line form, then removes them from the live map and
                                ' detaches the sublines. The line form hands back the ones that
                                ' are kept.
                                For Each sublineKey In m_dictionarySublineAlloc.Keys
                                    If sublineKey = subline.TransLineSubLineID Then
                                        Dim obtainValue As Guid = Nothing

                                        m_dictionarySublineAlloc.TryGetValue(sublineKey, obtainValue)
                                        m_oldDictionarySublineAlloc.Add(sublineKey, obtainValue)
                                    End If
                                Next

                            Next

                            For Each remove In listPayslipSublines
                                infragPayslipLines.tblPayslipSubLines.Remove(remove)
                            Next
                            For Each key In m_oldDictionarySublineAlloc.Keys
                                m_dictionarySublineAlloc.Remove(key)
                            Next
                        End If
                    Next

                    editLine.Display(Me.m_tblPayslip, CType(dgPayslips.ActiveRow.ListObject, tblPayslipLine), CType(dgPayslips.ActiveRow.ListObject.Payslipdate, Date), m_oldLedgerAlloc, listPayslipSublines, m_oldDictionarySublineAlloc)
                End If
                ' Placed after End If, so Edit reports the click as handled even with no active
                ' row. Delete with no active row falls through to Return False.
                Return True
        End Select
        Return False
    End Function

    Private Function Valid() As Boolean
        ' A receipt needs at least one line before it can be saved.
        If m_tblPayslip.tblPayslipLines.Count < 1 Then
            ShowErrorMessage("Please enter receipt details", "Receipts")
            Return False
        End If

        Return True

    End Function
    ''' <summary>
    ''' Resets all working state to a fresh payslip dated today and rebinds the binding source and
    ''' the grid to its empty line collection.
    ''' </summary>
    Private Sub NewReceipt()
        Me.m_tblPayslip.tblPayslipLines.Clear()
        m_listAllocationItem.Clear()
        m_writeOffAllocations.Clear()
        m_dictionarySublineAlloc.Clear()
        m_writeOffReasonDict = Nothing
        txtReceiptRef.Text = ""

        Me.m_tblPayslip = New tblPayslip
        Me.m_tblPayslip.TransDate = Now.Date
        Me.bsTblPayslipLine.DataSource = Me.m_tblPayslip.tblPayslipLines
        Me.dgPayslips.DataSource = bsTblPayslipLine.DataSource
        Me.Modified = False

    End Sub

    ''' <summary>
    ''' Counts and sums the lines that are not deleted and formats the total as currency. For
    ''' example, 10.50 and 4.50 give "2 item(s) totalling" and 15.00 in the current culture's
    ''' format.
    ''' </summary>
    Private Sub CalculateBalance()
        Dim runningTotal As Double = 0
        Dim totalItems As Integer = 0
        For Each tblPayslipLine As tblPayslipLine In m_tblPayslip.tblPayslipLines
            With tblPayslipLine
                If .ChangeTracker.State <> ObjectState.Deleted Then
                    runningTotal = runningTotal + (CType(.TransValue, Double))
                    totalItems = totalItems + 1
                End If
            End With
        Next
        Me.lblBalance.Text = String.Format("{0} item(s) totalling {1}", totalItems, Format(runningTotal, "c"))
        ' Reassigning the DataSource makes the binding source pick up lines added to the
        ' collection.
        bsTblPayslipLine.DataSource = m_tblPayslip.tblPayslipLines
    End Sub

    Private Sub dgPayslips_AfterRowActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgPayslips.AfterRowActivate
        If dgPayslips.ActiveRow IsNot Nothing Then
            tbPayslipLine.Tools.Item("Delete").SharedProps.Enabled = True
            tbPayslipLine.Tools.Item("EditLine").SharedProps.Enabled = True
        End If
    End Sub

    Private Sub dtpReceiptDate_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpReceiptDate.ValueChanged
        Me.Modified = True
    End Sub

    Private Sub frmEnterReceipts_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitialiseFunction()
    End Sub

    Private Sub txtReceiptRef_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtReceiptRef.TextChanged
        Me.Modified = True
    End Sub


End Class
