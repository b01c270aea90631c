' Validates the receipt line form and copies its values into the shared payslip line, then tells
' listeners through the ReceiptLineModified event. UpdateOk runs its checks in order and stops at
' the first failure with a message. It then fills m_tblPayslipLine, attaches allocation sub lines
' built from m_tblPayslipAllocationList, and adds the line to m_tblPayslip only in new-line mode.
' It also records the credit reason for each transaction line. The grid handlers keep allocation
' entries within each row's outstanding amount and refresh the allocated total after invoice grid
' edits.
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject
Imports Infragistics.Win.UltraWinGrid

Partial Public Class frmNewReceiptLine
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' UpdateOk appends the line to the payslip's lines only in NewLine mode; in EditLine mode it
    ''' adds nothing.
    ''' </summary>
    Private Enum DisplayMode
        NewLine
        EditLine
    End Enum

    ''' <summary>
    ''' In Receipts mode a payment method must be chosen and decides the receipt type; any other
    ''' mode skips that check and always records a credit/debit card receipt.
    ''' </summary>
    Private Enum RunMode
        Receipts
        OnLinePayments
    End Enum

    Private Enum SearchType
        Pupil
        PupilPayer
        PupilAndPupilPayer
    End Enum

    ''' <summary>
    ''' Signature for passing back the pupil and pupil payer lookup results together.
    ''' </summary>
    Private Delegate Sub dSearchComplete(PupilLKItem As Tortenix.DataObject.dtoPupilLookup, PupilPayerLKItem As Tortenix.DataObject.dtoDebtorLookup)

    ''' <summary>
    ''' Parameters match what UpdateOk raises: the allocation items, the updated payslip line, the
    ''' sub line allocation dictionary and the write-off reason dictionary keyed by transaction line
    ''' id.
    ''' </summary>
    Public Delegate Sub ReceiptLineModifiedEventHandler(listAllocationItem As List(Of tblLedgerAllocation), tblPayslipline As tblPayslipLine, m_dictionaryAllocSubline As Dictionary(Of Guid, Guid), m_writeOffReasonDict As Dictionary(Of Guid, Guid))

#Region "Module level variables"

#End Region

    ''' <summary>
    ''' Returns True only when every check passes and the line has been written and announced; each
    ''' failed check shows a message and returns False at once. Checks after the account type step
    ''' run after some fields of m_tblPayslipLine are already set, so a later False leaves those
    ''' assignments in place.
    ''' </summary>
    Private Function UpdateOk()

        Dim curRow As UltraGridRow

        Dim tblAllocationItem As tblPayslipSubLine

        Dim decTotalAllocated As Decimal = 0.0

        ' Sums AssignedValue across every allocation grid row; the total is compared with the
        ' receipt amount only in detail allocation mode.
        For Each curRow In dgAllocationLines.DisplayLayout.Rows

            decTotalAllocated += curRow.Cells.Item("AssignedValue").Value

        Next

        If m_useDetailAllocation = True Then

            ' The exact-match rule applies only when an invoice number is entered; for example, an
            ' amount of 100 with rows of 60 and 30 fails because 90 differs.
            If Me.txtInvoiceNo.Text <> "" Then
                If Me.txtAmount.Value <> decTotalAllocated Then
                    CoreV4.CoreFunctions.ShowInformation("The allocated value must match the Receipt Line value.", "Receipts")
                    Return False
                End If
            End If

            For Each curRow In dgAllocationLines.DisplayLayout.Rows

                If curRow.Cells("LedgerCodeId").Value Is Nothing Then
                    CoreV4.CoreFunctions.ShowInformation("Please select a Ledger Code for each Receipt Sub Line", "Receipts")
                    Return False
                End If


            Next

        End If

        decTotalAllocated = Math.Round(decTotalAllocated, 2)


        If cbxInvoiceSet.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowInformation("Please select an Invoice Set", "Receipts")
            Return False
        End If


        If CurRunMode = RunMode.Receipts Then

            ' Codes map to receipt types further down; an empty value stops here, and an unknown
            ' code is rejected later.
            If optionSetAmount.Value = String.Empty Then

                CoreV4.CoreFunctions.ShowInformation("Please select a Payment Method", "Receipts")
                Return False

            ElseIf optionSetAmount.Value = "CH" Then

                If Me.txtChequeNo.Text = "" Then
                    CoreV4.CoreFunctions.ShowInformation("Please enter a cheque number", "Receipts")
                    Return False
                End If


            End If

        End If


        ' "C" writes the remaining balance off as a credit, which needs a reason; "L" leaves it on
        ' the ledger.
        If optionSetBalance.Value = "C" Then

            If cbxCreditReason.Value Is Nothing Then
                CoreV4.CoreFunctions.ShowInformation("Please select a credit reason", "Receipts")
                Return False

            End If

        End If

        If cbxBillingType.Value Is Nothing Then
            CoreV4.CoreFunctions.ShowInformation("Please select a Billing Type", "Receipts")
            Return False

        End If


        ' "S" books the line to the selected school; otherwise the payer found by search is used,
        ' classified as a debtor for "P" and as an external organisation for any other value.
        If optAccountType.Value = "S" Then

            If cbxSchool.Value IsNot Nothing Then
                m_tblPayslipLine.Classification = AccountTypes.School
                m_tblPayslipLine.DebtorName = Me.cbxSchool.Text
                m_tblPayslipLine.AccountNo = Me.cbxSchool.SelectedRow.Cells("ID").Value
            Else
                CoreV4.CoreFunctions.ShowInformation("Please select a School", "Receipts")
                Return False

            End If

        Else

            If m_pupilPayer <> Guid.Empty Then

                If optAccountType.Value = "P" Then

                    m_tblPayslipLine.Classification = AccountTypes.Debtor

                Else

                    m_tblPayslipLine.Classification = AccountTypes.ExternalOrganisation

                End If

                m_tblPayslipLine.AccountNo = m_pupilPayer
                m_tblPayslipLine.DebtorName = Me.txtPayerName.Text
            Else
                CoreV4.CoreFunctions.ShowInformation("Please select a Pupil Payer", "Receipts")
                Return False

            End If

        End If

        With m_tblPayslipLine
            .InvoiceSetID = cbxInvoiceSet.Value
            .BillingType = cbxBillingType.Value
            .TransValue = txtAmount.Value

            If Me.txtInvoiceNo.Text = "" Then

                .InvoiceID = Guid.Empty
                .PaidValue = 0

            Else

                Dim selectedInvoice As Tortenix.DataObject.Models.vw_DebtorsLedger = Nothing

                ' Takes the first ledger entry whose DocumentNo equals the typed number, read as a
                ' Double.
                For Each invoiceItem As Tortenix.DataObject.Models.vw_DebtorsLedger In m_vwLedgerList

                    If CType(Me.txtInvoiceNo.Text, Double) = invoiceItem.DocumentNo Then
                        selectedInvoice = invoiceItem
                        Exit For
                    End If
                Next

                ' The stored invoice id is checked before the ledger match, so a missing id
                ' reports an invalid number even when a ledger row matches.
                If m_InvoiceId = Guid.Empty Then
                    CoreV4.CoreFunctions.ShowInformation("Please enter a valid invoice number", "Receipts")
                    Return False
                ElseIf selectedInvoice Is Nothing Then
                    CoreV4.CoreFunctions.ShowInformation("Please select an invoice from the grid", "Receipts")
                    Return False
                End If

                .InvoiceID = m_InvoiceId
                .InvoiceNo = CType(Me.txtInvoiceNo.Text, Integer)

                'If the total allocation is greater than the OutStanding Amount
                'this will set the Paid Amount at OutStanding amount
                If .TransValue > selectedInvoice.OutStanding Then

                    ' Example: a receipt of 150 against 100 outstanding gives PaidValue -100,
                    ' while a receipt of 80 gives -80.
                    .PaidValue = (selectedInvoice.OutStanding * -1)
                Else

                    .PaidValue = (.TransValue * -1)

                End If

                ' Existing sub lines are copied into a separate list first, so the marking runs
                ' over a snapshot rather than the live collection; replacements are added later
                ' from m_tblPayslipAllocationList.
                Dim SubLineList As New List(Of tblPayslipSubLine)

                For Each tblAllocationItem In .tblPayslipSubLines
                    SubLineList.Add(tblAllocationItem)
                Next

                For Each tblAllocationItem In SubLineList

                    tblAllocationItem.MarkAsDeleted()

                Next

            End If

            ' Cleared first so that only a cheque receipt keeps a cheque number.
            .ChequeNo = ""

            If CurRunMode = RunMode.Receipts Then

                Select Case optionSetAmount.Value

                    Case "CH"

                        .ReceiptType = ReceiptTypes.Cheque
                        .ChequeNo = txtChequeNo.Text

                    Case "C"

                        .ReceiptType = ReceiptTypes.Cash

                    Case "OL"

                        .ReceiptType = ReceiptTypes.SwitchPayslipLine

                    Case "CD"

                        .ReceiptType = ReceiptTypes.CreditDebitCard

                    Case "S"

                        .ReceiptType = ReceiptTypes.StandingOrderDirectDebit

                    Case "P"

                        .ReceiptType = ReceiptTypes.Payslip

                    Case "O"

                        .ReceiptType = ReceiptTypes.Other

                    Case Else

                        MessageBox.Show("No Payment Method selected")
                        Return False

                End Select

            Else

                ' Outside Receipts mode the payment method option is ignored.
                .ReceiptType = ReceiptTypes.CreditDebitCard

            End If


            ' Any value other than "L" or "C" leaves the write-off fields as they were.
            If optionSetBalance.Value = "L" Then

                .WriteOffAmount = 0
                .WriteOffBalance = False
                .CreditReason = Guid.Empty
                .CreditReasonDsc = ""

            ElseIf optionSetBalance.Value = "C" Then

                .WriteOffAmount = txtBalance.Value
                .WriteOffBalance = True
                .CreditReason = cbxCreditReason.Value
                .CreditReasonDsc = cbxCreditReason.Text

            End If


            .Narrative = txtNarrative.Text


        End With

        Using payslipProxy As New Payslip(CoreV4.Common.ConnectionKey)

            For Each tblAllocationListItem As tblPayslipSubLine In m_tblPayslipAllocationList

                ' Each allocation becomes a new sub line carrying only the value, the ledger code
                ' and the transaction line links, so the source items themselves are not attached
                ' to the payslip line.
                Dim tblAllocationSubItem As New tblPayslipSubLine

                With tblAllocationListItem

                    tblAllocationSubItem.AssignedValue = .AssignedValue
                    tblAllocationSubItem.LedgerCodeId = .LedgerCodeId
                    tblAllocationSubItem.TransLineSubLineID = .TransLineSubLineID
                    tblAllocationSubItem.TransLineID = .TransLineID

                    m_tblPayslipLine.tblPayslipSubLines.Add(tblAllocationSubItem)

                End With

            Next

        End Using

        If CurDisplayMode = DisplayMode.NewLine Then
            m_tblPayslip.tblPayslipLines.Add(m_tblPayslipLine)
        End If

        'This is where we match the transaction line with the write off code selected


        If optionSetBalance.Value = "C" Then

            ' Keeps one reason per transaction line: saving again overwrites the earlier reason
            ' instead of adding a duplicate key.
            If m_writeOffReasonDict.ContainsKey(m_tblPayslipLine.TransLineId) Then
                m_writeOffReasonDict(m_tblPayslipLine.TransLineId) = cbxCreditReason.Value
            Else
                m_writeOffReasonDict.Add(m_tblPayslipLine.TransLineId, cbxCreditReason.Value)
            End If

        End If

        RaiseEvent ReceiptLineModified(m_tempAllocationItem, m_tblPayslipLine, Me.m_DictSublineAlloc, Me.m_writeOffReasonDict)

        ' Set only after a save that passed every check.
        modified = True

        Return True

    End Function

    ''' <summary>
    ''' Recalculates the allocated amount after any invoice grid cell changes.
    ''' </summary>
    Private Sub dgInvoiceLines_AfterCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.CellEventArgs)

        setAllocatedAmount()

    End Sub

    ''' <summary>
    ''' Rejects an AssignedValue edit that falls outside the range between zero and the row's
    ''' outstanding amount, whatever its sign; rows with no outstanding value are not checked.
    ''' </summary>
    Private Sub dgAllocationLines_BeforeCellUpdate(sender As Object, e As Infragistics.Win.UltraWinGrid.BeforeCellUpdateEventArgs)

        If e.Cell.Column.Key = "AssignedValue" Then

            If e.Cell.Row.Cells.Item("OutStanding").Value IsNot Nothing Then

                ' With 50 outstanding, values from 0 to 50 are allowed, and 60 or -5 is cancelled.
                If e.Cell.Row.Cells.Item("OutStanding").Value >= 0 Then

                    If e.NewValue > e.Cell.Row.Cells.Item("OutStanding").Value _
                    Or e.NewValue < 0 Then

                        CoreV4.CoreFunctions.ShowErrorMessage("Allocated amount can not be more than the outstanding amount and must be greater or equal to zero", "Receipts")
                        e.Cancel = True

                    End If

                Else

                    ' With -30 outstanding, values from -30 to 0 are allowed, and -40 or 5 is
                    ' cancelled.
                    If e.NewValue < e.Cell.Row.Cells.Item("OutStanding").Value _
                    Or e.NewValue > 0 Then

                        CoreV4.CoreFunctions.ShowErrorMessage("Allocated amount can not be less than the outstanding amount and must be less than zero", "Receipts")
                        e.Cancel = True

                    End If

                End If

            End If


        End If

    End Sub

    Private Sub dgAllocationLines_InitializeRow(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinGrid.InitializeRowEventArgs) Handles dgAllocationLines.InitializeRow

        If m_tblInvoice IsNot Nothing Then
            For Each tblLine As tblDLInvoiceLine In m_tblInvoice.tblDLInvoiceLines
                If tblLine.TransLineNo = e.Row.Cells.Item("InvoiceLineNo").Value Then
                End If
            Next
        End If

    End Sub

End Class
