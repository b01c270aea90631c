' Decides whether each toolbar command is enabled for a debtor ledger list. It looks at the screen
' and tab the list is on, and at the type and state of the selected transaction. ShowToolBarTool
' maps each tool key to a Boolean?. A key it does not match, or a branch that ends without a
' Return, yields Nothing. On the invoices tab or finance view, most row checks read
' CurrentRelatedTransaction; on the ledger tab they read CurrentListViewModel itself. Schedule
' commands go from a selected invoice into its expanded payment schedule and, for one command,
' into that schedule's current line.
#Region "Imports Statements"

Imports Tortenix.Xperios.Core.DataEnums
Imports Tortenix.Xperios.Models.XperiosEnums

#End Region


Partial Public Class ContactLedgerViewModelCollection

    Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)


    ''' <summary>
    ''' Handled keys return True or False, but several branches leave the Select without a Return,
    ''' and then the Nullable result is Nothing. PostInvoice is tested before the view check, so it
    ''' is answered on any screen; every other key needs the finance view or the payment schedule
    ''' view.
    ''' </summary>
    Public Overrides Function ShowToolBarTool(ToolBarItemKey As String) As Boolean?

        ' The GetType Is comparison is an exact type match, so a root of a type derived from
        ' ContactViewModel fails it. The TryCast calls run only after that match has passed,
        ' because AndAlso short-circuits.
        If ToolBarItemKey = "PostInvoice" Then
            'Same conditions as AddLineItem
            Return Me.RootViewModel.GetType Is GetType(ContactViewModel) AndAlso
            TryCast(Me.RootViewModel, ContactViewModel).CurrentTabContactCategory = ContactCategoryEnum.Debtor AndAlso
            TryCast(Me.RootViewModel, ContactViewModel).DebtorViewModel.SelectedTabIndex = 2

        End If

        ' Outside both views, no key below is matched and the function reaches its end, returning
        ' Nothing.
        If IsParentOnFinanceView OrElse IsOnPaymentScheduleView Then


            Select Case ToolBarItemKey

                Case "ToggleInvoiceStatus"

                    ' Any selected invoice row qualifies here, including one just added and not
                    ' yet saved.
                    Return CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice

                Case "EmailInvoiceLink"
                    ' Unlike ToggleInvoiceStatus, a newly added invoice is excluded, so the link
                    ' needs a saved row.
                    Return CurrentListViewModel IsNot Nothing AndAlso
                CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice AndAlso Not CurrentListViewModel.IsAdded

                ' Same rule as EmailInvoiceLink.
                Case "ViewInvoice"
                    Return CurrentListViewModel IsNot Nothing AndAlso
               CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice AndAlso Not CurrentListViewModel.IsAdded

                Case "EmailCreditLink"
                    ' On the invoices side the related transaction counts as created when it has
                    ' no item model, or its item model is not in the Added state. If neither tab
                    ' applies, False is returned explicitly. A failed test inside a tab branch
                    ' leaves the Select and ends in Nothing.
                    If OnInvoicesTab() OrElse IsParentOnFinanceView Then
                        'Only Allow on Created credit notes
                        If CurrentListViewModel IsNot Nothing AndAlso CurrentRelatedTransaction IsNot Nothing AndAlso
                        (CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit OrElse CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit) AndAlso
                        (CurrentRelatedTransaction.ItemModelBase Is Nothing OrElse CurrentRelatedTransaction.ItemModelBase.ObjectState <> ObjectStateEnum.Added) Then
                            ' Reached only when a row is selected and the related credit passes
                            ' the created test.
                            Return True
                        End If

                    ElseIf OnLedgerTab() Then
                        'Ledger Screen
                        If CurrentListViewModel IsNot Nothing AndAlso (CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit OrElse CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit) AndAlso Not CurrentListViewModel.IsAdded Then
                            ' On the ledger, the selected row must itself be a credit that was not
                            ' just added.
                            Return True
                        End If
                    Else
                        ' Neither the invoices tab, the finance view nor the ledger tab applies.
                        Return False
                    End If
                Case "ViewCredit"
                    ' Same tests as EmailCreditLink, except that a missing row, or no matching
                    ' tab, ends in Nothing instead of False.
                    If CurrentListViewModel IsNot Nothing Then
                        If OnInvoicesTab() OrElse IsParentOnFinanceView Then
                            'Only Allow on Created credit notes
                            If CurrentRelatedTransaction IsNot Nothing AndAlso
                        (CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit OrElse CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit) AndAlso
                        (CurrentRelatedTransaction.ItemModelBase Is Nothing OrElse CurrentRelatedTransaction.ItemModelBase.ObjectState <> ObjectStateEnum.Added) Then
                                Return True
                            End If
                        ElseIf OnLedgerTab() Then
                            'Ledger Screen
                            If (CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit OrElse CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit) AndAlso
                Not CurrentListViewModel.IsAdded Then
                                Return True
                            End If
                        End If
                    End If

                Case "ExportStatement"
                    ' Needs the ledger tab only; no row has to be selected.
                    Return OnLedgerTab()

                Case "PostAdjustmentCredit", "PostAdjustmentDebit"

                    If CurrentListViewModel IsNot Nothing Then
                        ' Adjustments target invoice lines. On the invoices side the related
                        ' transaction must be a line, while the "not added" test is made on the
                        ' selected row, not on the line. On the ledger the selected row itself
                        ' must be a line.
                        If OnInvoicesTab() OrElse IsParentOnFinanceView Then
                            'Only Allow on Created credit
                            Return CurrentRelatedTransaction IsNot Nothing AndAlso
                        CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoiceLine AndAlso Not CurrentListViewModel.IsAdded
                        ElseIf OnLedgerTab() Then
                            'Ledger Screen
                            If (CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoiceLine) AndAlso
                Not CurrentListViewModel.IsAdded Then
                                Return True
                            End If
                        End If
                    End If

                Case "PostWriteOff"


                    ' Used only for invoice rows; every other case falls through to False below.
                    Dim outstanding As Decimal

                    If CurrentListViewModel IsNot Nothing AndAlso
                        CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice Then
                        ' The TransType test above must pass first, because this DirectCast fails
                        ' unless the row really is a DLInvoiceViewModel.
                        outstanding = DirectCast(Me.CurrentListViewModel, DLInvoiceViewModel).Outstanding
                        ' Both signs are allowed. For example, with a WriteOffLimit of 200, an
                        ' outstanding of -150 gives Abs 150, which is within the limit, so True.
                        ' An outstanding of 250 gives False. Zero is always False, since there is
                        ' nothing to write off.
                        Return outstanding <> 0 AndAlso
                            Math.Abs(outstanding) <= CurrentConfiguration.WriteOffLimit
                    End If
                    Return False

                ' No tab test: any selected invoice row enables receipts on either view.
                Case "PostReceipt"
                    'Allow when invoices loaded Or on Ledger
                    Return CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice


                Case "PostRefund"
                    If CurrentListViewModel IsNot Nothing Then
                        If OnInvoicesTab() OrElse IsParentOnFinanceView Then
                            ' Only a receipt with a positive TransValue qualifies. For example,
                            ' 250 gives True, while 0 or -250 gives False.
                            Return CurrentRelatedTransaction IsNot Nothing AndAlso
                                CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerReceipt AndAlso
                                CurrentRelatedTransaction.TransValue > 0
                        ElseIf OnLedgerTab() Then
                            ' The ledger applies the same receipt and positive-value test to the
                            ' selected row itself.
                            Return CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerReceipt AndAlso
                                CurrentListViewModel.TransValue > 0
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If

                ' Same rules as PostRefund, including the explicit False for no row or no matching
                ' tab.
                Case "PostReturnedReceipt"
                    If CurrentListViewModel IsNot Nothing Then
                        If OnInvoicesTab() OrElse IsParentOnFinanceView Then
                            Return CurrentRelatedTransaction IsNot Nothing AndAlso
                                CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerReceipt AndAlso
                                CurrentRelatedTransaction.TransValue > 0
                        ElseIf OnLedgerTab() Then
                            Return CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerReceipt AndAlso
                                CurrentListViewModel.TransValue > 0
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If

                Case "Recalculate"
                    If CurrentListViewModel IsNot Nothing Then
                        If OnInvoicesTab() OrElse IsParentOnFinanceView Then
                            ' Needs a related invoice line whose SourceType is above zero. The
                            ' CType runs only after the TransType test passes, through AndAlso.
                            Return (CurrentRelatedTransaction IsNot Nothing) AndAlso
                            CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoiceLine AndAlso
                            CType(CurrentRelatedTransaction, DLInvoiceLineViewModel).SourceType > 0

                        ElseIf OnLedgerTab() Then
                            ' On the ledger the selected row must be an invoice, and the test then
                            ' moves to its related line. Any other row falls out of the Select and
                            ' returns Nothing.
                            If CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice Then
                                Return (CurrentRelatedTransaction IsNot Nothing) AndAlso
                                CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoiceLine AndAlso
                                CType(CurrentRelatedTransaction, DLInvoiceLineViewModel).SourceType > 0
                            End If
                        End If
                    End If

                Case "ShowCalculation"
                    If CurrentListViewModel IsNot Nothing Then
                        If OnInvoicesTab() OrElse IsParentOnFinanceView Then
                            ' Same shape as Recalculate, but it needs a description on the line
                            ' instead of a SourceType. In VB a Nothing string compares equal to
                            ' "", so a missing description also disables the tool.
                            Return (CurrentRelatedTransaction IsNot Nothing) AndAlso
                            CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoiceLine AndAlso
                            CType(CurrentRelatedTransaction, DLInvoiceLineViewModel).CalculationDsc <> ""

                        ElseIf OnLedgerTab() Then
                            ' As with Recalculate, a selected ledger row that is not an invoice
                            ' ends in Nothing.
                            If CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice Then
                                Return (CurrentRelatedTransaction IsNot Nothing) AndAlso
                                CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoiceLine AndAlso
                                CType(CurrentRelatedTransaction, DLInvoiceLineViewModel).CalculationDsc <> ""
                            End If
                        End If

                    End If
                Case "ToggleTransactionStatus"
                    If CurrentListViewModel IsNot Nothing Then
                        If OnInvoicesTab() OrElse IsParentOnFinanceView Then
                            ' Only credits and refunds whose Status is "P" or "R" can be toggled.
                            ' For example, a refund with Status "X" gives False.
                            Return CurrentRelatedTransaction IsNot Nothing AndAlso
                                (CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit OrElse CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerRefund) AndAlso
                                (CurrentRelatedTransaction.Status = "P" OrElse CurrentRelatedTransaction.Status = "R")

                        ElseIf OnLedgerTab Then
                            ' Ledger counterpart of the test above, on the selected row.
                            Return CurrentListViewModel IsNot Nothing AndAlso
                                (CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit OrElse CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerRefund) AndAlso
                                (CurrentListViewModel.Status = "P" OrElse CurrentListViewModel.Status = "R")
                        Else
                            Return False
                        End If
                    Else
                        Return False
                    End If

                Case "DeleteTransaction"
                    If CurrentListViewModel IsNot Nothing Then
                        ' The configuration switch is checked first, so when deletion is off no
                        ' tab or type test is made.
                        If Not CurrentConfiguration.AllowTransactionDeletion Then
                            Return False

                        ElseIf OnInvoicesTab OrElse IsParentOnFinanceView Then
                            ' On the invoices side, the related transaction is deletable if its
                            ' item model is newly added, if it is a credit, debit, receipt or
                            ' journal, or if it is a refund with Status "P".
                            Return CurrentRelatedTransaction IsNot Nothing AndAlso
                                ((CurrentRelatedTransaction.ItemModelBase IsNot Nothing AndAlso CurrentRelatedTransaction.ItemModelBase.IsAdded) OrElse
                                CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit OrElse CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerDebit OrElse CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerReceipt OrElse CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerJournal OrElse
                                (CurrentRelatedTransaction.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerRefund AndAlso (CurrentRelatedTransaction.Status = "P" OrElse CurrentRelatedTransaction.Status = "P")))

                        ElseIf OnLedgerTab Then
                            ' The ledger branch repeats the list without journal entries, so a
                            ' journal is deletable only through the invoices side or when newly
                            ' added.
                            Return (CurrentListViewModel.ItemModelBase IsNot Nothing AndAlso CurrentListViewModel.ItemModelBase.IsAdded) OrElse
                                (CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerCredit OrElse CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerDebit OrElse CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerReceipt) OrElse
                                (CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerRefund AndAlso (CurrentListViewModel.Status = "P" OrElse CurrentListViewModel.Status = "P"))

                        End If

                    End If

                Case "ReAllocate"
                    If CurrentListViewModel IsNot Nothing Then
                        If OnInvoicesTab() OrElse IsParentOnFinanceView Then
                            If CurrentRelatedTransaction IsNot Nothing Then
                                ' TransType 115 gives Nothing and 120 also needs
                                ' AllowCreditReallocation. All types need InvoiceTransID to differ
                                ' from its type's default, that is, the transaction must already
                                ' be linked to an invoice.
                                Select Case CurrentRelatedTransaction.TransType
                                    Case 115
                                        Return Nothing
                                    Case 120
                                        Return CurrentRelatedTransaction.InvoiceTransID <> Nothing AndAlso CurrentConfiguration.AllowCreditReallocation
                                    Case Else
                                        Return CurrentRelatedTransaction.InvoiceTransID <> Nothing

                                End Select
                            End If

                        ElseIf OnLedgerTab Then
                            ' On the ledger every non-invoice row qualifies; an invoice row ends
                            ' in Nothing.
                            If CurrentListViewModel.TransType <> XperiosEnums.TransTypeEnum.DebtorLedgerInvoice Then
                                Return True
                            End If
                        End If

                    End If


                Case "ResetLedger"
                    ' Like ExportStatement, this needs only the ledger tab.
                    Return OnLedgerTab()

                Case "ResetItem"
                    ' True for an invoice whose Outstanding differs from its TransValue, for
                    ' example a TransValue of 500 with 300 outstanding. It is also true for any
                    ' row already linked through InvoiceTransID. An untouched invoice with 500 of
                    ' 500 outstanding and no link gives False.
                    Return OnLedgerTab() AndAlso CurrentListViewModel IsNot Nothing AndAlso
                        ((CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice AndAlso
                        DirectCast(CurrentListViewModel, DLInvoiceViewModel).Outstanding <> CurrentListViewModel.TransValue) OrElse
                        CurrentListViewModel.InvoiceTransID <> Nothing)

                Case "AllocateItem"
                    ' Complements ResetItem for non-invoice rows: only an unlinked non-invoice row
                    ' can be allocated.
                    Return OnLedgerTab() AndAlso CurrentListViewModel IsNot Nothing AndAlso
                (CurrentListViewModel.TransType <> XperiosEnums.TransTypeEnum.DebtorLedgerInvoice AndAlso
                    CurrentListViewModel.InvoiceTransID = Nothing)

                Case "BestAllocate"
                    ' Any non-zero UnallocatedAmount, negative included, enables it on the ledger.
                    Return OnLedgerTab() AndAlso UnallocatedAmount <> 0


                Case "HoldSchedule"
                    ' First the schedule view's own current item is tried, using ?. so a missing
                    ' collection counts as no selection. Otherwise the schedule expanded under a
                    ' selected invoice is checked. Either path needs Status "A".
                    If IsOnPaymentScheduleView AndAlso Me.PaymentScheduleViewModelCollection?.CurrentListViewModel IsNot Nothing AndAlso Me.PaymentScheduleViewModelCollection.CurrentListViewModel.Status = "A" Then
                        Return True
                    ElseIf CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice AndAlso
                        CType(CurrentListViewModel, DLInvoiceViewModel).PaymentScheduleIsExpanded AndAlso CType(CurrentListViewModel, DLInvoiceViewModel).PaymentScheduleViewModel IsNot Nothing AndAlso
                        CType(CurrentListViewModel, DLInvoiceViewModel).PaymentScheduleViewModel.Status = "A" Then
                        ' Expanded-schedule path: the selected invoice's schedule is shown and has
                        ' Status "A".
                        Return True
                    Else
                        ' Neither path found a schedule with Status "A".
                        Return False
                    End If

                Case "ReleaseSchedule"
                    ' On the schedule view any status other than "A" allows release. Under an
                    ' invoice, only "H", "E" or "C" does.
                    If IsOnPaymentScheduleView AndAlso Me.PaymentScheduleViewModelCollection?.CurrentListViewModel IsNot Nothing AndAlso Me.PaymentScheduleViewModelCollection.CurrentListViewModel.Status <> "A" Then
                        Return True
                    ElseIf CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice AndAlso
                    CType(CurrentListViewModel, DLInvoiceViewModel).PaymentScheduleIsExpanded AndAlso CType(CurrentListViewModel, DLInvoiceViewModel).PaymentScheduleViewModel IsNot Nothing AndAlso
                     (CType(CurrentListViewModel, DLInvoiceViewModel).PaymentScheduleViewModel.Status = "H" OrElse CType(CurrentListViewModel, DLInvoiceViewModel).PaymentScheduleViewModel.Status = "E" OrElse CType(CurrentListViewModel, DLInvoiceViewModel).PaymentScheduleViewModel.Status = "C") Then
                        ' Expanded-schedule path with Status "H", "E" or "C".
                        Return True
                    Else
                        ' Neither path found a releasable schedule.
                        Return False
                    End If

                Case "ResetSchedule"

                    ' This goes one level deeper than the other schedule keys: it checks the
                    ' current line of the expanded schedule. Each link in the chain is tested for
                    ' Nothing first.
                    If CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice Then
                        'Check if current line is a F and attempt = 4
                        Dim invoiceViewModel As DLInvoiceViewModel = DirectCast(CurrentListViewModel, DLInvoiceViewModel)

                        ' The current line must have Status "F" and at least four attempts. For
                        ' example, Attempts 3 gives False, while 4 or 5 gives True.
                        If invoiceViewModel.PaymentScheduleIsExpanded AndAlso invoiceViewModel.PaymentScheduleViewModel IsNot Nothing AndAlso
                            invoiceViewModel.PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection IsNot Nothing AndAlso
                            invoiceViewModel.PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso
                            invoiceViewModel.PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.CurrentListViewModel.Status = "F" AndAlso
                            invoiceViewModel.PaymentScheduleViewModel.PaymentScheduleLineViewModelCollection.CurrentListViewModel.Attempts >= 4 Then
                            ' Reached when the current schedule line has Status "F" and four or
                            ' more attempts.
                            Return True
                        Else
                            ' The schedule is collapsed, a link in the chain is missing, or the
                            ' current line fails the status or attempts test.
                            Return False
                        End If

                    Else
                        ' No selected row, or the row is not an invoice.
                        Return False
                    End If


                ' These five keys share one rule.
                Case "AdvanceSchedule", "RetreatSchedule", "EvenSchedule", "ReduceSchedule", "ExtendSchedule"
                    If CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice Then
                        Dim invoiceViewModel As DLInvoiceViewModel = DirectCast(CurrentListViewModel, DLInvoiceViewModel)
                        ' String.Contains tests the status against "AH" as a substring. Status "A"
                        ' or "H" passes; "E" or "C" fails.
                        Return invoiceViewModel.PaymentScheduleIsExpanded AndAlso
                            invoiceViewModel.PaymentScheduleViewModel IsNot Nothing AndAlso
                       "AH".Contains(invoiceViewModel.PaymentScheduleViewModel.Status)
                    Else
                        Return False
                    End If

                Case "MonthlySchedule"
                    If CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice Then
                        Dim invoiceViewModel As DLInvoiceViewModel = DirectCast(CurrentListViewModel, DLInvoiceViewModel)

                        ' The schedule must be expanded and its collection present; otherwise the
                        ' answer is False.
                        If invoiceViewModel.PaymentScheduleIsExpanded AndAlso invoiceViewModel.PaymentScheduleViewModelCollection IsNot Nothing Then
                            ' With no schedule yet, a monthly schedule can be created.
                            If invoiceViewModel.PaymentScheduleViewModel IsNot Nothing Then

                                ' An existing schedule must be "A" or "H" and use
                                ' InstallmentOption "T", so this offers a switch away from that
                                ' option.
                                Return "AH".Contains(invoiceViewModel.PaymentScheduleViewModel.Status) AndAlso
                        invoiceViewModel.PaymentScheduleViewModel.InstallmentOption = "T"
                            Else
                                ' No schedule view model exists yet, so a monthly schedule is
                                ' allowed.
                                Return True
                            End If


                        Else
                            ' The schedule is not expanded, or its collection is missing.
                            Return False
                        End If

                    Else
                        ' No selected row, or the row is not an invoice.
                        Return False
                    End If

                Case "TermlySchedule"
                    If CurrentListViewModel IsNot Nothing AndAlso CurrentListViewModel.TransType = XperiosEnums.TransTypeEnum.DebtorLedgerInvoice Then
                        Dim invoiceViewModel As DLInvoiceViewModel = DirectCast(CurrentListViewModel, DLInvoiceViewModel)
                        ' Mirrors MonthlySchedule, with the installment options swapped.
                        If invoiceViewModel.PaymentScheduleIsExpanded AndAlso invoiceViewModel.PaymentScheduleViewModelCollection IsNot Nothing Then
                            'ONLY ALLOW A TERMLY SCHEDULE IF THERE IS NO VIEWMODEL CREATED FOR IT (whose createdate is resetoption date)
                            If invoiceViewModel.PaymentScheduleViewModel IsNot Nothing Then


                                ' An existing schedule must be "A" or "H" with InstallmentOption
                                ' "M".
                                If "AH".Contains(invoiceViewModel.PaymentScheduleViewModel.Status) AndAlso
                        invoiceViewModel.PaymentScheduleViewModel.InstallmentOption = "M" Then
                                    ' The existing schedule is "A" or "H" and uses
                                    ' InstallmentOption "M".
                                    Return True
                                End If

                            Else
                                ' With no schedule, any invoice whose InvoiceType is not 2
                                ' qualifies.
                                Return invoiceViewModel.InvoiceType <> 2

                            End If

                        End If
                        ' Reached when the schedule is collapsed, the collection is missing, or an
                        ' existing schedule fails the status and option test.
                        Return False
                    Else
                        ' No selected row, or the row is not an invoice.
                        Return False
                    End If


            End Select
        End If

    End Function

End Class
