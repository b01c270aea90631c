' Holds one part of the abstract view model behind a pupil's enrolment in an activity: the
' editable fields with their label, visibility, tooltip and check-box companions, flags derived
' from the one-letter Status code, tab flags and the pupil's diary lists. Diary data flows from
' ParentCollection.DiaryViewModelCollection through PupilDiaryViewModels, which matches entries on
' ActivityID and, in schedule view, on the plan year found via ActivityPlanViewModel and
' ActivityPlanYearViewModel. FilteredPupilDiaryViewModels then narrows that list to one chosen
' plan, and PupilRegister lays the current year's entries out by session number. Setters backed by
' ChangePropertyValue raise notifications only when the value actually changes, and some also
' raise the names of dependent properties so bound views re-read them.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public MustInherit Class PupilActivityViewModel
    Implements IPupilActivityViewModel

#Region " Properties "

#Region " Term Invoice Line IDs "

    ''' <summary>
    ''' Each of the six terms repeats the same five members: the nullable invoice line ID from the
    ''' interface, a check flag, and read-only label, visibility and tooltip values for the view.
    ''' </summary>
    Public Overridable Property [Term1InvoiceLineID]() As System.Nullable(Of System.Guid) Implements IPupilActivityViewModel.Term1InvoiceLineID

    Public Overridable Property [Term1InvoiceLineID_IsChecked]() As Boolean

    Public Overridable ReadOnly Property Term1InvoiceLineID_Label() As String

    Public Overridable ReadOnly Property Term1InvoiceLineID_Visible() As Boolean


    Public Overridable ReadOnly Property Term1InvoiceLineID_ToolTip() As String


    Public Overridable Property [Term2InvoiceLineID]() As System.Nullable(Of System.Guid) Implements IPupilActivityViewModel.Term2InvoiceLineID

    Public Overridable Property [Term2InvoiceLineID_IsChecked]() As Boolean

    Public Overridable ReadOnly Property Term2InvoiceLineID_Label() As String

    Public Overridable ReadOnly Property Term2InvoiceLineID_Visible() As Boolean


    Public Overridable ReadOnly Property Term2InvoiceLineID_ToolTip() As String


    Public Overridable Property [Term3InvoiceLineID]() As System.Nullable(Of System.Guid) Implements IPupilActivityViewModel.Term3InvoiceLineID

    Public Overridable Property [Term3InvoiceLineID_IsChecked]() As Boolean

    Public Overridable ReadOnly Property Term3InvoiceLineID_Label() As String

    Public Overridable ReadOnly Property Term3InvoiceLineID_Visible() As Boolean


    Public Overridable ReadOnly Property Term3InvoiceLineID_ToolTip() As String


    Public Overridable Property [Term4InvoiceLineID]() As System.Nullable(Of System.Guid) Implements IPupilActivityViewModel.Term4InvoiceLineID

    Public Overridable Property [Term4InvoiceLineID_IsChecked]() As Boolean

    Public Overridable ReadOnly Property Term4InvoiceLineID_Label() As String

    Public Overridable ReadOnly Property Term4InvoiceLineID_Visible() As Boolean


    Public Overridable ReadOnly Property Term4InvoiceLineID_ToolTip() As String


    Public Overridable Property [Term5InvoiceLineID]() As System.Nullable(Of System.Guid) Implements IPupilActivityViewModel.Term5InvoiceLineID

    Public Overridable Property [Term5InvoiceLineID_IsChecked]() As Boolean

    Public Overridable ReadOnly Property Term5InvoiceLineID_Label() As String

    Public Overridable ReadOnly Property Term5InvoiceLineID_Visible() As Boolean


    Public Overridable ReadOnly Property Term5InvoiceLineID_ToolTip() As String


    Public Overridable Property [Term6InvoiceLineID]() As System.Nullable(Of System.Guid) Implements IPupilActivityViewModel.Term6InvoiceLineID

    Public Overridable Property [Term6InvoiceLineID_IsChecked]() As Boolean

    Public Overridable ReadOnly Property Term6InvoiceLineID_Label() As String

    Public Overridable ReadOnly Property Term6InvoiceLineID_Visible() As Boolean


    Public Overridable ReadOnly Property Term6InvoiceLineID_ToolTip() As String


#End Region


    ''' <summary>
    ''' LedgerCode is nullable, so it may be left empty, while ServiceType below is a plain Guid and
    ''' always holds a value.
    ''' </summary>
    Public Overridable Property [LedgerCode]() As System.Nullable(Of System.Guid) Implements IPupilActivityViewModel.LedgerCode

    Public Overridable ReadOnly Property LedgerCode_Label() As String

    Public Overridable Property [LedgerCode_IsChecked]() As Boolean

#Region " LedgerCode_Visible "

    Public Overridable ReadOnly Property [LedgerCode_Visible]() As Boolean

#End Region
    Public Overridable ReadOnly Property LedgerCode_ToolTip() As String


    Public Overridable Property [ServiceType]() As System.Guid Implements IPupilActivityViewModel.ServiceType

    Public Overridable ReadOnly Property ServiceType_Label() As String

#Region " ServiceType_Visible "

    Public Overridable ReadOnly Property [ServiceType_Visible]() As Boolean

#End Region
    Public Overridable ReadOnly Property ServiceType_ToolTip() As String


    Public Overridable Property [DeliveryRequired]() As Boolean

    Public Overridable ReadOnly Property DeliveryRequired_Label() As String

#Region " DeliveryRequired_Visible "

    Public Overridable ReadOnly Property [DeliveryRequired_Visible]() As Boolean

#End Region
    Public Overridable ReadOnly Property DeliveryRequired_ToolTip() As String


    Public Overridable Property [DepositDate]() As System.Nullable(Of Date)


    Public Overridable ReadOnly Property DepositDate_Formatted() As String


    Public Overridable ReadOnly Property DepositDate_Label() As String



    Public Overridable ReadOnly Property DepositDate_ToolTip() As String


    ''' <summary>
    ''' As a read-only auto-property, DepositHeld can be assigned only inside the class, in a
    ''' constructor or through its hidden backing field; bindings and other callers can only read
    ''' it, and the same holds for the other read-only members here.
    ''' </summary>
    Public Overridable ReadOnly Property DepositHeld() As Decimal Implements IPupilActivityViewModel.DepositHeld

    Public Overridable ReadOnly Property DepositHeld_Formatted() As String


    Public Overridable ReadOnly Property DepositHeld_Label() As String




    Public Overridable ReadOnly Property DepositHeld_ToolTip() As String


    Public Overridable ReadOnly Property DepositOffered() As Boolean Implements IPupilActivityViewModel.DepositOffered

#End Region
#Region " EditActivity "

    Public Overridable Property EditActivity() As Boolean Implements IPupilActivityViewModel.EditActivity
        Get
            Return m_EditActivity
        End Get
        Set(value As Boolean)
            ' The PropertyChanged notification is raised only when ChangePropertyValue reports a
            ' change, so setting the current value again raises no event.
            If Me.ChangePropertyValue(m_EditActivity, value) Then
                RaisePropertyChanged("EditActivity")
            End If
        End Set
    End Property
#End Region
#Region " AcademicYearNo "

    Public ReadOnly Property AcademicYearNo() As Integer
        Get
            ' Looks up the year's number by matching the lookup entry's ID to AcademicYear, and
            ' falls back to 0 when AcademicYear is Nothing or the parent collection has no year
            ' lookup loaded.
            Return If(AcademicYear IsNot Nothing AndAlso ParentCollection.AcademicYearLK IsNot Nothing, ParentCollection.AcademicYearLK.Where(Function(prb) prb.ID = Me.AcademicYear).FirstOrDefault.AcademicYearNo, 0)
        End Get
    End Property

#End Region
#Region " DepositRequired "

    Public Overridable Property [DepositRequired]() As Boolean

    Public Overridable ReadOnly Property DepositRequired_Label() As String


    Public Overridable ReadOnly Property DepositRequired_Visible() As Boolean


    Public Overridable ReadOnly Property DepositRequired_ToolTip() As String

#End Region

    Public Property MakeDebtor() As Boolean Implements IPupilActivityViewModel.MakeDebtor


    Public Property ProcessPupilActivityViewModel() As IProcessPupilActivityViewModel Implements IPupilActivityViewModel.ProcessPupilActivityViewModel

#Region " In Offer "
    Public ReadOnly Property IsInOffer() As Boolean Implements IPupilActivityViewModel.IsInOffer
        Get
            ' Status "M" makes a record count both as in offer and, in IsInActivity below, as in
            ' activity.
            Return (Me.Status = "O" OrElse Me.Status = "M")
        End Get
    End Property
#End Region
#Region " In Activity "
    ''' <summary>
    ''' When the parent view model is a group, an A, R or M status counts only while FinishDate is
    ''' unset or falls after today; a FinishDate equal to today already gives False. Outside a
    ''' group, the status letter alone decides.
    ''' </summary>
    Public ReadOnly Property IsInActivity() As Boolean Implements IPupilActivityViewModel.IsInActivity
        Get
            Return If(ParentCollection.ParentViewModelIsGroup,
                     If((Me.Status = "A" OrElse Me.Status = "R" OrElse Me.Status = "M"), If(Me.FinishDate IsNot Nothing, Me.FinishDate > System.DateTime.Now.Date, True), False),
                      (Me.Status = "A" OrElse Me.Status = "R" OrElse Me.Status = "M"))
        End Get
    End Property
#End Region
#Region " In Waiting Or Transferred "
    Public ReadOnly Property IsInWaiting() As Boolean Implements IPupilActivityViewModel.IsInWaiting
        Get
            ' IsInWaitingOrInValidation below covers these three letters plus "V" and "D", so any
            ' record that is in waiting also passes that check.
            Return (Me.Status = "W" OrElse Me.Status = "L" OrElse Me.Status = "T")
        End Get
    End Property
#End Region
#Region " In Waiting Or Transferred Or Validating "
    Public ReadOnly Property IsInWaitingOrInValidation() As Boolean Implements IPupilActivityViewModel.IsInWaitingOrInValidation
        Get
            Return (Me.Status = "W" OrElse Me.Status = "V" OrElse Me.Status = "L" OrElse Me.Status = "T" OrElse Me.Status = "D")
        End Get
    End Property
#End Region
#Region " ActivityPlanViewModel "
    Public ReadOnly Property ActivityPlanViewModel() As ActivityPlanViewModel
        Get
            ' Yields a plan only in schedule view, where it is the collection's current list item;
            ' elsewhere it is Nothing, and members that depend on it must allow for that.
            Return If(ParentCollection.IsParentOnScheduleView = True, ParentCollection.ActivityPlanViewModelCollection.CurrentListViewModel, Nothing)
        End Get
    End Property
#End Region
#Region " ActivityPlanYearViewModel "
    Public ReadOnly Property ActivityPlanYearViewModel() As ActivityPlanYearViewModel
        Get
            ' Picks the first plan-year entry whose AcademicYear equals this record's, giving
            ' Nothing when none matches or when the parent is not in schedule view.
            Return If(ParentCollection.IsParentOnScheduleView = True, ActivityPlanViewModel.ActivityPlanYearViewModelCollection.VmList.Where(Function(x) x.AcademicYear = Me.AcademicYear).FirstOrDefault(), Nothing)
        End Get
    End Property
#End Region

#Region " Transfer in progress "
    Public Property TransferInProgress() As Boolean
        Get
            Return m_TransferInProgress
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_TransferInProgress, value) Then
                RaisePropertyChanged("TransferInProgress")
                ' Status_Formatted is notified as well, so anything bound to it re-reads the
                ' status text whenever the transfer flag changes.
                RaisePropertyChanged("Status_Formatted")
            End If
        End Set
    End Property
#End Region
#Region "Selected Tab"
    Public ReadOnly Property OnFinanceTab() As Boolean Implements IPupilActivityViewModel.OnFinanceTab
        Get
            ' GetType is compared for an exact match, so only these seven concrete types can
            ' report True, each when tab index 1 is selected; any other type, a subclass of one of
            ' them included, gets False.
            Return If(Me.GetType() Is GetType(AuditionApplicantViewModel), SelectedTabIndex = 1,
              If(Me.GetType() Is GetType(EventDelegateViewModel), SelectedTabIndex = 1,
              If(Me.GetType() Is GetType(ExamSessionApplicantViewModel), SelectedTabIndex = 1,
              If(Me.GetType() Is GetType(GroupMemberViewModel), SelectedTabIndex = 1,
              If(Me.GetType() Is GetType(HireViewModel), SelectedTabIndex = 1,
              If(Me.GetType() Is GetType(TuitionApplicantViewModel), SelectedTabIndex = 1,
              If(Me.GetType() Is GetType(StudyMemberViewModel), SelectedTabIndex = 1,
         False)))))))
        End Get
    End Property
    ''' <summary>
    ''' Applies the same exact-type check as OnFinanceTab, but with tab index 0 as the detail tab.
    ''' </summary>
    Public ReadOnly Property OnDetailTab() As Boolean Implements IPupilActivityViewModel.OnDetailTab
        Get
            Return If(Me.GetType() Is GetType(AuditionApplicantViewModel), SelectedTabIndex = 0,
               If(Me.GetType() Is GetType(EventDelegateViewModel), SelectedTabIndex = 0,
               If(Me.GetType() Is GetType(ExamSessionApplicantViewModel), SelectedTabIndex = 0,
               If(Me.GetType() Is GetType(GroupMemberViewModel), SelectedTabIndex = 0,
               If(Me.GetType() Is GetType(HireViewModel), SelectedTabIndex = 0,
               If(Me.GetType() Is GetType(TuitionApplicantViewModel), SelectedTabIndex = 0,
               If(Me.GetType() Is GetType(StudyMemberViewModel), SelectedTabIndex = 0,
         False)))))))
        End Get
    End Property
    Public ReadOnly Property OnDiaryTab() As Boolean Implements IPupilActivityViewModel.OnDiaryTab
        Get
            ' Of the listed types, only TuitionApplicantViewModel has a diary tab, at index 5;
            ' every other type gets False.
            Return If(Me.GetType() Is GetType(AuditionApplicantViewModel), False,
                If(Me.GetType() Is GetType(EventDelegateViewModel), False,
               If(Me.GetType() Is GetType(ExamSessionApplicantViewModel), False,
               If(Me.GetType() Is GetType(GroupMemberViewModel), False,
               If(Me.GetType() Is GetType(HireViewModel), False,
               If(Me.GetType() Is GetType(TuitionApplicantViewModel), SelectedTabIndex = 5,
               If(Me.GetType() Is GetType(StudyMemberViewModel), False,
         False)))))))
        End Get
    End Property
#End Region
#Region "PupilDiary"
    Public ReadOnly Property PupilDiaryViewModels() As IEnumerable(Of DiaryViewModel) Implements IPupilActivityViewModel.PupilDiaryViewModels
        Get
            ' In schedule view, entries must also match the current plan year; elsewhere, all
            ' entries owned by this ActivityID are kept. Both branches sort by StartDateTime, and
            ' the null-conditional gives Nothing when the parent has no diary collection. The
            ' query is lazy, so it runs again each time it is enumerated.
            Return If(ParentCollection.IsParentOnScheduleView = True,
                      ParentCollection.DiaryViewModelCollection?.PupilFilteredDiaryList.Where(Function(x) x.Owner = Me.ActivityID AndAlso x.ActivityPlanYear = Me.ActivityPlanYearViewModel.ActivityPlanYear).OrderBy(Function(x) x.StartDateTime),
                      ParentCollection.DiaryViewModelCollection?.PupilFilteredDiaryList.Where(Function(x) x.Owner = Me.ActivityID).OrderBy(Function(x) x.StartDateTime))
        End Get
    End Property
#End Region

#Region " FilteredPupilDiary "

    Public Property FilteredPupilDiary() As KeyValuePair(Of System.Guid, String)
        Get
            Return m_FilteredPupilDiary
        End Get
        Set(value As KeyValuePair(Of System.Guid, String))
            If Me.ChangePropertyValue(m_FilteredPupilDiary, value) Then
                RaisePropertyChanged("FilteredPupilDiary")
                ' FilteredPupilDiaryViewModels filters on this pair's Key, so it is notified too,
                ' making bound diary lists refresh when the selected plan changes.
                RaisePropertyChanged("FilteredPupilDiaryViewModels")
            End If
        End Set
    End Property
#End Region

#Region " FilteredPupilDiary_Label "

    Public ReadOnly Property [FilteredPupilDiary_Label]() As String
        Get
            Return "Filter By Activity Plan"
        End Get
    End Property

#End Region
#Region " FilteredPupilDiaryChecked "

    Public Property FilteredPupilDiaryChecked() As Boolean
        Get
            Return m_FilteredPupilDiaryChecked
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(m_FilteredPupilDiaryChecked, value) Then
                RaisePropertyChanged("FilteredPupilDiaryChecked")
                ' When the flag changes either way, the selection resets to the first plan in
                ' DiaryListFilterList, or to the default pair if the list is empty. The flag is
                ' stored first, so the filtered list sees the new state when it is re-read.
                Me.FilteredPupilDiary = Me.DiaryListFilterList.FirstOrDefault()
                RaisePropertyChanged("FilteredPupilDiaryViewModels")
            End If
        End Set
    End Property

#End Region
#Region "FilteredPupilDiaryViewModels"
    Public ReadOnly Property FilteredPupilDiaryViewModels() As IEnumerable(Of DiaryViewModel)
        Get
            ' With the filter on, keeps only entries whose ActivityPlanYear equals the selected
            ' pair's Key, sorted by start time; with it off, returns PupilDiaryViewModels
            ' unchanged.
            Return If(FilteredPupilDiaryChecked = True,
                       Me.PupilDiaryViewModels.Where(Function(x) x.ActivityPlanYear = Me.FilteredPupilDiary.Key).OrderBy(Function(x) x.StartDateTime),
                       Me.PupilDiaryViewModels)
        End Get
    End Property
#End Region
#Region "DiaryListHasMultiplePlans"
    Public ReadOnly Property DiaryListHasMultiplePlans() As Boolean
        Get
            ' True only outside schedule view with at least two plans in the list. For example,
            ' two entries off schedule give True, while schedule view always gives False, because
            ' there the diary is already limited to one plan year.
            Return If(DiaryListFilterList Is Nothing, False, If(ParentCollection.IsParentOnScheduleView = False AndAlso DiaryListFilterList.Count > 1, True, False))
        End Get
    End Property
#End Region
#Region "DiaryListFilter, DiaryArray and Pupil Register"

#Region " DiaryListFilterList "

    Public Property DiaryListFilterList() As List(Of KeyValuePair(Of System.Guid, String))
        Get
            Return m_DiaryListFilterList
        End Get
        Set(value As List(Of KeyValuePair(Of System.Guid, String)))
            ' Only this property is notified here; FilteredPupilDiary keeps its current pair until
            ' the check box is toggled or it is set directly.
            If Me.ChangePropertyValue(m_DiaryListFilterList, value) Then
                RaisePropertyChanged("DiaryListFilterList")
            End If
        End Set
    End Property

#End Region
#Region " DiaryArray "
    Public ReadOnly Property PupilRegister() As IEnumerable(Of DiaryViewModel)
        Get
            ' Gives Nothing unless there is a current plan year, a diary list, and at least one
            ' diary entry for that plan year.
            If Me.ActivityPlanYearViewModel Is Nothing OrElse Me.PupilDiaryViewModels Is Nothing OrElse Me.PupilDiaryViewModels.Where(Function(x) x.ActivityPlanYear = Me.ActivityPlanYearViewModel.ActivityPlanYear).Any = False Then Return Nothing
            ' The array is built once and cached in m_DiaryArray, and this getter builds it again
            ' only while that field is Nothing, so later diary changes appear only after the field
            ' is cleared.
            If m_DiaryArray Is Nothing Then
                ' The array has one slot per possible session. With MaxSessions at 10 and entries
                ' for sessions 1 and 3, slots 0 and 2 are filled and the other eight stay Nothing.
                Dim arr(Me.ActivityPlanYearViewModel.MaxSessions - 1) As DiaryViewModel
                For Each d In Me.PupilDiaryViewModels.Where(Function(x) x.ActivityPlanYear = Me.ActivityPlanYearViewModel.ActivityPlanYear)
                    ' SessionNo is taken as 1-based, so each entry's SessionNo must lie between 1
                    ' and MaxSessions to fit a slot; if two entries share a number, the later one
                    ' overwrites the earlier.
                    arr(d.SessionNo - 1) = d
                Next
                m_DiaryArray = arr
            End If
            Return m_DiaryArray
        End Get
    End Property
#End Region
#End Region

End Class
