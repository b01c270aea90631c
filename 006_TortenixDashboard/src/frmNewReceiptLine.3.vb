' Turns a typed invoice number into a receipt line allocated across that invoice's lines.
' GetInvoice loads the invoice and its debtor, stops on archived, closed or held debtors, fills
' the payer fields, then finds the matching outstanding-ledger row and calls ProcessInvoice.
' ProcessInvoice works out the unpaid balance and builds the sub-line list. In edit mode it
' rebuilds the list from the saved allocations; otherwise it calls CreateAllocations for each
' invoice line, which adds a sub-line and a matching ledger allocation. Form fields such as
' m_tblInvoice, m_tblPayslipLine and the allocation lists carry state between these steps, so
' GetInvoice must set m_tblInvoice before the rest run.
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars
Imports Tortenix.DataObject.Models
Imports Tortenix.DataObject.Contracts
Imports Tortenix.CoreV4
Imports Infragistics.Win

Partial Public Class frmNewReceiptLine
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' Starts a fresh receipt line under the current payslip. m_tblPayslip must already be set,
    ''' because its TransID becomes the line's TransID.
    ''' </summary>
    Private Sub NewLine()
        m_tblPayslipLine = New tblPayslipLine
        m_tblPayslipLine.AccountType = 127
        m_tblPayslipLine.ReceiptType = 1
        m_tblPayslipLine.TransID = m_tblPayslip.TransID
        m_tblPayslipLine.PaySlipDate = Nothing
        txtInvoiceNo.Focus()
    End Sub

    ''' <summary>
    ''' Sums AssignedValue over the top-level allocation grid rows and shows the total as currency.
    ''' For example, rows of 60 and 10.5 show the currency form of 70.5.
    ''' </summary>
    Private Sub setAllocatedAmount()
        Dim allocatedAmount As Decimal = 0.0
        Dim row As UltraGridRow = Nothing

        For Each row In dgAllocationLines.DisplayLayout.Rows
            allocatedAmount += row.Cells("AssignedValue").Value
        Next
        lblAllocatedAmount.Text = "Allocated Amount: " & Format(allocatedAmount, "c")
    End Sub

    ''' <summary>
    ''' Makes the ledger code read-only on any allocation row whose InvoiceLineNo matches a line of
    ''' the loaded invoice. Rows with no matching invoice line stay editable. m_tblInvoice must not
    ''' be Nothing.
    ''' </summary>
    Private Sub setLedgercodeEditMode()
        For Each additem In m_tblInvoice.tblDLInvoiceLines
            For Each Row In dgAllocationLines.Rows
                If Row.Cells("InvoiceLineNo").Value = additem.TransLineNo Then
                    Row.Cells("LedgerCodeID").Activation = Activation.NoEdit
                End If
            Next
        Next
    End Sub

    ''' <summary>
    ''' The ledger list and invoice id are reset first, so a blank invoice number leaves the form
    ''' with no invoice selected and nothing else changed.
    ''' </summary>
    Private Sub GetInvoice()
        m_vwLedgerList.Clear()
        m_InvoiceId = Guid.Empty
        If txtInvoiceNo.Text <> "" Then
            Dim tblInvoice As tblDLInvoice
            Try
                Using DLInvoiceProxy As New DLInvoice(Common.ConnectionKey)
                    tblInvoice = DLInvoiceProxy.GetDLInvoiceByInvoiceNo(txtInvoiceNo.Text)
                End Using
            Catch ex As Exception
                ' Any lookup failure is reported as a bad number and the form is left with the
                ' invoice id cleared.
                CoreFunctions.ShowErrorMessage("Please enter a valid invoice number", "Read Invoice")
                Exit Sub
            End Try
            If tblInvoice Is Nothing Then
                CoreFunctions.ShowErrorMessage("This Invoice cannot be found", "Read Invoice")
                Exit Sub
            End If

            ' The invoice is kept in m_tblInvoice because ProcessInvoice, CreateAllocations and
            ' setLedgercodeEditMode all read its lines and TransID.
            m_tblInvoice = tblInvoice
            m_InvoiceId = m_tblInvoice.TransID

            Dim tblDebtor As tblDebtor
            Try
                Using DebtorProxy As New Debtor(Common.ConnectionKey)
                    tblDebtor = DebtorProxy.GetDebtor(tblInvoice.Debtor)
                End Using
                Using contactProxy As New Contact(Common.ConnectionKey)
                    ' The contact is fetched with the same Debtor key as the debtor record and
                    ' attached to it for the payer name and address below.
                    tblDebtor.tblContactByDebtor = contactProxy.GetContact(tblInvoice.Debtor)
                End Using

            Catch ex As Exception
                CoreFunctions.ShowErrorMessage("The associated debtor can not be resolved due to the following error - " & ex.Message, "Read Invoice")
                Exit Sub
            End Try

            If tblDebtor.Archive Then
                CoreFunctions.ShowErrorMessage("This debtor is archived. Please unarchive this debtor before allocating a receipt to their account.", "Contact Archived")
                Exit Sub
            End If

            If tblDebtor IsNot Nothing Then
                If tblDebtor.DebtorStatus = "C" Then
                    CoreFunctions.ShowMessage("The Debtor's status has been set to closed - Postings cannot be made", "Read Debtor")
                    Exit Sub
                ElseIf tblDebtor.DebtorStatus = "H" Then
                    CoreFunctions.ShowMessage("The Debtor's status has been set to Held - Postings cannot be made until this staus is cleared", "Read Debtor")
                    Exit Sub
                End If

                ' Classification picks the account type option. Codes 1, 3 and 4 set it. Any other
                ' value leaves the account type and payer fields as they were.
                Select Case tblDebtor.Classification
                    Case 1
                        optAccountType.Value = "S"
                        cbxSchool.Value = tblDebtor.Debtor

                    Case 3
                        optAccountType.Value = "P"
                        m_pupilPayer = tblDebtor.Debtor
                        ' The name parts are joined with single spaces, so an empty part still
                        ' leaves its separating space.
                        txtPayerName.Text = tblDebtor.tblContactByDebtor.Title & " " & tblDebtor.tblContactByDebtor.FirstName & " " & tblDebtor.tblContactByDebtor.MiddleName & " " & tblDebtor.tblContactByDebtor.LastName
                        txtPayerAddress.Text = tblDebtor.tblContactByDebtor.AddressLine1 & ControlChars.NewLine
                        If tblDebtor.tblContactByDebtor.AddressLine2 <> "" Then txtPayerAddress.Text += tblDebtor.tblContactByDebtor.AddressLine2 & ControlChars.NewLine
                        txtPayerAddress.Text += tblDebtor.tblContactByDebtor.Town & ControlChars.NewLine &
                                                tblDebtor.tblContactByDebtor.County & ControlChars.NewLine &
                                                tblDebtor.tblContactByDebtor.PostCode
                    Case 4
                        optAccountType.Value = "O"
                        m_pupilPayer = tblDebtor.Debtor
                        txtPayerName.Text = tblDebtor.tblContactByDebtor.ContactName
                        txtPayerAddress.Text = tblDebtor.tblContactByDebtor.AddressLine1 & ControlChars.NewLine
                        If tblDebtor.tblContactByDebtor.AddressLine2 <> "" Then txtPayerAddress.Text += tblDebtor.tblContactByDebtor.AddressLine2 & ControlChars.NewLine
                        txtPayerAddress.Text += tblDebtor.tblContactByDebtor.Town & ControlChars.NewLine &
                                                tblDebtor.tblContactByDebtor.County & ControlChars.NewLine &
                                                tblDebtor.tblContactByDebtor.PostCode
                End Select

                ' Old sub-lines are cleared and the grid rebound before the ledger refresh, so no
                ' allocations from a previous invoice remain.
                bstblPayslipSubLines.Clear()
                dgAllocationLines.DataBind()

                refreshledger()

                Dim row As UltraGridRow = Nothing
                ' Looks for this invoice among the outstanding ledger rows. Only the first match
                ' is used, thanks to Exit For.
                For Each row In dgOutstandingInvoices.DisplayLayout.Rows
                    Dim dataRow As vw_DebtorsLedger = row.ListObject
                    If dataRow.DocumentNo = txtInvoiceNo.Text Then
                        dgOutstandingInvoices.ActiveRow = row
                        With dataRow
                            txtInvoiceNo.Text = .DocumentNo
                            ' When editing an existing line, the receipt amount the user already
                            ' has is kept. For a new line it defaults to the full outstanding
                            ' amount.
                            If CurDisplayMode <> DisplayMode.EditLine Then
                                txtAmount.Value = .OutStanding
                            End If
                            m_InvoiceId = .TransId
                            txtBalance.Value = 0.0
                            gbxBalance.Visible = False
                            cbxBillingType.Value = .BillingType
                        End With
                        tcDetail.Tabs.Item("Outstanding").Selected = True
                        ' ProcessInvoice runs only for an invoice found among the outstanding
                        ' rows, and after txtAmount is set, because it compares the outstanding
                        ' amount with txtAmount.
                        ProcessInvoice()
                        Exit For
                    End If
                Next
                cbxInvoiceSet.Value = tblInvoice.InvoiceSetId
                ' This branch clears the amount, balance and payslip and re-enables invoice-set
                ' selection, putting the form back to a no-invoice state.
                If m_InvoiceId = Guid.Empty Then
                    ' Invoice Not Found
                    txtInvoiceNo.Text = ""
                    txtAmount.Value = 0.0
                    txtBalance.Value = 0.0
                    gbxBalance.Visible = False
                    m_tblPayslip = Nothing
                    cbxInvoiceSet.SelectedRow = cbxInvoiceSet.Rows(0)
                    cbxInvoiceSet.Enabled = True
                    CoreFunctions.ShowErrorMessage("This Invoice does not have an outstanding balance", "Read Invoice")
                    txtInvoiceNo.Focus()
                Else
                    If m_useDetailAllocation Then lblAllocatedAmount.Visible = True
                    txtChequeNo.Focus()
                    cbxInvoiceSet.Value = tblInvoice.InvoiceSetId
                    ' Once an invoice is accepted, its invoice set is fixed and the combo is
                    ' locked.
                    cbxInvoiceSet.Enabled = False
                End If

            End If

            ' Reached on every path that does not exit early, including the branch above. The
            ' sub-line add and remove tools are turned on in both cases.
            modified = True
            tbMain.Ribbon.ToolbarsManager.Tools("AddSubLine").SharedProps.Enabled = True
            tbMain.Ribbon.ToolbarsManager.Tools("RemoveSubLine").SharedProps.Enabled = True
        End If
    End Sub

    Private Sub ProcessInvoice()
        ' With no invoice number, nothing is allocated and only the allocated-total label is
        ' hidden.
        If txtInvoiceNo.Text <> "" Then

            Dim row As UltraGridRow = Nothing
            Dim dataRow As vw_DebtorsLedger
            Dim OutstandingAmount, TotalAllocated As Decimal
            Dim temptblPayslipAllocation As tblPayslipSubLine = Nothing
            Try
                ' The cell-update handlers are detached while the grid is rebuilt in code, so the
                ' rebinding does not fire them. The Finally block re-attaches them even when an
                ' error occurs.
                RemoveHandler dgAllocationLines.BeforeCellUpdate, AddressOf dgAllocationLines_BeforeCellUpdate
                RemoveHandler dgAllocationLines.AfterCellUpdate, AddressOf dgInvoiceLines_AfterCellUpdate

                For Each row In dgOutstandingInvoices.Rows
                    dataRow = row.ListObject
                    ' CDbl throws for non-numeric invoice text. The Catch below reports
                    ' that, and then nothing is allocated.
                    If CDbl(txtInvoiceNo.Text) = dataRow.DocumentNo Then
                        OutstandingAmount = dataRow.OutStanding

                        ' The balance box shows only when the receipt is smaller than the
                        ' outstanding amount. Both values are rounded to 2 places first, e.g.
                        ' outstanding 120.456 and amount 100 give a balance of 20.46.
                        If OutstandingAmount - txtAmount.Value <= 0 Then
                            gbxBalance.Visible = False
                        Else
                            gbxBalance.Visible = True

                            txtBalance.Text = Math.Round(OutstandingAmount, 2) - Math.Round(txtAmount.Value, 2)
                        End If

                        TotalAllocated = 0.0

                        temptblPayslipAllocation = Nothing

                        m_tempAllocationItem.Clear()
                        ' Editing the same invoice the line was saved against rebuilds sub-lines
                        ' from m_SubLineList and its saved allocations instead of creating new
                        ' ones.
                        If CurDisplayMode = DisplayMode.EditLine AndAlso m_tblPayslipLine.InvoiceNo = CDbl(txtInvoiceNo.Text) Then
                            m_tblPayslipAllocationList.Clear()
                            For Each item In m_SubLineList

                                Dim templine As New tblPayslipSubLine

                                Dim LedgerAllocationID As Guid = Nothing
                                ' The loop does not stop at the first match, so if a key matched
                                ' more than once the last match would win. If none matches,
                                ' LedgerAllocationID stays at its default value.
                                For Each sublinecolallocationid In m_oldDictSublineAlloc.Keys
                                    If sublinecolallocationid = item.TransLineSubLineID Then
                                        m_oldDictSublineAlloc.TryGetValue(sublinecolallocationid, LedgerAllocationID)
                                    End If
                                Next
                                Dim LedgerAllocation As New tblLedgerAllocation
                                For Each allocationItem In m_listAllocationItem
                                    If allocationItem.LedgerAllocationID = LedgerAllocationID Then
                                        LedgerAllocation = allocationItem
                                    End If
                                Next
                                ' The invoice line number is recovered only when the allocation
                                ' credits this sub-line's trans line. It is found by loading the
                                ' debit invoice and matching DebitTransLineID to one of its lines.
                                If LedgerAllocation.CreditTransLineID = item.TransLineID Then
                                    Dim therecord As tblDLInvoice
                                    Using DLInvData As New DLInvoice(Common.ConnectionKey)
                                        therecord = DLInvData.GetDLInvoice(LedgerAllocation.DebitTransID)

                                    End Using
                                    For Each dlinvcurline In therecord.tblDLInvoiceLines
                                        If dlinvcurline.TransLineID = LedgerAllocation.DebitTransLineID Then
                                            templine.InvoiceLineNo = dlinvcurline.TransLineNo
                                        End If
                                    Next
                                End If
                                With item
                                    templine.AssignedValue = .AssignedValue
                                    templine.TransLineSubLineID = .TransLineSubLineID
                                    templine.TransLineID = .TransLineID
                                    templine.LedgerCodeId = .LedgerCodeId
                                End With
                                TotalAllocated += templine.AssignedValue
                                m_tblPayslipAllocationList.Add(templine)
                            Next

                        Else
                            Dim TotalBalance As Decimal = 0.0
                            Dim success As Boolean = True
                            m_tblPayslipAllocationList.Clear()
                            Using AllocationProxy As New LedgerAllocation(Common.ConnectionKey)
                                ' The existing allocations against this invoice are reloaded here.
                                ' CreateAllocations reads them to find how much of each line is
                                ' already settled.
                                m_listAllocationItem = AllocationProxy.GetLedgerAllocationListByInvoice(m_tblInvoice.TransID)
                            End Using
                            For Each additem In m_tblInvoice.tblDLInvoiceLines
                                ' Without detail allocation, or with an empty grid, one sub-line
                                ' is made per invoice line from its own value. Otherwise one
                                ' sub-line is made per grid row that shares the line's number.
                                If Not m_useDetailAllocation OrElse dgAllocationLines.Rows.Count = 0 Then
                                    ' The arguments are passed ByVal in this order: TotalBalance
                                    ' fills LineAllocation, and OutstandingAmount fills
                                    ' TotalBalance. As a result, the caller's TotalBalance and
                                    ' TotalAllocated do not change, and each call starts
                                    ' LineAllocation at zero.
                                    CreateAllocations(additem, temptblPayslipAllocation, TotalBalance, TotalAllocated, OutstandingAmount, Nothing, txtAmount.Value)
                                Else
                                    For Each allocationRow As UltraGridRow In dgAllocationLines.Rows
                                        If allocationRow.Cells("InvoiceLineNo").Value = additem.TransLineNo Then
                                            CreateAllocations(additem, temptblPayslipAllocation, TotalBalance, TotalAllocated, OutstandingAmount, allocationRow, txtAmount.Value)
                                        End If
                                    Next
                                End If
                            Next

                        End If

                        optionSetBalance.Value = "L"
                        Exit For
                    End If
                Next

                ' The list built above, or an empty one if nothing matched, becomes the grid's
                ' data source. The total and ledger-code locks are then recomputed from the
                ' rebound rows.
                bstblPayslipSubLines.DataSource = m_tblPayslipAllocationList
                dgAllocationLines.DataBind()
                setAllocatedAmount()
                setLedgercodeEditMode()
                ' Entries that CreateAllocations added during this call are cleared here, so the
                ' next call's Dictionary.Add starts from an empty dictionary.
                m_DictSublineAlloc.Clear()
                If m_useDetailAllocation Then
                    tcDetail.Tabs("Allocation").Selected = True
                    lblAllocatedAmount.Visible = True
                Else
                    lblAllocatedAmount.Visible = False
                    tcDetail.Tabs("Outstanding").Selected = True
                End If

            Catch ex As Exception
                CoreFunctions.ShowErrorMessage("The receipt could not be allocated due to the following error - " & ex.Message, "Read Invoice")
            Finally
                AddHandler dgAllocationLines.BeforeCellUpdate, AddressOf dgAllocationLines_BeforeCellUpdate
                AddHandler dgAllocationLines.AfterCellUpdate, AddressOf dgInvoiceLines_AfterCellUpdate
            End Try


        Else
            lblAllocatedAmount.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Builds one sub-line and its paired ledger allocation for one invoice line. It does this only
    ''' in NewLine display mode; in any other mode the call does nothing. All parameters are ByVal,
    ''' so updates to LineAllocation, TotalAllocated and tblPayslipAllocation stay inside this
    ''' method.
    ''' </summary>
    Private Sub CreateAllocations(tblDLInvoiceLine As tblDLInvoiceLine, tblPayslipAllocation As tblPayslipSubLine, LineAllocation As Decimal, TotalAllocated As Decimal, TotalBalance As Decimal, gridrow As UltraGridRow, ReceiptLineValue As Decimal?)
        If CurDisplayMode = DisplayMode.NewLine Then
            Dim OutstandingAmount As Decimal = 0.0

            ' The starting amount is the line's goods plus VAT, or the value already typed in the
            ' matching grid row when detail allocation supplies one.
            If gridrow Is Nothing Then
                OutstandingAmount += (CDec(tblDLInvoiceLine.GoodsValue) + CDec(tblDLInvoiceLine.VATValue))
            Else
                OutstandingAmount += gridrow.Cells("AssignedValue").Value
            End If

            tblPayslipAllocation = New tblPayslipSubLine
            ' Adds up existing allocations touching this line on either side. Ledger allocations
            ' carry negative amounts (see below), so earlier receipts reduce the sum: goods 100 +
            ' VAT 20 with a prior -50 gives 70.
            For Each itm In m_listAllocationItem
                If itm.DebitTransLineID = tblDLInvoiceLine.TransLineID OrElse itm.CreditTransLineID = tblDLInvoiceLine.TransLineID Then
                    LineAllocation += itm.Amount
                End If
            Next
            Dim newoutstanding As Decimal = 0
            ' No amount is assigned when the invoice's outstanding total or the receipt amount is
            ' zero. Otherwise the line's remaining value is rounded to 2 places.
            If TotalBalance <> 0 And txtAmount.Value <> 0 Then
                newoutstanding = Math.Round(OutstandingAmount + LineAllocation, 2)
            End If
            ' At this point newoutstanding is either 0 or the rounded sum. These branches reassign
            ' that rounded sum when it is above the unrounded sum (positive lines) or below it
            ' (negative lines).
            If OutstandingAmount > 0 And newoutstanding > OutstandingAmount + LineAllocation Then
                newoutstanding = Math.Round(OutstandingAmount + LineAllocation, 2)
            ElseIf OutstandingAmount < 0 And newoutstanding < OutstandingAmount + LineAllocation Then
                newoutstanding = Math.Round(OutstandingAmount + LineAllocation, 2)
            End If
            ' When a part-payment covers only some of the invoice, each line gets a share in
            ' proportion to the payment. For example, a receipt of 100 against 200 outstanding
            ' scales a 70 line to 35. The result is not rounded again.
            If Not m_useDetailAllocation AndAlso txtAmount.Value < TotalBalance Then
                Dim adjust As Double = (txtAmount.Value / TotalBalance)
                newoutstanding = newoutstanding * adjust
            End If
            With tblPayslipAllocation
                .LedgerCodeId = tblDLInvoiceLine.LedgerCodeID
                .AssignedValue = newoutstanding
                .InvoiceLineNo = tblDLInvoiceLine.TransLineNo
                ' The sub-line hangs off the current receipt line, so m_tblPayslipLine must
                ' already exist, as set up by NewLine.
                .TransLineID = m_tblPayslipLine.TransLineId
            End With
            TotalAllocated += newoutstanding
            Dim tempLedgerAlloc As New tblLedgerAllocation
            With tempLedgerAlloc
                .DebitTransID = m_tblInvoice.TransID
                .DebitTransLineID = tblDLInvoiceLine.TransLineID
                .CreditTransID = m_tblPayslip.TransID
                .CreditTransLineID = m_tblPayslipLine.TransLineId
                ' The allocation debits the invoice line and credits the receipt line with the
                ' negated amount, e.g. 35 becomes -35. This matches the sign that the summing loop
                ' above subtracts on later receipts.
                .Amount = -(newoutstanding)
            End With
            ' Dictionary.Add throws if this sub-line ID is already a key. Any such failure ends up
            ' in ProcessInvoice's Catch, which reports it.
            m_DictSublineAlloc.Add(tblPayslipAllocation.TransLineSubLineID, tempLedgerAlloc.LedgerAllocationID)
            ' The sub-line goes into the list that ProcessInvoice binds to the grid. The ledger
            ' allocation goes into m_tempAllocationItem, which ProcessInvoice cleared before the
            ' loop.
            m_tblPayslipAllocationList.Add(tblPayslipAllocation)
            m_tempAllocationItem.Add(tempLedgerAlloc)
        End If
    End Sub

End Class
