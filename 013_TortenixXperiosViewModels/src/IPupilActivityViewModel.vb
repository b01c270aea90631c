' Describes one pupil activity row as the list and editing screens see it. Read-only members
' expose the model, names, money totals, service-type flags and display labels, while writable
' members carry the editable fields and lookup lists. The three lookup loaders and
' EnsurePupilActivityItemLoadedAsync report through ServerReplyContext, while CalculateValuesAsync
' returns a typed CalculationOutput reply. ProcessPupilActivityViewModel links the row to the
' dialog whose Define takes an IPupilActivityViewModel, so the two contracts refer to each other.
Imports System.Reflection.Metadata.Ecma335
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' One pupil's activity row with offer, finance, diary and service-type state.
''' </summary>
Public Interface IPupilActivityViewModel
    Inherits IListModifyItemBaseViewModel


    ''' <summary>
    ''' Nested enum, so refer to it as IPupilActivityViewModel.DisplayModeEnum. Members take
    ''' implicit values 0 to 5, with DisplayPupilContextView as 0.
    ''' </summary>
    Enum DisplayModeEnum
        DisplayPupilContextView
        OfferMode
        WithdrawalRequest
        Transfer
        AddActivity
        Recalculate
    End Enum

    ''' <summary>
    ''' The enum members take implicit values, so inserting a member before Recalculate renumbers
    ''' every member after it, which matters wherever a mode is stored or compared as a number.
    ''' </summary>
    Property DisplayMode As DisplayModeEnum
    ''' <summary>
    ''' Typed as the concrete PupilActivityViewModelCollection, while the dialog's SaveAssignAsync
    ''' takes the IPupilActivityViewModelCollection interface.
    ''' </summary>
    ReadOnly Property ParentCollection As PupilActivityViewModelCollection
    ReadOnly Property PupilActivityModel As PupilActivityModel
    ''' <summary>
    ''' Writable link to the processing dialog; that dialog's Define takes this interface back, so
    ''' each side can reach the other.
    ''' </summary>
    Property ProcessPupilActivityViewModel As IProcessPupilActivityViewModel
    ReadOnly Property ActivityDsc As String
    ''' <summary>
    ''' A non-nullable DateTime, unlike StartDate and FinishDate further down, so it cannot express
    ''' a missing date.
    ''' </summary>
    ReadOnly Property ActivityDate As DateTime
    ReadOnly Property ActivityType As String
    ReadOnly Property ActivityID As Guid
    ReadOnly Property VenueName As String
    ''' <summary>
    ''' A sequence of ledger entries, not a list, so it can be enumerated but not indexed.
    ''' </summary>
    ReadOnly Property RelatedInvoices As IEnumerable(Of IContactLedgerViewModel)

    ''' <summary>
    ''' A writable List, so callers can replace the whole list as well as change its entries.
    ''' </summary>
    Property TeacherSummaryList As List(Of ITeacherSummary)
    ReadOnly Property DebtorContactName As String
    ReadOnly Property FirstName As String
    ReadOnly Property LastName As String
    ReadOnly Property PupilName As String
    ReadOnly Property TeacherFirstName As String
    ReadOnly Property TeacherLastName As String
    ReadOnly Property TeacherName As String
    ''' <summary>
    ''' PaidValue, TransValue and Balance are read-only Decimals. Set them through the model,
    ''' not here.
    ''' </summary>
    ReadOnly Property PaidValue As Decimal
    ReadOnly Property TransValue As Decimal
    ReadOnly Property Balance As Decimal

    Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)

    Property DebtorViewModel As DebtorViewModel
    Property BookerViewModel As BookerViewModel

    ReadOnly Property PupilDiaryViewModels() As IEnumerable(Of DiaryViewModel)
    ''' <summary>
    ''' The tab flags are read-only, so which tab is active is decided by the implementation and
    ''' cannot be set through this interface.
    ''' </summary>
    ReadOnly Property OnFinanceTab As Boolean
    ReadOnly Property OnDetailTab As Boolean
    ReadOnly Property OnDiaryTab As Boolean


    ReadOnly Property IsInOffer As Boolean
    ReadOnly Property IsInActivity As Boolean
    ReadOnly Property IsInWaiting As Boolean
    ReadOnly Property IsInWaitingOrInValidation As Boolean

    ''' <summary>
    ''' LedgerCode, SchoolID and CentreID are nullable, so each may be Nothing.
    ''' </summary>
    Property LedgerCode As Guid?
    Property SchoolID As Guid?
    Property CentreID As Guid?
    Property EditActivity As Boolean
    Property PerformCalculationOnChange As Boolean
    ''' <summary>
    ''' Nullable Guid, so it may be Nothing.
    ''' </summary>
    Property CalculationAcademicYearTerm As Guid?
    ''' <summary>
    ''' MakeDebtor is writable while DepositHeld and DepositOffered are read-only, so deposit state
    ''' can be read here but not changed through this interface.
    ''' </summary>
    Property MakeDebtor As Boolean
    ReadOnly Property DepositHeld As Decimal
    ReadOnly Property DepositOffered As Boolean
    ''' <summary>
    ''' InstallmentPlanModel is a model type, not a view model.
    ''' </summary>
    Property InstallmentPlanModel As InstallmentPlanModel

    ''' <summary>
    ''' Six fixed term slots rather than a list. Code handling a term picks the property by its
    ''' number, 1 to 6.
    ''' </summary>
    Property Term1ActivityFinanceViewModel As ActivityFinanceViewModel
    Property Term2ActivityFinanceViewModel As ActivityFinanceViewModel
    Property Term3ActivityFinanceViewModel As ActivityFinanceViewModel
    Property Term4ActivityFinanceViewModel As ActivityFinanceViewModel
    Property Term5ActivityFinanceViewModel As ActivityFinanceViewModel
    Property Term6ActivityFinanceViewModel As ActivityFinanceViewModel

    ''' <summary>
    ''' The three lookup loaders share one shape, taking no arguments and returning a
    ''' ServerReplyContext, so each call's outcome is read from that reply rather than from a
    ''' returned object.
    ''' </summary>
    Function LoadLookupDebtorAsync() As Task(Of ServerReplyContext)
    Function LoadLookupDLInvoiceAsync() As Task(Of ServerReplyContext)
    Function LoadLookupBookerAsync() As Task(Of ServerReplyContext)

    ''' <summary>
    ''' These checks are synchronous and return a Boolean, so unlike the Async members they need no
    ''' awaiting.
    ''' </summary>
    Function AllowWithdrawal() As Boolean
    Function IncludeInFilteredList() As Boolean
    ''' <summary>
    ''' Takes the owner's ID and returns that owner's activity service view model.
    ''' </summary>
    Function GetActivityOwnerAsync(OwnerID As Guid) As Task(Of IActivityServiceViewModel)

    ''' <summary>
    ''' Read-only flags. The first group tests the service type, the group from
    ''' IsAuditionMemberType tests the member type.
    ''' </summary>
    ReadOnly Property IsTuitionServiceType As Boolean
    ReadOnly Property IsIndirectTuitionServiceType As Boolean
    ReadOnly Property IsDirectTuitionServiceType As Boolean
    ReadOnly Property Is1to1TuitionServiceType As Boolean
    ReadOnly Property IsCentreDirectTuitionServiceType As Boolean
    ReadOnly Property IsSchoolDirectTuitionServiceType As Boolean
    ReadOnly Property IsHomeDirectTuitionServiceType As Boolean
    ReadOnly Property IsAllowanceServiceType As Boolean
    ReadOnly Property IsAuditionServiceType As Boolean
    ReadOnly Property IsEventServiceType As Boolean
    ReadOnly Property IsExamSessionServiceType As Boolean
    ReadOnly Property IsGroupServiceType As Boolean
    ReadOnly Property IsResourceHireServiceType As Boolean
    ReadOnly Property IsPupilResourceHireServiceType As Boolean
    ReadOnly Property IsOrganisationResourceHireServiceType As Boolean
    ReadOnly Property IsStudyServiceType As Boolean
    ReadOnly Property IsSingleTeacherServiceType As Boolean
    ReadOnly Property IsAuditionMemberType As Boolean
    ReadOnly Property IsEventDelegateType As Boolean
    ReadOnly Property IsExamSessionApplicantType As Boolean
    ReadOnly Property IsGroupMemberType As Boolean
    ReadOnly Property IsHireType As Boolean
    ReadOnly Property IsPurchaseType As Boolean
    ReadOnly Property IsStudyMemberType As Boolean
    ReadOnly Property IsTuitionApplicantType As Boolean

    ''' <summary>
    ''' Ensures the item is loaded before use and reports through ServerReplyContext.
    ''' </summary>
    Function EnsurePupilActivityItemLoadedAsync() As Task(Of ServerReplyContext)
    ''' <summary>
    ''' The lookup rows that link the activity to its plan's diary (ActivityPlanYearViewModel.CommitDiaryChanges).
    ''' </summary>
    ReadOnly Property LKTaskViewModelCollection As PupilActivityLinkViewModelCollection
    ''' <summary>
    ''' WithdrawalReason is a non-nullable Guid while WithdrawalDate is Date?, so a missing reason
    ''' can only appear as Guid.Empty, whereas a missing date is Nothing.
    ''' </summary>
    ReadOnly Property WithdrawalReason As Guid
    ReadOnly Property WithdrawalDate As Date?
    ''' <summary>
    ''' These are link collections of the same PupilActivityLinkViewModelCollection type as
    ''' LKTaskViewModelCollection, and all three are read-only.
    ''' </summary>
    ReadOnly Property LKProvisionViewModelCollection As PupilActivityLinkViewModelCollection
    ReadOnly Property LKTrainingParticipantViewModelCollection As PupilActivityLinkViewModelCollection

    Property AcademicYearLK As List(Of LKAcademicYearViewModel)
    Property ActivityRateLK As List(Of LKActivityRateViewModel)
    ''' <summary>
    ''' The Available lists are read-only properties, so the list object cannot be replaced through
    ''' them, but because each is a List(Of T), any holder can still change its contents.
    ''' </summary>
    ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
    ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
    ReadOnly Property DepositDetails_Label As String
    ReadOnly Property Details_Header As String
    ReadOnly Property Diary_Header As String
    ReadOnly Property Evidence_Header As String
    ReadOnly Property Experience_Header As String
    ReadOnly Property FeeDetails_Label As String
    ReadOnly Property Finance_Header As String
    ReadOnly Property Information_Header As String
    ReadOnly Property Journal_Header As String
    ReadOnly Property StatusIcon As String
    ReadOnly Property StatusIconColor As TortenixCoreEnums.StandardColoursEnum
    ReadOnly Property StatusIconToolTip As String
    Property SubsidyLK As List(Of LKSubsidyViewModel)
    ''' <summary>
    ''' Terms 1 and 2 have only _Expanded and _Label members; a _Visible flag exists only for terms
    ''' 3 to 6.
    ''' </summary>
    ReadOnly Property Term1ActivityFinanceViewModel_Expanded As Boolean
    ReadOnly Property Term1ActivityFinanceViewModel_Label As String
    ReadOnly Property Term2ActivityFinanceViewModel_Expanded As Boolean
    ReadOnly Property Term2ActivityFinanceViewModel_Label As String
    ReadOnly Property Term3ActivityFinanceViewModel_Expanded As Boolean
    ReadOnly Property Term3ActivityFinanceViewModel_Label As String
    ReadOnly Property Term3ActivityFinanceViewModel_Visible As Boolean
    ReadOnly Property Term4ActivityFinanceViewModel_Expanded As Boolean
    ReadOnly Property Term4ActivityFinanceViewModel_Label As String
    ReadOnly Property Term4ActivityFinanceViewModel_Visible As Boolean
    ReadOnly Property Term5ActivityFinanceViewModel_Expanded As Boolean
    ReadOnly Property Term5ActivityFinanceViewModel_Label As String
    ReadOnly Property Term5ActivityFinanceViewModel_Visible As Boolean
    ReadOnly Property Term6ActivityFinanceViewModel_Expanded As Boolean
    ReadOnly Property Term6ActivityFinanceViewModel_Label As String
    ReadOnly Property Term6ActivityFinanceViewModel_Visible As Boolean
    ReadOnly Property Tuition_Header As String

    Property Status As String
    ''' <summary>
    ''' Date? and System.Nullable(Of Date) are the same type, so StartDate and FinishDate behave
    ''' alike despite the different spellings. The dialog's StartDate is a non-nullable Date, so
    ''' copying this value across needs a HasValue check or a fallback.
    ''' </summary>
    Property StartDate As Date?
    Property FinishDate As System.Nullable(Of Date)
    ''' <summary>
    ''' PupilID, Debtor and Booker are nullable, while ActivityID above is a plain Guid.
    ''' </summary>
    Property PupilID As System.Nullable(Of System.Guid)
    Property Debtor As System.Nullable(Of Guid)
    Property Booker As System.Nullable(Of Guid)
    ''' <summary>
    ''' The brackets only escape the identifier, so the name is ServiceType; unlike most of the
    ''' other ID properties here, it is a non-nullable Guid.
    ''' </summary>
    Property [ServiceType]() As System.Guid
    Property LeaveReasonInfo As String
    Property Narrative As String
    Property AcademicYear As System.Nullable(Of Guid)
    Property Subsidy As System.Nullable(Of Guid)
    Property Remission As System.Nullable(Of Guid)
    ''' <summary>
    ''' This is the only Sub on this interface, so the call gives no result that a caller could
    ''' check.
    ''' </summary>
    Sub RefreshFinancialDisplay()
    Property DepositInvoiceTransID As System.Nullable(Of Guid)
    Property InvoiceTransID As System.Nullable(Of System.Guid)
    ''' <summary>
    ''' The six nullable invoice line IDs follow the same 1 to 6 term numbering as the
    ''' TermNActivityFinanceViewModel slots.
    ''' </summary>
    Property [Term1InvoiceLineID]() As System.Nullable(Of System.Guid)
    Property [Term2InvoiceLineID]() As System.Nullable(Of System.Guid)
    Property [Term3InvoiceLineID]() As System.Nullable(Of System.Guid)
    Property [Term4InvoiceLineID]() As System.Nullable(Of System.Guid)
    Property [Term5InvoiceLineID]() As System.Nullable(Of System.Guid)
    Property [Term6InvoiceLineID]() As System.Nullable(Of System.Guid)
    Property ActivityPlanType As String
    Property ChangeRequestDate As System.Nullable(Of Date)
    Property ChangeRequestInfo As String
    Property LeaveRequestDate As System.Nullable(Of Date)
    ''' <summary>
    ''' ApplicationDateTime is non-nullable, so it always holds a value, whereas ChangeRequestDate
    ''' and LeaveRequestDate may be Nothing.
    ''' </summary>
    Property ApplicationDateTime As Date
    Property ActivityRate As System.Nullable(Of Guid)

    ''' <summary>
    ''' LKServiceTypeViewModel and ServiceTypeCategory are read-only, so the category cannot be set
    ''' directly through this interface; only ServiceType is writable.
    ''' </summary>
    ReadOnly Property LKServiceTypeViewModel As LKServiceTypeViewModel
    ReadOnly Property ServiceTypeCategory As ServiceTypeModel.ServiceTypeCategoryEnum
    ''' <summary>
    ''' The parameter has the same Guid? type as CalculationAcademicYearTerm, so that property can
    ''' be passed straight in; unlike the loaders, the reply is a ServerObjectReplyContext that
    ''' carries a CalculationOutput.
    ''' </summary>
    Function CalculateValuesAsync(AcademicYearTerm As Guid?) As Task(Of ServerObjectReplyContext(Of CalculationOutput))

End Interface
