' Declares the contracts for a contact ledger screen: a collection view model and an item view
' model for a single ledger transaction. The collection holds lookup lists, child collections,
' invoice and ledger lists, and amount totals. The item links back to its owning collection
' through ParentCollection and wraps an ILedgerTransactionModel. On both, a field usually comes
' with _Label, _ToolTip and _Visible members, and often a _Formatted string, so views can bind to
' text rather than the raw value.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.Core

''' <summary>
''' Each lookup comes as a settable list paired with a read-only Available list of the same item
''' type, which callers cannot assign.
''' </summary>
Public Interface IContactLedgerViewModelCollection
    Inherits IUpdateableViewModel
    Inherits IListBaseViewCollection

    ''' <summary>
    ''' Returns only a Boolean flag rather than a ServerReplyContext, so callers learn whether
    ''' the lookups loaded but get no reply detail.
    ''' </summary>
    Function LoadLookupsAsync() As Task(Of Boolean)

    ''' <summary>
    ''' Child collections for payment schedules, deposits and card transactions are reached
    ''' through the ledger collection and can be replaced whole.
    ''' </summary>
    Property PaymentScheduleViewModelCollection As PaymentScheduleViewModelCollection
    Property DepositViewModelCollection As DepositViewModelCollection
    Property CardTransactionViewModelCollection As CardTransactionViewModelCollection

    ''' <summary>
    ''' Each Available list is exposed as a List(Of T), not a read-only collection. A caller that
    ''' cannot assign it can still add, remove or reorder its items.
    ''' </summary>
    Property VATCodeLK As List(Of LKVATCodeViewModel)
    ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)

    Property SubsidyLK As List(Of LKSubsidyViewModel)
    ReadOnly Property AvailableSubsidyLK As List(Of LKSubsidyViewModel)

    Property BursaryLK As List(Of LKBursaryViewModel)
    ReadOnly Property AvailableBursaryLK As List(Of LKBursaryViewModel)

    Property RemissionLK As List(Of LKRemissionViewModel)
    ReadOnly Property AvailableRemissionLK As List(Of LKRemissionViewModel)

    Property DiscountCodeLK As List(Of LKDiscountCodeViewModel)
    ReadOnly Property AvailableDiscountCodeLK As List(Of LKDiscountCodeViewModel)

    Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)

    Property UserLK As List(Of LKUserViewModel)
    ReadOnly Property AvailableUserLK As List(Of LKUserViewModel)

    Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
    ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)

    Property ActivityRateLK As List(Of LKActivityRateViewModel)
    ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)

    ''' <summary>
    ''' Academic years and academic year terms are two independent lookup pairs; the interface
    ''' declares no link between a term and its year.
    ''' </summary>
    Property AcademicYearLK As List(Of LKAcademicYearViewModel)
    ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)

    Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)

    Property CreditReasonLK As List(Of LKCreditReasonViewModel)
    ReadOnly Property AvailableCreditReasonLK As List(Of LKCreditReasonViewModel)

    ''' <summary>
    ''' Unlike the payment schedule, deposit and card transaction collections above, this one and
    ''' the two other activity collections cannot be replaced by callers.
    ''' </summary>
    ReadOnly Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
    ''' <summary>
    ''' Both loaded flags are settable, so code outside the collection can mark the debtor's
    ''' transactions or invoices as loaded or not loaded.
    ''' </summary>
    Property AllTransactionsForDebtorLoaded As Boolean
    ReadOnly Property ContactActivityViewModelCollection As ContactActivityViewModelCollection
    ''' <summary>
    ''' Typed as the item interface, so one ledger line can be held as the current related
    ''' transaction alongside the lists.
    ''' </summary>
    Property CurrentRelatedTransaction As IContactLedgerViewModel
    Property DebtorInvoicesLoaded As Boolean
    ''' <summary>
    ''' The invoice lists are exposed only as IEnumerable, so callers can enumerate them but not
    ''' index or change them. FilteredLedgerList is a List and allows both.
    ''' </summary>
    ReadOnly Property FilteredInvoiceList As IEnumerable(Of IContactLedgerViewModel)
    ReadOnly Property FilteredLedgerList As List(Of IContactLedgerViewModel)
    ReadOnly Property InvoiceList As IEnumerable(Of IContactLedgerViewModel)
    ReadOnly Property LastCardPaymentStatus_Formatted As String
    ReadOnly Property LastCardPaymentStatus_Label As String
    ReadOnly Property LastCardPaymentStatus_ToolTip As String
    ReadOnly Property LastInvoiceDate_Formatted As String
    ReadOnly Property LastInvoiceDate_Label As String
    ReadOnly Property LastInvoiceDate_ToolTip As String
    ''' <summary>
    ''' Each amount comes both as a Decimal for calculation and as a separate formatted string for
    ''' display.
    ''' </summary>
    ReadOnly Property OutstandingAmount As Decimal
    ReadOnly Property OutstandingAmount_Formatted As String
    ReadOnly Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
    ReadOnly Property SelectedAmount As Decimal
    ReadOnly Property SelectedAmount_Formatted As String
    ReadOnly Property SelectedAmount_Label As String
    ''' <summary>
    ''' A settable toggle with its own label, tooltip and visibility, so the view can hide the
    ''' option itself.
    ''' </summary>
    Property ShowAllInvoices As Boolean
    ReadOnly Property ShowAllInvoices_Label As String
    ReadOnly Property ShowAllInvoices_ToolTip As String
    ReadOnly Property ShowAllInvoices_Visible As Boolean
    Property ShowUnallocated As Boolean
    ReadOnly Property ShowUnallocated_Label As String
    ReadOnly Property ShowUnallocated_Tooltip As String
    ReadOnly Property UnallocatedAmount As Decimal
    ReadOnly Property UnallocatedAmount_Formatted As String
    ReadOnly Property UnallocatedAmount_Label As String
    ReadOnly Property UnallocatedAmount_Tooltip As String

End Interface

''' <summary>
''' One ledger line; apart from AllocatedBaseColour, every property on it is read-only.
''' </summary>
Public Interface IContactLedgerViewModel
    Inherits IListModifyItemBaseViewModel

    'Properties
    ReadOnly Property ParentCollection As ContactLedgerViewModelCollection
    ''' <summary>
    ''' The underlying transaction model, read-only here, so callers cannot swap which model a
    ''' ledger line wraps.
    ''' </summary>
    ReadOnly Property LedgerModel As ILedgerTransactionModel

    ReadOnly Property TransTypeDsc As String
    ReadOnly Property TransTypeAbbrv As String

    ''' <summary>
    ''' Transaction number and line number come through one string property rather than two
    ''' numeric ones.
    ''' </summary>
    ReadOnly Property TransNoLineNo As String

    ''' <summary>
    ''' Debit and credit values reach the view as preformatted strings, so bindings show text,
    ''' not numbers.
    ''' </summary>
    ReadOnly Property DebitTransValue_Formatted As String
    ReadOnly Property CreditTransValue_Formatted As String

    ''' <summary>
    ''' The only settable property on the item, so the colour can be assigned from outside.
    ''' </summary>
    Property AllocatedBaseColour As TortenixCoreEnums.StandardColoursEnum

    'Functions
    Function EnsureLedgerItemLoadedAsync() As Task(Of ServerReplyContext)
    ''' <summary>
    ''' Takes a single lookup row of the base lookup model type and answers with a Boolean only.
    ''' </summary>
    Function CheckInternalURLKey(Lookup As Tortenix.Xperios.Core.ILKRowBaseModel) As Boolean
    ''' <summary>
    ''' The state is passed as a free string, not an enum, along with the screen update unit it
    ''' applies to.
    ''' </summary>
    Sub AlterState(State As String, ScreenUpdate As UnitOfScreenUpdate)
    ''' <summary>
    ''' Returns a plain Task with no result, so callers can await completion but get no reply
    ''' context.
    ''' </summary>
    Function UpdateDebtorSharedAsync() As Task
    ''' <summary>
    ''' Takes an untyped IList of models plus two Guid lists, so one call can be handed several
    ''' models and their IDs. The IList gives no compile-time check of element type.
    ''' </summary>
    Function UpdateItemAsync(ObjectStateAction As Tortenix.Xperios.Core.DataEnums.ObjectStateActionEnum, ModelList As IList, UniqueIDList As List(Of Guid), DoneUniqueIDList As List(Of Guid)) As Task(Of ServerReplyContext)

    ''' <summary>
    ''' Read-only, alongside the settable AllocatedBaseColour.
    ''' </summary>
    ReadOnly Property Allocated_Colour As TortenixCoreEnums.StandardColoursEnum
    ReadOnly Property Credit_ColLabel As String
    ReadOnly Property Debit_ColLabel As String
    ''' <summary>
    ''' Held as a Guid, so it has no null state; an unset debtor shows as Guid.Empty.
    ''' </summary>
    Property Debtor As System.Guid
    ReadOnly Property Debtor_Label As String
    ReadOnly Property Debtor_ToolTip As String
    ReadOnly Property Debtor_Visible As Boolean
    Property InvoiceTransID As System.Guid
    ''' <summary>
    ''' A settable check state kept beside the invoice transaction ID, so a line can be ticked
    ''' without changing the ID.
    ''' </summary>
    Property InvoiceTransID_IsChecked As Boolean
    ReadOnly Property InvoiceTransID_Label As String
    ReadOnly Property InvoiceTransID_ToolTip As String
    ReadOnly Property InvoiceTransID_Visible As Boolean
    Property Narrative As String
    ReadOnly Property Narrative_Label As String
    ReadOnly Property Narrative_ToolTip As String
    ReadOnly Property Narrative_Visible As Boolean
    ReadOnly Property Outstanding_Formatted As String
    ''' <summary>
    ''' A free string, shown to the view through Status_Formatted.
    ''' </summary>
    Property Status As String
    ReadOnly Property Status_Formatted As String
    ReadOnly Property Status_Label As String
    ReadOnly Property Status_ToolTip As String
    ReadOnly Property Status_Visible As Boolean
    ''' <summary>
    ''' Date is a value type, so an item always carries some date; an unset one reads as the default
    ''' Date value.
    ''' </summary>
    Property TransDate As Date
    ReadOnly Property TransDate_Label As String
    ReadOnly Property TransDate_ToolTip As String
    ReadOnly Property TransDate_Visible As Boolean
    Property TransID As System.Guid
    ReadOnly Property TransID_Label As String
    ReadOnly Property TransID_ToolTip As String
    ReadOnly Property TransID_Visible As Boolean
    ''' <summary>
    ''' The numeric transaction number, exposed separately from the combined TransNoLineNo string.
    ''' </summary>
    Property TransNo As Integer
    ReadOnly Property TransNo_Label As String
    ReadOnly Property TransNo_ToolTip As String
    ReadOnly Property TransNo_Visible As Boolean
    ''' <summary>
    ''' An Integer code, with its description and abbreviation available through TransTypeDsc and
    ''' TransTypeAbbrv.
    ''' </summary>
    Property TransType As Integer
    ReadOnly Property TransType_Label As String
    ReadOnly Property TransType_ToolTip As String
    ReadOnly Property TransType_Visible As Boolean
    ''' <summary>
    ''' A single Decimal value, alongside the separate debit and credit formatted strings.
    ''' </summary>
    Property TransValue As Decimal
    ReadOnly Property TransValue_Label As String
    ReadOnly Property TransValue_ToolTip As String
    ReadOnly Property TransValue_Visible As Boolean

End Interface
