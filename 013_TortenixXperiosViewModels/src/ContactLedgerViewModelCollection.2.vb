' Keeps a debtor's ledger entries as a view model list and supplies the summary values, toolbar
' and column labels shown around it. The construction path sets the root and parent, builds child
' collections for payment schedules, deposits and card transactions with this collection as their
' parent, and only then runs the shared initialisation. The last payment date is worked out on
' every read, from the debtor's stored date and, once invoices are loaded, from their receipt
' transactions. The visible list is narrowed to the current debtor's undeleted entries, and
' allocation highlight colours are reset whenever the selected entry moves away. Column labels
' come from language lookups with English fallbacks, and some are fixed text.
Imports Tortenix.Xperios.Models

Partial Public Class ContactLedgerViewModelCollection
    Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)
    Implements IContactLedgerViewModelCollection, IExcelViewModel

#Region " Public Properties "


#End Region ' Public Properties

#Region " Debtor Summary "

    ''' <summary>
    ''' Date of the last payment received from the debtor
    ''' </summary>
    Public ReadOnly Property LastPaymentDate_Formatted As String
        Get
            ' Once invoices are loaded, the stored date is only a starting point and receipt
            ' transactions can move it later. Without them, only the debtor's stored date can be
            ' shown.
            If DebtorInvoicesLoaded Then
                ' Date.MinValue stands for "no date found yet", so the final return can tell an
                ' empty result from a real date.
                Dim LastDate As Date = Date.MinValue
                If DebtorViewModel.LastPaymentDate.HasValue Then
                    LastDate = DebtorViewModel.LastPaymentDate.Value
                End If

                ' Every receipt on every loaded invoice is compared, and the latest date wins. For
                ' example, a stored date of 05-Mar-24 with receipts on 01-Feb-24 and 10-Apr-24
                ' gives 10-Apr-24.
                For Each Invoice As DLInvoiceViewModel In InvoiceList
                    ' Only receipt transactions count as payments here, so adjustments and other
                    ' transaction types never move the date.
                    For Each SomeItem In Invoice.RelatedTransactions.Where(Function(x) x.TransType = ENUM_FinanceLedgerTransType.ledgTrans_Receipt)
                        ' The first receipt found replaces the sentinel. Any later receipt only
                        ' replaces the running date if it is strictly later.
                        If LastDate = Date.MinValue OrElse SomeItem.TransDate > LastDate Then
                            LastDate = SomeItem.TransDate
                        End If
                    Next
                Next

                ' An empty string means there was neither a stored date nor any receipt. The
                ' dd-MMM-yy pattern takes its month abbreviation from the current culture.
                Return If(LastDate = Date.MinValue, "", String.Format("{0:dd-MMM-yy}", LastDate))
            Else
                ' HasValue is checked first, so only a real date reaches the format and a missing
                ' date shows as an empty string.
                Return If(DebtorViewModel.LastPaymentDate.HasValue, String.Format("{0:dd-MMM-yy}", DebtorViewModel.LastPaymentDate), "")
            End If
        End Get
    End Property

    ''' <summary>
    ''' The tooltip text comes from the language lookup by its key, with the English text as the
    ''' fallback.
    ''' </summary>
    Public ReadOnly Property LastPaymentDate_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("LastPaymentDate_ToolTip", "Date of last payment received from debtor")
        End Get
    End Property

#End Region ' Debtor Summary

#Region " Constructors "

    ''' <summary>
    ''' This overload sets nothing itself, so the child collections are not created here and
    ''' InitialiseViewModel is not called here.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' IsDependancyViewModel defaults to True. The root and parent are stored before any child
    ''' collection is built, because the children are handed the same root and this collection.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        Me.IsDependancyViewModel = IsDependancyViewModel
        ' This collection is marked as not complex. The flag is stored before initialisation runs.
        ComplexViewModel = False

        ' The payment schedule, deposit and card transaction children are each given the same root
        ' and this collection as parent. They are created before InitialiseViewModel, so that
        ' initialisation can see them.
        PaymentScheduleViewModelCollection = New PaymentScheduleViewModelCollection(RootViewModel, Me, True)

        DepositViewModelCollection = New DepositViewModelCollection(RootViewModel, Me, True)

        CardTransactionViewModelCollection = New CardTransactionViewModelCollection(RootViewModel, Me, True)

        ' Super important call to trigger all the initialisation needed
        Me.InitialiseViewModel()
    End Sub

#End Region ' Constructors

#Region " Functions "

    ''' <summary>
    ''' Nothing is recalculated here. The method only raises change notifications, so bound views
    ''' read the five summary getters again, and LastPaymentDate_Formatted recomputes from the
    ''' invoices at that point.
    ''' </summary>
    Public Sub RefreshDebtorSummaryValues()
        ' Update displayed particulars
        RaisePropertyChanged("OutstandingBalance_Formatted")
        ' The names are plain strings, so renaming any summary property means changing the
        ' matching string here as well, or its display stops refreshing.
        RaisePropertyChanged("ScheduledPayments_Formatted")
        RaisePropertyChanged("LastInvoiceDate_Formatted")
        RaisePropertyChanged("LastPaymentDate_Formatted")
        RaisePropertyChanged("LastCardPaymentStatus_Formatted")
    End Sub

#Region " Create Menu "

    ''' <summary>
    ''' Defines a list of Context Sensitve Tools that can be applied to helper viewmodels
    ''' This process alters the base class listing to add framework tools
    ''' </summary>
    ''' <returns></returns>
    Public Overrides Function DefineMenuToolBar() As List(Of ToolBarItem)
        ' Without a root view model, a new empty list is returned and ToolBarItems is left as it
        ' is.
        If RootViewModel Is Nothing Then
            Return New List(Of ToolBarItem)
        End If

        ' Items are appended to the existing ToolBarItems list, so they come after whatever it
        ' already holds. The separators keyed FinanceManagerSep2 to Sep5 split the tools into
        ' groups.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "FinanceManagerSep2",
                        .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})


        ' Every tool follows the same pattern. Its key is both its identity and the argument its
        ' visibility lambda passes to ShowToolBarTool, so visibility is decided each time the
        ' lambda runs rather than when the menu is built.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ToggleInvoiceStatus",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("ToggleInvoiceStatus", "Toggle Invoice Status"),
                         .ButtonPath = "Toggle",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("ToggleInvoiceStatus")})

        ' This tool and EmailCreditLink share the EmailPrintLink button path, so only their keys
        ' and tooltips tell them apart.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "EmailInvoiceLink",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("EmailInvoiceLink", "Send Invoice Link"),
                         .ButtonPath = "EmailPrintLink",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("EmailInvoiceLink")})

        ' The language key here is Statement rather than the item key ExportStatement. Changing
        ' either one does not change the other.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ExportStatement",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("Statement", "Export Statement"),
                         .ButtonPath = "Excel",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("ExportStatement")})

        ' This tool has the same button image as EmailInvoiceLink. Its visibility is checked under
        ' its own key.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "EmailCreditLink",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("EmailCreditLink", "Send Credit Link"),
                         .ButtonPath = "EmailPrintLink",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("EmailCreditLink")})

        ' ViewCredit and ViewInvoice both use the Print button path and differ only by key and
        ' tooltip.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ViewCredit",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("ViewCredit", "View Credit"),
                         .ButtonPath = "Print",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("ViewCredit")})

        ' The invoice view tool sits straight after the credit view tool in the same group.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ViewInvoice",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("ViewInvoice", "View Invoice"),
                         .ButtonPath = "Print",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("ViewInvoice")})

        ' The posting tools for invoices and debit and credit adjustments follow one after another
        ' in the item order.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "PostInvoice",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("PostInvoice", "Post an Invoice"),
                         .ButtonPath = "PostInvoice",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("PostInvoice")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "PostAdjustmentDebit",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("PostAdjustmentDebit", "Post a Debit Adjustment"),
                         .ButtonPath = "AdjustmentDebit",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("PostAdjustmentDebit")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "PostAdjustmentCredit",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("PostAdjustmentCredit", "Post a Credit Adjustment"),
                         .ButtonPath = "AdjustmentCredit",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("PostAdjustmentCredit")})

        ' The allocation tools (ReAllocate, ResetLedger, ResetItem, AllocateItem, BestAllocate)
        ' close the group that started after FinanceManagerSep2.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ReAllocate",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("ReAllocate", "ReAllocate"),
                     .ButtonPath = "ReAllocate",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("ReAllocate")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ResetLedger",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("ResetLedger", "Reset Ledger"),
                     .ButtonPath = "ResetLedger",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("ResetLedger")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ResetItem",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("ResetItem", "Reset Item"),
                     .ButtonPath = "ResetItem",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("ResetItem")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "AllocateItem",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("AllocateItem", "Allocate Item"),
                     .ButtonPath = "AllocateItem",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("AllocateItem")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "BestAllocate",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("BestAllocate", "Best Allocate"),
                     .ButtonPath = "BestAllocate",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("BestAllocate")})


        ' This separator opens the transaction group: status toggle, delete, and the posting of
        ' receipts, returned receipts, refunds and write-offs.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "FinanceManagerSep3",
                                .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        ' The toggle and delete tools come first in the transaction group, ahead of the posting
        ' tools.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ToggleTransactionStatus",
             .ToolBarToolTip = XperiosLanguage.GetLanguageString("ToggleTransactionStatus", "Toggle Transaction Status"),
             .ButtonPath = "ToggleTransactionStatus",
             .ToolBarItemVisibleAction = Function() ShowToolBarTool("ToggleTransactionStatus")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "DeleteTransaction",
             .ToolBarToolTip = XperiosLanguage.GetLanguageString("DeleteTransaction", "Delete Transaction"),
             .ButtonPath = "DeleteTransaction",
             .ToolBarItemVisibleAction = Function() ShowToolBarTool("DeleteTransaction")})

        ' Receipt posting sits beside the returned receipt tool, whose tooltip explains that it
        ' covers receipts that came back.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "PostReceipt",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("PostReceipt", "Post a Receipt"),
                         .ButtonPath = "Receipt",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("PostReceipt")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "PostReturnedReceipt",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("PostReturnedReceipt", "Post a Returned Receipt (e.g. a bounced cheque)"),
                         .ButtonPath = "ReturnedReceipt",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("PostReturnedReceipt")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "PostRefund",
                         .ToolBarToolTip = XperiosLanguage.GetLanguageString("PostRefund", "Post a Refund Request"),
                         .ButtonPath = "Refund",
                         .ToolBarItemVisibleAction = Function() ShowToolBarTool("PostRefund")})

        ' Write-off is the last tool before the calculation group.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "PostWriteOff",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("PostWriteOff", "Post a WriteOff"),
                     .ButtonPath = "WriteOff",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("PostWriteOff")})

        ' This separator opens the calculation group with Recalculate and ShowCalculation.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "FinanceManagerSep4",
                                                .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "Recalculate",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("Recalculate", "Recalculate"),
                     .ButtonPath = "Calculate",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("Recalculate")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ShowCalculation",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("ShowCalculation", "Show Calculation"),
                     .ButtonPath = "ShowCalculation",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("ShowCalculation")})

        ' This separator opens the payment schedule group. It runs to the end of the list: hold,
        ' reset, release, advance, retreat, even, monthly, termly, extend and reduce.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "FinanceManagerSep5",
                                                .ToolBarItemType = ToolBarItem.ToolBarItemTypeEnum.Separator})

        ' The hold and release tools for a schedule sit apart, with the reset tool for a failed
        ' schedule between them.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "HoldSchedule",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("HoldSchedule", "Hold Payment Schedule"),
                     .ButtonPath = "Hold",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("HoldSchedule")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ResetSchedule",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("ResetSchedule", "Reset Failed Schedule"),
                     .ButtonPath = "ResetSchedule",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("ResetSchedule")})


        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ReleaseSchedule",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("ReleaseSchedule", "Release Payment Schedule"),
                     .ButtonPath = "Release",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("ReleaseSchedule")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "AdvanceSchedule",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("AdvanceSchedule", "Advance Payment Schedule"),
                     .ButtonPath = "Advance",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("AdvanceSchedule")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "RetreatSchedule",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("RetreatSchedule", "Retreat Payment Schedule"),
                     .ButtonPath = "Retreat",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("RetreatSchedule")})

        ' The last five schedule tools each have a button path equal to their key.
        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "EvenSchedule",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("EvenSchedule", "Even out Payment Schedule"),
                     .ButtonPath = "EvenSchedule",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("EvenSchedule")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "MonthlySchedule",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("MonthlySchedule", "Change to or Create Monthly Schedule"),
                     .ButtonPath = "MonthlySchedule",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("MonthlySchedule")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "TermlySchedule",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("TermlySchedule", "Change to or Create Termly Schedule"),
                     .ButtonPath = "TermlySchedule",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("TermlySchedule")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ExtendSchedule",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("ExtendSchedule", "Extend Payment Schedule"),
                     .ButtonPath = "ExtendSchedule",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("ExtendSchedule")})

        ToolBarItems.Add(New ToolBarItem() With {.ToolBarItemKey = "ReduceSchedule",
                     .ToolBarToolTip = XperiosLanguage.GetLanguageString("ReduceSchedule", "Reduce Payment Schedule"),
                     .ButtonPath = "ReduceSchedule",
                     .ToolBarItemVisibleAction = Function() ShowToolBarTool("ReduceSchedule")})

        ' The same list instance held in ToolBarItems is returned, not a copy.
        Return ToolBarItems
    End Function

#End Region ' Create Menu

#End Region ' Functions


#Region " Property Overrides "

    ''' <summary>
    ''' The list shown is narrowed to the current debtor only when a debtor view model is present.
    ''' </summary>
    Public Overrides Function GetFilteredList() As IEnumerable(Of IContactLedgerViewModel)
        ' With no debtor, the whole VmList is returned unfiltered and unsorted, and deleted
        ' entries are included.
        If DebtorViewModel Is Nothing Then Return VmList

        ' Entries are kept only if their Debtor equals the current debtor's and they are not
        ' deleted. They are then ordered by TransDate and, on equal dates, by TransType. For
        ' example, two entries dated the same day are ordered by the values of their transaction
        ' types.
        Return (From x In VmList
                Where DebtorViewModel Is Nothing OrElse (x.Debtor = DebtorViewModel.Debtor AndAlso Not x.IsDeleted)
                Order By x.TransDate, x.TransType)

    End Function

    ''' <summary>
    ''' A change in selection only refreshes SelectedAmount_Formatted, so any total built from the
    ''' selection is read again by the view.
    ''' </summary>
    Public Overrides Sub SelectedArrayChanged()
        RaisePropertyChanged("SelectedAmount_Formatted")

    End Sub

    ''' <summary>
    ''' Allocation highlights belonging to the entry being left are cleared before the new entry is
    ''' selected. The method returns True in every path, so the change always goes ahead as far as
    ''' this override is concerned.
    ''' </summary>
    Public Overrides Function BeforeCurrentListViewModelChanged(OriginalListViewModel As IContactLedgerViewModel, NewListViewModel As IContactLedgerViewModel) As Boolean
        MyBase.BeforeCurrentListViewModelChanged(OriginalListViewModel, NewListViewModel)

        ' When the entry being left is an adjustment, every entry whose InvoiceTransID equals the
        ' adjustment's TransID is reset to the standard foreground colour. The adjustment itself
        ' is reset afterwards.
        If OriginalListViewModel IsNot Nothing AndAlso OriginalListViewModel.TransType = ENUM_FinanceLedgerTransType.ledgTrans_Adjust Then
            For Each SomeItem In VmList.Where(Function(x) x.InvoiceTransID = OriginalListViewModel.TransID)
                SomeItem.AllocatedBaseColour = TortenixCoreEnums.StandardColoursEnum.ForegroundSTD
                ' The notification is raised per item, because setting the field alone does not
                ' make bound rows repaint.
                SomeItem.RaisePropertyChanged("AllocatedBaseColour")
            Next
            ' The adjustment is reset separately, because the loop only matches entries that point
            ' at it.
            OriginalListViewModel.AllocatedBaseColour = TortenixCoreEnums.StandardColoursEnum.ForegroundSTD
            OriginalListViewModel.RaisePropertyChanged("AllocatedBaseColour")
        ElseIf OriginalListViewModel IsNot Nothing AndAlso OriginalListViewModel.TransType <> ENUM_FinanceLedgerTransType.ledgTrans_Adjust _
            AndAlso CurrentListViewModel.InvoiceTransID <> Guid.Empty Then
            ' For any other entry type, the link is taken from CurrentListViewModel's
            ' InvoiceTransID. A value of Guid.Empty means there is no linked invoice, and the
            ' branch is skipped. The invoice entry itself is reset, along with every undeleted
            ' entry allocated to that same invoice. For example, with invoice X, receipt R1
            ' allocated to X, and a deleted entry also allocated to X, only X and R1 are reset.
            For Each SomeItem In VmList.Where(Function(x) x.TransID = CurrentListViewModel.InvoiceTransID OrElse (x.InvoiceTransID = CurrentListViewModel.InvoiceTransID AndAlso Not x.IsDeleted))
                SomeItem.AllocatedBaseColour = TortenixCoreEnums.StandardColoursEnum.ForegroundSTD
                SomeItem.RaisePropertyChanged("AllocatedBaseColour")
            Next

        End If


        ' A True result lets the change to the new entry proceed.
        Return True
    End Function

#End Region ' Property Overrides

#Region " Column Descriptions for IExcelViewModel "

    ''' <summary>
    ''' Full description of the Ledger Code Reference Column
    ''' </summary>
    Public ReadOnly Property LedgerCode_LedgerCodeRef_ColLabel As String
        Get
            ' Each label below is looked up by its language key, with the quoted English text used
            ' as the fallback. The labels head the matching columns of the IExcelViewModel output.
            Return XperiosLanguage.GetLanguageString("LedgerCodeRef", "Ledger Code Ref")
        End Get
    End Property

    ''' <summary>
    ''' Full description of Discount Column
    ''' </summary>
    Public ReadOnly Property Discount_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Discount", "Discount")
        End Get
    End Property

    ''' <summary>
    ''' Full description of the Period Column
    ''' </summary>
    Public ReadOnly Property Period_ColLabel As String
        Get
            ' Some label keys end in _ColLabel and others use the bare column name, so the key to
            ' edit in the language data differs from label to label.
            Return XperiosLanguage.GetLanguageString("Period_ColLabel", "Period")
        End Get
    End Property

    ''' <summary>
    ''' Full description of Cost Column
    ''' </summary>
    Public ReadOnly Property Cost_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Cost", "Cost")
        End Get
    End Property

    ''' <summary>
    ''' Full description of Bursary1 Column
    ''' </summary>
    Public ReadOnly Property Bursary1_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Bursary1_ColLabel", "Bursary 1")
        End Get
    End Property

    ''' <summary>
    ''' Full description of Bursary2 Column
    ''' </summary>
    Public ReadOnly Property Bursary2_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Bursary2_ColLabel", "Bursary 2")
        End Get
    End Property

    ''' <summary>
    ''' Full description of Nett Column
    ''' </summary>
    Public ReadOnly Property Nett_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Nett_ColLabel", "Nett")
        End Get
    End Property

    ''' <summary>
    ''' Full description of the linked Invoice Reference Column
    ''' </summary>
    Public ReadOnly Property Invoice_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Invoice_ColLabel", "Invoice")
        End Get
    End Property

    ''' <summary>
    ''' Full description of the Line Number Column
    ''' </summary>
    Public ReadOnly Property Line_ColLabel As String
        Get
            ' The language key is Line_Label, not Line_ColLabel, so this label is edited under
            ' that key.
            Return XperiosLanguage.GetLanguageString("Line_Label", "Line")
        End Get
    End Property

    ''' <summary>
    ''' Full description of the Ledger Code Column
    ''' </summary>
    Public ReadOnly Property LedgerCode_ColLabel As String
        Get
            ' The English fallback here is "Ledger Code desc", which differs from the
            ' LedgerCodeRef label above.
            Return XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code desc")
        End Get
    End Property

    ''' <summary>
    ''' Full description of the Code Column
    ''' </summary>
    Public ReadOnly Property Code_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Code_ColLabel", "Code")
        End Get
    End Property

    ''' <summary>
    ''' Full description of Fee Column
    ''' </summary>
    Public ReadOnly Property Fee_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Fee", "Fee")
        End Get
    End Property

    ''' <summary>
    ''' Full description of the Sub Total Column
    ''' </summary>
    Public ReadOnly Property Sub_ColLabel As String
        Get
            ' Sub, VAT and Total use keys ending in _Label, not _ColLabel.
            Return XperiosLanguage.GetLanguageString("Sub_Label", "Sub Total")
        End Get
    End Property

    ''' <summary>
    ''' Full description of the Vat Column
    ''' </summary>
    Public ReadOnly Property VAT_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("VAT_Label", "VAT")
        End Get
    End Property

    ''' <summary>
    ''' Full description of the Total Column
    ''' </summary>
    Public ReadOnly Property Total_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Total_Label", "Total")
        End Get
    End Property


    ''' <summary>
    ''' Full description of the Outstanding Column
    ''' </summary>
    Public ReadOnly Property Outstanding_ColLabel As String
        Get
            ' This label is fixed text that does not go through the language lookup, so it reads
            ' "Balance" in every language. The same holds for Year, Scheduled, Paid Value and
            ' Debtor below.
            Return "Balance"
        End Get
    End Property

    ''' <summary>
    ''' Full description of the Linked Accademic Year Column
    ''' </summary>
    Public ReadOnly Property AcademicYearDsc_ColLabel As String
        Get
            ' The label is always "Year", whatever language is in use.
            Return "Year"
        End Get
    End Property

    ''' <summary>
    ''' Full description of the Scheduled Payments Column
    ''' </summary>
    Public ReadOnly Property ScheduledPayments_ColLabel As String
        Get
            Return "Scheduled"
        End Get
    End Property


    ''' <summary>
    ''' Full description of the Amount Paid Column
    ''' </summary>
    Public ReadOnly Property PaidValue_ColLabel As String
        Get
            ' This label is also fixed text and is never looked up.
            Return "Paid Value"
        End Get
    End Property


    ''' <summary>
    ''' Full description of the Debtor Column 
    ''' </summary>
    Public ReadOnly Property DebtorName_ColLabel As String
        Get
            ' The Debtor label is fixed text as well.
            Return "Debtor"
        End Get
    End Property

    ''' <summary>
    ''' Full description of the Debit Value Column
    ''' </summary>
    Public ReadOnly Property Debit_ColLabel As String
        Get
            ' The labels from Debit onward go through the language lookup again.
            Return XperiosLanguage.GetLanguageString("Debit_ColLabel", "Debit")
        End Get
    End Property

    ''' <summary>
    ''' Full description of the Credit Column
    ''' </summary>
    Public ReadOnly Property Credit_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("Credit_ColLabel", "Credit")
        End Get
    End Property

    ''' <summary>
    ''' Full description of the Transaction Type Column
    ''' </summary>
    Public ReadOnly Property TransType_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("TransType", "Trans Type")
        End Get
    End Property

    ''' <summary>
    ''' Full description of the Transaction Reference Column
    ''' </summary>
    Public ReadOnly Property TransNo_ColLabel As String
        Get
            ' The key is TransNo, and Trans No is its fallback text.
            Return XperiosLanguage.GetLanguageString("TransNo", "Trans No")
        End Get
    End Property

    ''' <summary>
    ''' Full description of the Transaction Date Column
    ''' </summary>
    Public ReadOnly Property TransDate_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("TransDate", "Trans Date")
        End Get
    End Property

    ''' <summary>
    ''' Full description of the Transaction Value Column
    ''' </summary>
    Public ReadOnly Property TransValue_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("TransValue", "Trans Value")
        End Get
    End Property

    ''' <summary>
    ''' Full description of the Status Column
    ''' </summary>
    Public ReadOnly Property Status_ColLabel As String
        Get
            ' Status is the last column label and is looked up by its key like the others.
            Return XperiosLanguage.GetLanguageString("Status", "Status")
        End Get
    End Property

#End Region ' Column Descriptions for IExcelViewModel

End Class
