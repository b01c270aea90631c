' Processes a single pupil tuition activity in one of three modes (recalculation, invoice creation
' or offer), each started by its own Define…Async call. Each Define call stores the venue and
' activity and wraps the activity in a new one-item PupilActivityViewModelCollection. It then sets
' ProcessAs and looks up the matching tuition applicant by ActivityID, before a shared step
' calculates fees and builds the toolbar. The term-related read-only properties read
' TuitionApplicantViewModel and ActivityPlanViewModel, so they only work after a Define call has
' set both. SaveAssignAsync saves the applicant and, when the reply carries updated diaries,
' pushes this applicant's recalculated values back into it.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ProcessPupilTuitionActivityViewModel
    Inherits ProcessPupilActivityViewModel

    Private m_ActivityPlanViewModel As ActivityPlanViewModel
    Public Property ActivityPlanViewModel As ActivityPlanViewModel
        Get
            Return m_ActivityPlanViewModel
        End Get
        Set(ByVal _Value As ActivityPlanViewModel)
            ' Change notification fires only when ChangePropertyValue reports that the stored
            ' value was replaced, so assigning the same plan again raises nothing.
            If ChangePropertyValue(Of ActivityPlanViewModel)(m_ActivityPlanViewModel, _Value) Then
                RaisePropertyChanged("ActivityPlanViewModel")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set by each Define call to the venue passed in; being private, it is not reachable from
    ''' bindings.
    ''' </summary>
    Private Property VenueName As String

    Private m_TuitionApplicantViewModel As TuitionApplicantViewModel
    Public Property TuitionApplicantViewModel As TuitionApplicantViewModel
        Get
            Return m_TuitionApplicantViewModel
        End Get
        Set(ByVal _Value As TuitionApplicantViewModel)
            If ChangePropertyValue(Of TuitionApplicantViewModel)(m_TuitionApplicantViewModel, _Value) Then
                RaisePropertyChanged("TuitionApplicantViewModel")
            End If
        End Set
    End Property

    Private m_PupilActivityViewModelCollection As PupilActivityViewModelCollection
    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
        Get
            Return m_PupilActivityViewModelCollection
        End Get
        Set(ByVal _Value As PupilActivityViewModelCollection)
            If ChangePropertyValue(Of PupilActivityViewModelCollection)(m_PupilActivityViewModelCollection, _Value) Then
                RaisePropertyChanged("PupilActivityViewModelCollection")
            End If
        End Set
    End Property

    Public ReadOnly Property AcademicYearTerm_Visible As Boolean
        Get
            ' Term display applies only to applicants whose service type has the invoice frequency
            ' code "T"; any other code hides it.
            Return (Me.TuitionApplicantViewModel.ServiceType_InvoiceFrequency = "T")
        End Get
    End Property

    Public ReadOnly Property AcademicYearTermSelect_Visible As Boolean
        Get
            ' The term selector is enabled only in CreateInvoice mode; in Recalculate or Offer a
            ' "T" applicant's term is shown, but the selector is not.
            Return (Me.TuitionApplicantViewModel.ServiceType_InvoiceFrequency = "T") AndAlso (ProcessAs = ProcessPupilActivityViewModel.ProcessAsEnum.CreateInvoice)
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_Label As String
        Get
            Return "Academic Term"
        End Get
    End Property

    Public ReadOnly Property AvailableAcademicYearTermLK As IEnumerable(Of LKAcademicYearTermViewModel)
        Get
            ' Narrows the applicant's term list to the terms in the selected plan year's schedule;
            ' ActivityPlanViewModel must already be set, or this dereferences Nothing.
            Return Me.TuitionApplicantViewModel.AcademicYearTermLK.Where(Function(x) ((x.AcademicYearSchedule = Me.ActivityPlanViewModel.ActivityPlanYearViewModel.AcademicYearSchedule)))
        End Get
    End Property

    Public ReadOnly Property AcademicYearTerm_AcademicYearTermLK As LKAcademicYearTermViewModel
        Get
            ' When no term is chosen, or the chosen term lies outside the plan year's schedule,
            ' the result is Nothing; FirstOrDefault takes the first match if the list has
            ' duplicates.
            If (Me.TuitionApplicantViewModel.CalculationAcademicYearTerm.HasValue) Then Return AvailableAcademicYearTermLK.Where(Function(x) (x.AcademicYearTerm = Me.TuitionApplicantViewModel.CalculationAcademicYearTerm)).FirstOrDefault
            Return Nothing
        End Get
    End Property

    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel)
        ' Root and parent are both in place by the time InitialiseViewModel runs.
        SetRootViewModel(RootViewModel)
        Me.ParentViewModel = ParentViewModel
        InitialiseViewModel()
    End Sub

    Public Async Function DefineForRecalculationAsync(SelectedVenueName As String, PupilTuitionViewModel As PupilActivityViewModel, SelectedActivityPlanViewModel As ActivityPlanViewModel, CalculationAcademicYearTerm As Guid?) As Task(Of Boolean)
        Me.VenueName = SelectedVenueName
        Me.PupilActivityViewModel = PupilTuitionViewModel
        ' In Recalculate mode the plan comes from the caller rather than from the applicant.
        Me.ActivityPlanViewModel = SelectedActivityPlanViewModel
        Me.PupilActivityViewModelCollection = New PupilActivityViewModelCollection(Me, Me)
        Me.PupilActivityViewModelCollection.Add(PupilTuitionViewModel)
        Me.ProcessAs = ProcessPupilActivityViewModel.ProcessAsEnum.Recalculate
        ' The applicant is looked up by ActivityID in the collection just built, so it comes from
        ' the single activity added above.
        Me.TuitionApplicantViewModel = Me.PupilActivityViewModelCollection.PupilTuitionViewModelCollection.Item(Me.PupilActivityViewModel.ActivityID)
        Return Await DefineTuitionApplicantAsync()
    End Function

    Public Async Function DefineForCreateInvoiceAsync(SelectedVenueName As String, PupilTuitionViewModel As PupilActivityViewModel) As Task(Of Boolean)
        Me.VenueName = SelectedVenueName
        Me.PupilActivityViewModel = PupilTuitionViewModel
        Me.PupilActivityViewModelCollection = New PupilActivityViewModelCollection(Me, Me)
        Me.PupilActivityViewModelCollection.Add(PupilTuitionViewModel)
        Me.ProcessAs = ProcessPupilActivityViewModel.ProcessAsEnum.CreateInvoice
        Me.TuitionApplicantViewModel = Me.PupilActivityViewModelCollection.PupilTuitionViewModelCollection.Item(Me.PupilActivityViewModel.ActivityID)
        ' Unlike the other modes, the plan is taken from the applicant itself, so the applicant
        ' must be resolved first.
        Me.ActivityPlanViewModel = Me.TuitionApplicantViewModel.ActivityPlanViewModel
        ' Picks the first term whose inclusive date range contains today; for example, a term from
        ' 1 Sep to 20 Dec still matches on 20 Dec. If no term covers today, the applicant keeps
        ' whatever term it already held.
        For Each AcademicYearTerm In Me.TuitionApplicantViewModel.AcademicYearTermLK
            If (AcademicYearTerm.FromDate <= Today) AndAlso (AcademicYearTerm.ToDate >= Today) Then
                Me.TuitionApplicantViewModel.CalculationAcademicYearTerm = AcademicYearTerm.AcademicYearTerm
                Exit For
            End If
        Next
        Return Await DefineTuitionApplicantAsync()
    End Function

    Public Async Function DefineForOfferAsync(SelectedVenueName As String, PupilTuitionViewModel As PupilActivityViewModel, SelectedActivityPlanViewModel As ActivityPlanViewModel) As Task(Of Boolean)
        Me.VenueName = SelectedVenueName
        Me.PupilActivityViewModel = PupilTuitionViewModel
        Me.ActivityPlanViewModel = SelectedActivityPlanViewModel
        Me.PupilActivityViewModelCollection = New PupilActivityViewModelCollection(Me, Me)
        Me.PupilActivityViewModelCollection.Add(PupilTuitionViewModel)
        Me.ProcessAs = ProcessPupilActivityViewModel.ProcessAsEnum.Offer
        Me.TuitionApplicantViewModel = Me.PupilActivityViewModelCollection.PupilTuitionViewModelCollection.Item(Me.PupilActivityViewModel.ActivityID)
        Return Await DefineTuitionApplicantAsync()
    End Function

    Private Async Function DefineTuitionApplicantAsync() As Task(Of Boolean)
        ' Fees are calculated for the term the applicant currently holds; on failure the error is
        ' shown and False is returned, so the toolbar and Define steps are skipped.
        Dim _ServerObjectReplyContext = Await Me.TuitionApplicantViewModel.CalculateValuesAsync(Me.TuitionApplicantViewModel.CalculationAcademicYearTerm)
        If (_ServerObjectReplyContext.Success = False) Then
            Me.DisplayErrorMessage("Calculate Tuition Fees", _ServerObjectReplyContext.ErrorContext.Message)
            Return False
        End If
        ' The toolbar is defined and refreshed once before the applicant is passed to Define.
        Me.DefineMenuToolBar()
        Me.ToolbarCoordinator.RefreshToolbarOnce()
        Me.Define(Me.TuitionApplicantViewModel)
        Return True
    End Function

    Public Async Overrides Function SaveAssignAsync(PupilActivityViewModelCollection As IPupilActivityViewModelCollection) As Task(Of ServerReplyContext)
        ' Every Define call sets PupilActivityViewModel, so after any of them this branch handles
        ' the save and the diary loop below is not reached.
        If (Me.PupilActivityViewModel IsNot Nothing) Then
            Dim _Result As ServerReplyContext = Await Me.TuitionApplicantViewModel.SaveContextAsync()
            If (_Result.Success = False) Then Return _Result
            ' TryCast yields Nothing for a reply without a CalculationOutput payload, which skips
            ' the update.
            Dim _Output = TryCast(_Result, ServerObjectReplyContext(Of CalculationOutput))?.Obj_
            If (_Output IsNot Nothing AndAlso _Output.UpdatedDiaries.Any) Then
                ' Keeps only the diaries for this applicant and flattens their applicant models,
                ' then filters again by applicant so that only this applicant's models reach
                ' UpdateValuesAsync.
                Dim _TuitionApplicantModels = _Output.UpdatedDiaries.Where(Function(x) (x.TuitionApplicant = Me.TuitionApplicantViewModel.TuitionApplicant)).SelectMany(Function(x) x.TuitionApplicantModels).Where(Function(x) (x.TuitionApplicant = Me.TuitionApplicantViewModel.TuitionApplicant)).ToList
                Await Me.TuitionApplicantViewModel.UpdateValuesAsync(_TuitionApplicantModels)
            End If
            ' Returns the save reply itself, not anything produced by the update.
            Return _Result
        End If
        ' Now loop through each sibling collection and save
        For Each DiaryViewModel In PupilActivityViewModelCollection.OfType(Of DiaryViewModel)()
            ' Here PupilActivityViewModelCollection is the method parameter, which shadows the
            ' property of the same name; only its DiaryViewModel items are visited.
            Dim _DiaryModels As New List(Of LKDiaryModel)
            Dim VisitorLabel As String = DiaryViewModel.DefineSiblingList(Of TuitionApplicantViewModel)(_DiaryModels)
            Dim TuitionApplicantModel As New Models.LKDiaryModel() With {.Phone2Name = "TuitionApplicant ", .Phone2N = DiaryViewModel.TuitionApplicantViewModel.TuitionApplicant, .Notes = VisitorLabel, .NotesSource = Models.Sql.NotesSourceEnum.TuitionSchedule}
            _DiaryModels.Add(TuitionApplicantModel)
            ' Session time is set with budgeted calculations excluded before the diary time is
            ' sent through the diary API.
            DiaryViewModel.SetTimeWithinSession(BudgetedCalcsIncluded:=False)
            Await DiaryViewModel.TuitionApplicantViewModel.SetAPIsDiaryTimeAsync(Me.API.DiaryAPI)
        Next
        ' Once every diary has been processed, the applicant's context is saved a single time.
        Return Await Me.TuitionApplicantViewModel.SaveContextAsync()
    End Function

    Public Async Function LoadDebtorActivityAsync() As Task(Of ServerReplyContext)
        ' Returns the root's load reply unchanged.
        Dim _Result = Await Me.Root_LoadChildAsync()
        Return _Result
    End Function


End Class
