' Supplies the finance commands for a record card's tool bar, decides per command key whether each
' one is shown, and loads a pupil activity's related data before a financial transaction.
' DefineMenuToolBar builds the items, and each item's visibility delegate calls back through the
' card into ShowToolBarTool. ShowToolBarTool inspects an explicitly passed ledger row, the
' selected ledger row of the current invoice, or the current invoice's card schedule.
' PrepareForFinancialTransaction awaits a fixed chain of server loads on the activity and stops at
' the first failure, reporting it and returning that reply.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Zendevio.DataProxy
Imports Zendevio.ViewModels

Partial Public Class FinanceManager

    ''' <summary>
    ''' The finance commands that ProcessCommand carries out, as tool bar items for the record card
    ''' that holds this manager. Each item's visibility asks the card's own ShowToolBarTool, which
    ''' passes finance keys on to this manager's ShowToolBarTool.
    ''' </summary>
    Public Function DefineMenuToolBar(ShowToolBarTool As Func(Of String, Boolean?)) As ObservableCollection(Of ToolBarItem)
        ' One icon helper serves every item; icon paths are looked up by the command key, so a key
        ' and its icon name must match.
        Dim Icons As New TortenixIcons
        ' The separator goes first so the finance buttons are set apart from whatever the card
        ' already shows; its key matches no Case in ShowToolBarTool.
        Dim Items As New ObservableCollection(Of ToolBarItem) From {
            New ToolBarItem With {.ToolBarItemKey = "SepFinance", .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator}}
        ' Each tuple pairs the key that ShowToolBarTool and ProcessCommand switch on with the
        ' English text passed to the language lookup for the tooltip.
        For Each FinanceCommand As (Key As String, Text As String) In {("PostReceipt", "Post Receipt"), ("PostRefund", "Post Refund"), ("PostCredit", "Post Credit"),
                             ("PostWriteOff", "Post Write Off"), ("PostReturnedReceipt", "Post Returned Receipt"),
                             ("CancelAdjustment", "Cancel Adjustment"), ("ToggleInvoiceStatus", "Change Invoice Status"),
                             ("HoldSchedule", "Hold Payment Schedule"), ("ReleaseSchedule", "Release Payment Schedule")}
            ' Copying the key into a local declared inside the loop gives each visibility lambda
            ' its own key, so every button asks about its own command and not the last one in the
            ' list.
            Dim Key As String = FinanceCommand.Key
            ' Visibility is a delegate rather than a fixed value, so it is re-evaluated whenever
            ' the tool bar asks and follows the currently selected row.
            Items.Add(New ToolBarItem With {.ToolBarItemKey = Key,
                                            .ToolBarToolTip = Language.GetLanguageString(Key, FinanceCommand.Text),
                                            .ButtonPath = Icons.GetIconPath(Key),
                                            .ToolBarItemVisibleAction = Function() ShowToolBarTool(Key)})
        Next
        ' Ten items are returned: the separator followed by the nine commands, in the order listed
        ' above.
        Return Items
    End Function

    ''' <summary>
    ''' Answers whether the command named by ToolBarItemKey applies. When a ledger row is passed,
    ''' most cases test that row. Otherwise the row is reached by walking the invoice collection to
    ''' its current invoice, then to that invoice's ledger collection and its current row. Any
    ''' Nothing along that path leaves the answer False. ToggleInvoiceStatus, HoldSchedule and
    ''' ReleaseSchedule never look at the passed row.
    ''' </summary>
    Public Function ShowToolBarTool(ByVal ToolBarItemKey As String, ByVal DLInvoiceViewModelCollection As DLInvoiceViewModelCollection, Optional Debtor_SelectLedgerViewModel As Debtor_SelectLedgerViewModel = Nothing) As Boolean?


        ' False is the default, so unknown keys such as the separator key, and any path that hits
        ' Nothing, hide the item.
        Dim RetVal As Boolean? = False
        Select Case ToolBarItemKey
            Case "PostCredit"
                If Debtor_SelectLedgerViewModel Is Nothing Then
                    If Not DLInvoiceViewModelCollection Is Nothing Then
                        If Not DLInvoiceViewModelCollection.CurrentListViewModel Is Nothing Then
                            With DLInvoiceViewModelCollection.CurrentListViewModel
                                If Not .Debtor_SelectLedgerViewModelCollection Is Nothing Then
                                    If Not .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel Is Nothing Then
                                        ' A credit needs only an invoice row; no amount is
                                        ' checked.
                                        If .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel.TransType = TransTypeEnum.DebtorLedgerInvoice Then 'If Not adjustment
                                            RetVal = True
                                        End If
                                    End If
                                End If
                            End With
                        End If
                    End If
                ElseIf Not Debtor_SelectLedgerViewModel Is Nothing Then
                    ' The explicit row is tested with the enum here, while the other explicit-row
                    ' branches compare against numeric literals.
                    If Debtor_SelectLedgerViewModel.TransType = TransTypeEnum.DebtorLedgerInvoice Then 'If Not adjustment
                        RetVal = True
                    End If
                End If

            Case "PostWriteOff"
                If Debtor_SelectLedgerViewModel Is Nothing Then
                    If Not DLInvoiceViewModelCollection Is Nothing Then
                        If Not DLInvoiceViewModelCollection.CurrentListViewModel Is Nothing Then
                            With DLInvoiceViewModelCollection.CurrentListViewModel
                                If Not .Debtor_SelectLedgerViewModelCollection Is Nothing Then
                                    If Not .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel Is Nothing Then
                                        ' Write-off first requires an invoice row, then an amount
                                        ' test on what remains unpaid.
                                        If .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel.TransType = TransTypeEnum.DebtorLedgerInvoice Then 'If Not adjustment
                                            Dim TransValue As Decimal? = .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel.TransValue
                                            Dim PaidValue As Decimal = CDec(.Debtor_SelectLedgerViewModelCollection.CurrentListViewModel.PaidValue)
                                            ' Worked example: TransValue 100 and PaidValue 40 give
                                            ' an outstanding 60. If TransValue is Nothing, the
                                            ' result is Nothing too.
                                            Dim OutstandingValue As Decimal? = TransValue - PaidValue
                                            Dim IsOutstanding As Boolean? = OutstandingValue > 0
                                            ' The test is strictly less than the configured
                                            ' WriteOffLimit, read fresh on each call. With a limit
                                            ' of 50, an outstanding 60 hides the button, and an
                                            ' outstanding 30 shows it. An outstanding amount
                                            ' exactly equal to the limit also hides it.
                                            Dim LowWriteOffLimit As Boolean? = OutstandingValue < EnsembleViewModel.CurrentConfiguration.WriteOffLimit
                                            Dim WithinLimit As Boolean? = IsOutstanding AndAlso LowWriteOffLimit
                                            ' In an If, a Boolean? holding Nothing counts as
                                            ' False, so a missing TransValue hides the command.
                                            If WithinLimit Then
                                                RetVal = True
                                            End If
                                        End If
                                    End If
                                End If
                            End With
                        End If
                    End If
                ElseIf Not Debtor_SelectLedgerViewModel Is Nothing Then
                    Select Case Debtor_SelectLedgerViewModel.TransType
                        ' For a passed row, the type is compared with the literal 110, and the
                        ' same outstanding-and-limit test follows.
                        Case 110
                            Dim TransValue As Decimal? = Debtor_SelectLedgerViewModel.TransValue
                            Dim PaidValue As Decimal = CDec(Debtor_SelectLedgerViewModel.PaidValue)
                            Dim OutstandingValue As Decimal? = TransValue - PaidValue
                            Dim IsOutstanding As Boolean? = OutstandingValue > 0
                            Dim LowWriteOffLimit As Boolean? = OutstandingValue < EnsembleViewModel.CurrentConfiguration.WriteOffLimit
                            Dim WithinLimit As Boolean? = IsOutstanding AndAlso LowWriteOffLimit
                            If WithinLimit Then
                                RetVal = True
                            End If
                    End Select
                End If

            Case "PostReceipt"
                If Debtor_SelectLedgerViewModel Is Nothing Then
                    If Not DLInvoiceViewModelCollection Is Nothing Then
                        If Not DLInvoiceViewModelCollection.CurrentListViewModel Is Nothing Then
                            With DLInvoiceViewModelCollection.CurrentListViewModel
                                If Not .Debtor_SelectLedgerViewModelCollection Is Nothing Then
                                    If Not .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel Is Nothing Then
                                        If .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel.TransType = TransTypeEnum.DebtorLedgerInvoice Then 'If Not adjustment
                                            RetVal = True
                                        End If
                                    End If
                                End If
                            End With
                        End If
                    End If
                Else
                    ' A receipt is offered for any qualifying invoice row, whether or not anything
                    ' remains outstanding; a passed row must have TransType 110.
                    Select Case Debtor_SelectLedgerViewModel.TransType
                        Case 110
                            RetVal = True
                    End Select
                End If
                ' Exit Select only leaves the Select early; the result is the same as reaching its
                ' end.
                Exit Select

            Case "PostRefund"
                If Debtor_SelectLedgerViewModel Is Nothing Then
                    If Not DLInvoiceViewModelCollection Is Nothing Then
                        If Not DLInvoiceViewModelCollection.CurrentListViewModel Is Nothing Then
                            With DLInvoiceViewModelCollection.CurrentListViewModel
                                If Not .Debtor_SelectLedgerViewModelCollection Is Nothing Then
                                    If Not .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel Is Nothing Then
                                        ' Refunds apply only to receipt rows, and only when the
                                        ' receipt value is negative.
                                        If .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel.TransType = TransTypeEnum.DebtorLedgerReceipt Then 'If Not Refund
                                            Dim TransValue As Decimal? = .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel.TransValue
                                            ' Worked example: a TransValue of -25 shows the
                                            ' command, while 25, 0 or Nothing hide it.
                                            Dim IsRefund As Boolean? = TransValue < 0
                                            If IsRefund Then
                                                RetVal = True
                                            End If
                                        End If
                                    End If
                                End If
                            End With
                        End If
                    End If
                Else
                    Select Case Debtor_SelectLedgerViewModel.TransType
                        ' For a passed row, the receipt type is matched by the literal 520.
                        Case 520
                            Dim TransValue As Decimal? = Debtor_SelectLedgerViewModel.TransValue
                            Dim IsRefund As Boolean? = TransValue < 0
                            If IsRefund Then
                                RetVal = True
                            End If
                    End Select
                End If
                Exit Select

            ' Uses exactly the same test as PostRefund, so for a given row these two buttons
            ' always appear or disappear together.
            Case "PostReturnedReceipt"
                If Debtor_SelectLedgerViewModel Is Nothing Then
                    If Not DLInvoiceViewModelCollection Is Nothing Then
                        If Not DLInvoiceViewModelCollection.CurrentListViewModel Is Nothing Then
                            With DLInvoiceViewModelCollection.CurrentListViewModel
                                If Not .Debtor_SelectLedgerViewModelCollection Is Nothing Then
                                    If Not .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel Is Nothing Then
                                        If .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel.TransType = TransTypeEnum.DebtorLedgerReceipt Then 'If Not Refund
                                            Dim TransValue As Decimal? = .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel.TransValue
                                            Dim IsRefund As Boolean? = TransValue < 0
                                            If IsRefund Then
                                                RetVal = True
                                            End If
                                        End If
                                    End If
                                End If
                            End With
                        End If
                    End If
                Else
                    Select Case Debtor_SelectLedgerViewModel.TransType
                        Case 520
                            Dim TransValue As Decimal? = Debtor_SelectLedgerViewModel.TransValue
                            Dim IsRefund As Boolean? = TransValue < 0
                            If IsRefund Then
                                RetVal = True
                            End If
                    End Select
                End If
                Exit Select

            ' Only the current invoice's selected ledger row is considered; a passed row has no
            ' effect on this key.
            Case "ToggleInvoiceStatus"
                'Source for togglebutton
                If Not DLInvoiceViewModelCollection Is Nothing Then
                    If Not DLInvoiceViewModelCollection.CurrentListViewModel Is Nothing Then
                        With DLInvoiceViewModelCollection.CurrentListViewModel
                            If Not .Debtor_SelectLedgerViewModelCollection Is Nothing Then
                                If Not .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel Is Nothing Then
                                    If .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel.TransType = TransTypeEnum.DebtorLedgerInvoice Then 'If Not adjustment
                                        RetVal = True
                                    End If
                                End If
                            End If
                        End With
                    End If
                End If

            Case "CancelAdjustment"
                If Debtor_SelectLedgerViewModel Is Nothing Then
                    If Not DLInvoiceViewModelCollection Is Nothing Then
                        If Not DLInvoiceViewModelCollection.CurrentListViewModel Is Nothing Then
                            With DLInvoiceViewModelCollection.CurrentListViewModel
                                If Not .Debtor_SelectLedgerViewModelCollection Is Nothing Then
                                    If Not .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel Is Nothing Then
                                        If .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel.TransType = TransTypeEnum.DebtorLedgerAdjustment Then 'If Canxable adjustment
                                            ' Only status A or P qualifies. Any other value,
                                            ' including Nothing, which compares unequal to both,
                                            ' leaves the button hidden.
                                            If .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel.Status = "A" Or .Debtor_SelectLedgerViewModelCollection.CurrentListViewModel.Status = "P" Then 'If Adjustment has not already been cancelled
                                                'If Adjustment is available for cance
                                                RetVal = True
                                            Else
                                                RetVal = False
                                            End If
                                        End If
                                    End If
                                End If
                            End With
                        End If
                    End If
                Else
                    ' For a passed row, adjustments are matched by the literal 120, with the same
                    ' status rule as above.
                    Select Case Debtor_SelectLedgerViewModel.TransType
                        Case 120
                            If Debtor_SelectLedgerViewModel.Status = "A" Or Debtor_SelectLedgerViewModel.Status = "P" Then 'If Adjustment has not already been cancelled
                                'If Adjustment is available for cance
                                RetVal = True
                            Else
                                RetVal = False
                            End If
                    End Select
                End If

            ' Schedule commands read the current invoice's card schedule, not a ledger row, so a
            ' passed ledger row is ignored.
            Case "HoldSchedule"
                If Not DLInvoiceViewModelCollection Is Nothing Then
                    If Not DLInvoiceViewModelCollection.CurrentListViewModel Is Nothing Then
                        With DLInvoiceViewModelCollection.CurrentListViewModel
                            ' AndAlso short-circuits, so CurrentListViewModel is read only when
                            ' the schedule collection exists.
                            If Not .CardScheduleViewModelCollection Is Nothing AndAlso Not .CardScheduleViewModelCollection.CurrentListViewModel Is Nothing Then
                                ' Hold is offered only for a schedule with status A.
                                If .CardScheduleViewModelCollection.CurrentListViewModel.Status = "A" Then 'If Schedule = Ative
                                    RetVal = True
                                End If
                            End If
                        End With
                    End If
                End If

            Case "ReleaseSchedule"
                If Not DLInvoiceViewModelCollection Is Nothing Then
                    If Not DLInvoiceViewModelCollection.CurrentListViewModel Is Nothing Then
                        With DLInvoiceViewModelCollection.CurrentListViewModel
                            If Not .CardScheduleViewModelCollection Is Nothing AndAlso Not .CardScheduleViewModelCollection.CurrentListViewModel Is Nothing Then
                                ' Release needs status H. One schedule can never show both Hold
                                ' and Release, and a schedule with any other status shows neither.
                                If .CardScheduleViewModelCollection.CurrentListViewModel.Status = "H" Then
                                    RetVal = True
                                End If
                            End If
                        End With
                    End If
                End If

        End Select

        ' Only True or False is ever assigned, so the nullable result never holds Nothing here.
        Return RetVal
    End Function

    ''' <summary>
    ''' Makes sure the activity's item, debtor, booker and invoice lookups are loaded before a
    ''' financial transaction proceeds. The returned reply tells the caller whether it may go on; on
    ''' failure, the user has already been shown the error.
    ''' </summary>
    Public Async Function PrepareForFinancialTransaction(ByVal PupilActivityViewModel As IPupilActivityViewModel) As Task(Of ServerReplyContext)
        With PupilActivityViewModel
            ' The item is fetched only when ItemModelBase is Nothing, which skips a server call
            ' for an activity that is already loaded. CType raises an exception if the activity is
            ' not a ListModifyItemBaseViewModel.
            If .ItemModelBase Is Nothing Then ' i.e. not already loaded
                Dim ServerReplyContext As ServerReplyContext = Await CType(PupilActivityViewModel, ListModifyItemBaseViewModel).GetItem(0)
                ' On failure the error is shown and that step's reply is returned at once, so the
                ' later lookups are never attempted.
                If Not ServerReplyContext.Success Then
                    BaseViewModel.DisplayErrorMessage("Load Event Delegate", ServerReplyContext.ErrorContext, Nothing)
                    Return ServerReplyContext
                End If
            End If

            ' The debtor lookup runs after the item check and before the booker lookup; each step
            ' starts only after the previous one has succeeded.
            Dim ServerReplyContext2 As ServerReplyContext = Await .LoadLookupDebtorAsync()
            If Not ServerReplyContext2.Success Then
                BaseViewModel.DisplayErrorMessage("Load Debtor for Delegate", ServerReplyContext2.ErrorContext, Nothing)
                Return ServerReplyContext2
            End If

            ' A failing booker load returns its own reply, which lets the caller tell which step
            ' stopped the chain.
            Dim ServerReplyContext3 As ServerReplyContext = Await .LoadLookupBookerAsync()
            If Not ServerReplyContext3.Success Then
                BaseViewModel.DisplayErrorMessage("Load Booker for Delegate", ServerReplyContext3.ErrorContext, Nothing)
                Return ServerReplyContext3
            End If

            ' The invoice lookup is the only step that receives this manager's containing and
            ' parent view models.
            Dim ServerReplyContext4 As ServerReplyContext = Await .LoadLookupDLInvoiceAsync(ContainingUpdateableViewModel, ParentContainerViewModel)
            If Not ServerReplyContext4.Success Then
                BaseViewModel.DisplayErrorMessage("Load Invoice for Delegate", ServerReplyContext4.ErrorContext, Nothing)
                Return ServerReplyContext4
            End If
            ' On success, the invoice lookup's reply is what the caller receives as the overall
            ' result.
            Return ServerReplyContext4
        End With
    End Function

End Class
