Imports Tortenix.Xperios.Models

Partial Public Class ContactLedgerViewModelCollection
    Inherits ListBaseViewModelCollection(Of IContactLedgerViewModel)
    Implements IContactLedgerViewModelCollection
    Implements IExcelViewModel

    ''' <summary>Ledger TransType codes the totals read (the codes DebtorsManager describes).</summary>
    Public Enum TransTypes
        Invoice = 110
        ManualCredit = 120
        Receipt = 520
        Refund = 560
        CardRefund = 580
        Allocation = 810
    End Enum

    ''' <summary>ContactViewModel.SelectedTabIndex of the sections that hold invoices (see CurrentTabContactCategory).</summary>
    Public Enum TabsEnum
        TabPosts = 2
        SchoolTab = 3
        SocietyTab = 4
        TeacherTab = 5
    End Enum

    Public Enum AllocationMode
        smaNotSet = 0
        smaExactValue = 1
        smaHireCompleted = 2
    End Enum

    Private m_PaymentScheduleViewModelCollection As PaymentScheduleViewModelCollection
    Private m_DepositViewModelCollection As DepositViewModelCollection
    Private m_CardTransactionViewModelCollection As CardTransactionViewModelCollection
    Private m_DataGridUID As String
    Private m_CurrentExportRecord As Integer
    Private m_LastAction As String
    Private ReadOnly m_DebtorViewModel As DebtorViewModel
    Private m_DebtorInvoicesLoaded As Boolean
    Private m_AllTransactionsForContactLoaded As Boolean
    ''' <summary>
    ''' False by default, so the ledger list starts with every non-deleted item.
    ''' </summary>
    Private m_ShowUnallocated As Boolean
    ''' <summary>
    ''' False by default, so the invoice list starts with only invoices that have an outstanding
    ''' balance.
    ''' </summary>
    Private m_ShowAllInvoices As Boolean
    Private m_CurrentRelatedTransaction As IContactLedgerViewModel

#Region "Public Properties"

    ''' <summary>
    ''' Collection of VAT code Lookups
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property VATCodeLK As List(Of LKVATCodeViewModel) Implements IContactLedgerViewModelCollection.VATCodeLK
    ''' <summary>
    ''' Unlike VATCodeLK, this list is not part of IContactLedgerViewModelCollection.
    ''' </summary>
    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel) Implements IContactLedgerViewModelCollection.AvailableVATCodeLK
        Get
            ' The Available lists are recomputed through FilterLookup on every read and raise no
            ' change notification of their own. The key string passed in differs for each lookup
            ' type.
            Return FilterLookup("VATCode", VATCodeLK)
        End Get
    End Property
    ''' <summary>
    ''' Collection of Subsidy Lookups
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SubsidyLK As List(Of LKSubsidyViewModel) Implements IContactLedgerViewModelCollection.SubsidyLK
    Public ReadOnly Property AvailableSubsidyLK As List(Of LKSubsidyViewModel) Implements IContactLedgerViewModelCollection.AvailableSubsidyLK
        Get
            Return FilterLookup("Subsidy", SubsidyLK)
        End Get
    End Property
    ''' <summary>
    ''' Collection of Bursary Lookups
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BursaryLK As List(Of LKBursaryViewModel) Implements IContactLedgerViewModelCollection.BursaryLK
    Public ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel) Implements IContactLedgerViewModelCollection.AvailableBursaryLK
        Get
            Return FilterLookup("Bursary", BursaryLK)
        End Get
    End Property
    ''' <summary>
    ''' Collection of Remission Lookups
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property RemissionLK As List(Of LKRemissionViewModel) Implements IContactLedgerViewModelCollection.RemissionLK
    Public ReadOnly Property AvailableRemissionLK As List(Of LKRemissionViewModel) Implements IContactLedgerViewModelCollection.AvailableRemissionLK
        Get
            Return FilterLookup("Remission", RemissionLK)
        End Get
    End Property
    ''' <summary>
    ''' Collection of DiscountCode Lookups
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DiscountCodeLK As List(Of LKDiscountCodeViewModel) Implements IContactLedgerViewModelCollection.DiscountCodeLK
    Public ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel) Implements IContactLedgerViewModelCollection.AvailableDiscountCodeLK
        Get
            Return FilterLookup("DiscountCode", DiscountCodeLK)
        End Get
    End Property
    ''' <summary>
    ''' Collection of LedgerCode Lookups
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel) Implements IContactLedgerViewModelCollection.LedgerCodeLK
    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel) Implements IContactLedgerViewModelCollection.AvailableLedgerCodeLK
        Get
            Return FilterLookup("LedgerCode", LedgerCodeLK)
        End Get
    End Property
    ''' <summary>
    ''' Collection of User Lookups
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UserLK As List(Of LKUserViewModel) Implements IContactLedgerViewModelCollection.UserLK
    Public ReadOnly Property AvailableUserLK As List(Of LKUserViewModel) Implements IContactLedgerViewModelCollection.AvailableUserLK
        Get
            Return FilterLookup("User", UserLK)
        End Get
    End Property
    ''' <summary>
    ''' Collection of ServiceType Lookups
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel) Implements IContactLedgerViewModelCollection.ServiceTypeLK
    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel) Implements IContactLedgerViewModelCollection.AvailableServiceTypeLK
        Get
            Return FilterLookup("ServiceType", ServiceTypeLK)
        End Get
    End Property
    ''' <summary>
    ''' Collection of ActivityRate Lookups
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ActivityRateLK As List(Of LKActivityRateViewModel) Implements IContactLedgerViewModelCollection.ActivityRateLK
    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel) Implements IContactLedgerViewModelCollection.AvailableActivityRateLK
        Get
            Return FilterLookup("ActivityRate", ActivityRateLK)
        End Get
    End Property
    ''' <summary>
    ''' Collection of AcademicYear Lookups
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel) Implements IContactLedgerViewModelCollection.AcademicYearLK
    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel) Implements IContactLedgerViewModelCollection.AvailableAcademicYearLK
        Get
            Return FilterLookup("AcademicYear", AcademicYearLK)
        End Get
    End Property
    ''' <summary>
    ''' Collection of AcademicYearTerm Lookups
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel) Implements IContactLedgerViewModelCollection.AcademicYearTermLK
    Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel) Implements IContactLedgerViewModelCollection.AvailableAcademicYearTermLK
        Get
            Return FilterLookup("AcademicYearTerm", AcademicYearTermLK)
        End Get
    End Property
    ''' <summary>
    ''' Collection of CreditReason Lookups
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CreditReasonLK As List(Of LKCreditReasonViewModel) Implements IContactLedgerViewModelCollection.CreditReasonLK
    Public ReadOnly Property AvailableCreditReasonLK As List(Of LKCreditReasonViewModel) Implements IContactLedgerViewModelCollection.AvailableCreditReasonLK
        Get
            Return FilterLookup("CreditReason", CreditReasonLK)
        End Get
    End Property
    ''' <summary>
    ''' Provides access to the PaymentScheduleViewModelCollection, any updates automatically flagged to save
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property PaymentScheduleViewModelCollection As PaymentScheduleViewModelCollection Implements IContactLedgerViewModelCollection.PaymentScheduleViewModelCollection
        Get
            Return m_PaymentScheduleViewModelCollection
        End Get
        Set(value As PaymentScheduleViewModelCollection)
            ' The change notification is raised only when ChangePropertyValue reports that the
            ' value changed. The same pattern is used by every setter in this class.
            If ChangePropertyValue(m_PaymentScheduleViewModelCollection, value, "") Then
                RaisePropertyChanged("PaymentScheduleViewModelCollection")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Provides access to the DepositViewModelCollection, any updates automatically flagged to save
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DepositViewModelCollection As DepositViewModelCollection Implements IContactLedgerViewModelCollection.DepositViewModelCollection
        Get
            Return m_DepositViewModelCollection
        End Get
        Set(value As DepositViewModelCollection)
            If ChangePropertyValue(m_DepositViewModelCollection, value, "") Then
                RaisePropertyChanged("DepositViewModelCollection")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Provides access to the CardTransactionViewModelCollection, any updates automatically flagged to save
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CardTransactionViewModelCollection As CardTransactionViewModelCollection Implements IContactLedgerViewModelCollection.CardTransactionViewModelCollection
        Get
            Return m_CardTransactionViewModelCollection
        End Get
        Set(value As CardTransactionViewModelCollection)
            If ChangePropertyValue(m_CardTransactionViewModelCollection, value, "") Then
                RaisePropertyChanged("CardTransactionViewModelCollection")
            End If
        End Set
    End Property

    Public Property DataGridUID As String Implements IExcelViewModel.DataGridUID
        Get
            Return m_DataGridUID
        End Get
        Set(value As String)
            If ChangePropertyValue(m_DataGridUID, value, "") Then
                RaisePropertyChanged("DataGridUID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Part of IExcelViewModel. It is stored and announced here, and the class itself never reads
    ''' it.
    ''' </summary>
    Public Property CurrentExportRecord As Integer Implements IExcelViewModel.CurrentExportRecord
        Get
            Return m_CurrentExportRecord
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_CurrentExportRecord, value, "") Then
                RaisePropertyChanged("CurrentExportRecord")
            End If
        End Set
    End Property

    Property GetFilteredDataAction As Func(Of List(Of Object)) Implements IExcelViewModel.GetFilteredDataAction

    Public Property LastAction As String

        Get

            Return m_LastAction

        End Get

        Set(value As String)

            If ChangePropertyValue(m_LastAction, value, "") Then

                RaisePropertyChanged("LastAction")

            End If

        End Set

    End Property


    '''<summary>Property to access the Parent ViewModel for determining UI Context.</summary>
    Public ReadOnly Property IsParentOnFinanceView As Boolean
        Get
            ' IsAssignableFrom returns False for a Nothing type, so a missing RootViewModel gives
            ' False. AndAlso then keeps the CType from running.
            Return GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) AndAlso CType(RootViewModel, IActivityServiceViewModel).IsOnFinanceView
        End Get
    End Property

    '''<summary>Property to access the Parent ViewModel for determining UI Context.</summary>
    Public ReadOnly Property IsOnPaymentScheduleView As Boolean
        Get
            ' Same guard as IsParentOnFinanceView, so this is False when there is no
            ' IActivityServiceViewModel root.
            Return GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) AndAlso CType(RootViewModel, IActivityServiceViewModel).IsOnPaymentScheduleView
        End Get
    End Property

    ''' <summary>Property providing access to Parent ContactActivityViewModelCollection</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IContactLedgerViewModelCollection.ContactActivityViewModelCollection
        Get
            ' The same guard is used for each parent collection below. When the root does not
            ' implement IActivityServiceViewModel, an error is displayed and Nothing is returned,
            ' so callers must handle Nothing.
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return CType(RootViewModel, IActivityServiceViewModel).ContactActivityViewModelCollection
            Else
                DisplayErrorMessage("Ref to ContactActivityViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityManagerViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>Property providing access to Parent PupilActivityViewModelCollection</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IContactLedgerViewModelCollection.PupilActivityViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return CType(RootViewModel, IActivityServiceViewModel).PupilActivityViewModelCollection
            Else
                DisplayErrorMessage("Ref to PupilActivityViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityManagerViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>Property providing access to Parent ActivityPlanViewModelCollection</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IContactLedgerViewModelCollection.ActivityPlanViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) Then
                Return CType(RootViewModel, IActivityServiceViewModel).ActivityPlanViewModelCollection
            Else
                DisplayErrorMessage("Ref to ActivityPlanViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityManagerViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>Provides access to the Parent <see cref="DebtorViewModel">DebtorViewModel</see></summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property DebtorViewModel As DebtorViewModel
        Get
            'can be parent if the parent is the debtor
            If TypeOf ParentViewModel Is ContactViewModel Then
                ' The parent types are tested in this order, and the first match wins. The current
                ' list item is consulted only when the parent is none of these.
                Return CType(ParentViewModel, ContactViewModel).DebtorViewModel
                'cane be a sibling through refund approvals to get back to the contact ledger
            ElseIf TypeOf ParentViewModel Is RefundApprovalTaskViewModelCollection Then
                Return CType(ParentViewModel, RefundApprovalTaskViewModelCollection).DebtorViewModel
                'cane be a sibling through credit approvals to get back to the contact ledger
            ElseIf TypeOf ParentViewModel Is CreditApprovalTaskViewModelCollection Then
                Return CType(ParentViewModel, CreditApprovalTaskViewModelCollection).DebtorViewModel
            ElseIf CurrentListViewModel IsNot Nothing AndAlso
                    TypeOf CurrentListViewModel Is DLInvoiceViewModel Then
                ' This falls back to the debtor of the currently selected invoice, so the result
                ' can change as the current item changes.
                Return CType(CurrentListViewModel, DLInvoiceViewModel).DebtorViewModel
            Else
                ' Callers that dereference the result without a check, such as the last card
                ' payment and the unloaded invoice date, throw in this case.
                Return Nothing
            End If

        End Get
    End Property

    ''' <summary>
    ''' indicates when the contacts invoices have been loaded
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DebtorInvoicesLoaded As Boolean Implements IContactLedgerViewModelCollection.DebtorInvoicesLoaded
        Get
            Return m_DebtorInvoicesLoaded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DebtorInvoicesLoaded, value, "") Then
                RaisePropertyChanged("DebtorInvoicesLoaded")
            End If
        End Set
    End Property
    ''' <summary>
    ''' indicates when all contact ledger transactions have been refreshed
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property AllTransactionsForDebtorLoaded As Boolean Implements IContactLedgerViewModelCollection.AllTransactionsForDebtorLoaded
        Get
            Return m_AllTransactionsForContactLoaded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_AllTransactionsForContactLoaded, value, "") Then
                RaisePropertyChanged("AllTransactionsForDebtorLoaded")
            End If
        End Set
    End Property

    ''' <summary>Label value for the Show Unallocated Checkbox</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ShowUnallocated_Label As String = "Unallocated" Implements IContactLedgerViewModelCollection.ShowUnallocated_Label

    ''' <summary>Label value for the Show Unallocated Checkbox tooltip</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ShowUnallocated_Tooltip As String = "Show Unallocated Transactions" Implements IContactLedgerViewModelCollection.ShowUnallocated_Tooltip

    ''' <summary>Value for the Unallocated Amount</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property UnallocatedAmount_Label As String = "Unallocated Amount" Implements IContactLedgerViewModelCollection.UnallocatedAmount_Label

    ''' <summary>Value for the Unallocated Amount tooltip</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property UnallocatedAmount_Tooltip As String = "Unallocated amount.  This value must be zero before the information can be saved" Implements IContactLedgerViewModelCollection.UnallocatedAmount_Tooltip


    ''' <summary>ToolTip Value for the ShowAllInvoices checkbox</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ShowAllInvoices_ToolTip As String = "Show All Invoices" Implements IContactLedgerViewModelCollection.ShowAllInvoices_ToolTip

    ''' <summary>Label value for the ShowAllInvoices checkbox</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ShowAllInvoices_Label As String = "All Invoices" Implements IContactLedgerViewModelCollection.ShowAllInvoices_Label

    ''' <summary>Flag to determine if the showAllInvoices checkbox is visible or not</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ShowAllInvoices_Visible As Boolean Implements IContactLedgerViewModelCollection.ShowAllInvoices_Visible
        Get
            'just return if  any invoices are in the list that have outstanding of zero
            Return (From x In VmList
                    Where x.TransType = TransTypes.Invoice _
                        AndAlso CType(x, DLInvoiceViewModel).Outstanding = 0).Any
        End Get
    End Property

    Public Property ShowUnallocated As Boolean Implements IContactLedgerViewModelCollection.ShowUnallocated
        Get
            Return m_ShowUnallocated
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowUnallocated, value, "") Then
                RaisePropertyChanged("ShowUnallocated")
                ' FilteredLedgerList is computed from this flag and has no setter of its own, so
                ' bound views refresh only through this notification.
                RaisePropertyChanged("FilteredLedgerList")
            End If
        End Set
    End Property
    ''' <summary>user selects to show all invoices, else defaults to just those with outstanding balances</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ShowAllInvoices As Boolean Implements IContactLedgerViewModelCollection.ShowAllInvoices
        Get
            Return m_ShowAllInvoices
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowAllInvoices, value, "") Then
                RaisePropertyChanged("ShowAllInvoices")
                ' FilteredInvoiceList depends on this flag, so it is re-announced along with it.
                RaisePropertyChanged("FilteredInvoiceList")
            End If
        End Set
    End Property
    ''' <summary>Returns List of Contact Ledger transactions that are Invoices</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property InvoiceList As IEnumerable(Of IContactLedgerViewModel) Implements IContactLedgerViewModelCollection.InvoiceList
        Get
            ' This is a deferred query over VmFilteredList. It is re-evaluated on every
            ' enumeration and includes items flagged deleted.
            Return From x In VmFilteredList
                   Where x.TransType = TransTypes.Invoice
        End Get
    End Property
    ''' <summary>
    ''' Returns List of Contact Ledger transaction Invoices filtered for show all invoices switch
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FilteredInvoiceList As IEnumerable(Of IContactLedgerViewModel) Implements IContactLedgerViewModelCollection.FilteredInvoiceList
        Get
            ' When ShowAllInvoices is True, every invoice passes. Otherwise only invoices with a
            ' nonzero Outstanding pass, so one with 0 outstanding is hidden.
            Return (From x In InvoiceList
                    Where CType(x, DLInvoiceViewModel).Outstanding <> 0 OrElse ShowAllInvoices)
        End Get
    End Property
    ''' <summary>Returns List of Allocatable Credit Contact Ledger Transactions (Receipt, Manual Credit, Refund, Allocation)</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property FilteredLedgerList As List(Of IContactLedgerViewModel) Implements IContactLedgerViewModelCollection.FilteredLedgerList
        Get
            If ShowUnallocated Then
                ' With ShowUnallocated on, the list keeps invoices with a nonzero Outstanding and
                ' any other non-deleted item that has no linked invoice. Every Invoice-type item
                ' must be a DLInvoiceViewModel, or the cast throws.
                Return (From x In VmFilteredList
                        Where (Not x.IsDeleted() AndAlso x.TransType = TransTypes.Invoice AndAlso
                                            CType(x, DLInvoiceViewModel).Outstanding <> 0) _
                                        OrElse (Not x.IsDeleted() AndAlso x.TransType <> TransTypes.Invoice AndAlso
                                            x.InvoiceTransID = Guid.Empty)).ToList
            Else
                ' Each get builds a new List, so adding to or removing from the result leaves the
                ' collection unchanged.
                Return (From x In VmFilteredList
                        Where Not x.IsDeleted()).ToList
            End If
        End Get
    End Property

    ''' <summary>The Full related Transaction to the current Object</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CurrentRelatedTransaction As IContactLedgerViewModel Implements IContactLedgerViewModelCollection.CurrentRelatedTransaction
        Get
            Return m_CurrentRelatedTransaction
        End Get
        Set(value As IContactLedgerViewModel)
            If ChangePropertyValue(m_CurrentRelatedTransaction, value, "") Then
                ' The toolbar is refreshed only when the related transaction actually changes, so
                ' setting the same instance again does not rebuild it.
                RaisePropertyChanged("CurrentRelatedTransaction")
                'ensure the toolbar is refreshed [e.g. for invoices to show/hide the printInvoiceButton]
                ToolbarCoordinator.RefreshToolbarInline()
            End If
        End Set
    End Property

    ''' <summary>Total transaction values for all unallocated items</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property UnallocatedAmount As Decimal Implements IContactLedgerViewModelCollection.UnallocatedAmount
        Get
            Dim currentValue As Decimal = 0

            ' Only items not linked to an invoice (InvoiceTransID empty) count, and invoices are
            ' ignored. For example, a status "A" receipt of 50, a card refund of 20 and an
            ' allocation of -10 give 50 - 20 + (-10) = 20.
            For Each item In From x In VmFilteredList
                    Where Not x.IsDeleted()
                Select Case item.TransType
                    Case TransTypes.Receipt,
                            TransTypes.ManualCredit
                        ' Receipts, manual credits and refunds count only with status "A". Card
                        ' refunds and allocations count whatever their status.
                        If item.Status = "A" AndAlso item.InvoiceTransID = Guid.Empty Then
                            currentValue += item.TransValue
                        End If
                    Case TransTypes.CardRefund
                        If item.InvoiceTransID = Guid.Empty Then
                            currentValue -= item.TransValue
                        End If
                    Case TransTypes.Refund
                        If item.Status = "A" AndAlso item.InvoiceTransID = Guid.Empty Then
                            currentValue += item.TransValue
                        End If
                    Case TransTypes.Allocation
                        If item.InvoiceTransID = Guid.Empty Then
                            currentValue += item.TransValue
                        End If
                End Select
            Next
            Return currentValue
        End Get
    End Property
    ''' <summary>Formatted variant for Total</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property UnallocatedAmount_Formatted As String Implements IContactLedgerViewModelCollection.UnallocatedAmount_Formatted
        Get
            ' "{0:c}" uses the current culture's currency symbol, decimals and negative pattern.
            ' For example, 1234.5 under en-GB gives "£1,234.50".
            Return String.Format("{0:c}", UnallocatedAmount)
        End Get
    End Property

    ''' <summary>Total outstanding amount in ledger</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property OutstandingAmount As Decimal Implements IContactLedgerViewModelCollection.OutstandingAmount
        Get
            Dim currentValue As Decimal = 0

            ' This uses the same type rules as UnallocatedAmount, without the InvoiceTransID
            ' check, and adds each invoice's full TransValue. For example, an invoice of 100, a
            ' status "A" receipt of -40 and a card refund of 5 give 100 - 40 - 5 = 55.
            For Each item In From x In VmFilteredList
                    Where Not x.IsDeleted()
                Select Case item.TransType
                    Case TransTypes.Invoice
                        currentValue = currentValue + item.TransValue
                    Case TransTypes.Receipt,
                            TransTypes.ManualCredit
                        If item.Status = "A" Then
                            currentValue += item.TransValue
                        End If
                    Case TransTypes.CardRefund
                        ' Card refunds are the only type subtracted, and no status is checked for
                        ' them.
                        currentValue -= item.TransValue
                    Case TransTypes.Refund
                        If item.Status = "A" Then
                            currentValue += item.TransValue
                        End If
                    Case TransTypes.Allocation
                        currentValue += item.TransValue
                End Select
            Next
            Return currentValue
        End Get
    End Property
    ''' <summary>Formatted variant for Total</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property OutstandingAmount_Formatted As String Implements IContactLedgerViewModelCollection.OutstandingAmount_Formatted
        Get
            Return String.Format("{0:c}", OutstandingAmount)
        End Get
    End Property

    ''' <summary>Total selected outstanding amount in ledger</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectedAmount As Decimal Implements IContactLedgerViewModelCollection.SelectedAmount
        Get
            ' When SelectedViewModelList is Nothing or empty, the total stays 0.
            Dim currentValue As Decimal = 0
            If SelectedViewModelList IsNot Nothing Then
                For Each item In From x In SelectedViewModelList
                       Where Not x.IsDeleted()
                    Select Case item.TransType
                        Case TransTypes.Invoice
                            ' Invoices add their remaining Outstanding here, not their TransValue
                            ' as OutstandingAmount does. An invoice of 100 with 30 outstanding
                            ' adds 30.
                            currentValue += CType(item, DLInvoiceViewModel).Outstanding
                        Case TransTypes.Receipt,
                            TransTypes.ManualCredit
                            ' Non-invoice items follow the same rules as UnallocatedAmount, so
                            ' selecting an item already linked to an invoice adds nothing.
                            If item.Status = "A" AndAlso item.InvoiceTransID = Guid.Empty Then
                                currentValue += item.TransValue
                            End If
                        Case TransTypes.CardRefund
                            If item.InvoiceTransID = Guid.Empty Then
                                currentValue -= item.TransValue
                            End If
                        Case TransTypes.Refund
                            If item.Status = "A" AndAlso item.InvoiceTransID = Guid.Empty Then
                                currentValue += item.TransValue
                            End If
                        Case TransTypes.Allocation
                            If item.InvoiceTransID = Guid.Empty Then
                                currentValue += item.TransValue
                            End If
                    End Select
                Next
            End If

            Return currentValue
        End Get
    End Property
    ''' <summary>Formatted variant for Total</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectedAmount_Formatted As String Implements IContactLedgerViewModelCollection.SelectedAmount_Formatted
        Get
            Return String.Format("{0:c}", SelectedAmount)
        End Get
    End Property
    ''' <summary>Label for the selected amount</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property SelectedAmount_Label As String Implements IContactLedgerViewModelCollection.SelectedAmount_Label
        Get
            Return "Select Amount"
        End Get
    End Property

    ''' <summary>Value of last card payment made by the contact</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LastCardPaymentStatus_Formatted As String Implements IContactLedgerViewModelCollection.LastCardPaymentStatus_Formatted
        Get
            ' This requires DebtorViewModel to resolve to an instance. The value is already a
            ' string, so the currency format specifier does not reformat it.
            Return String.Format("{0:c}", DebtorViewModel.LastCardPaymentStatus_Formatted)
        End Get
    End Property

    ''' <summary>Label for LastCardPaymentStatus</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LastCardPaymentStatus_Label As String Implements IContactLedgerViewModelCollection.LastCardPaymentStatus_Label
        Get
            Return XperiosLanguage.GetLanguageString("LastCardPaymentStatus", "Last Card Payment Status")
        End Get
    End Property

    ''' <summary>ToolTip for LastCardPaymentStatus</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LastCardPaymentStatus_ToolTip As String Implements IContactLedgerViewModelCollection.LastCardPaymentStatus_ToolTip
        Get
            Return XperiosLanguage.GetLanguageString("LastCardPaymentStatusDebtor_ToolTip", "Status of last card payment made by this debtor")
        End Get
    End Property

    ''' <summary>Value of last invoice raised for the contact</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LastInvoiceDate_Formatted As String Implements IContactLedgerViewModelCollection.LastInvoiceDate_Formatted
        Get
            If DebtorInvoicesLoaded Then
                ' The 1-Jan-1900 floor is the starting point for the running maximum. With no
                ' invoices the loop never runs and the getter returns an empty string. The literal
                ' goes through VB's string-to-Date conversion, so it depends on the current culture
                ' accepting that pattern.
                Dim currentDate As Date = "01-Jan-1900"
                Dim invoiceFound As Boolean = False
                ' InvoiceList does not skip deleted items, so they are skipped here.
                For Each item In InvoiceList
                    If Not item.IsDeleted() AndAlso item.TransDate > currentDate Then
                        currentDate = item.TransDate
                        invoiceFound = True
                    End If
                Next
                ' "MMM" takes its month abbreviation from the current culture. A TransDate of 3
                ' March 2024 gives "03-Mar-24" under English cultures.
                Return If(invoiceFound, String.Format("{0:dd-MMM-yy}", currentDate), "")
            Else
                ' Before the invoices are loaded, the date stored on the debtor is used instead.
                ' This branch needs DebtorViewModel to resolve to an instance, and it yields ""
                ' when that debtor has no LastInvoiceDate.
                Return If(DebtorViewModel.LastInvoiceDate.HasValue, String.Format("{0:dd-MMM-yy}", DebtorViewModel.LastInvoiceDate), "")
            End If
        End Get
    End Property

    ''' <summary>Label for LastInvoiceDate</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LastInvoiceDate_Label As String Implements IContactLedgerViewModelCollection.LastInvoiceDate_Label
        Get
            Return XperiosLanguage.GetLanguageString("LastInvoiceDate_Label", "Last Invoice Date")
        End Get
    End Property

    ''' <summary>ToolTip for LastInvoiceDate</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LastInvoiceDate_ToolTip As String Implements IContactLedgerViewModelCollection.LastInvoiceDate_ToolTip
        Get
            Return XperiosLanguage.GetLanguageString("LastInvoiceDate_ToolTip", "Date of last invoice raised for debtor")
        End Get
    End Property

    ''' <summary>Label for LastPaymentDate</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property LastPaymentDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("LastPaymentDate", "Last Payment Date")
        End Get
    End Property


#End Region

End Class
