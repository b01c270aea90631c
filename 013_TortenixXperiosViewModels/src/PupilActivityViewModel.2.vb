Imports System.ComponentModel
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Partial Public MustInherit Class PupilActivityViewModel
  Inherits ListModifyItemBaseViewModel
  Implements IPupilActivityViewModel

  Private InvoiceLoaded As Boolean

  ''' <summary>
  ''' Why the pupil left the activity (its LeaveReason), or PupilActivityLeaveReasonEnum.NoLeaveReasonID
  ''' while the pupil has not been withdrawn; WithdrawalDate is the day the pupil finishes (FinishDate).
  ''' </summary>
  Public ReadOnly Property WithdrawalReason As Guid Implements IPupilActivityViewModel.WithdrawalReason
    Get
      Return If(LeaveReason, PupilActivityLeaveReasonEnum.NoLeaveReasonID)
    End Get
  End Property
  Public ReadOnly Property WithdrawalDate As Date? Implements IPupilActivityViewModel.WithdrawalDate
    Get
      Return FinishDate
    End Get
  End Property

  ''' <summary>
  ''' The lookup rows that link a pupil activity to its plan's diary, which CommitDiaryChanges asks
  ''' of a diary entry's owner: the activity's own lookup row, once it has one. A tuition place's
  ''' link (its task), an exam place's (its provision) and a training place's (its participant row)
  ''' are that one row.
  ''' </summary>
  Public ReadOnly Property LKTaskViewModelCollection As PupilActivityLinkViewModelCollection Implements IPupilActivityViewModel.LKTaskViewModelCollection
    Get
      Return New PupilActivityLinkViewModelCollection(LKViewModel)
    End Get
  End Property
  Public ReadOnly Property LKProvisionViewModelCollection As PupilActivityLinkViewModelCollection Implements IPupilActivityViewModel.LKProvisionViewModelCollection
    Get
      Return LKTaskViewModelCollection
    End Get
  End Property
  Public ReadOnly Property LKTrainingParticipantViewModelCollection As PupilActivityLinkViewModelCollection Implements IPupilActivityViewModel.LKTrainingParticipantViewModelCollection
    Get
      Return LKTaskViewModelCollection
    End Get
  End Property

  ''' <summary>
  ''' A pupil activity's own checks before it is saved; the kinds add theirs (TuitionApplicantViewModel
  ''' its finish date) and then run these. A pupil activity as such holds no rule, so it passes.
  ''' </summary>
  Friend Overridable Function ValidateAsync() As Task(Of ServerReplyContext)
    Return Task.FromResult(New ServerReplyContext)
  End Function

  ''' <summary>
  ''' This is Protected Friend so that derived activity kinds and other code in this assembly can
  ''' set it.
  ''' </summary>
  Protected Friend IsCalculating As Boolean

  Private m_Contact_ActivityJournalViewModelCollection As Contact_ActivityJournalViewModelCollection

  Private m_InvoiceNarrative As String

  Private m_EditActivity As Boolean

  Private m_TransferInProgress As Boolean

  ''' <summary>
  ''' KeyValuePair is a structure, so this field is never Nothing. Until it is assigned, its Value
  ''' is Nothing.
  ''' </summary>
  Private m_FilteredPupilDiary As KeyValuePair(Of Guid, String)
  Private m_DiaryListFilterList As List(Of KeyValuePair(Of Guid, String))

  ''' <summary>
  ''' This is declared as IEnumerable. If a deferred query is stored here, every enumeration runs
  ''' it again, so copy it to a list if it is read more than once.
  ''' </summary>
  Private m_DiaryArray As IEnumerable(Of DiaryViewModel)

  Private m_CalculationAcademicYearTerm As Guid?

  Private m_PupilViewModel As PupilViewModel
  Private _EventEvidenceViewModelCollection As EventEvidenceViewModelCollection
  Private _GroupEvidenceViewModelCollection As GroupEvidenceViewModelCollection
  Private _AuditionEvidenceViewModelCollection As AuditionEvidenceViewModelCollection

  Private m_DebtorViewModel As DebtorViewModel
  Private m_BookerViewModel As BookerViewModel

  Private m_DebtorSummary_IsExpanded As Boolean
  Private m_BookerSummary_IsExpanded As Boolean

  ''' <summary>
  ''' This is also a plain Date, so it holds Date.MinValue until assigned.
  ''' </summary>
  Private m_NewStartDate As Date

  ''' <summary>
  ''' Either bound of this range may be Nothing, so any check against it must handle either end
  ''' being absent.
  ''' </summary>
  Private m_StartDateFrom As Date?
  Private m_StartDateTo As Date?

  Private m_InstallmentPlanModel As InstallmentPlanModel

  Private m_CalculationOutput As CalculationOutput

  ''' <summary>
  ''' There is one finance view per term, matched by number to the TermNInvoiceLineID fields
  ''' above. The two sets must stay in step.
  ''' </summary>
  Private m_Term1ActivityFinanceViewModel As ActivityFinanceViewModel
  Private m_Term2ActivityFinanceViewModel As ActivityFinanceViewModel
  Private m_Term3ActivityFinanceViewModel As ActivityFinanceViewModel
  Private m_Term4ActivityFinanceViewModel As ActivityFinanceViewModel
  Private m_Term5ActivityFinanceViewModel As ActivityFinanceViewModel
  Private m_Term6ActivityFinanceViewModel As ActivityFinanceViewModel

  ''' <summary>
  ''' Expansion state for each term view is held here, apart from the view objects themselves.
  ''' </summary>
  Private m_Term1ActivityFinanceViewModel_Expanded As Boolean
  Private m_Term2ActivityFinanceViewModel_Expanded As Boolean
  Private m_Term3ActivityFinanceViewModel_Expanded As Boolean
  Private m_Term4ActivityFinanceViewModel_Expanded As Boolean
  Private m_Term5ActivityFinanceViewModel_Expanded As Boolean
  Private m_Term6ActivityFinanceViewModel_Expanded As Boolean

  Private m_FeeExpanded As Boolean

  ''' <summary>
  ''' Every lookup list starts as Nothing, and none is created here. Code reading one must expect
  ''' Nothing until it has been filled.
  ''' </summary>
  Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
  Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
  Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
  Private m_BursaryLK As List(Of LKBursaryViewModel)
  Private m_DiscountCodeLK As List(Of LKDiscountCodeViewModel)
  Private m_InterestSourceLK As List(Of LKInterestSourceViewModel)
  Private m_LeaveReasonLK As List(Of LKLeaveReasonViewModel)
  Private m_ActivityLK As List(Of LKActivityViewModel)
  Private m_SubsidyLK As List(Of LKSubsidyViewModel)
  Private m_LedgerCodeLK As List(Of LKLedgerCodeViewModel)
  Private m_TortenixFormLK As List(Of LKTortenixFormViewModel)
  Private m_UserLK As List(Of LKUserViewModel)
  Private m_VATCodeLK As List(Of LKVATCodeViewModel)
  Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
  Private m_ResourceGroupLK As List(Of LKResourceGroupViewModel)
  Private m_ResourceTypeLK As List(Of LKResourceTypeViewModel)
  Private m_RemissionLK As List(Of LKRemissionViewModel)
  Private m_ExamBoardGradeLK As List(Of LKExamBoardGradeViewModel)
  Private m_ExamBoardCentreLK As List(Of LKExamBoardCentreViewModel)
  Private m_SubjectLK As List(Of LKSubjectViewModel)
  Private m_ProspectusItemLK As List(Of LKProspectusItemViewModel)
  Private m_GroupLK As List(Of LKGroupViewModel)
  Private m_ExamSessionLK As List(Of LKExamSessionViewModel)
  Private m_AuditionLK As List(Of LKAuditionViewModel)
  Private m_TeacherLK As List(Of LKTeacherViewModel)
  Private m_EventLK As List(Of LKEventViewModel)
  Private m_CentreLK As List(Of LKCentreViewModel)
  Private m_StudyLK As List(Of LKStudyViewModel)
  Private m_GenderLK As List(Of LKGenderViewModel)

  ''' <summary>
  ''' Like the lookup lists, this is Nothing until assigned.
  ''' </summary>
  Private m_TeacherSummaryList As List(Of ITeacherSummary)

  Private m_CurrentTeachingGroup As String
  Private m_CurrentLessonTime As String

  ''' <summary>
  ''' Each concrete activity kind must supply these members. The class is MustInherit, so it
  ''' cannot be created directly, and these members are where the kinds differ.
  ''' </summary>
  Public MustOverride Function AllowWithdrawal() As Boolean Implements IPupilActivityViewModel.AllowWithdrawal

  Public MustOverride ReadOnly Property StatusIconColor As TortenixCoreEnums.StandardColoursEnum Implements IPupilActivityViewModel.StatusIconColor
  Public MustOverride ReadOnly Property StatusIcon As String Implements IPupilActivityViewModel.StatusIcon

  Public MustOverride ReadOnly Property StatusIconToolTip As String Implements IPupilActivityViewModel.StatusIconToolTip

  ''' <summary>
  ''' This returns a task. Callers must await it and check the returned ServerReplyContext before
  ''' relying on the loaded values. The activity's record is read when none is held yet, then its
  ''' list's lookups; the kinds that load more call this as their base.
  ''' </summary>
  Public Overridable Async Function EnsurePupilActivityItemLoadedAsync() As Task(Of ServerReplyContext) Implements IPupilActivityViewModel.EnsurePupilActivityItemLoadedAsync
    If ItemModelBase IsNot Nothing Then Return New ServerReplyContext
    Dim Reply = Await GetItemAsync()
    If Reply.Success AndAlso ParentCollection IsNot Nothing Then Await ParentCollection.LoadLookupsAsync()
    Return Reply
  End Function

  ''' <summary>
  ''' The activity's record read when none is held yet (GetItemAsync); a record already held is
  ''' kept. The kinds that do more on their first load override this and call it as their base.
  ''' </summary>
  Public Overridable Async Function EnsureItemLoadedAsync() As Task(Of ServerReplyContext)
    If ItemModelBase IsNot Nothing Then Return New ServerReplyContext
    Return Await GetItemAsync()
  End Function


  Public MustOverride ReadOnly Property ActivityDsc As String Implements IPupilActivityViewModel.ActivityDsc

  ''' <summary>
  ''' This is not nullable, so every kind must return a real date. There is no Nothing to signal
  ''' that none is set.
  ''' </summary>
  Public MustOverride ReadOnly Property ActivityDate As Date Implements IPupilActivityViewModel.ActivityDate

End Class
