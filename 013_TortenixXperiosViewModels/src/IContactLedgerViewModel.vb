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

    Property AcademicYearLK As List(Of LKAcademicYearViewModel)
    ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)

    Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)

    Property CreditReasonLK As List(Of LKCreditReasonViewModel)
    ReadOnly Property AvailableCreditReasonLK As List(Of LKCreditReasonViewModel)

End Interface

''' <summary>
''' One ledger line; apart from AllocatedBaseColour, every property on it is read-only.
''' </summary>
Public Interface IContactLedgerViewModel
    Inherits IListModifyItemBaseViewModel

    'Properties
    ReadOnly Property ParentCollection As ContactLedgerViewModelCollection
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

End Interface
