' Serves a list of activity plan view models, together with the lookups, captions, schedule
' options and load and save steps that a plan screen binds to. Each lookup property reads by name
' from ParentViewModel or RootViewModel while IsDependancyViewModel is True, and from its own
' field otherwise. Its Available counterpart either reads the parent's filtered list or passes the
' lookup through FilterLookup with a fixed key. The diary, ledger, contact, pupil and plan
' collections are all taken from the root, which must implement IActivityServiceViewModel. Loading
' runs from LoadActivityPlanDataAsync, which picks a loader by ScheduleOwnerType, through a
' per-owner loader that skips owners already in ActivityPlansLoaded, to
' AddActivityPlanLookupsAsync, which loads summaries and refreshes the list. Saving goes through
' UpdateListAsync, which calls the item hooks in a fixed order around one batch update and then
' accepts changes and drops deleted plans.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ActivityPlanViewModelCollection
    Inherits ListBaseViewModelCollection(Of ActivityPlanViewModel)
    Implements IHelpPopup
    Implements IActivityClientViewModel
    Implements IExcelViewModel

#Region "Fields"

    ''' <summary>
    ''' These lookup fields hold data only for a non-dependent instance. A dependent instance reads
    ''' through to its parent or root, so values stored here are ignored while IsDependancyViewModel
    ''' is True.
    ''' </summary>
    Private m_AcademicYearLK As List(Of LKAcademicYearViewModel)
    Private m_ActivityLK As List(Of LKActivityViewModel)
    Private m_ActivityRateLK As List(Of LKActivityRateViewModel)
    Private m_AuditionLK As List(Of LKAuditionViewModel)
    Private m_CentreLK As List(Of LKCentreViewModel)
    Private m_EventLK As List(Of LKEventViewModel)
    Private m_ExamSessionLK As List(Of LKExamSessionViewModel)
    Private m_GroupLK As List(Of LKGroupViewModel)
    Private m_LedgerCodeLK As List(Of LKLedgerCodeViewModel)
    Private m_ServiceTypeLK As List(Of LKServiceTypeViewModel)
    Private m_VATCodeLK As List(Of LKVATCodeViewModel)
    Private m_TaskResultLK As List(Of LKTaskResultViewModel)
    Private m_RegisterKeyLK As List(Of LKRegisterKeyViewModel)
    Private m_LeaveReasonLK As List(Of LKLeaveReasonViewModel)
    Private m_AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
    Private m_TeacherLK As List(Of LKTeacherViewModel)
    Private m_TeacherContractLK As List(Of LKTeacherContractViewModel)
    ''' <summary>
    ''' These are public lists of Guids, so other classes can add to them directly. They can also
    ''' hold the same Guid more than once, because a List does not stop duplicates.
    ''' </summary>
    Public ActivityPlansLoaded As New List(Of Guid)
    Public SLALoaded As New List(Of Guid)
    ''' <summary>
    ''' A System.Threading.Timer invokes its callback on a thread-pool thread, not the UI thread, so
    ''' whatever it sets is set off the UI thread.
    ''' </summary>
    Private HelpTimer As Threading.Timer
    Private WaitingListLoaded As Boolean = False
    ''' <summary>
    ''' This is nullable so that "no plan" is distinct from Guid.Empty.
    ''' </summary>
    Private CurrentlyLoadingDetailForActivityPlan As Guid?
    Private m_ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
    ''' <summary>
    ''' Pairs are kept in a list rather than a dictionary, so the same key may appear with several
    ''' values.
    ''' </summary>
    Private _TeacherInvolementYears As List(Of KeyValuePair(Of Guid, Guid))
    ''' <summary>
    ''' The list and applications views both start in their list layouts. These values change only
    ''' through the matching property setters, which raise change notification.
    ''' </summary>
    Private m_ActivityPlanDisplayType As ActivityPlanDisplayTypeEnum = ActivityPlanDisplayTypeEnum.ActivityPlanList
    Private m_ApplicationsDisplayType As ApplicationsDisplayTypeEnum = ApplicationsDisplayTypeEnum.ApplicationsList
    Private m_LKContactViewModelCollection As LKContactViewModelCollection
    Private m_EditDiaryInfoViewModel As EditDiaryInfoViewModel
    ''' <summary>
    ''' This starts True, so the option reads as set until something clears it through
    ''' ApplyChangeToAllFollowing.
    ''' </summary>
    Private m_ApplyChangeToAllFollowing As Boolean = True
    ''' <summary>
    ''' This list is created with the instance and exposed read-only by ServiceTypeTuitionFilter.
    ''' The reference never changes, so callers change the filter by editing its contents.
    ''' </summary>
    Private _ServiceTypeTuitionFilter As New List(Of ServiceTypeModel.ServiceTypeCategoryEnum)
    Private m_ApplicationsVisible As Boolean
    ''' <summary>
    ''' The owner id and type are read at call time by LoadActivityPlanDataAsync. Changing them does
    ''' not trigger a load by itself.
    ''' </summary>
    Private m_ScheduleOwnerID As Guid
    Private m_ScheduleOwnerName As String
    Private m_ScheduleOwnerType As XperiosEnums.ScheduleOwnerTypeEnum
    ''' <summary>
    ''' This stays at the integer default until AcademicYearNo is set, usually through
    ''' SetCurrentAcademicYearNo, which each owner loader calls before fetching plans.
    ''' </summary>
    Private m_AcademicYearNo As Integer
    Private m_WaitingListViewModelCollection As TuitionApplicantViewModelCollection
    Private m_ActivityPlanMode As ActivityPlanModeEnum = ActivityPlanModeEnum.Blank
    Private m_NewActivityPlanViewModel As ActivityPlanViewModel
    ''' <summary>
    ''' Each owner loader sets this flag to True before its server calls and back to False after a
    ''' successful load.
    ''' </summary>
    Private m_ActivityPlansLoading As Boolean
    Private m_ActivityPlanSelectedTab As Integer
    Private _TeacherContractSummaryViewModelList As List(Of TeacherContractSummaryViewModel)
    Private _ActivityPlanSummaryViewModel As ActivityPlanSummaryViewModel
    Private m_SLAViewModelCollection As SLAViewModelCollection
    Private _BrushVersion As Integer
    Private m_ScheduleViewOption As ScheduleViewOptionEnum
    ''' <summary>
    ''' Both ends start at the moment of construction, so the initial range has zero length until it
    ''' is set.
    ''' </summary>
    Private m_SelectedTimeRange As New DateRange With {.StartDateRange = Now, .EndDateTime = Now}
    Private m_MinimumDate As Date?
    Private m_MaximumDate As Date?
    Private m_AllowAppointmentEdit As Boolean
    Private m_ShowOptions As Boolean = False
    Private m_ShowAppointmentEdit As Boolean
    Private m_ReferenceDate As Date?
    ''' <summary>
    ''' This is Nothing until SelectedDates is assigned, so readers must allow for a missing list.
    ''' </summary>
    Private m_SelectedDates As List(Of Date)
    ''' <summary>
    ''' The default timeslot is 15 minutes.
    ''' </summary>
    Private m_TimeslotInterval As New TimeSpan(0, 15, 0)
    ''' <summary>
    ''' Only the ScheduleViewOption and TimeslotInterval setters set this flag to True, and only
    ''' when their value actually changes.
    ''' </summary>
    Private m_OptionsModified As Boolean
    Private m_HelpPopupEnabled As Boolean = False
    Private m_ShowHelpPopup As Boolean = False
    ''' <summary>
    ''' The list reference is ReadOnly but its contents are not, so years can still be added or
    ''' cleared.
    ''' </summary>
    Private ReadOnly LoadedDiaryYears As New List(Of Integer)
    Private m_ScheduleResources As ObservableCollection(Of ScheduleResource)
    Private m_ScheduleCalendars As ObservableCollection(Of ScheduleResourceCalendar)
    Private m_SelectedActivity As DiaryViewModel
    Private m_SelectedTeacherActivity As DiaryViewModel
    Private m_ScheduleCommand As Object
    ''' <summary>
    ''' These two back the IExcelViewModel members used during grid export.
    ''' </summary>
    Private m_DataGridUID As String
    Private m_CurrentExportRecord As Integer

#End Region

#Region "Constructor(s)"
    ''' <summary>
    ''' IsDependancyViewModel defaults to True, so a caller that omits it gets an instance that
    ''' reads its lookups from ParentViewModel and RootViewModel. Those must then be non-Nothing
    ''' before any lookup is read.
    ''' </summary>
    Public Sub New(RootViewModel As IUpdateableViewModel, ParentViewModel As IUpdateableViewModel, Optional IsDependancyViewModel As Boolean = True)
        'Stores the Root ViewModel
        SetRootViewModel(RootViewModel)

        'Stores the Dependency ViewModel
        Me.ParentViewModel = ParentViewModel

        'Sets if the View Model is a Dependancy of another View Model
        Me.IsDependancyViewModel = IsDependancyViewModel

        'Sets if the ViewModel is complex
        Me.ComplexViewModel = False

        ' Initialisation runs last because the lookup properties decide where to read from using
        ' ParentViewModel, RootViewModel and IsDependancyViewModel. Those must already be set
        ' before anything in InitialiseViewModel touches them.
        InitialiseViewModel()
    End Sub

#End Region

#Region "Column Labels"

    ''' <summary>
    ''' This has no backing field, so each read asks UserGetLabelDsc again. No change notification
    ''' is raised here, so a new caption appears only when a binding reads the property again.
    ''' </summary>
    Public ReadOnly Property Activity_ColLabel As String
        Get
            ' LabelText starts empty. When UserGetLabelDsc returns True, whatever it holds
            ' afterwards is returned as is, with no fallback to the language string.
            Dim LabelText As String = ""
            ' A user-defined caption takes precedence. Only when UserGetLabelDsc reports none does
            ' the language string, keyed by the same name, supply the text, and the second
            ' argument is its default. All the caption properties below follow this pattern, each
            ' with its own key.
            If Not UserGetLabelDsc("Activity", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("Activity", "Activity")
            End If
            Return LabelText
        End Get
    End Property

    ''' <summary>
    ''' The key "ActivityPlan" is shared with nothing else here. ActivityPlanDsc_ColLabel has its
    ''' own key even though both fall back to the same default text.
    ''' </summary>
    Public ReadOnly Property ActivityPlan_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("ActivityPlan", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("ActivityPlan", "Activity Plan")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ActivityPlanDsc_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("ActivityPlanDsc", LabelText) Then
                ' This key is separate from "ActivityPlan" even though the default text is the
                ' same, so users can caption the description column differently from the plan
                ' column.
                LabelText = XperiosLanguage.GetLanguageString("ActivityPlanDsc", "Activity Plan")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property Audition_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("Audition", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("Audition", "Audition")
            End If
            Return LabelText
        End Get
    End Property

    ''' <summary>
    ''' Captions for id columns use keys ending in "ID", so a user caption must be stored under
    ''' "CentreID", not "Centre".
    ''' </summary>
    Public ReadOnly Property CentreID_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("CentreID", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("CentreID", "Centre ID")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ContactCategory_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("ContactCategory", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("ContactCategory", "Contact Category")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property Debtor_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("Debtor", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("Debtor", "Debtor")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property EndDate_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("EndDate", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("EndDate", "End Date")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property EventID_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("EventID", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("EventID", "Event ID")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ExamSession_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("ExamSession", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("ExamSession", "Exam Session")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property GroupID_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("GroupID", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("GroupID", "Group ID")
            End If
            Return LabelText
        End Get
    End Property

    ''' <summary>
    ''' The key and the default text differ only in spacing. UserGetLabelDsc and GetLanguageString
    ''' are both looked up by the unspaced key.
    ''' </summary>
    Public ReadOnly Property IgnoreBankHolidays_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("IgnoreBankHolidays", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("IgnoreBankHolidays", "Ignore Bank Holidays")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property LedgerCode_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("LedgerCode", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("LedgerCode", "Ledger Code")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property LinkedToTerms_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("LinkedToTerms", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("LinkedToTerms", "Linked To Terms")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property SchoolID_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("SchoolID", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("SchoolID", "School ID")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property ServiceType_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("ServiceType", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("ServiceType", "Service Type")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property StartDate_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("StartDate", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("StartDate", "Start Date")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property VATCode_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("VATCode", LabelText) Then
                ' The fallback text here is the key itself, VATCode, so it shows that way whenever
                ' no user or language caption exists.
                LabelText = XperiosLanguage.GetLanguageString("VATCode", "VATCode")
            End If
            Return LabelText
        End Get
    End Property

    Public ReadOnly Property VenueID_ColLabel As String
        Get
            Dim LabelText As String = ""
            If Not UserGetLabelDsc("VenueID", LabelText) Then
                LabelText = XperiosLanguage.GetLanguageString("VenueID", "Venue ID")
            End If
            Return LabelText
        End Get
    End Property

#End Region

#Region "Update Stages"

    ''' <summary>
    ''' A save is marked as pending on the root at most once per call. For example, with three plans
    ''' of which two are modified, UpdateStages rises by one. UpdateListAsync later sends both in
    ''' one batch and raises UpdateProgress by one, so stages and progress pair up one to one.
    ''' </summary>
    Public Sub IncrementUpdateStages()
        ' Without a root there is no counter to bump, so pending changes in this collection are
        ' not flagged for saving.
        If RootViewModel IsNot Nothing Then
            ' Only items with a model count, and items whose ItemModelBase is Nothing are skipped.
            ' The root's counter rises by one per call however many items are pending, and not at
            ' all when nothing is added, modified or deleted.
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
                ' The root's counter is changed directly, so this works only while the root
                ' outlives this collection.
                RootViewModel.UpdateStages += 1
            End If
        End If
    End Sub

#End Region

#Region "IExcelFilterViewModel Methods"

    'Copy of LookUps to Facilitate Filtering List Members from the Filter List
    Public Property AcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel = True Then
                ' In dependency mode the getter reads the parent's "AcademicYearLK" property by
                ' name, so this string must match that property's name exactly or the list
                ' silently comes back from the wrong place. The setter always writes the local
                ' field, which the getter returns only when IsDependancyViewModel is False.
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AcademicYearLK")
            Else
                ' This must be set before AvailableAcademicYearLK is read in non-dependent mode,
                ' because that property hands it to FilterLookup without a Nothing check.
                Return m_AcademicYearLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
            ' The setter raises no change notification, so views bound to this list or to
            ' AvailableAcademicYearLK do not refresh just because it was replaced.
            m_AcademicYearLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableAcademicYearLK As List(Of LKAcademicYearViewModel)
        Get
            If IsDependancyViewModel = True Then
                ' A dependent instance takes the parent's already filtered list instead of
                ' filtering its own copy, so the parent's filter state decides what appears here.
                Return ParentViewModel.GetValue(Of List(Of LKAcademicYearViewModel))("AvailableAcademicYearLK")
            Else
                ' Filtering is keyed by the string "AcademicYear". Each Available property passes
                ' its own key, and that key must stay paired with the matching lookup list.
                Return FilterLookup("AcademicYear", AcademicYearLK)
            End If
        End Get
    End Property
    Public Property ActivityLK As List(Of LKActivityViewModel)
        Get
            If IsDependancyViewModel = True Then
                ' This follows the same rule as AcademicYearLK: parent by name when dependent,
                ' otherwise the local field. The other parent-backed lookups down to VATCodeLK
                ' behave the same way.
                Return ParentViewModel.GetValue(Of List(Of LKActivityViewModel))("ActivityLK")
            Else
                Return m_ActivityLK
            End If
        End Get
        Set(value As List(Of LKActivityViewModel))
            m_ActivityLK = value
        End Set
    End Property

    ''' <summary>
    ''' The parent must expose a property named exactly "AvailableActivityLK" for a dependent
    ''' instance to get a list here.
    ''' </summary>
    Public ReadOnly Property AvailableActivityLK As List(Of LKActivityViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKActivityViewModel))("AvailableActivityLK")
            Else
                Return FilterLookup("Activity", ActivityLK)
            End If
        End Get
    End Property
    Public Property ActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("ActivityRateLK")
            Else
                Return m_ActivityRateLK
            End If
        End Get
        Set(value As List(Of LKActivityRateViewModel))
            m_ActivityRateLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableActivityRateLK As List(Of LKActivityRateViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKActivityRateViewModel))("AvailableActivityRateLK")
            Else
                ' The key "ActivityRate" must match the key FilterLookup uses for activity rates,
                ' or the wrong filter is applied.
                Return FilterLookup("ActivityRate", ActivityRateLK)
            End If
        End Get
    End Property
    Public Property AuditionLK As List(Of LKAuditionViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKAuditionViewModel))("AuditionLK")
            Else
                Return m_AuditionLK
            End If
        End Get
        Set(value As List(Of LKAuditionViewModel))
            m_AuditionLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableAuditionLK As List(Of LKAuditionViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKAuditionViewModel))("AvailableAuditionLK")
            Else
                Return FilterLookup("Audition", AuditionLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' In dependency mode a list assigned through this setter is kept but never read, because the
    ''' getter goes to the parent.
    ''' </summary>
    Public Property CentreLK As List(Of LKCentreViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKCentreViewModel))("CentreLK")
            Else
                Return m_CentreLK
            End If
        End Get
        Set(value As List(Of LKCentreViewModel))
            m_CentreLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableCentreLK As List(Of LKCentreViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKCentreViewModel))("AvailableCentreLK")
            Else
                ' The non-dependent path passes CentreLK straight to FilterLookup. The lookup must
                ' therefore be assigned before this is read.
                Return FilterLookup("Centre", CentreLK)
            End If
        End Get
    End Property
    Public Property EventLK As List(Of LKEventViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKEventViewModel))("EventLK")
            Else
                Return m_EventLK
            End If
        End Get
        Set(value As List(Of LKEventViewModel))
            m_EventLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableEventLK As List(Of LKEventViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKEventViewModel))("AvailableEventLK")
            Else
                Return FilterLookup("Event", EventLK)
            End If
        End Get
    End Property
    Public Property ExamSessionLK As List(Of LKExamSessionViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKExamSessionViewModel))("ExamSessionLK")
            Else
                Return m_ExamSessionLK
            End If
        End Get
        Set(value As List(Of LKExamSessionViewModel))
            m_ExamSessionLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableExamSessionLK As List(Of LKExamSessionViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKExamSessionViewModel))("AvailableExamSessionLK")
            Else
                Return FilterLookup("ExamSession", ExamSessionLK)
            End If
        End Get
    End Property
    Public Property GroupLK As List(Of LKGroupViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKGroupViewModel))("GroupLK")
            Else
                Return m_GroupLK
            End If
        End Get
        Set(value As List(Of LKGroupViewModel))
            m_GroupLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableGroupLK As List(Of LKGroupViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKGroupViewModel))("AvailableGroupLK")
            Else
                ' The filter key is "Group", not "GroupID", even though the caption key for the
                ' same column is "GroupID".
                Return FilterLookup("Group", GroupLK)
            End If
        End Get
    End Property
    Public Property LedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKLedgerCodeViewModel))("LedgerCodeLK")
            Else
                Return m_LedgerCodeLK
            End If
        End Get
        Set(value As List(Of LKLedgerCodeViewModel))
            m_LedgerCodeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableLedgerCodeLK As List(Of LKLedgerCodeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKLedgerCodeViewModel))("AvailableLedgerCodeLK")
            Else
                Return FilterLookup("LedgerCode", LedgerCodeLK)
            End If
        End Get
    End Property
    Public Property ServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("ServiceTypeLK")
            Else
                Return m_ServiceTypeLK
            End If
        End Get
        Set(value As List(Of LKServiceTypeViewModel))
            m_ServiceTypeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableServiceTypeLK As List(Of LKServiceTypeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKServiceTypeViewModel))("AvailableServiceTypeLK")
            Else
                Return FilterLookup("ServiceType", ServiceTypeLK)
            End If
        End Get
    End Property
    ''' <summary>
    ''' This is the last lookup read from ParentViewModel. The lookups below it read from
    ''' RootViewModel when dependent.
    ''' </summary>
    Public Property VATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("VATCodeLK")
            Else
                Return m_VATCodeLK
            End If
        End Get
        Set(value As List(Of LKVATCodeViewModel))
            m_VATCodeLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableVATCodeLK As List(Of LKVATCodeViewModel)
        Get
            If IsDependancyViewModel = True Then
                Return ParentViewModel.GetValue(Of List(Of LKVATCodeViewModel))("AvailableVATCodeLK")
            Else
                Return FilterLookup("VATCode", VATCodeLK)
            End If
        End Get
    End Property

    Public Property TaskResultLK As List(Of LKTaskResultViewModel)
        Get
            If IsDependancyViewModel = True Then
                ' Unlike the lookups above, this one and the five that follow read from
                ' RootViewModel rather than ParentViewModel. A dependent instance therefore shares
                ' the root's list even when a different parent sits in between.
                Return RootViewModel.GetValue(Of List(Of LKTaskResultViewModel))("TaskResultLK")
            Else
                Return m_TaskResultLK
            End If
        End Get
        Set(value As List(Of LKTaskResultViewModel))
            m_TaskResultLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableTaskResultLK As List(Of LKTaskResultViewModel)
        Get
            ' The Available lists for TaskResult, RegisterKey, LeaveReason, AcademicYearTerm,
            ' Teacher and TeacherContract are always filtered here, even in dependency mode. They
            ' return Nothing rather than an empty list when the source lookup is Nothing, so
            ' bindings and callers must allow for Nothing.
            If TaskResultLK IsNot Nothing Then
                ' In dependency mode TaskResultLK is the root's list, but FilterLookup runs on
                ' this instance. The filter applied is therefore this instance's, not the root's.
                Return FilterLookup("TaskResult", TaskResultLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property RegisterKeyLK As List(Of LKRegisterKeyViewModel)
        Get
            If IsDependancyViewModel = True Then
                ' This reads the root, so a dependent instance whose root is Nothing fails here
                ' rather than falling back to the local field.
                Return RootViewModel.GetValue(Of List(Of LKRegisterKeyViewModel))("RegisterKeyLK")
            Else
                Return m_RegisterKeyLK
            End If
        End Get
        Set(value As List(Of LKRegisterKeyViewModel))
            m_RegisterKeyLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableRegisterKeyLK As List(Of LKRegisterKeyViewModel)
        Get
            ' The Nothing check covers both a root that has no list and a non-dependent instance
            ' whose field was never set.
            If RegisterKeyLK IsNot Nothing Then
                Return FilterLookup("RegisterKey", RegisterKeyLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property LeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If IsDependancyViewModel = True Then
                ' This is root-backed like RegisterKeyLK. The property name string must match the
                ' root's property exactly.
                Return RootViewModel.GetValue(Of List(Of LKLeaveReasonViewModel))("LeaveReasonLK")
            Else
                Return m_LeaveReasonLK
            End If
        End Get
        Set(value As List(Of LKLeaveReasonViewModel))
            m_LeaveReasonLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableLeaveReasonLK As List(Of LKLeaveReasonViewModel)
        Get
            If LeaveReasonLK IsNot Nothing Then
                Return FilterLookup("LeaveReason", LeaveReasonLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property AcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        'Gets the LookUp List for Academic Year Terms if it exists
        Get
            If IsDependancyViewModel = True Then
                ' This is also the source for LKAcademicYearTermViewModelList, which narrows it to
                ' the terms of the selected AcademicYear.
                Return RootViewModel.GetValue(Of List(Of LKAcademicYearTermViewModel))("AcademicYearTermLK")
            Else
                Return m_AcademicYearTermLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearTermViewModel))
            m_AcademicYearTermLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableAcademicYearTermLK As List(Of LKAcademicYearTermViewModel)
        'Gets the LookUp List for Available Academic Year Terms if it exists
        Get
            ' When AcademicYearTermLK is Nothing, Nothing is returned rather than an empty list,
            ' which stops FilterLookup from receiving a null source.
            If AcademicYearTermLK IsNot Nothing Then
                Return FilterLookup("AcademicYearTerm", AcademicYearTermLK)
            Else
                'No LookUp List
                Return Nothing
            End If
        End Get
    End Property
    Public Property TeacherLK As List(Of LKTeacherViewModel)
        Get
            If IsDependancyViewModel = True Then
                ' Teachers come from the root, so dependent instances under different parents
                ' still see one shared teacher list.
                Return RootViewModel.GetValue(Of List(Of LKTeacherViewModel))("TeacherLK")
            Else
                Return m_TeacherLK
            End If
        End Get
        Set(value As List(Of LKTeacherViewModel))
            m_TeacherLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableTeacherLK As List(Of LKTeacherViewModel)
        Get
            If TeacherLK IsNot Nothing Then
                Return FilterLookup("Teacher", TeacherLK)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Property TeacherContractLK As List(Of LKTeacherContractViewModel)
        Get
            If IsDependancyViewModel = True Then
                ' Contracts are root-backed and filtered locally with the key "TeacherContract" by
                ' AvailableTeacherContractLK.
                Return RootViewModel.GetValue(Of List(Of LKTeacherContractViewModel))("TeacherContractLK")
            Else
                Return m_TeacherContractLK
            End If
        End Get
        Set(value As List(Of LKTeacherContractViewModel))
            m_TeacherContractLK = value
        End Set
    End Property

    Public ReadOnly Property AvailableTeacherContractLK As List(Of LKTeacherContractViewModel)
        Get
            If TeacherContractLK IsNot Nothing Then
                Return FilterLookup("TeacherContract", TeacherContractLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

#End Region

#Region "IActivityClientViewModel Implementation"
    'NB - Cannot have a child relationship to Activity as you will get recurcive updates
    'This is because activity has a Child relationship to the Activity Plan

    Public ReadOnly Property ContactLedgerViewModelCollection As ContactLedgerViewModelCollection
        Get
            ' RootViewModel?.GetType yields Nothing when there is no root, and
            ' IsAssignableFrom(Nothing) is False. A missing root therefore takes the error branch
            ' just like a root of the wrong type.
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) = True Then
                ' This property has no Implements clause, so it is reached only through this class
                ' type and not through IActivityClientViewModel.
                Return CType(RootViewModel, IActivityServiceViewModel).ContactLedgerViewModelCollection
            Else
                ' The error is reported and Nothing is returned rather than thrown, so every
                ' caller must check for Nothing before using the ledger collection.
                DisplayErrorMessage("Ref to FinanceManager", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property DiaryViewModelCollection As DiaryViewModelCollection Implements IActivityClientViewModel.DiaryViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) = True Then
                ' The diary collection belongs to the root, so changes made through it are tracked
                ' and saved with the root.
                Return CType(RootViewModel, IActivityServiceViewModel).DiaryViewModelCollection
            Else
                ' The message is shown with its last argument True, and the caller still receives
                ' Nothing and must check for it.
                DisplayErrorMessage("Ref to DiaryViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property ContactActivityViewModelCollection As ContactActivityViewModelCollection Implements IActivityClientViewModel.ContactActivityViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) = True Then
                ' This uses the same root check as above. It returns Nothing after reporting an
                ' error when the root lacks IActivityServiceViewModel.
                Return CType(RootViewModel, IActivityServiceViewModel).ContactActivityViewModelCollection
            Else
                DisplayErrorMessage("Ref to ContactActivityViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Like ContactLedgerViewModelCollection, this carries no Implements clause. Interface callers
    ''' therefore cannot reach it.
    ''' </summary>
    Public ReadOnly Property ActivityPlanViewModelCollection As ActivityPlanViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) = True Then
                ' This returns the root's collection, which need not be this instance. Code that
                ' reaches plans through the interface works on the root's copy.
                Return CType(RootViewModel, IActivityServiceViewModel).ActivityPlanViewModelCollection
            Else
                DisplayErrorMessage("Ref to ActivityPlanViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' This has no Implements clause either. It returns Nothing after an error message when the
    ''' root lacks IActivityServiceViewModel.
    ''' </summary>
    Public ReadOnly Property PupilActivityViewModelCollection As PupilActivityViewModelCollection
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) = True Then
                ' Pupil activity data comes from the root, not the parent, regardless of
                ' IsDependancyViewModel.
                Return CType(RootViewModel, IActivityServiceViewModel).PupilActivityViewModelCollection
            Else
                DisplayErrorMessage("Ref to PupilActivityViewModelCollection", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return Nothing
            End If
        End Get
    End Property

    Public ReadOnly Property IsParentOnScheduleView As Boolean Implements IActivityClientViewModel.IsParentOnScheduleView
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) = True Then
                ' The root's IsChildOnScheduleView becomes this collection's
                ' IsParentOnScheduleView, which maps the root's view of its child onto this
                ' object's view of its parent.
                Return CType(RootViewModel, IActivityServiceViewModel).IsChildOnScheduleView
            Else
                DisplayErrorMessage("Ref to IsOnScheduleView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                ' On a missing or wrongly typed root this reports False after the error message
                ' rather than throwing, so callers cannot tell "not on view" from "no root".
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property IsParentOnDiaryView As Boolean Implements IActivityClientViewModel.IsParentOnDiaryView
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) = True Then
                ' This mirrors IsParentOnScheduleView for the diary view, using the root's
                ' IsChildOnDiaryView flag.
                Return CType(RootViewModel, IActivityServiceViewModel).IsChildOnDiaryView
            Else
                DisplayErrorMessage("Ref to IsOnDiaryView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property IsOnScheduleView As Boolean Implements IActivityClientViewModel.IsOnScheduleView
        Get
            ' This collection always reports itself as not being on the schedule or diary view.
            ' Whether a view is showing is decided only through the parent flags above.
            Return False
        End Get
    End Property

    Public ReadOnly Property IsOnDiaryView As Boolean Implements IActivityClientViewModel.IsOnDiaryView
        Get
            Return False
        End Get
    End Property

#End Region

#Region "IExcelViewModel Fields and Properties"
    Public Property DataGridUID As String Implements IExcelViewModel.DataGridUID
        Get
            Return m_DataGridUID
        End Get
        Set(value As String)
            ' The property name is not handed to ChangePropertyValue here. Notification is raised
            ' explicitly, and only when ChangePropertyValue reports a change.
            If Me.ChangePropertyValue(m_DataGridUID, value, "") Then
                RaisePropertyChanged("DataGridUID")
            End If
        End Set
    End Property

    Public Property CurrentExportRecord As Integer Implements IExcelViewModel.CurrentExportRecord
        Get
            Return m_CurrentExportRecord
        End Get
        Set(value As Integer)
            ' Setting the same record number again raises nothing, because ChangePropertyValue
            ' reports no change.
            If Me.ChangePropertyValue(m_CurrentExportRecord, value, "") Then
                RaisePropertyChanged("CurrentExportRecord")
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is an auto-property and holds Nothing until something assigns a function to it.
    ''' </summary>
    Property GetFilteredDataAction As Func(Of List(Of Object)) Implements IExcelViewModel.GetFilteredDataAction
#End Region

#Region "Resource Assignments"

    Public ReadOnly Property ResourceAssignmentViewModelCollection As ResourceAssignmentViewModelCollection
        Get
            ' This returns the field as it stands. It is not created on first access and stays
            ' Nothing until assigned.
            Return m_ResourceAssignmentViewModelCollection
        End Get
    End Property

#End Region

#Region "Schedule Owner, Mode and Options"

    Public Property ScheduleOwnerID As Guid
        Get
            Return m_ScheduleOwnerID
        End Get
        Set(value As Guid)
            ' CalendarOwner is derived from this id, so a real change also raises "CalendarOwner"
            ' for bindings that compare owners.
            If ChangePropertyValue(m_ScheduleOwnerID, value, "ScheduleOwnerID") Then RaisePropertyChanged("CalendarOwner")
        End Set
    End Property

    Public Property ScheduleOwnerName As String
        Get
            Return m_ScheduleOwnerName
        End Get
        Set(value As String)
            ' No derived property depends on the name, so only its own notification is raised.
            ChangePropertyValue(m_ScheduleOwnerName, value, "ScheduleOwnerName")
        End Set
    End Property

    Public Property ScheduleOwnerType As XperiosEnums.ScheduleOwnerTypeEnum
        Get
            Return m_ScheduleOwnerType
        End Get
        Set(value As XperiosEnums.ScheduleOwnerTypeEnum)
            ' Changing the type does not reload anything. LoadActivityPlanDataAsync chooses its
            ' loader from the value current when it runs.
            ChangePropertyValue(m_ScheduleOwnerType, value, "ScheduleOwnerType")
        End Set
    End Property

    ''' <summary>
    ''' The schedule resource id of the owner, in the form the diary entries carry as their
    ''' OwningResourceId.
    ''' </summary>
    Public ReadOnly Property CalendarOwner As String
        Get
            ' Guid.ToString gives lower-case hex with hyphens, and ToUpper turns it into upper
            ' case. For example, "d3f1c0a2-..." becomes "D3F1C0A2-...", so the strings it is
            ' compared with must also be upper case.
            Return ScheduleOwnerID.ToString.ToUpper
        End Get
    End Property

    ''' <summary>
    ''' The academic year shown; GetFilteredList keeps only plans of this year, so a change
    ''' refreshes the list.
    ''' </summary>
    Public Property AcademicYearNo As Integer
        Get
            Return m_AcademicYearNo
        End Get
        Set(value As Integer)
            ' The three derived properties are raised before RefreshCollectionList, so their
            ' bindings update before the filtered list is rebuilt. If the value is unchanged,
            ' nothing is raised or refreshed.
            If ChangePropertyValue(m_AcademicYearNo, value, "AcademicYearNo") Then
                RaisePropertyChanged("LKAcademicYearViewModel")
                RaisePropertyChanged("AcademicYear")
                RaisePropertyChanged("LKAcademicYearTermViewModelList")
                RefreshCollectionList()
            End If
        End Set
    End Property

    Public Sub SetCurrentAcademicYearNo()
        ' This goes through the setter, so a refresh happens only when the current year differs
        ' from the one already set.
        AcademicYearNo = XperiosViewModel.CurrentAcademicYearNo
    End Sub

    Public ReadOnly Property LKAcademicYearViewModel As LKAcademicYearViewModel
        Get
            If AcademicYearLK Is Nothing Then Return Nothing
            ' If AcademicYearLK holds entries numbered 5 and 6 and AcademicYearNo is 6, the entry
            ' numbered 6 is returned. If several entries share a number, the first wins. If none
            ' match, the result is Nothing.
            Return AcademicYearLK.Where(Function(x) x.AcademicYearNo = AcademicYearNo).FirstOrDefault
        End Get
    End Property

    Public ReadOnly Property AcademicYear As Guid
        Get
            Dim lkYear = LKAcademicYearViewModel
            ' With no matching year the result is Guid.Empty rather than Nothing, because the
            ' property type is a non-nullable Guid.
            Return If(lkYear Is Nothing, Guid.Empty, lkYear.ID)
        End Get
    End Property

    Public ReadOnly Property LKAcademicYearTermViewModelList As List(Of LKAcademicYearTermViewModel)
        Get
            ' This returns a new empty list rather than Nothing, unlike the Available lookups, so
            ' bindings to it never see Nothing.
            If AcademicYearTermLK Is Nothing Then Return New List(Of LKAcademicYearTermViewModel)
            Dim yearID = AcademicYear
            ' AcademicYear is read once into yearID so it is not worked out again for each term.
            ' Terms numbered 3, 1 and 2 come back in the order 1, 2, 3.
            Return AcademicYearTermLK.Where(Function(x) x.AcademicYear = yearID).OrderBy(Function(x) x.TermNo).ToList
        End Get
    End Property

    Public Property ActivityPlanMode As ActivityPlanModeEnum
        Get
            Return m_ActivityPlanMode
        End Get
        Set(value As ActivityPlanModeEnum)
            ' Only the mode is stored here, and nothing else in this class reacts to a change in
            ' it.
            ChangePropertyValue(m_ActivityPlanMode, value, "ActivityPlanMode")
        End Set
    End Property

    Public Property ActivityPlanSelectedTab As Integer
        Get
            Return m_ActivityPlanSelectedTab
        End Get
        Set(value As Integer)
            ChangePropertyValue(m_ActivityPlanSelectedTab, value, "ActivityPlanSelectedTab")
        End Set
    End Property

    Public Property ActivityPlanDisplayType As ActivityPlanDisplayTypeEnum
        Get
            Return m_ActivityPlanDisplayType
        End Get
        Set(value As ActivityPlanDisplayTypeEnum)
            ChangePropertyValue(m_ActivityPlanDisplayType, value, "ActivityPlanDisplayType")
        End Set
    End Property

    Public Property ApplicationsDisplayType As ApplicationsDisplayTypeEnum
        Get
            Return m_ApplicationsDisplayType
        End Get
        Set(value As ApplicationsDisplayTypeEnum)
            ChangePropertyValue(m_ApplicationsDisplayType, value, "ApplicationsDisplayType")
        End Set
    End Property

    Public Property ApplicationsVisible As Boolean
        Get
            Return m_ApplicationsVisible
        End Get
        Set(value As Boolean)
            ChangePropertyValue(m_ApplicationsVisible, value, "ApplicationsVisible")
        End Set
    End Property

    Public Property NewActivityPlanViewModel As ActivityPlanViewModel
        Get
            Return m_NewActivityPlanViewModel
        End Get
        Set(value As ActivityPlanViewModel)
            ' The view model is held by reference, and replacing it only raises this property's
            ' notification.
            ChangePropertyValue(m_NewActivityPlanViewModel, value, "NewActivityPlanViewModel")
        End Set
    End Property

    Public Property EditDiaryInfoViewModel As EditDiaryInfoViewModel
        Get
            Return m_EditDiaryInfoViewModel
        End Get
        Set(value As EditDiaryInfoViewModel)
            ChangePropertyValue(m_EditDiaryInfoViewModel, value, "EditDiaryInfoViewModel")
        End Set
    End Property

    Public Property LKContactViewModelCollection As LKContactViewModelCollection
        Get
            Return m_LKContactViewModelCollection
        End Get
        Set(value As LKContactViewModelCollection)
            ChangePropertyValue(m_LKContactViewModelCollection, value, "LKContactViewModelCollection")
        End Set
    End Property

    Public Property ActivityPlansLoading As Boolean
        Get
            Return m_ActivityPlansLoading
        End Get
        Set(value As Boolean)
            ChangePropertyValue(m_ActivityPlansLoading, value, "ActivityPlansLoading")
        End Set
    End Property

    Public Property ApplyChangeToAllFollowing As Boolean
        Get
            Return m_ApplyChangeToAllFollowing
        End Get
        Set(value As Boolean)
            ChangePropertyValue(m_ApplyChangeToAllFollowing, value, "ApplyChangeToAllFollowing")
        End Set
    End Property

    Public ReadOnly Property ServiceTypeTuitionFilter As List(Of ServiceTypeModel.ServiceTypeCategoryEnum)
        Get
            ' The same list instance is returned on every read, so edits made through it persist
            ' in this collection.
            Return _ServiceTypeTuitionFilter
        End Get
    End Property

    Public Property TeacherInvolementYears As List(Of KeyValuePair(Of Guid, Guid))
        Get
            Return _TeacherInvolementYears
        End Get
        Set(value As List(Of KeyValuePair(Of Guid, Guid)))
            ' No notification is raised here. GetActivityPlanLookupsForTeacherAsync replaces the
            ' whole list with the years the proxy returns.
            _TeacherInvolementYears = value
        End Set
    End Property

    Public Property WaitingListViewModelCollection As TuitionApplicantViewModelCollection
        Get
            Return m_WaitingListViewModelCollection
        End Get
        Set(value As TuitionApplicantViewModelCollection)
            ChangePropertyValue(m_WaitingListViewModelCollection, value, "WaitingListViewModelCollection")
        End Set
    End Property

    Public Property SLAViewModelCollection As SLAViewModelCollection
        Get
            Return m_SLAViewModelCollection
        End Get
        Set(value As SLAViewModelCollection)
            ChangePropertyValue(m_SLAViewModelCollection, value, "SLAViewModelCollection")
        End Set
    End Property

    Public Property SelectedTimeRange As DateRange
        Get
            Return m_SelectedTimeRange
        End Get
        Set(value As DateRange)
            ' Notification fires only when a different DateRange is assigned through this setter.
            ChangePropertyValue(m_SelectedTimeRange, value, "SelectedTimeRange")
        End Set
    End Property

    Public Property SelectedActivity As DiaryViewModel
        Get
            Return m_SelectedActivity
        End Get
        Set(value As DiaryViewModel)
            ChangePropertyValue(m_SelectedActivity, value, "SelectedActivity")
        End Set
    End Property

    Public Property SelectedTeacherActivity As DiaryViewModel
        Get
            Return m_SelectedTeacherActivity
        End Get
        Set(value As DiaryViewModel)
            ChangePropertyValue(m_SelectedTeacherActivity, value, "SelectedTeacherActivity")
        End Set
    End Property

    Public Property SelectedDates As List(Of Date)
        Get
            Return m_SelectedDates
        End Get
        Set(value As List(Of Date))
            ChangePropertyValue(m_SelectedDates, value, "SelectedDates")
        End Set
    End Property

    Public Property ScheduleResources As ObservableCollection(Of ScheduleResource)
        Get
            Return m_ScheduleResources
        End Get
        Set(value As ObservableCollection(Of ScheduleResource))
            ChangePropertyValue(m_ScheduleResources, value, "ScheduleResources")
        End Set
    End Property

    Public Property ScheduleCalendars As ObservableCollection(Of ScheduleResourceCalendar)
        Get
            Return m_ScheduleCalendars
        End Get
        Set(value As ObservableCollection(Of ScheduleResourceCalendar))
            ChangePropertyValue(m_ScheduleCalendars, value, "ScheduleCalendars")
        End Set
    End Property

    Public Property AllowAppointmentEdit As Boolean
        Get
            Return m_AllowAppointmentEdit
        End Get
        Set(value As Boolean)
            ChangePropertyValue(m_AllowAppointmentEdit, value, "AllowAppointmentEdit")
        End Set
    End Property

    Public Property ShowAppointmentEdit As Boolean
        Get
            Return m_ShowAppointmentEdit
        End Get
        Set(value As Boolean)
            ChangePropertyValue(m_ShowAppointmentEdit, value, "ShowAppointmentEdit")
        End Set
    End Property

    Public Property ShowOptions As Boolean
        Get
            Return m_ShowOptions
        End Get
        Set(value As Boolean)
            ChangePropertyValue(m_ShowOptions, value, "ShowOptions")
        End Set
    End Property

    ''' <summary>
    ''' The diary options (view and timeslot) mark OptionsModified when they change, so that
    ''' SaveDiaryOptions has something to store.
    ''' </summary>
    Public Property ScheduleViewOption As ScheduleViewOptionEnum
        Get
            Return m_ScheduleViewOption
        End Get
        Set(value As ScheduleViewOptionEnum)
            ' Only a real change sets the flag. Choosing the view that is already current leaves
            ' OptionsModified as it was.
            If ChangePropertyValue(m_ScheduleViewOption, value, "ScheduleViewOption") Then OptionsModified = True
        End Set
    End Property

    Public Property TimeslotInterval As TimeSpan
        Get
            Return m_TimeslotInterval
        End Get
        Set(value As TimeSpan)
            If ChangePropertyValue(m_TimeslotInterval, value, "TimeslotInterval") Then
                ' TimeslotIntervalOption is derived from this value, so it is raised too, before
                ' OptionsModified is set.
                RaisePropertyChanged("TimeslotIntervalOption")
                OptionsModified = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The timeslot in whole minutes, as the user model stores it.
    ''' </summary>
    Public Property TimeslotIntervalOption As Integer
        Get
            ' CInt rounds to the nearest even integer on a tie. A 90-second interval gives
            ' TotalMinutes 1.5, which reads back as 2, and a 150-second interval gives 2.5, which
            ' reads back as 2.
            Return CInt(TimeslotInterval.TotalMinutes)
        End Get
        Set(value As Integer)
            ' TimeSpan normalises minutes over 59, so 90 becomes 01:30:00 and reads back as 90.
            ' Setting a value equal to the current one marks nothing modified.
            TimeslotInterval = New TimeSpan(0, value, 0)
        End Set
    End Property

    Public Property OptionsModified As Boolean
        Get
            Return m_OptionsModified
        End Get
        Set(value As Boolean)
            ChangePropertyValue(m_OptionsModified, value, "OptionsModified")
        End Set
    End Property

#End Region

#Region "Loading, Saving and Export"

    ''' <summary>
    ''' The help timer's callback: shows the popup while help is enabled.
    ''' </summary>
    Private Sub DoHelpPopup(state As Object)
        ' When help is disabled, this sets ShowHelpPopup to False, so a timer firing after help
        ' was turned off hides the popup rather than showing it.
        ShowHelpPopup = HelpPopupEnabled
    End Sub

    ''' <summary>
    ''' Hands this list to the Excel manager; a failure comes back in the reply.
    ''' </summary>
    Public Function ExcelExport() As ServerReplyContext
        ' A fresh reply is returned as the no-error result, as in the loaders below.
        Dim reply As New ServerReplyContext
        Try
            ExportGridToExcel(Me)
        Catch ex As Exception
            ' Any exception from the export is caught and recorded under "Excel", so callers must
            ' inspect the reply instead of relying on an exception.
            reply.SetError("Excel", ex, "ExcelExport")
        End Try
        Return reply
    End Function

    ''' <summary>
    ''' Loads the plans of the schedule owner, by the kind of owner.
    ''' </summary>
    Private Async Function LoadActivityPlanDataAsync() As Task(Of ServerReplyContext)
        ' School and Centre owners share the venue loader. Owner types that are not listed reach
        ' the final line, and no load happens for them.
        Select Case ScheduleOwnerType
            Case XperiosEnums.ScheduleOwnerTypeEnum.Teacher
                Return Await GetActivityPlanLookupsForTeacherAsync(ScheduleOwnerID)
            Case XperiosEnums.ScheduleOwnerTypeEnum.Group
                Return Await GetActivityPlanLookupsForGroupAsync(ScheduleOwnerID)
            Case XperiosEnums.ScheduleOwnerTypeEnum.Event
                Return Await GetActivityPlanLookupsForEventAsync(ScheduleOwnerID)
            Case XperiosEnums.ScheduleOwnerTypeEnum.School, XperiosEnums.ScheduleOwnerTypeEnum.Centre
                Return Await GetActivityPlanLookupsForVenueAsync(ScheduleOwnerID)
        End Select
        ' This is returned for owner types with no loader, so the caller sees the no-error result
        ' even though nothing was loaded.
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' As GetActivityPlanLookupsForVenueAsync, for the plans a teacher is diarised on; the years
    ''' each plan involves the teacher in are kept for the list filter.
    ''' </summary>
    Public Async Function GetActivityPlanLookupsForTeacherAsync(TeacherID As Guid) As Task(Of ServerReplyContext)
        ' Each owner id is loaded once. The id is recorded only after both server calls succeed,
        ' so a failed load is attempted again on the next call.
        If ActivityPlansLoaded.Contains(TeacherID) Then Return New ServerReplyContext

        Me.ActivityPlansLoading = True
        ' The academic year is set before plans arrive, so the refresh at the end of
        ' AddActivityPlanLookupsAsync filters by the current year.
        Me.SetCurrentAcademicYearNo()

        ' The proxy is disposed at End Using, including when one of the early Returns inside the
        ' block runs.
        Using proxy As New ActivityPlanProxy
            ' The years are fetched and stored before the plans are added. The
            ' RefreshCollectionList at the end of AddActivityPlanLookupsAsync therefore already
            ' sees the new TeacherInvolementYears.
            Dim years = Await proxy.ActivityPlanLookupTeacherYearsAsync(TeacherID)
            ' A failed reply is converted with ToServerReplyContext and returned before the plan
            ' lookup is attempted.
            If Not years.Success Then Return years.ToServerReplyContext
            Me.TeacherInvolementYears = years.ObjectList

            Dim svr = Await proxy.ActivityPlanLookupByTeacherIDAsync(TeacherID)
            If Not svr.Success Then Return svr.ToServerReplyContext
            Await AddActivityPlanLookupsAsync(svr.ModelList)
        End Using

        Me.ActivityPlansLoading = False
        ' The id is added only on the success path, after ActivityPlansLoading has been cleared.
        Me.ActivityPlansLoaded.Add(TeacherID)
        Return New ServerReplyContext
    End Function

    Public Async Function GetActivityPlanLookupsForGroupAsync(GroupID As Guid) As Task(Of ServerReplyContext)
        If ActivityPlansLoaded.Contains(GroupID) Then Return New ServerReplyContext

        Me.ActivityPlansLoading = True
        Me.SetCurrentAcademicYearNo()

        ' This makes a single proxy call. Its ModelList feeds the same add-and-refresh path as the
        ' other owners.
        Dim svr = Await New ActivityPlanProxy().ActivityPlanLookupByGroupIDAsync(GroupID)
        If Not svr.Success Then Return svr.ToServerReplyContext
        Await AddActivityPlanLookupsAsync(svr.ModelList)

        Me.ActivityPlansLoading = False
        Me.ActivityPlansLoaded.Add(GroupID)
        Return New ServerReplyContext
    End Function

    Public Async Function GetActivityPlanLookupsForEventAsync(EventID As Guid) As Task(Of ServerReplyContext)
        If ActivityPlansLoaded.Contains(EventID) Then Return New ServerReplyContext

        Me.ActivityPlansLoading = True
        Me.SetCurrentAcademicYearNo()

        ' Event plans go through the same path. A plan already listed for another owner is reused
        ' rather than duplicated.
        Dim svr = Await New ActivityPlanProxy().ActivityPlanLookupByEventIDAsync(EventID)
        If Not svr.Success Then Return svr.ToServerReplyContext
        Await AddActivityPlanLookupsAsync(svr.ModelList)

        Me.ActivityPlansLoading = False
        Me.ActivityPlansLoaded.Add(EventID)
        Return New ServerReplyContext
    End Function

    ''' <summary>
    ''' Adds a view model for each plan not yet listed, loads each plan's summary and refreshes
    ''' the list.
    ''' </summary>
    Private Async Function AddActivityPlanLookupsAsync(ModelList As IEnumerable(Of LKActivityPlanModel)) As Task
        For Each model As LKActivityPlanModel In ModelList
            ' Existing(model) finds a view model already holding this plan. A plan loaded first
            ' for a teacher and then for a group therefore gets one view model, not two.
            Dim vm As ActivityPlanViewModel = Me.VmList.Where(Function(x) x.Existing(model)).FirstOrDefault

            If vm Is Nothing Then
                Dim lk As New LKActivityPlanViewModel With {.LKActivityPlanModel = model}
                ' The new view model is given this collection as its first argument and is not
                ' added to VmList here.
                vm = New ActivityPlanViewModel(Me, True, Nothing, lk, False)
            End If

            ' Summaries are awaited one after another, so 10 plans mean 10 sequential calls. Plans
            ' that were already listed have their summary loaded again as well.
            Await vm.LoadActivityPlanSummaryAsync
        Next

        ' The list is refreshed once after all plans are handled, not once per plan.
        Me.RefreshCollectionList()
    End Function

    ''' <summary>
    ''' Saves the plans that ObjectStateAction selects, running the item hooks before and after,
    ''' and refreshes their lookup records. Any failing step returns at once.
    ''' </summary>
    Public Async Function UpdateListAsync(Optional ObjectStateAction As ObjectStateActionEnum = ObjectStateActionEnum.All) As Task(Of ServerReplyContext)
        ' If VmList is empty, this initial reply is what the method returns.
        Dim ReplyContext As New ServerReplyContext
        Dim Proxy As New ActivityPlanProxy(UseMaster, False)

        ' The process hook runs on every item, including unchanged ones. A failure here stops the
        ' save before anything is sent.
        For Each ViewModel As ActivityPlanViewModel In VmList
            ReplyContext = Await ViewModel.BeforeUpdateProcessUserCodeAsync
            If Not ReplyContext.Success Then Return ReplyContext
        Next

        ' Only items that need an update under ObjectStateAction get BeforeUpdateUserCodeAsync,
        ' and items without a model are skipped.
        For Each ViewModel As ActivityPlanViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction))
            ReplyContext = Await ViewModel.BeforeUpdateUserCodeAsync
            If Not ReplyContext.Success Then Return ReplyContext
        Next

        ' The same filter is evaluated again after the hooks, so a hook that changes an item's
        ' state affects whether its model is sent.
        Dim ModelList = VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).Select(Function(x) x.ItemModel).ToList()

        ' When no model needs saving, the batch call, lookup refresh, after-update hooks and
        ' UpdateProgress are all skipped, but the process hooks below still run.
        If ModelList.Count > 0 Then
            ' All changed plans go to the server in one call. A failure returns before any local
            ' change is accepted.
            ReplyContext = Await Proxy.UpdateActivityPlanModelListAsync(ModelList)
            If Not ReplyContext.Success Then Return ReplyContext

            ' Deleted plans are left out here because only added or modified plans have a lookup
            ' record worth refetching.
            For Each ViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)
                Dim LookupReplyContext = Await Proxy.ActivityPlanLookupItemAsync(ViewModel.ActivityPlan)
                ' A failed or empty lookup fetch is skipped without ending the save, so the item
                ' keeps its old lookup record.
                If LookupReplyContext.Success AndAlso ViewModel.LKActivityPlanViewModel IsNot Nothing AndAlso LookupReplyContext.Model IsNot Nothing Then
                    ViewModel.LKActivityPlanViewModel.LKActivityPlanModel = LookupReplyContext.Model
                End If
            Next

            ' Unlike the lookup refresh, this includes deleted plans, so their after-update hook
            ' still runs.
            For Each ViewModel As ActivityPlanViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModifiedOrDeleted)
                ReplyContext = Await ViewModel.AfterUpdateUserCodeAsync
                If Not ReplyContext.Success Then Return ReplyContext
            Next

            If RootViewModel IsNot Nothing Then
                ' Progress rises by one per batch, however many plans it held.
                RootViewModel.UpdateProgress += 1
            End If
        End If

        For Each ViewModel As ActivityPlanViewModel In VmList
            ReplyContext = Await ViewModel.AfterUpdateProcessUserCodeAsync()
            If Not ReplyContext.Success Then
                ' The failing item has Modified cleared before returning. The items after it never
                ' get their process hook.
                ViewModel.Modified = False
                Return ReplyContext
            End If
        Next

        ' ToList takes a copy first, so removing from VmList inside the loop does not change the
        ' sequence being walked.
        For Each ViewModel As ActivityPlanViewModel In VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsUpdateRequired(ObjectStateAction)).ToList
            ' The state is read after AcceptAllChanges, so only items whose state is still Deleted
            ' at that point are removed from VmList.
            ViewModel.ItemModel.AcceptAllChanges()
            If ViewModel.ItemModel.ObjectState = ObjectStateEnum.Deleted Then
                VmList.Remove(ViewModel)
            End If
        Next

        ' The reply returned is the last one assigned, normally from the final
        ' AfterUpdateProcessUserCodeAsync call.
        Return ReplyContext
    End Function

#End Region

End Class
