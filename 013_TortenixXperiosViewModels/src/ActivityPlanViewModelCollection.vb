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
    Private m_ActivityPlanDisplayType As ActivityPlanDisplayTypeEnum = ActivityPlanDisplayTypeEnum.ActivityPlanList
    Private m_ApplicationsDisplayType As ApplicationsDisplayTypeEnum = ApplicationsDisplayTypeEnum.ApplicationsList
    Private m_LKContactViewModelCollection As LKContactViewModelCollection
    Private m_EditDiaryInfoViewModel As EditDiaryInfoViewModel
    Private m_ApplyChangeToAllFollowing As Boolean = True
    Private _ServiceTypeTuitionFilter As New List(Of ServiceTypeModel.ServiceTypeCategoryEnum)
    Private m_ApplicationsVisible As Boolean
    Private m_ScheduleOwnerID As Guid
    Private m_ScheduleOwnerName As String
    Private m_ScheduleOwnerType As XperiosEnums.ScheduleOwnerTypeEnum
    Private m_AcademicYearNo As Integer
    Private m_WaitingListViewModelCollection As TuitionApplicantViewModelCollection
    Private m_ActivityPlanMode As ActivityPlanModeEnum = ActivityPlanModeEnum.Blank
    Private m_NewActivityPlanViewModel As ActivityPlanViewModel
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
    Private m_SelectedDates As List(Of Date)
    ''' <summary>
    ''' The default timeslot is 15 minutes.
    ''' </summary>
    Private m_TimeslotInterval As New TimeSpan(0, 15, 0)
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

    Public ReadOnly Property Activity_ColLabel As String
        Get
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

    Public Sub IncrementUpdateStages()
        ' Without a root there is no counter to bump, so pending changes in this collection are
        ' not flagged for saving.
        If RootViewModel IsNot Nothing Then
            ' Only items with a model count, and items whose ItemModelBase is Nothing are skipped.
            ' The root's counter rises by one per call however many items are pending, and not at
            ' all when nothing is added, modified or deleted.
            If VmList.Where(Function(x) x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted()).Count <> 0 Then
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
                Return m_AcademicYearLK
            End If
        End Get
        Set(value As List(Of LKAcademicYearViewModel))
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
                Return FilterLookup("TaskResult", TaskResultLK)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property RegisterKeyLK As List(Of LKRegisterKeyViewModel)
        Get
            If IsDependancyViewModel = True Then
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
                Return CType(RootViewModel, IActivityServiceViewModel).IsChildOnScheduleView
            Else
                DisplayErrorMessage("Ref to IsOnScheduleView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property IsParentOnDiaryView As Boolean Implements IActivityClientViewModel.IsParentOnDiaryView
        Get
            If GetType(IActivityServiceViewModel).IsAssignableFrom(RootViewModel?.GetType) = True Then
                Return CType(RootViewModel, IActivityServiceViewModel).IsChildOnDiaryView
            Else
                DisplayErrorMessage("Ref to IsOnDiaryView", "Invalid reference to expected Parent Updateable View Model to Implement IActivityClientViewModel", True)
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property IsOnScheduleView As Boolean Implements IActivityClientViewModel.IsOnScheduleView
        Get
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
            If Me.ChangePropertyValue(m_CurrentExportRecord, value, "") Then
                RaisePropertyChanged("CurrentExportRecord")
            End If
        End Set
    End Property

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

End Class
