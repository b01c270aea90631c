' Supplies the bindable state and hooks of an audition screen: the child collections required by
' IActivityServiceViewModel, date bounds and tab selections, the genre, subject and exam-board
' lists not yet allocated, the per-time-slot applicant lists, localised captions and overrides of
' base-class hooks. Almost every settable property runs the new value through ChangePropertyValue
' and raises PropertyChanged only when that reports a change, sometimes also refreshing the
' toolbar once. InitialiseViewModel builds the applicant collection, the statistics view model
' over that same collection, and the ledger, contact activity and diary collections, then calls
' the base. PropertyModified and ViewModeChanged fan edits out into notifications for dependent
' properties. Several of them, and IsOnFinanceView, use AuditionApplicantViewModelCollection
' without checking for Nothing, so they rely on InitialiseViewModel having run first.
Imports System.Data
Imports Tortenix.Xperios.Models
Imports TortenixCoreEnums = Tortenix.Xperios.Core.TortenixCoreEnums
Imports TortenixCoreStrings = Tortenix.Xperios.Core.CoreStrings
Imports ProxyHelper = Tortenix.Xperios.Shared.DataProxy.ProxyHelper
Imports SkiaSharp
Imports Tortenix.Xperios.Core

Partial Public Class AuditionViewModel
    Implements IPupilActivityParentViewModel
    Implements IActivityServiceViewModel

#Region "Properties"

#Region "Arbitrary Calculations"

    ''' <summary>
    ''' Asks UserCodeCheckVisibility for "VATCode_Archive". The override below decides only
    ''' "ActivityLevel", so this name gets Notspecified. Both arms of the If in that branch return
    ''' True, so the result is True in edit mode and in view mode alike. Hide gives False, Show
    ''' gives True, and any other enum value falls to False.
    ''' </summary>
    Public ReadOnly Property VATCode_Archive_Visible As Boolean
        Get
            Select Case UserCodeCheckVisibility("VATCode_Archive")
                Case TortenixCoreEnums.CheckVisibilityEnum.Hide : Return False
                Case TortenixCoreEnums.CheckVisibilityEnum.Show : Return True
                Case TortenixCoreEnums.CheckVisibilityEnum.Notspecified : If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode Then Return True Else Return True
                Case Else : Return False
            End Select
        End Get
    End Property

#End Region

#Region "Attributes"

#Region "Child List ViewModels"

    ''' <summary>
    ''' Exposed through IActivityServiceViewModel. Notification is raised only when
    ''' ChangePropertyValue reports a change, so assigning the same collection instance again raises
    ''' nothing. InitialiseViewModel assigns a new collection here on every initialisation.
    ''' </summary>
    Public Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection Implements IActivityServiceViewModel.ContactLedgerViewModelCollection
        Get
            Return m_ContactLedgerViewModelCollection
        End Get
        Set(value As ContactLedgerViewModelCollection)
            If ChangePropertyValue(m_ContactLedgerViewModelCollection, value) Then
                RaisePropertyChanged("ContactLedgerViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same change-then-notify pattern as the ledger collection. InitialiseViewModel
    ''' creates it with the owner passed as both of the first two constructor arguments.
    ''' </summary>
    Public Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityServiceViewModel.DiaryViewModelCollection
        Get
            Return m_DiaryViewModelCollection
        End Get
        Set(value As DiaryViewModelCollection)
            If ChangePropertyValue(m_DiaryViewModelCollection, value) Then
                RaisePropertyChanged("DiaryViewModelCollection")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Follows the same change-then-notify pattern. It is created alongside the ledger and diary
    ''' collections during initialisation.
    ''' </summary>
    Public Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityServiceViewModel.ContactActivityViewModelCollection
        Get
            Return m_ContactActivityViewModelCollection
        End Get
        Set(value As ContactActivityViewModelCollection)
            If ChangePropertyValue(m_ContactActivityViewModelCollection, value) Then
                RaisePropertyChanged("ContactActivityViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Interface member with the same notify-on-change setter. InitialiseViewModel does not assign
    ''' it.
    ''' </summary>
    Public Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection Implements IActivityServiceViewModel.ActivityPlanViewModelCollection
        Get
            Return m_ActivityPlanViewModelCollection
        End Get
        Set(value As ActivityPlanViewModelCollection)
            If ChangePropertyValue(m_ActivityPlanViewModelCollection, value) Then
                RaisePropertyChanged("ActivityPlanViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the interface's pupil-activity collection and has its own backing field. The
    ''' applicants shown on this screen live in AuditionApplicantViewModelCollection, which has the
    ''' same type but is a different property.
    ''' </summary>
    Public Property PupilActivityViewModelCollection As PupilActivityViewModelCollection Implements IActivityServiceViewModel.PupilActivityViewModelCollection
        Get
            Return m_PupilActivityViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If ChangePropertyValue(m_PupilActivityViewModelCollection, value) Then
                RaisePropertyChanged("PupilActivityViewModelCollection")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Interface member with the same notify-on-change setter. InitialiseViewModel does not assign
    ''' it.
    ''' </summary>
    Public Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection Implements IActivityServiceViewModel.ResourceAssignmentViewModelCollection
        Get
            Return m_ResourceAssignmentViewModelCollection
        End Get
        Set(value As ResourceAssignmentViewModelCollection)
            If ChangePropertyValue(m_ResourceAssignmentViewModelCollection, value) Then
                RaisePropertyChanged("ResourceAssignmentViewModelCollection")
            End If
        End Set
    End Property

#End Region

#End Region

#End Region
#Region "Implemnted Interfaces"

#Region "IActivityServiceViewModel"
    ''' <summary>
    ''' Fixed answers tell the shared activity code which host screen it is running under. This
    ''' screen is neither a schedule view nor a diary view.
    ''' </summary>
    Public ReadOnly Property IsChildOnScheduleView As Boolean Implements IActivityServiceViewModel.IsChildOnScheduleView
        Get
            Return False 'We are not on the schedule view
        End Get
    End Property

    Public ReadOnly Property IsChildOnDiaryView As Boolean Implements IActivityServiceViewModel.IsChildOnDiaryView
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' True only when the applicant collection has a current list view model and that view model
    ''' has OnFinanceTab set. A missing current list view model gives False, but the applicant
    ''' collection itself must exist.
    ''' </summary>
    Public ReadOnly Property IsOnFinanceView As Boolean Implements IActivityServiceViewModel.IsOnFinanceView
        Get
            Return AuditionApplicantViewModelCollection.CurrentListViewModel IsNot Nothing AndAlso AuditionApplicantViewModelCollection.CurrentListViewModel.OnFinanceTab
        End Get
    End Property

    ''' <summary>
    ''' Always False here, so code that checks for a payment-schedule host never treats this screen
    ''' as one.
    ''' </summary>
    Public ReadOnly Property IsOnPaymentScheduleView As Boolean Implements IActivityServiceViewModel.IsOnPaymentScheduleView
        Get
            Return False
        End Get
    End Property
#End Region

#End Region

#Region "View State"

    ''' <summary>
    ''' A plain flag with change notification; nothing in this partial reads or sets it.
    ''' </summary>
    Public Property PupilActivityLoaded As Boolean
        Get
            Return m_PupilActivityLoaded
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_PupilActivityLoaded, value) Then
                RaisePropertyChanged("PupilActivityLoaded")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Lower bound for the start date, taken from the selected academic year. It is Nothing when no
    ''' year is resolved, because the ?. operator stops at a missing lookup.
    ''' </summary>
    Public ReadOnly Property StartMinDate As System.Nullable(Of DateTime)
        Get
            'Bypass validate for min start date
            Return AcademicYear_AcademicYearLK?.YearStart
        End Get
    End Property
    ''' <summary>
    ''' Upper bound for the start date, taken from the academic year's end. It is Nothing when no
    ''' year is resolved.
    ''' </summary>
    Public ReadOnly Property StartMaxDate As System.Nullable(Of DateTime)
        Get
            'Bypass validate for max start date
            Return AcademicYear_AcademicYearLK?.YearEnd
        End Get
    End Property
    ''' <summary>
    ''' The finish date may not precede the start date. PropertyModified re-raises this property
    ''' whenever StartDate or EndDate changes, so bindings pick up the new bound.
    ''' </summary>
    Public ReadOnly Property FinishMinDate As DateTime
        Get
            Return StartDate
        End Get
    End Property
    ''' <summary>
    ''' Different option tabs may need different toolbar commands. For that reason the toolbar is
    ''' refreshed, but only when the index actually changes.
    ''' </summary>
    Public Property OptionsSelectedTabIndex As Integer
        Get
            Return m_OptionsSelectedTabIndex
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_OptionsSelectedTabIndex, value) Then
                RaisePropertyChanged("OptionsSelectedTabIndex")
                ToolbarCoordinator.RefreshToolbarOnce()
            End If
        End Set
    End Property
    ''' <summary>
    ''' The base address comes from WebPortal for the live-or-test setting and the current
    ''' customer's prefix. The customer number forms the last path segment, AuditionCode goes into
    ''' the c query parameter, and v is fixed at 5. The value is recomputed on every read, so a
    ''' changed AuditionCode shows up on the next get.
    ''' </summary>
    Public ReadOnly Property LinkURL As String
        Get
            Return String.Format("{0}/Registration/Booking/{1}?c={2}&v=5",
                WebPortal.WebPortalAddress(ProxyHelper.LiveOrTest, XperiosViewModel.CurrentCustomerModel.CustomerPrefix), XperiosViewModel.CurrentCustomerModel.CustomerNo, AuditionCode)
        End Get
    End Property
#End Region
#Region "Filters"
    ''' <summary>
    ''' Stored on the applicant collection rather than here. The getter gives False when that
    ''' collection is Nothing, and the setter then does nothing. Passing the collection's property
    ''' ByRef lets VB copy the updated value back after ChangePropertyValue returns.
    ''' </summary>
    Public Property FilterOn As Boolean
        Get
            Return AuditionApplicantViewModelCollection IsNot Nothing AndAlso AuditionApplicantViewModelCollection.FilterOn
        End Get
        Set(value As Boolean)
            If AuditionApplicantViewModelCollection IsNot Nothing Then
                If ChangePropertyValue(AuditionApplicantViewModelCollection.FilterOn, value) Then
                    RaisePropertyChanged("FilterOn")
                    ' The toolbar is refreshed because ShowFilterOnTool depends on FilterOn.
                    ToolbarCoordinator.RefreshToolbarOnce()
                End If
            End If
        End Set
    End Property
#End Region
#Region "Applicants"

    ''' <summary>
    ''' Holds the audition's applicants. The statistics view model, FilterOn, the time-slot lists
    ''' and several PropertyModified cases all read this same instance.
    ''' </summary>
    Public Property AuditionApplicantViewModelCollection As PupilActivityViewModelCollection
        Get
            Return m_AuditionApplicantViewModelCollection
        End Get
        Set(value As PupilActivityViewModelCollection)
            If ChangePropertyValue(m_AuditionApplicantViewModelCollection, value) Then
                RaisePropertyChanged("AuditionApplicantViewModelCollection")
            End If
        End Set
    End Property

#End Region
#Region "Options"
#Region "Genres"
    ''' <summary>
    ''' Returns the available genres whose ID matches no Genre in the audition's filtered list,
    ''' ordered by Position. For example, with available IDs 1, 2 and 3 and genre 2 allocated, the
    ''' result is 1 and 3. It is Nothing when either source is missing, and each read builds a new
    ''' list.
    ''' </summary>
    Public ReadOnly Property AuditionGenreUnallocatedList As List(Of LKGenreViewModel)
        Get
            If AvailableGenreLK IsNot Nothing AndAlso AuditionGenreViewModelCollection IsNot Nothing Then
                Return (From x In AvailableGenreLK.Where(Function(x) Not AuditionGenreViewModelCollection.VmFilteredList.Any(Function(a) a.Genre = x.ID))).OrderBy(Function(x) x.Position).ToList
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Holds the genre picked from the unallocated list, with change notification.
    ''' </summary>
    Public Property SelectedLKGenreViewModel As LKGenreViewModel
        Get
            Return m_SelectedLKGenreViewModel
        End Get
        Set(value As LKGenreViewModel)
            If ChangePropertyValue(m_SelectedLKGenreViewModel, value) Then
                RaisePropertyChanged("SelectedLKGenreViewModel")
            End If
        End Set
    End Property
#End Region
#Region "Subject"
    ''' <summary>
    ''' Works like the genre list, but matches on Subject and orders by ID rather than by position.
    ''' It is Nothing when either source is missing.
    ''' </summary>
    Public ReadOnly Property AuditionSubjectUnallocatedList As List(Of LKSubjectViewModel)
        Get
            If AvailableSubjectLK IsNot Nothing AndAlso AuditionSubjectViewModelCollection IsNot Nothing Then
                Return (From x In AvailableSubjectLK Where Not AuditionSubjectViewModelCollection.VmFilteredList.Any(Function(y) y.Subject = x.ID)).OrderBy(Function(x) x.ID).ToList
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Holds the subject picked from the unallocated list.
    ''' </summary>
    Public Property SelectedLKSubjectViewModel As LKSubjectViewModel
        Get
            Return m_SelectedLKSubjectViewModel
        End Get
        Set(value As LKSubjectViewModel)
            If ChangePropertyValue(m_SelectedLKSubjectViewModel, value) Then
                RaisePropertyChanged("SelectedLKSubjectViewModel")
            End If
        End Set
    End Property
#End Region
#Region "Exam Board"
    ''' <summary>
    ''' Works like the genre list, but matches on ExamBoard and orders alphabetically by
    ''' ExamBoardName.
    ''' </summary>
    Public ReadOnly Property AuditionExamBoardUnallocatedList As List(Of LKExamBoardViewModel)
        Get
            If AvailableExamBoardLK IsNot Nothing AndAlso AuditionExamBoardViewModelCollection IsNot Nothing Then
                Return (From x In AvailableExamBoardLK.Where(Function(x) Not AuditionExamBoardViewModelCollection.VmFilteredList.Any(Function(a) a.ExamBoard = x.ID)) Order By x.ExamBoardName).ToList
            End If
            Return Nothing
        End Get
    End Property
    ''' <summary>
    ''' Holds the exam board picked from the unallocated list.
    ''' </summary>
    Public Property SelectedLKExamBoardViewModel As LKExamBoardViewModel
        Get
            Return m_SelectedLKExamBoardViewModel
        End Get
        Set(value As LKExamBoardViewModel)
            If ChangePropertyValue(m_SelectedLKExamBoardViewModel, value) Then
                RaisePropertyChanged("SelectedLKExamBoardViewModel")
            End If
        End Set
    End Property
#End Region
#Region "Statistics"
    ''' <summary>
    ''' Created in InitialiseViewModel over the applicant collection, so its figures come from the
    ''' same applicants that the grid shows.
    ''' </summary>
    Public Property AttendeesStatisticsViewModel As AttendeesStatisticsViewModel
        Get
            Return m_AttendeesStatisticsViewModel
        End Get
        Set(value As AttendeesStatisticsViewModel)
            If ChangePropertyValue(m_AttendeesStatisticsViewModel, value) Then
                RaisePropertyChanged("AttendeesStatisticsViewModel")
            End If
        End Set
    End Property
#End Region
#End Region
#Region "TimeSlots"

    ''' <summary>
    ''' True once the audition has at least one item in its filtered list. PropertyModified
    ''' re-raises it when AuditionItemViewModelCollection changes. The item collection must not be
    ''' Nothing when this is read.
    ''' </summary>
    Public ReadOnly Property TimeSlotsVisible As Boolean
        Get
            Return AuditionItemViewModelCollection.VmFilteredList.Count > 0
        End Get
    End Property

    ''' <summary>
    ''' The first entry always stands for unallocated applicants, with TimeSlotGuid set to Nothing.
    ''' One entry per time slot follows, sorted by SlotTime, so slots at 10:00 and 09:00 give three
    ''' entries: unallocated, then 09:00, then 10:00. Without applicants the result is empty, and
    ''' without a time slot collection only the unallocated entry is returned.
    ''' </summary>
    Public ReadOnly Property TimeSlotApplicantLists As List(Of TimeSlotApplicantsViewModel)
        Get
            Dim olist As New List(Of TimeSlotApplicantsViewModel)
            If AuditionApplicantViewModelCollection IsNot Nothing Then
                'Add unallocated list
                Dim unallocated As List(Of IPupilActivityViewModel) = (From x In AuditionApplicantViewModelCollection.VmFilteredList Select CType(x, IPupilActivityViewModel)).ToList
                Dim unallocatedVM As New TimeSlotApplicantsViewModel With {.IsAudition = True, .AuditionViewModel = Me, .ApplicantList = unallocated, .TimeSlotGuid = Nothing}
                olist.Add(unallocatedVM)

                'Add each timeslot
                If AuditionTimeSlotViewModelCollection IsNot Nothing Then
                    ' No per-slot filtering happens here. Every slot entry gets this one shared
                    ' list of all filtered applicants and differs only by TimeSlotGuid.
                    Dim CurrentList As List(Of IPupilActivityViewModel) = (From x In AuditionApplicantViewModelCollection.VmFilteredList Select CType(x, IPupilActivityViewModel)).ToList
                    For Each timeSlot In AuditionTimeSlotViewModelCollection.VmFilteredList.OrderBy(Function(x) x.SlotTime)
                        Dim slotVM As New TimeSlotApplicantsViewModel With {.IsAudition = True, .AuditionViewModel = Me, .ApplicantList = CurrentList, .TimeSlotGuid = timeSlot.AuditionTimeSlot}
                        olist.Add(slotVM)
                    Next
                End If
            End If

            'Return
            Return olist
        End Get
    End Property

    ''' <summary>
    ''' Moving to tab 1 while the time slot collection is modified raises TimeSlotApplicantLists
    ''' before the index notification, so the per-slot lists are rebuilt. Other tabs, or an
    ''' unmodified collection, leave the lists as they were.
    ''' </summary>
    Public Property TimeSlotSelectedTabIndex As Integer
        Get
            Return m_TimeSlotSelectedTabIndex
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_TimeSlotSelectedTabIndex, value) Then
                If value = 1 AndAlso AuditionTimeSlotViewModelCollection IsNot Nothing AndAlso AuditionTimeSlotViewModelCollection.Modified Then
                    RaisePropertyChanged("TimeSlotApplicantLists")
                End If
                RaisePropertyChanged("TimeSlotSelectedTabIndex")
            End If
        End Set
    End Property
#End Region
#Region "Language"
    ''' <summary>
    ''' Each caption looks up its key in XperiosLanguage and falls back to the English default
    ''' shown. Several keys differ from the property name, so any renaming must keep the key as it
    ''' is.
    ''' </summary>
    Public ReadOnly Property EditMode_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("EditMode_Label", "Drag Genre from the Available List")
        End Get
    End Property
    ''' <summary>
    ''' Looks up the "DragExamBoards_Label" key, not a key named after this property.
    ''' </summary>
    Public ReadOnly Property ExamEditMode_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DragExamBoards_Label", "Drag Exam Board from the Available List")
        End Get
    End Property
    Public ReadOnly Property AllowDrag_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("AllowDrag_ToolTip", "Drag Genre Items off or onto this list")
        End Get
    End Property
    Public ReadOnly Property AllowDragTo_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("AllowDragTo_ToolTip", "Drag any Items from here over to the list of selected Genre for this Audition")
        End Get
    End Property
    Public ReadOnly Property DragSubject_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("DragSubject_Label", "Drag Subject from the Available List")
        End Get
    End Property
    Public ReadOnly Property DragExamBoards_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DragExamBoards_ToolTip", "Drag Exam Boards off or onto this list")
        End Get
    End Property
    Public ReadOnly Property DragSubject_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DragSubject_ToolTip", "Drag Subject Items off or onto this list")
        End Get
    End Property
    Public ReadOnly Property DragItem_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DragItem_ToolTip", "Drag any Items from here over to the list of selected Subjects for this Audition")
        End Get
    End Property
    Public ReadOnly Property DragExamItem_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DragExamItem_ToolTip", "Drag any Items from here over to the list of selected Exam Boards for this Audition")
        End Get
    End Property
    Public ReadOnly Property AuditionItems_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AuditionItems_Label", "Audition Items")
        End Get
    End Property
    Public ReadOnly Property AdditionalData_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("AdditionalData_Label", "No additional data requested")
        End Get
    End Property
    Public ReadOnly Property RequestSubject_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("RequestSubject_Label", "Request 1st and 2nd Subject")
        End Get
    End Property
    ''' <summary>
    ''' The key is "Request_Subject_ToolTip", which differs in spelling from the property name.
    ''' </summary>
    Public ReadOnly Property RequestSudject_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Request_Subject_ToolTip", "Tick to ask Principle and Secondary Subjects")
        End Get
    End Property
    Public ReadOnly Property RequestTheory_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("RequestTheory_Label", "Request Theory Details")
        End Get
    End Property
    Public ReadOnly Property RequestTheory_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("RequestTheory_ToolTip", "Tick to ask for Theory Details")
        End Get
    End Property
    Public ReadOnly Property RequestTeacher_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("RequestTeacher_Label", "Request Current Teacher and Place")
        End Get
    End Property
    Public ReadOnly Property RequestTeacher_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("RequestTeacher_ToolTip", "Tick to ask for Current Teacher and Place currently learning")
        End Get
    End Property
    Public ReadOnly Property TabDetail_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabDetail_Label", "Detail")
        End Get
    End Property
    Public ReadOnly Property TabApplicants_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabApplicants_Label", "Applicants")
        End Get
    End Property
    Public ReadOnly Property TabOptions_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabOptions_Label", "Options")
        End Get
    End Property
    ''' <summary>
    ''' Shares the general "Instructions" key rather than a tab-specific one.
    ''' </summary>
    Public ReadOnly Property TabInstructions_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Instructions", "Instructions")
        End Get
    End Property
    Public ReadOnly Property TabEvidence_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Evidence_Label", "Evidence")
        End Get
    End Property
    Public ReadOnly Property TabCatalogue_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabCatalogue_Label", "Catalogue")
        End Get
    End Property
    Public ReadOnly Property TabStatistics_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabStatistics_Label", "Statistics")
        End Get
    End Property
    Public ReadOnly Property TabItems_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabAuditionItems_Label", "Audition Items")
        End Get
    End Property
    Public ReadOnly Property TabGenres_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabGenres_Label", "Genres")
        End Get
    End Property
    ''' <summary>
    ''' Uses the "Subjects_Header" key.
    ''' </summary>
    Public ReadOnly Property TabSubjects_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Subjects_Header", "Subjects")
        End Get
    End Property
    Public ReadOnly Property TabExamBoards_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabExamBoards_Label", "Exam Boards")
        End Get
    End Property
    Public ReadOnly Property TabTimeSlot_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TabTimeSlots_Label", "Time Slots")
        End Get
    End Property
    Public ReadOnly Property AuditionSubjects_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("AuditionSubjects_ColLabel", "Audition Subject(s)")
        End Get
    End Property
    Public ReadOnly Property AvailableSubject_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("AvailableSubject_ColLabel", "Avaliable Subject")
        End Get
    End Property
    Public ReadOnly Property AuditionGenre_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("AuditionGenres_Label", "Audition Genre(s)")
        End Get
    End Property

    Public ReadOnly Property AvailableGenre_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("AvailableGenre_Label", "Avaliable Genre")
        End Get
    End Property
    Public ReadOnly Property AuditionExamBoards_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("AuditionExamBoards_ColLabel", "Exam Board(s)")
        End Get
    End Property

    Public ReadOnly Property AvailableExamBoards_ColLabel As String
        Get
            Return XperiosLanguage.GetLanguageString("AvailableExamBoards_ColLabel", "Available Exam Boards")
        End Get
    End Property

    Public ReadOnly Property URLLink_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("URL_Label", "URL Link")
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Meets IPupilActivityParentViewModel by handing back this view model's LeaveReasonLK list
    ''' unchanged.
    ''' </summary>
    Public ReadOnly Property ActivityLeaveReasonLK As List(Of LKLeaveReasonViewModel) Implements IPupilActivityParentViewModel.ActivityLeaveReasonLK
        Get
            Return LeaveReasonLK
        End Get
    End Property

    ''' <summary>
    ''' Hands the full ServiceTypeLK list to pupil-activity children. GetAvailableLK narrows that
    ''' list to audition types only for this view model's own service type choice.
    ''' </summary>
    Public ReadOnly Property ActivityServiceTypeLK As List(Of LKServiceTypeViewModel) Implements IPupilActivityParentViewModel.ActivityServiceTypeLK
        Get
            Return ServiceTypeLK
        End Get
    End Property

#Region "Base Class Overrides"
    ''' <summary>
    ''' Order matters here. The applicant collection must exist before the statistics view model is
    ''' given it. The base initialisation runs last, so these collections are already in place when
    ''' it runs. The grid flags hide the activity description and type columns and show finance,
    ''' pupil and debtor details.
    ''' </summary>
    Public Overrides Sub InitialiseViewModel()
        AuditionApplicantViewModelCollection = New PupilActivityViewModelCollection(Me, Me, True) With {.ShowActivityDscInGrid = False, .ShowActivityTypeInGrid = False, .ShowFinanceInGrid = True, .ShowPupilDetailsInGrid = True, .ShowPupil = True, .ShowDebtor = True}
        AttendeesStatisticsViewModel = New AttendeesStatisticsViewModel With {.PupilActivityViewModelCollection = AuditionApplicantViewModelCollection}

        ContactLedgerViewModelCollection = New ContactLedgerViewModelCollection(Me, Me, False)
        ContactActivityViewModelCollection = New ContactActivityViewModelCollection(Me, Me, False)
        DiaryViewModelCollection = New DiaryViewModelCollection(Me, Me, False)
        MyBase.InitialiseViewModel()
    End Sub

    ''' <summary>
    ''' The new view mode is pushed to the applicant collection, and the time slot collection is
    ''' told to re-evaluate EditMode_Visible. Dragging between the available and allocated lists is
    ''' allowed only in edit mode. The base handler runs after these steps.
    ''' </summary>
    Public Overrides Sub ViewModeChanged()
        If AuditionApplicantViewModelCollection IsNot Nothing Then
            AuditionApplicantViewModelCollection.ViewMode = ViewMode
        End If
        AuditionTimeSlotViewModelCollection.RaisePropertyChanged("EditMode_Visible")
        AllowDrag = (ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode)
        MyBase.ViewModeChanged()
    End Sub
    ''' <summary>
    ''' On entering edit mode with a non-empty AuditionDsc, the image description becomes the name,
    ''' a full stop and the full description. AuditionDsc "Piano" with FullDsc "Grade 5" gives
    ''' "Piano. Grade 5".
    ''' </summary>
    Public Overrides Sub AfterViewModeChanged()
        'Handle description same as name
        If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso AuditionDsc <> "" Then SetImageDescription(AuditionDsc & ". " & FullDsc)
    End Sub
    ''' <summary>
    ''' Returns True with localised text for the two experience-related keys. For any other name it
    ''' returns False and leaves FormattedValue untouched.
    ''' </summary>
    Public Overrides Function UserGetLabelDsc(PropertyName As String, ByRef FormattedValue As String) As Boolean
        Select Case PropertyName
            Case "Request Experience"
                FormattedValue = XperiosLanguage.GetLanguageString("Request Experience", "Request Experience and Reason")
                Return True
            Case "Enter RequestExperience"
                FormattedValue = XperiosLanguage.GetLanguageString("Enter RequestExperience", "Tick to ask for Experience and Reason")
                Return True
        End Select
        Return False
    End Function
    ''' <summary>
    ''' Evidence shows when EvidenceRequired is non-zero. Applicants and Statistics show only in
    ''' view mode, not in edit mode. Genres follow the configuration's UseGenre setting. Every other
    ''' tab name is visible.
    ''' </summary>
    Public Overrides Function GetTabVisible(param As Object) As Boolean
        'DEfult is visible, only some tabs are not
        Select Case CStr(param)
            Case "Evidence" : Return EvidenceRequired.Value <> 0
            Case "Applicants", "Statistics" : Return ViewMode = TortenixCoreEnums.ViewModeEnum.ViewMode
            Case "Genres" : Return XperiosViewModel.CurrentConfiguration.UseGenre
            Case Else : Return True
        End Select
    End Function
    ''' <summary>
    ''' The base bookkeeping runs first, and the switch then raises notifications for properties
    ''' derived from the one that changed.
    ''' </summary>
    Public Overrides Sub PropertyModified(Of T)(PropertyName As String, OldValue As T, Optional SetModified As Boolean = True)
        MyBase.PropertyModified(PropertyName, OldValue, SetModified)

        Select Case PropertyName
            Case "AuditionDsc", "FullDsc" 'Handle description same as name'
                If ViewMode = TortenixCoreEnums.ViewModeEnum.EditMode AndAlso AuditionDsc <> "" Then SetImageDescription(AuditionDsc & ". " & FullDsc)
            Case "ActivitySection_IsChecked"
                RaisePropertyChanged("TabVisible")
                RaisePropertyChanged("ActivityLevel_Visible")
            Case "RequestGenre"
                RaisePropertyChanged("Genre_IsChecked")
            Case "RequestSubject"
                RaisePropertyChanged("Subject_IsChecked")
            Case "CurrentListViewModel"
                ToolbarCoordinator.RefreshToolbarOnce()
            Case "AuditionItemViewModelCollection"
                RaisePropertyChanged("TimeSlotsVisible")
            Case "EvidenceRequired" 'Show evidence tab
                RaisePropertyChanged("TabVisible")
                RaisePropertyChanged("EvidenceDsc_Visible")
                AuditionApplicantViewModelCollection.RaisePropertyChanged("TabEvidence_Visible")
            Case "RequestExperience"
                AuditionApplicantViewModelCollection.RaisePropertyChanged("TabExperience_Visible")
            Case "RequestReason"
                AuditionApplicantViewModelCollection.RaisePropertyChanged("TabReason_Visible")
            ' Choosing an academic year copies its start and end into StartDate and EndDate. If
            ' the year lookup is not resolved, both dates keep their values.
            Case "AcademicYear" 'Get the year start and end from the relevant year. These will be bypassed
                If AcademicYear_AcademicYearLK IsNot Nothing Then
                    StartDate = AcademicYear_AcademicYearLK.YearStart
                    EndDate = AcademicYear_AcademicYearLK.YearEnd
                End If
            ' These notifications refresh the date bounds that bindings read.
            Case "StartDate", "EndDate"
                RaisePropertyChanged("StartMinDate")
                RaisePropertyChanged("StartMaxDate")
                RaisePropertyChanged("FinishMinDate")
            ' Changing the service type replaces LedgerCode with the code linked to that service
            ' type, overwriting any value entered earlier.
            Case "ServiceType"
                LedgerCode = ServiceType_LedgerCode
        End Select

    End Sub
    ''' <summary>
    ''' Runs before the item is fetched, so the mask is already in place when the fetch runs.
    ''' </summary>
    Public Overrides Sub BeforeGetItem()
        IncludeDependantsMask = 31
    End Sub

    ''' <summary>
    ''' Only ActivityLevel is decided here: it is shown when ActivitySection_IsChecked is set and
    ''' hidden otherwise. Every other name gets Notspecified, which leaves the decision to the
    ''' caller.
    ''' </summary>
    Public Overrides Function UserCodeCheckVisibility(PropertyName As String) As TortenixCoreEnums.CheckVisibilityEnum
        Select Case PropertyName
            Case "ActivityLevel" : Return If(ActivitySection_IsChecked, TortenixCoreEnums.CheckVisibilityEnum.Show, TortenixCoreEnums.CheckVisibilityEnum.Hide)
        End Select
        Return TortenixCoreEnums.CheckVisibilityEnum.Notspecified
    End Function

    ''' <summary>
    ''' Only a request for service types gets a list. That list is ServiceTypeLK filtered to entries
    ''' whose category, cast to ServiceTypeCategoryEnum, IsAuditionServiceType accepts. Any other
    ''' list type, or a missing ServiceTypeLK, gives Nothing.
    ''' </summary>
    Public Overrides Function GetAvailableLK(Of ListType As ILKBaseViewModel)() As IEnumerable(Of ListType)
        'So Service type does not try and get codes in View Mode
        If GetType(ListType) Is GetType(LKServiceTypeViewModel) Then

            If ServiceTypeLK Is Nothing Then Return Nothing
            Return (From x In ServiceTypeLK Where ServiceTypeModel.IsAuditionServiceType(CType(x.ServiceTypeCategory, ServiceTypeModel.ServiceTypeCategoryEnum))).ToList
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' The filter tool is offered only when filtering is off, tab 1 is selected and the applicant
    ''' collection exists.
    ''' </summary>
    Public Overrides Function ShowFilterOnTool() As Boolean
        Return FilterOn = False AndAlso SelectedTabIndex = 1 AndAlso AuditionApplicantViewModelCollection IsNot Nothing
    End Function
#End Region
End Class
