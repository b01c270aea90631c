' Defines one pupil activity row for a list-and-modify screen. It holds read-only pupil, activity
' and debtor details with raw and formatted date and money values, four settable leave fields, and
' child view models for the debtor, the booker and two invoice collections. Three async loaders
' fill those lookups, and each returns a ServerReplyContext.
Imports System.Threading.Tasks
Imports Tortenix.Core.ViewModels
Imports Tortenix.Core
Imports Tortenix.Models

Public Interface IPupilActivityViewModel
    Inherits IListModifyItemBaseViewModel

#Region " Properties "

    Property SelectedTabIndex As Integer

    ReadOnly Property FirstName As String
    ReadOnly Property LastName As String

    ReadOnly Property ActivityType As String

    ReadOnly Property ActivityDsc As String
    ReadOnly Property ActivityDate As Date?
    ''' <summary>
    ''' Each value with a _Formatted twin exposes both the raw value for logic and a display string;
    ''' ActivityDate is nullable, so its formatted form has to cope with Nothing.
    ''' </summary>
    ReadOnly Property ActivityDate_Formatted As String
    ReadOnly Property ActivityTransValue As Decimal
    ReadOnly Property ActivityTransValue_Formatted As String
    ReadOnly Property ActivityBalance As Decimal
    ReadOnly Property ActivityBalance_Formatted As String
    ReadOnly Property ActivityServiceType As System.Guid
    ReadOnly Property ActivityStatusDsc As String
    ReadOnly Property ActivityRef As String
    ReadOnly Property ActivityServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum

    ReadOnly Property ActivityInvoiceTransID As System.Guid?
    ReadOnly Property ActivityDepositInvoiceTransID As System.Guid?

    ReadOnly Property ActivityPupilID As System.Guid
    ReadOnly Property ActivityEntryID As System.Guid
    ReadOnly Property ActivityDebtor As System.Guid?
    ReadOnly Property ActivityBooker As System.Guid?

    ''' <summary>
    ''' Status, leave reason, leave note and finish date are the only settable activity fields, so
    ''' edits to an activity through this interface are limited to these four.
    ''' </summary>
    Property ActivityStatus As String
    Property ActivityLeaveReason As System.Guid?
    Property ActivityLeaveReasonInfo As String
    Property ActivityFinishDate As Date?

    Property DebtorViewModel As DebtorViewModel
    Property BookerViewModel As BookerViewModel

    ''' <summary>
    ''' Deposit invoices and ordinary invoices are held in two separate collections of the same
    ''' type.
    ''' </summary>
    Property Deposit_DLInvoiceViewModelCollection As DLInvoiceViewModelCollection
    Property DLInvoiceViewModelCollection As DLInvoiceViewModelCollection

    ReadOnly Property ActivityLeaveRequestDate As Date
    ReadOnly Property ActivityLeaveRequestInfo As String

    ReadOnly Property ActivityDebtor_Individual As Boolean
    ReadOnly Property ActivityDebtor_Title As String
    ReadOnly Property ActivityDebtor_FirstName As String
    ReadOnly Property ActivityDebtor_LastName As String
    ReadOnly Property ActivityDebtor_ContactName As String
    ReadOnly Property ActivityDebtor_Email As String

#End Region

    Sub SetPupilActivityParentCurrentViewModel()

    Function LoadLookupDebtorAsync() As Task(Of ServerReplyContext)
    ''' <summary>
    ''' Unlike the other two loaders, this one takes the parent updateable and container view
    ''' models, so the invoice lookup needs its parent context passed in.
    ''' </summary>
    Function LoadLookupDLInvoiceAsync(ParentUpdateableViewModel As IUpdateableViewModel, ParentContainerViewModel As IContainerViewModel) As Task(Of ServerReplyContext)
    Function LoadLookupBookerAsync() As Task(Of ServerReplyContext)

End Interface
