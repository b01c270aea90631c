' Holds the issue view models for a support screen and plays two roles: a list bound under a
' parent record card, and a standalone help-and-support view driven by SelectedOptionIndex. Issues
' arrive from IssueProxy through the GetItemsBy methods and LoadList, or from a parent through
' LoadDependantList. Dirty items go back through UpdateListAsync in sync, delete and update
' phases. Lookup lists are read from the parent when IsDependancyViewModel is True, and otherwise
' loaded once by LoadLookups into private fields. SelectedStatus and SelectedCreatedPeriod feed
' GetFilteredList, and a change of panel can start side work such as loading known issues,
' computing statistics or loading an issue's events.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels
Imports Tortenix.Models
Imports Tortenix.DataProxy
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.IO
Imports System.Net.Mail
Imports Zendevio.ViewModels


''' <summary>
''' Takes its list, selection and change notification from ListBaseViewModelCollection; the members
''' here add issue loading, filtering, lookups, statistics and screen state on top of vmList.
''' </summary>
Public Class IssueViewModelCollection
  Inherits ListBaseViewModelCollection(Of IssueViewModel)

  ''' <summary>
  ''' Backing fields for the four lookup lists. The getters use them only when the collection is not
  ''' a dependency, because a dependent instance reads its lookups from the parent by name.
  ''' </summary>
  Private m_IssueSeverityLK As List(Of LKIssueSeverityViewModel)
  Private m_IssueClassificationLK As List(Of LKIssueClassificationViewModel)
  Private m_IssueTeamLK As List(Of LKIssueTeamViewModel)
  Private m_IssueAreaLK As List(Of LKIssueAreaViewModel)

  ''' <summary>
  ''' Set at the end of every LoadKnownIssues run, whether it succeeded or not, so a later visit to
  ''' the service-health panel neither fetches nor appends the known issues again.
  ''' </summary>
  Private KnownIssuesLoaded As Boolean = False


  ''' <summary>
  ''' Parameterless form used by the design-mode sample; it leaves the parent links, OperationMode
  ''' and the dependency flag at their defaults.
  ''' </summary>
  Public Sub New()
    MyBase.New
  End Sub

  ''' <summary>
  ''' When ParentViewModel is omitted, the record card itself becomes the parent, so the lookup
  ''' getters resolve their names against the record card. IsDependancyViewModel defaults to True,
  ''' which means lookups come from the parent rather than from LoadLookups.
  ''' </summary>
  Public Sub New(ByVal ParentRecordCardViewModel As IRecordCardBaseViewModel, ByVal ParentContainerViewModel As IContainerViewModel, Optional ByVal ParentViewModel As ICommonViewModel = Nothing, Optional IsDependancyViewModel As Boolean = True)
    MyBase.new

    Me.ParentRecordCardViewModel = ParentRecordCardViewModel

    If ParentViewModel Is Nothing Then
      Me.ParentViewModel = ParentRecordCardViewModel
    Else
      Me.ParentViewModel = ParentViewModel
    End If

    Me.IsDependancyViewModel = IsDependancyViewModel
    Me.ParentContainerViewModel = ParentContainerViewModel
  End Sub

  ''' <summary>
  ''' Rebuilds the list from the reply that each GetItemsBy method receives. A failed reply leaves
  ''' vmList as it was. The loop keeps no reference to each new view model, so an item reaches
  ''' vmList only through what its constructor does with the owner passed as Me. A selection is
  ''' applied whenever the list ends non-empty, even after a failed reply.
  ''' </summary>
  Private Sub LoadList(ByVal ServerReply As ServerModelListReplyContext(Of IssueModel))
    If ServerReply.Success Then
      Me.vmList.Clear()

      For Each IssueModelItem As IssueModel In ServerReply.ModelList
        Dim IssueViewModel As New Tortenix.ViewModels.IssueViewModel(Me, True) With {.ItemModelBase = IssueModelItem}
      Next

      ' Both names are raised because views may bind to the full list or to the filtered
      ' projection.
      RaisePropertyChanged("vmList")
      RaisePropertyChanged("vmFilteredList")
    End If

    If Me.vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

  End Sub

  ''' <summary>
  ''' Fills the collection from models a parent already holds, with no server call. vmList is
  ''' replaced by a new collection rather than cleared, so any holder of the old instance keeps the
  ''' old items. Items receive their model through ItemModel, while the server paths use
  ''' ItemModelBase.
  ''' </summary>
  Public Sub LoadDependantList(ByVal ItemList As List(Of IssueModel))
    Me.vmList = New ObservableCollection(Of IssueViewModel)

    For Each IssueModelItem As IssueModel In ItemList
      Dim IssueViewModel As New Tortenix.ViewModels.IssueViewModel(Me, True) With {.ItemModel = IssueModelItem}
    Next

    If Me.vmList.Count > 0 Then
      SetSelected(-1, True)
    End If

    RaisePropertyChanged("vmList")
    RaisePropertyChanged("vmFilteredList")
  End Sub

  ''' <summary>
  ''' Wraps a single model and copies IssueID into ID, so RefreshModifiedItem can find the item
  ''' later by that Guid.
  ''' </summary>
  Public Function Add(ByVal IssueModel As IssueModel) As IssueViewModel
    Dim IssueViewModel As New IssueViewModel(Me, True) With {.ID = IssueModel.IssueID, .ItemModelBase = IssueModel}

    Return IssueViewModel
  End Function

  ''' <summary>
  ''' Finds the item whose ID matches and raises PropertyChanged with an empty name. By
  ''' INotifyPropertyChanged convention, that tells bindings every property of the item may have
  ''' changed. The ID is expected to be present in vmList.
  ''' </summary>
  Public Overrides Sub RefreshModifiedItem(ID As Guid)
    Dim IssueViewModel As IssueViewModel = (From List In Me.vmList
                             Where List.ID = ID).FirstOrDefault

    IssueViewModel.RaisePropertyChanged("")

  End Sub

  ''' <summary>
  ''' Adds at most one stage to the parent record card per call, however many items are dirty. With
  ''' three modified issues UpdateStages still rises by one, and with none it stays unchanged. Items
  ''' without a model are not counted. This matches the single UpdateProgress step that
  ''' UpdateListAsync adds.
  ''' </summary>
  Public Sub IncrementUpdateStages()
    If ParentRecordCardViewModel IsNot Nothing Then
      Dim UpdateItemSet As Integer = (From x In vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted).Count
      If UpdateItemSet <> 0 Then
        ParentRecordCardViewModel.UpdateStages += 1
      End If
    End If

  End Sub

  ''' <summary>
  ''' A dependent collection asks its parent for the list by property name, so the parent must
  ''' expose a property with the same name and type. The setter always writes the private field,
  ''' which the getter ignores while IsDependancyViewModel is True.
  ''' </summary>
  Public Property IssueSeverityLK As List(Of LKIssueSeverityViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKIssueSeverityViewModel))("IssueSeverityLK")
      Else
        Return m_IssueSeverityLK
      End If
    End Get
    Set(value As List(Of LKIssueSeverityViewModel))
      m_IssueSeverityLK = value
    End Set
  End Property

  ''' <summary>
  ''' Returns active entries only: archived severities are dropped. In the standalone case,
  ''' IssueSeverityLK must already be set, normally by LoadLookups, before this is read.
  ''' </summary>
  Public ReadOnly Property AvailableIssueSeverityLK As List(Of LKIssueSeverityViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKIssueSeverityViewModel))("AvailableIssueSeverityLK")
      Else
        Return (From x In Me.IssueSeverityLK Where x.Archive = False).ToList
      End If
    End Get
  End Property

  ''' <summary>
  ''' Uses the same parent-or-field rule as IssueSeverityLK, here for classifications.
  ''' </summary>
  Public Property IssueClassificationLK As List(Of LKIssueClassificationViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKIssueClassificationViewModel))("IssueClassificationLK")
      Else
        Return m_IssueClassificationLK
      End If
    End Get
    Set(value As List(Of LKIssueClassificationViewModel))
      m_IssueClassificationLK = value
    End Set
  End Property

  ''' <summary>
  ''' Applies the same archive filter as AvailableIssueSeverityLK, and has the same precondition
  ''' that the classification list is set.
  ''' </summary>
  Public ReadOnly Property AvailableIssueClassificationLK As List(Of LKIssueClassificationViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKIssueClassificationViewModel))("AvailableIssueClassificationLK")
      Else
        Return (From x In Me.IssueClassificationLK Where x.Archive = False).ToList
      End If
    End Get
  End Property

  ''' <summary>
  ''' Uses the same parent-or-field rule as IssueSeverityLK, here for teams.
  ''' </summary>
  Public Property IssueTeamLK As List(Of LKIssueTeamViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKIssueTeamViewModel))("IssueTeamLK")
      Else
        Return m_IssueTeamLK
      End If
    End Get
    Set(value As List(Of LKIssueTeamViewModel))
      m_IssueTeamLK = value
    End Set
  End Property

  ''' <summary>
  ''' Drops archived teams, and needs IssueTeamLK to be set first in the standalone case.
  ''' </summary>
  Public ReadOnly Property AvailableIssueTeamLK As List(Of LKIssueTeamViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKIssueTeamViewModel))("AvailableIssueTeamLK")
      Else
        Return (From x In Me.IssueTeamLK Where x.Archive = False).ToList
      End If
    End Get
  End Property

  ''' <summary>
  ''' Uses the same parent-or-field rule as IssueSeverityLK, here for areas.
  ''' </summary>
  Public Property IssueAreaLK As List(Of LKIssueAreaViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKIssueAreaViewModel))("IssueAreaLK")
      Else
        Return m_IssueAreaLK
      End If
    End Get
    Set(value As List(Of LKIssueAreaViewModel))
      m_IssueAreaLK = value
    End Set
  End Property

  ''' <summary>
  ''' Drops archived areas, and needs IssueAreaLK to be set first in the standalone case.
  ''' </summary>
  Public ReadOnly Property AvailableIssueAreaLK As List(Of LKIssueAreaViewModel)
    Get
      If IsDependancyViewModel Then
        Return ParentViewModel.GetValue(Of List(Of LKIssueAreaViewModel))("AvailableIssueAreaLK")
      Else
        Return (From x In Me.IssueAreaLK Where x.Archive = False).ToList
      End If
    End Get
  End Property

  Public Shared ReadOnly Property IssueViewModelCollection_DesignMode() As IssueViewModelCollection
    Get
      ' Builds a new collection holding one sample issue for designer previews; nothing is loaded
      ' from a server.
      Dim IssueViewModelCollection As New IssueViewModelCollection

      'Fake Client List for Design Mode
      IssueViewModelCollection.vmList.Add(IssueViewModel.IssueViewModel_DesignMode)
      Return IssueViewModelCollection
    End Get
  End Property

#Region "Support Server Properties"

  ''' <summary>
  ''' True only when the collection was built with the SupportIssue operation mode. It is passed to
  ''' IssueLookupAsync as that call's database switch.
  ''' </summary>
  Private Property UseMasterDatabase As Boolean

  ''' <summary>
  ''' Guards CalculatedStatistics so the charts are computed once per instance. Nothing here resets
  ''' it to False, so later list changes do not refresh the statistics.
  ''' </summary>
  Private Property StatisticsCalculated As Boolean

  ''' <summary>
  ''' Keyed by classification description. Each value is one stacked-column series whose points are
  ''' the per-user counts built in CalculatedStatistics.
  ''' </summary>
  Public Property UserByCategoryList As Dictionary(Of String, SeriesViewModel)

  ''' <summary>
  ''' Copies the dictionary's series into a new collection on every read, so a bound chart sees new
  ''' content only after UserByCategorySeriesSource is raised. A Nothing dictionary yields an empty
  ''' collection.
  ''' </summary>
  Public ReadOnly Property UserByCategorySeriesSource As ObservableCollection(Of SeriesViewModel)
    Get
      Dim UserByCategorysSeriesSource As New ObservableCollection(Of SeriesViewModel)

      If UserByCategoryList IsNot Nothing Then

        For Each KVP In UserByCategoryList
          UserByCategorysSeriesSource.Add(KVP.Value)
        Next

      End If

      Return UserByCategorysSeriesSource

    End Get
  End Property


  Private m_SelectedStatusList As List(Of KeyValuePair(Of String, String))
  ''' <summary>
  ''' Built lazily on first read. The keys are the single-letter IssueStatus codes that
  ''' GetFilteredList compares. The last entry has an empty key, which means no status filter.
  ''' </summary>
  Public ReadOnly Property SelectedStatusList As List(Of KeyValuePair(Of String, String))
    Get
      If m_SelectedStatusList Is Nothing Then
        m_SelectedStatusList = New List(Of KeyValuePair(Of String, String))
        With m_SelectedStatusList
          .Add(New KeyValuePair(Of String, String)("U", Language.GetLanguageString("WithUser_Label", "With You the User")))
          .Add(New KeyValuePair(Of String, String)("H", Language.GetLanguageString("WithHelpDesk_Label", "With Help Desk")))
          .Add(New KeyValuePair(Of String, String)("T", Language.GetLanguageString("WithTech_Label", "With Tech Team")))
          .Add(New KeyValuePair(Of String, String)("A", Language.GetLanguageString("AwaitingUpdate_Label", "Awaiting Software Update")))
          .Add(New KeyValuePair(Of String, String)("R", Language.GetLanguageString("Resolved_Label", "Resolved")))
          .Add(New KeyValuePair(Of String, String)("C", Language.GetLanguageString("Closed_Label", "Closed")))
          .Add(New KeyValuePair(Of String, String)("", Language.GetLanguageString("All_Label", "All")))
        End With
        ' Index 4 is the "R" entry, so the first read of this list also selects Resolved as the
        ' starting status filter. Because that key is not empty, the setter does not reset the
        ' created period.
        SelectedStatus = m_SelectedStatusList(4)
      End If

      Return m_SelectedStatusList

    End Get
  End Property

  Private m_SelectedCreatedPeriodList As List(Of KeyValuePair(Of Integer, String))
  ''' <summary>
  ''' The keys are day counts used by GetFilteredList to pick a start date; key 0 is the
  ''' whole-history entry.
  ''' </summary>
  Public ReadOnly Property SelectedCreatedPeriodList As List(Of KeyValuePair(Of Integer, String))
    Get
      If m_SelectedCreatedPeriodList Is Nothing Then
        m_SelectedCreatedPeriodList = New List(Of KeyValuePair(Of Integer, String))
        With m_SelectedCreatedPeriodList
          .Add(New KeyValuePair(Of Integer, String)(7, Language.GetLanguageString("7Days_Label", "Past 7 Days")))
          .Add(New KeyValuePair(Of Integer, String)(14, Language.GetLanguageString("14Days_Label", "Past 14 Days")))
          .Add(New KeyValuePair(Of Integer, String)(30, Language.GetLanguageString("30Days_Label", "Past 30 Days")))
          .Add(New KeyValuePair(Of Integer, String)(60, Language.GetLanguageString("60Days_Label", "Past 60 Days")))
          .Add(New KeyValuePair(Of Integer, String)(90, Language.GetLanguageString("90Days_Label", "Past 90 Days")))
          .Add(New KeyValuePair(Of Integer, String)(0, Language.GetLanguageString("History_Label", "All History")))
        End With
        ' Starts on the first entry, the 7-day window.
        SelectedCreatedPeriod = m_SelectedCreatedPeriodList(0)
      End If

      Return m_SelectedCreatedPeriodList
    End Get
  End Property

  Public Structure ChartNoOfIssues
    Public Subject As String
  End Structure

  Public Property NoOfIssuesByUser As List(Of ChartStringValuePair)

  Public Property NoOfIssuesByArea As List(Of ChartStringValuePair)

  ''' <summary>
  ''' Holds a running count and sum of ratings for one user. Because this is a structure, a value
  ''' read from the dictionary is a copy and must be written back after it is changed.
  ''' </summary>
  Private Structure AveCntStruct
    Friend Cnt As Integer
    Friend Total As Integer
  End Structure

  ''' <summary>
  ''' Created eagerly and cleared in place by CalculatedStatistics, whereas the other chart lists
  ''' are replaced with new instances.
  ''' </summary>
  Private m_NoOfIssuesByClassification As New List(Of ChartStringValuePair)

  Public Property NoOfIssuesByClassification As List(Of ChartStringValuePair)
    Get
      Return m_NoOfIssuesByClassification
    End Get
    Set(value As List(Of ChartStringValuePair))
      If ChangePropertyValue(m_NoOfIssuesByClassification, value, "") Then
        RaisePropertyChanged("NoOfIssuesByClassification")
      End If
    End Set
  End Property

  ''' <summary>
  ''' Open-issue counters filled by LoadLookupCurrentItemsAsync from lookup statuses U, H and R.
  ''' </summary>
  Public Property NoOfIsuesWithUser As Integer

  Public Property NoOfIssuesWithHelpDesk As Integer

  Public Property NoOfIssuesResolved As Integer

  Public Property RatingByUser As List(Of ChartStringValuePair)

  ''' <summary>
  ''' Each Visible property in this group is True while its option is not the selected one, and
  ''' False for the selected option. Bindings must read the value with that sense. The
  ''' SelectedOptionIndex setter raises all of them on a change.
  ''' </summary>
  Public ReadOnly Property SupportOptionsVisible As Boolean
    Get
      Return SelectedOptionIndex <> SelectedOptionEnum.SupportOptions
    End Get
  End Property

  Public ReadOnly Property SupportNewIssueVisible As Boolean
    Get
      Return SelectedOptionIndex <> SelectedOptionEnum.NewIssue
    End Get
  End Property

  Public ReadOnly Property AboutInformationVisible As Boolean
    Get
      Return SelectedOptionIndex <> SelectedOptionEnum.AboutInformation
    End Get
  End Property

  Public ReadOnly Property AllIssuesVisible As Boolean
    Get
      Return SelectedOptionIndex <> SelectedOptionEnum.AllIssues
    End Get
  End Property

  Public ReadOnly Property ServiceHealthVisible As Boolean
    Get
      Return SelectedOptionIndex <> SelectedOptionEnum.ServiceHealth
    End Get
  End Property

  Public ReadOnly Property ServiceStatisticsVisible As Boolean
    Get
      Return SelectedOptionIndex <> SelectedOptionEnum.ServiceStatistics
    End Get
  End Property

  Public ReadOnly Property GetStartedVisible As Boolean
    Get
      Return SelectedOptionIndex <> SelectedOptionEnum.GetStarted
    End Get
  End Property

  Private m_Assembly As Assembly
  ''' <summary>
  ''' Resolves the executing assembly once and caches it for the image resource properties.
  ''' </summary>
  Private ReadOnly Property Assembly As Assembly
    Get
      If m_Assembly Is Nothing Then
        m_Assembly = System.Reflection.Assembly.GetExecutingAssembly()
      End If
      Return m_Assembly
    End Get
  End Property

  Private m_OperationMode As TortenixEnums.OperationModeEnum
  ''' <summary>
  ''' Set by the OperationMode constructor. That constructor also derives UseMasterDatabase from it
  ''' once, so changing this later does not change the database switch.
  ''' </summary>
  Public Property OperationMode As TortenixEnums.OperationModeEnum
    Get
      Return m_OperationMode
    End Get
    Set(value As TortenixEnums.OperationModeEnum)
      If ChangePropertyValue(m_OperationMode, value, "") Then
        RaisePropertyChanged("OperationMode")
      End If
    End Set
  End Property

  Private m_SelectedStatus As KeyValuePair(Of String, String)
  ''' <summary>
  ''' Until SelectedStatusList is first read, this holds a default pair whose Key is Nothing. VB
  ''' string equality treats Nothing as equal to an empty string, so GetFilteredList then behaves as
  ''' if All were selected.
  ''' </summary>
  Public Property SelectedStatus As KeyValuePair(Of String, String)
    Get
      Return m_SelectedStatus
    End Get
    Set(value As KeyValuePair(Of String, String))
      ' A real change refilters the list and makes bindings re-read SelectedCreatedPeriodVisible,
      ' whose getter may itself reset the period.
      If ChangePropertyValue(m_SelectedStatus, value, "") Then
        RaisePropertyChanged("SelectedStatus")
        RaisePropertyChanged("SelectedCreatedPeriodVisible")
        RaisePropertyChanged("vmFilteredList")
        ' Choosing All (the empty key) resets the date window to its first entry, 7 days, so All
        ' starts from a recent window rather than the whole history.
        If value.Key = "" Then
          SelectedCreatedPeriod = SelectedCreatedPeriodList(0)
        End If
      End If
    End Set
  End Property

  ''' <summary>
  ''' Shows the period picker only for Closed ("C") or All. For any other status, the getter forces
  ''' the period to entry 5, whose key is 0, so those status views are not cut by date. The setter
  ''' it calls raises vmFilteredList if the period actually changes.
  ''' </summary>
  Public ReadOnly Property SelectedCreatedPeriodVisible As Boolean
    Get
      If SelectedStatus.Key = "C" Or SelectedStatus.Key = "" Then
        Return True
      Else
        SelectedCreatedPeriod = SelectedCreatedPeriodList(5)
        Return False
      End If
    End Get
  End Property

  ''' <summary>
  ''' The key selects the StartDate that GetFilteredList uses.
  ''' </summary>
  Private m_SelectedCreatedPeriod As KeyValuePair(Of Integer, String)
  Public Property SelectedCreatedPeriod As KeyValuePair(Of Integer, String)
    Get
      Return m_SelectedCreatedPeriod
    End Get
    Set(value As KeyValuePair(Of Integer, String))
      If ChangePropertyValue(m_SelectedCreatedPeriod, value, "") Then
        RaisePropertyChanged("SelectedCreatedPeriod")
        RaisePropertyChanged("vmFilteredList")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The values are the panel indexes stored in SelectedOptionIndex. ProcessCommandAsync and
  ''' CurrentListViewModelChanged set them, and the setter compares against them to decide the side
  ''' work.
  ''' </summary>
  Public Enum SelectedOptionEnum
    SupportOptions = 0
    NewIssue = 1
    AllIssues = 2
    ServiceHealth = 3
    ServiceStatistics = 4
    GetStarted = 5
    AboutInformation = 6
    KnowledgeBase = 7
    EnsembleNews = 8
    EnsembleForums = 9
    IssueDetail = 10
  End Enum

  Private m_SelectedOptionIndex As Integer
  ''' <summary>
  ''' Stored as an Integer so a view can bind a panel index directly; comparisons with
  ''' SelectedOptionEnum convert implicitly.
  ''' </summary>
  Public Property SelectedOptionIndex As Integer
    Get
      Return m_SelectedOptionIndex
    End Get
    Set(ByVal Value As Integer)
      If ChangePropertyValue(m_SelectedOptionIndex, Value, "") Then
        RaisePropertyChanged("SelectedOptionIndex")
        RaisePropertyChanged("SupportOptionsVisible")
        RaisePropertyChanged("SupportNewIssueVisible")
        RaisePropertyChanged("AllIssuesVisible")
        RaisePropertyChanged("ServiceHealthVisible")
        RaisePropertyChanged("ServiceStatisticsVisible")
        RaisePropertyChanged("GetStartedVisible")
        RaisePropertyChanged("AboutInformationVisible")
        RaisePropertyChanged("vmFilteredList")

        ' Any panel other than IssueDetail clears the current item, so only the detail panel keeps
        ' an issue open.
        If Not SelectedOptionIndex = SelectedOptionEnum.IssueDetail Then
          If CurrentListViewModel IsNot Nothing Then
            CurrentListViewModel = Nothing
          End If
        End If

        ' ServiceHealth loads known issues on a thread-pool task that is not awaited, so the
        ' setter returns before the list arrives and LoadKnownIssues raises its own notification.
        ' Statistics are computed inline on the calling thread. IssueDetail loads the current
        ' item's events in the background and therefore needs CurrentListViewModel set beforehand,
        ' as CurrentListViewModelChanged does.
        If SelectedOptionIndex = SelectedOptionEnum.ServiceHealth Then
          Task.Run(
            Async Function()
              'Do somthing async

              Await Me.LoadKnownIssues

            End Function)
        ElseIf SelectedOptionIndex = SelectedOptionEnum.ServiceStatistics Then
          'Do Somthing sync
          CalculatedStatistics()
        ElseIf SelectedOptionIndex = SelectedOptionEnum.IssueDetail Then
          Task.Run(
            Async Function()
              'Do somthing async

              Await Me.CurrentListViewModel.LoadIssueEventsAsync

            End Function)
        End If

      End If
    End Set
  End Property

  Public ReadOnly Property EnsembleNewsImageStream As Stream
    Get
      ' The resource name is the assembly's simple name, a dot and the file name.
      ' GetManifestResourceStream returns Nothing when no resource of that name is embedded. A new
      ' stream is opened on every read.
      Return Assembly.GetManifestResourceStream(String.Format("{0}.Ensemble.png", Assembly.GetName.Name))
    End Get
  End Property

  Public ReadOnly Property EnsembleForumImageStream As Stream
    Get
      Return Assembly.GetManifestResourceStream(String.Format("{0}.Zendevio.png", Assembly.GetName.Name))
    End Get
  End Property

  Public ReadOnly Property TwitterImageStream As Stream
    Get
      Return Assembly.GetManifestResourceStream(String.Format("{0}.Twitter.png", Assembly.GetName.Name))
    End Get
  End Property

  Public ReadOnly Property WorldImageStream As Stream
    Get
      Return Assembly.GetManifestResourceStream(String.Format("{0}.World.png", Assembly.GetName.Name))
    End Get
  End Property

  ''' <summary>
  ''' LoadKnownIssues appends to this list and nothing here clears it; the KnownIssuesLoaded flag
  ''' keeps the entries from being added twice.
  ''' </summary>
  Public Property LKIssueKnownViewModelList As New List(Of LKIssueKnownViewModel)


  Private m_SelectedLKIssueKnownViewModel As LKIssueKnownViewModel
  Public Property SelectedLKIssueKnownViewModel As LKIssueKnownViewModel
    Get
      Return m_SelectedLKIssueKnownViewModel
    End Get
    Set(value As LKIssueKnownViewModel)
      If ChangePropertyValue(m_SelectedLKIssueKnownViewModel, value, "") Then
        RaisePropertyChanged("SelectedLKIssueKnownViewModel")
      End If
    End Set
  End Property


  Public ReadOnly Property EnsembleImageStream As Stream
    Get
      Return Assembly.GetManifestResourceStream(String.Format("{0}.Ensemble.png", Assembly.GetName.Name))
    End Get
  End Property

  Public ReadOnly Property TortenixImageStream As Stream
    Get
      Return Assembly.GetManifestResourceStream(String.Format("{0}.Tortenix.png", Assembly.GetName.Name))
    End Get
  End Property

  Public ReadOnly Property ProductVersion As String
    Get
      ' Reads the version of the assembly this class is compiled into, not that of the entry
      ' application.
      Return "Version : " & System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString
    End Get
  End Property

  Public ReadOnly Property Copyright As String
    Get
      ' The year comes from the system clock at each read.
      Return "Copyright " & Date.Now.Year & " Tortenix Limited"
    End Get
  End Property

  Public ReadOnly Property RightsReserved As String
    Get
      ' This property and the label properties after it each fetch a localised string by key,
      ' passing an English text alongside. None of them caches its result, so every read goes
      ' through Language.GetLanguageString.
      Return Language.GetLanguageString("RightsReserved", "All rights reserved. Use is subject to Licence terms")
    End Get
  End Property

  Public ReadOnly Property AboutMoreInformation As String
    Get
      Return Language.GetLanguageString("AboutMoreInformation", "For information about Tortenix Ensemble technology and explore our great range of modules visit www.tortenix.com")
    End Get
  End Property

  Public ReadOnly Property HaveyouTried_Label As String
    Get
      Return Language.GetLanguageString("HaveyouTried_Label", "Have you tried one of these?")
    End Get
  End Property

  Public ReadOnly Property GetStarted_Label As String
    Get
      Return Language.GetLanguageString("GetStarted_Label", "Get Started")
    End Get
  End Property

  Public ReadOnly Property LearnEnsemble_Label As String
    Get
      Return Language.GetLanguageString("LearnEnsemble_Label", "Learn about Ensembles most used features")
    End Get
  End Property

  Public ReadOnly Property Documentation_Label As String
    Get
      Return Language.GetLanguageString("Documentation_Label", "Documentation")
    End Get
  End Property

  Public ReadOnly Property EnsembleTutorials_Label As String
    Get
      Return Language.GetLanguageString("EnsembleTutorials_Label", "Ensemble tutorials and how-to articles")
    End Get
  End Property

  Public ReadOnly Property KnowledgeBase_Label As String
    Get
      Return Language.GetLanguageString("KnowledgeBase_Label", "Knowledge Base")
    End Get
  End Property

  Public ReadOnly Property Query_Label As String
    Get
      Return Language.GetLanguageString("Query_Label", "Query the knowledge base for answers to your questions")
    End Get
  End Property

  Public ReadOnly Property EnsembleNews_Label As String
    Get
      Return Language.GetLanguageString("EnsembleNews_Label", "Ensemble News")
    End Get
  End Property

  Public ReadOnly Property LatestNews_Label As String
    Get
      Return Language.GetLanguageString("LatestNews_Label", "Get the latest news from Tortenix about the development of Ensemble")
    End Get
  End Property

  Public ReadOnly Property EnsembleForums_Label As String
    Get
      Return Language.GetLanguageString("EnsembleForums_Label", "Ensemble Forums")
    End Get
  End Property

  Public ReadOnly Property InfoandDiscus_Label As String
    Get
      Return Language.GetLanguageString("InfoandDiscus_Label", "Information and discussion by Tortenix and the community")
    End Get
  End Property

  Public ReadOnly Property TortenixSupport_Label As String
    Get
      Return Language.GetLanguageString("TortenixSupport_Label", "@TortenixSupport")
    End Get
  End Property

  Public ReadOnly Property QuickConnect_Label As String
    Get
      Return Language.GetLanguageString("QuickConnect_Label", "Quickly connect with problem solving experts")
    End Get
  End Property

  Public ReadOnly Property Currentsupportrequest_Label As String
    Get
      Return Language.GetLanguageString("Currentsupportrequest_Label", "Current support request")
    End Get
  End Property

  Public ReadOnly Property NewSupportRequest_Label As String
    Get
      Return Language.GetLanguageString("NewSupportRequest_Label", "New Support Request")
    End Get
  End Property

  Public ReadOnly Property AllSupportRequest_Label As String
    Get
      Return Language.GetLanguageString("AllSupportRequest_Label", "See all Support Request")
    End Get
  End Property

  Public ReadOnly Property RefNo_Label As String
    Get
      Return Language.GetLanguageString("RefNo_Label", "Ref No")
    End Get
  End Property

  Public ReadOnly Property Summary_Label As String
    Get
      Return Language.GetLanguageString("Summary_Label", "Summary")
    End Get
  End Property

  Public ReadOnly Property Created_Label As String
    Get
      Return Language.GetLanguageString("Created_Label", "Created")
    End Get
  End Property

  Public ReadOnly Property Updated_Label As String
    Get
      Return Language.GetLanguageString("Updated_Label", "Updated")
    End Get
  End Property

  Public ReadOnly Property Severity_Label As String
    Get
      Return Language.GetLanguageString("Severity_Label", "Severity")
    End Get
  End Property

  Public ReadOnly Property Classification_Label As String
    Get
      Return Language.GetLanguageString("Classification_Label", "Classification")
    End Get
  End Property

  Public ReadOnly Property Area_Label As String
    Get
      Return Language.GetLanguageString("Area_Label", "Area")
    End Get
  End Property

  Public ReadOnly Property Status_Label As String
    Get
      Return Language.GetLanguageString("Status_Label", "Status")
    End Get
  End Property

  Public ReadOnly Property Rating_ToolTip As String
    Get
      Return Language.GetLanguageString("Rating_ToolTip", "Rating")
    End Get
  End Property

  Public ReadOnly Property PrivateAPIServices_Label As String
    Get
      Return Language.GetLanguageString("PrivateAPIServices_Label", "Private API Services")
    End Get
  End Property

  Public ReadOnly Property NoIssue_Label As String
    Get
      Return Language.GetLanguageString("NoIssue_Label", "There are currently no reported issues")
    End Get
  End Property

  Public ReadOnly Property PublicAPIServices_Label As String
    Get
      Return Language.GetLanguageString("PublicAPIServices_Label", "Public API Services")
    End Get
  End Property

  Public ReadOnly Property DataCentres_Label As String
    Get
      Return Language.GetLanguageString("DataCentres_Label", "Data Centres")
    End Get
  End Property

  Public ReadOnly Property MailServices_Label As String
    Get
      Return Language.GetLanguageString("MailServices_Label", "Mail Services")
    End Get
  End Property

  Public ReadOnly Property SMSServices_Label As String
    Get
      Return Language.GetLanguageString("SMSServices_Label", "SMS Services")
    End Get
  End Property

  Public ReadOnly Property ServiceIssues_Label As String
    Get
      Return Language.GetLanguageString("ServiceIssues_Label", "Service Issues")
    End Get
  End Property

  Public ReadOnly Property Expected_Label As String
    Get
      Return Language.GetLanguageString("Expected_Label", "Expected")
    End Get
  End Property

  Public ReadOnly Property Resolved_Label As String
    Get
      Return Language.GetLanguageString("Resolved_Label", "Resolved")
    End Get
  End Property

  Public ReadOnly Property Analytics_Label As String
    Get
      Return Language.GetLanguageString("Analytics_Label", "Analytics (Last 12 Months Issues)")
    End Get
  End Property

  Public ReadOnly Property IssuesbyClassification_Label As String
    Get
      Return Language.GetLanguageString("IssuesbyClassification_Label", "Issues by Classification")
    End Get
  End Property

  Public ReadOnly Property IssuesbyUser_Label As String
    Get
      Return Language.GetLanguageString("IssuesbyUser_Label", "Issues by User")
    End Get
  End Property

  Public ReadOnly Property AveRatingPerUser_Label As String
    Get
      Return Language.GetLanguageString("AveRatingPerUser_Label", "Ave Rating Per User")
    End Get
  End Property

  Public ReadOnly Property IssuesCategoryUser_Label As String
    Get
      Return Language.GetLanguageString("IssuesCategoryUser_Label", "Issues by Category per User")
    End Get
  End Property

  Public ReadOnly Property IssuesTopicArea_Label As String
    Get
      Return Language.GetLanguageString("IssuesTopicArea_Label", "Issues by Topic Area")
    End Get
  End Property

  Public ReadOnly Property GetStartedVideos_Label As String
    Get
      Return Language.GetLanguageString("GetStartedVideos_Label", "A set of Get Started videos - coming soon")
    End Get
  End Property

  Public ReadOnly Property NewsChannelFeeds_Label As String
    Get
      Return Language.GetLanguageString("NewsChannelFeeds_Label", "A set of News Channel feeds - coming soon")
    End Get
  End Property

  Public ReadOnly Property RelatedForums_Label As String
    Get
      Return Language.GetLanguageString("RelatedForums_Label", "A set of related Forums - coming soon")
    End Get
  End Property

  Public ReadOnly Property SupportRequestDetail_Label As String
    Get
      Return Language.GetLanguageString("SupportRequestDetail_Label", "Support Request Detail")
    End Get
  End Property

  Public ReadOnly Property Createdon_Label As String
    Get
      Return Language.GetLanguageString("Createdon_Label", "Created on")
    End Get
  End Property

  Public ReadOnly Property Createdby_Label As String
    Get
      Return Language.GetLanguageString("Createdby_Label", "Created by")
    End Get
  End Property

  Public ReadOnly Property ResolvedDate_Label As String
    Get
      Return Language.GetLanguageString("ResolvedDate_Label", "Resolved Date")
    End Get
  End Property

  Public ReadOnly Property Rating_Label As String
    Get
      Return Language.GetLanguageString("Rating_Label", "Rating")
    End Get
  End Property

  Public ReadOnly Property Previous_ToolTip As String
    Get
      Return Language.GetLanguageString("Previous_ToolTip", "Previous")
    End Get
  End Property

  Public ReadOnly Property Next_ToolTip As String
    Get
      Return Language.GetLanguageString("Next_ToolTip", "Next")
    End Get
  End Property

  Public ReadOnly Property Expand_ToolTip As String
    Get
      Return Language.GetLanguageString("Expand_ToolTip", "Expand")
    End Get
  End Property

  Public ReadOnly Property Collapse_ToolTip As String
    Get
      Return Language.GetLanguageString("Collapse_ToolTip", "Collapse")
    End Get
  End Property

  Public ReadOnly Property AboutEnsemble_Label As String
    Get
      Return Language.GetLanguageString("AboutEnsemble_Label", "About Tortenix Ensemble")
    End Get
  End Property

  Public ReadOnly Property TortenixLtd_Label As String
    Get
      Return Language.GetLanguageString("TortenixLtd_Label", "Tortenix Ltd")
    End Get
  End Property

  Public ReadOnly Property HelpandSupport_Label As String
    Get
      Return Language.GetLanguageString("HelpandSupport_Label", "Help + Support")
    End Get
  End Property

  Public ReadOnly Property SupportOptions_Label As String
    Get
      Return Language.GetLanguageString("SupportOptions_Label", "Support Options")
    End Get
  End Property

  Public ReadOnly Property ServiceHealth_Label As String
    Get
      Return Language.GetLanguageString("ServiceHealth_Label", "Service Health")
    End Get
  End Property

  Public ReadOnly Property ServiceAnalytics_Label As String
    Get
      Return Language.GetLanguageString("ServiceAnalytics_Label", "Service Analytics")
    End Get
  End Property

  Public ReadOnly Property Withhelpdesk_Label As String
    Get
      Return Language.GetLanguageString("Withhelpdesk_Label", "With help desk")
    End Get
  End Property

  Public ReadOnly Property WithYoutheUser_Label As String
    Get
      Return Language.GetLanguageString("WithYoutheUser_Label", "With You the User")
    End Get
  End Property

  Public ReadOnly Property ResolvedawaitingClose_Label As String
    Get
      Return Language.GetLanguageString("ResolvedawaitingClose_Label", "Resolved awaiting Close")
    End Get
  End Property

  Public ReadOnly Property Community_Label As String
    Get
      Return Language.GetLanguageString("Community_Label", "Community")
    End Get
  End Property

  Public ReadOnly Property Tweet_Label As String
    Get
      Return Language.GetLanguageString("Tweet_Label", "Tweet @TortenixSupport")
    End Get
  End Property

  Public ReadOnly Property NewIssue_Label As String
    Get
      Return Language.GetLanguageString("NewIssue_Label", "New Issue")
    End Get
  End Property

  Public ReadOnly Property _Label As String
    Get
      Return Language.GetLanguageString("", "")
    End Get
  End Property

#End Region

  ''' <summary>
  ''' Runs when the current item changes. Opening an issue collapses its attachment area, makes the
  ''' detail fully opaque and switches to the IssueDetail panel, which in turn starts loading that
  ''' issue's events. When the current item becomes Nothing, only AttachmentViewVisible is raised.
  ''' </summary>
  Public Overrides Sub CurrentListViewModelChanged()
    If CurrentListViewModel IsNot Nothing Then
      If CurrentListViewModel.IssueEventViewModelCollection IsNot Nothing Then
        CurrentListViewModel.IssueEventViewModelCollection.ExpandAttachmentAreaBy = 0
      End If

      CurrentListViewModel.IssueDetailOpacity = 1
      SelectedOptionIndex = SelectedOptionEnum.IssueDetail

    End If

    RaisePropertyChanged("AttachmentViewVisible")
  End Sub

  ''' <summary>
  ''' Filters only on the AllIssues panel, by status first and then by creation date. Every other
  ''' panel sees all issues whose status is not "C".
  ''' </summary>
  Public Overrides Function GetFilteredList() As System.Collections.Generic.IEnumerable(Of IssueViewModel)
    If SelectedOptionIndex = SelectedOptionEnum.AllIssues Then
      ' An empty key matches every status; otherwise the issue's status must equal the selected
      ' key.
      Dim AllList = From x In Me.vmList Where x.IssueStatus = SelectedStatus.Key Or SelectedStatus.Key = ""

      Dim StartDate As Date

      ' Example: with the 30-day entry and today as day 100, StartDate is day 70 and an issue
      ' raised on day 55 is dropped. Key 0 uses a fixed early date so the whole history
      ' practically passes. A key not listed keeps the default Date value, the earliest
      ' representable date, so nothing is cut.
      Select Case SelectedCreatedPeriod.Key
        Case 7
          StartDate = Date.Now.AddDays(-7)
        Case 14
          StartDate = Date.Now.AddDays(-14)
        Case 30
          StartDate = Date.Now.AddDays(-30)
        Case 60
          StartDate = Date.Now.AddDays(-60)
        Case 90
          StartDate = Date.Now.AddDays(-90)
        Case 0
          StartDate = "01-Jan-2000"
        Case Else

      End Select

      Dim Filtered = From y In AllList Where y.IssueDateTime >= StartDate

      Return Filtered.ToList
    Else
      Return (From x In Me.vmList Where x.IssueStatus <> "C").ToList
    End If
  End Function

  ''' <summary>
  ''' Builds all chart data in one pass over vmFilteredList, limited to issues raised within the
  ''' last year, and only on the first call. UserList holds the distinct raiser names of the whole
  ''' filtered list. It seeds every classification series with a zero point per user, so each
  ''' stacked column holds the same users.
  ''' </summary>
  Private Sub CalculatedStatistics()
    If StatisticsCalculated = False Then
      NoOfIssuesByUser = New List(Of ChartStringValuePair)
      NoOfIssuesByArea = New List(Of ChartStringValuePair)
      NoOfIssuesByClassification.Clear()
      RatingByUser = New List(Of ChartStringValuePair)

      Dim AveCntList As New Dictionary(Of String, AveCntStruct)
      UserByCategoryList = New Dictionary(Of String, SeriesViewModel)
      Dim UserList = (From x In vmFilteredList Select x.RaisedByName).Distinct

      'Calculate Summary Information from the current record Filter set
      For Each Issue In (From x In vmFilteredList Where x.IssueDateTime > Date.Now.AddYears(-1))
        'Calculate No Of Issues By User
        Dim ValueList = (From x In NoOfIssuesByUser Where x.Label = Issue.RaisedByName).FirstOrDefault
        ' Counts issues per raiser: the first issue from a name adds a point with Value 1, and
        ' later ones increment it.
        If ValueList Is Nothing Then
          NoOfIssuesByUser.Add(New ChartStringValuePair With {.Label = Issue.RaisedByName, .Value = 1})
        Else
          ValueList.Value += 1
        End If

        'Calculate No Of Issues By TopicArea
        Dim ValueList2 = (From x In NoOfIssuesByArea Where x.Label = Issue.LKIssueViewModel.IssueAreaDsc).FirstOrDefault
        ' Counts issues the same way, keyed by the lookup's area description.
        If ValueList2 Is Nothing Then
          NoOfIssuesByArea.Add(New ChartStringValuePair With {.Label = Issue.LKIssueViewModel.IssueAreaDsc, .Value = 1})
        Else
          ValueList2.Value += 1
        End If

        'Calculate No Of Issues By Classification
        If Issue.IssueClassification IsNot Nothing Then
          ' Issues with no classification are left out of both the classification chart and the
          ' per-user series.
          Dim ValueList3 = (From x In NoOfIssuesByClassification Where x.Label = Issue.LKIssueViewModel.IssueClassificationDsc).FirstOrDefault
          If ValueList3 Is Nothing Then
            NoOfIssuesByClassification.Add(New ChartStringValuePair With {.Label = Issue.LKIssueViewModel.IssueClassificationDsc, .Value = 1})
          Else
            ValueList3.Value += 1
          End If

          'Calculate UserByCategoryList
          Dim UserByClassificationsSeries As SeriesViewModel
          ' Example: Ann raised one Bug and one Query and Bob raised one Bug. The Bug series ends
          ' with Ann 1 and Bob 1, and the Query series with Ann 1 and Bob 0.
          If UserByCategoryList.ContainsKey(Issue.LKIssueViewModel.IssueClassificationDsc) Then
            UserByClassificationsSeries = UserByCategoryList(Issue.LKIssueViewModel.IssueClassificationDsc)
          Else

            Dim UserByClassifications As New ObservableCollection(Of ChartStringValuePair)
            For Each User In UserList
              UserByClassifications.Add(New ChartStringValuePair With {.Label = User, .Value = 0})
            Next
            UserByClassificationsSeries = New SeriesViewModel With {.Source = UserByClassifications, .Type = TortenixCoreEnums.SeriesType.StackedColumn100, .Title = Issue.LKIssueViewModel.IssueClassificationDsc, .XPath = "Label", .YPath = "Value"}
            UserByCategoryList.Add(Issue.LKIssueViewModel.IssueClassificationDsc, UserByClassificationsSeries)
          End If

          ' Finds the point by raiser name. UserList was drawn from the same filtered list, so the
          ' name is among the seeded points.
          Dim UserClassifiactionItem = (From X In CType(UserByClassificationsSeries.Source, ObservableCollection(Of ChartStringValuePair)) Where X.Label = Issue.RaisedByName).FirstOrDefault
          UserClassifiactionItem.Value += 1

        End If

        'Calculate Ave Rating Per User Only completed Issues
        If Issue.IssueStatus = "C" Then
          ' Ratings are averaged only over issues whose status is "C".
          If AveCntList.ContainsKey(Issue.RaisedByName) Then
            Dim AveCnt = AveCntList(Issue.RaisedByName)
            AveCnt.Cnt += 1
            AveCnt.Total += Issue.Rating
            ' Writes the changed copy back; without this line the dictionary would keep the old
            ' count and total.
            AveCntList(Issue.RaisedByName) = AveCnt
          Else
            AveCntList.Add(Issue.RaisedByName, New AveCntStruct With {.Cnt = 1, .Total = Issue.Rating})
          End If
        End If

      Next

      'Finaly set the AveCntList
      For Each KVP In AveCntList
        ' Example: ratings 4 and 5 give Cnt 2 and Total 9. The / operator divides as Double, which
        ' gives 4.5.
        RatingByUser.Add(New ChartStringValuePair With {.Label = KVP.Key, .Value = KVP.Value.Total / KVP.Value.Cnt})
      Next

      RaisePropertyChanged("NoOfIssuesByUser")
      RaisePropertyChanged("NoOfIssuesByArea")
      RaisePropertyChanged("NoOfIssuesByClassification")
      RaisePropertyChanged("RatingByUser")
      RaisePropertyChanged("UserByCategorySeriesSource")

      ' Set last, so if anything above throws, a later call repeats the whole calculation.
      StatisticsCalculated = True
    End If

  End Sub

  ''' <summary>
  ''' Fetches one issue by ID and, when the server returns it, replaces the list's content with that
  ''' single issue. A successful reply with no model leaves the list unchanged. The reply is
  ''' returned in every case for the caller to check.
  ''' </summary>
  Public Async Function GetItem(ByVal ID As Guid) As Task(Of ServerReplyContext)
    Dim IssueProxy As New IssueProxy
    Dim GetReply = Await IssueProxy.GetIssueAsync(ID, False)

    If GetReply.Success Then
      If GetReply.Model IsNot Nothing Then
        Me.vmList.Clear()

        'Add the viewmodel from the serverlist
        Dim IssueViewModel As New Tortenix.ViewModels.IssueViewModel(Me, True) With {.ItemModelBase = GetReply.Model}

        ' Only standalone collections load lookups, and LoadLookups returns at once after its
        ' first run.
        If Not Me.IsDependancyViewModel Then
          LookupsLoaded = Await LoadLookups()
        End If

        SetSelected(-1, True)
        RaisePropertyChanged("vmList")
        RaisePropertyChanged("vmFilteredList")
      End If
    End If

    Return GetReply

  End Function

  ''' <summary>
  ''' Each GetItemsBy method follows the same path: one proxy query, LoadList to rebuild vmList,
  ''' then LoadLookups for a standalone collection. The reply is returned unchanged, so callers must
  ''' check Success themselves. Lookups are loaded even when the query failed.
  ''' </summary>
  Public Async Function GetItemsByCustomerID(ByVal CustomerID As Guid) As Task(Of ServerModelListReplyContext(Of IssueModel))
    Dim IssueProxy As New IssueProxy
    Dim GetReply = Await IssueProxy.GetIssueByCustomerIDAsync(CustomerID, False)

    LoadList(GetReply)

    If Not Me.IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return GetReply
  End Function

  ''' <summary>
  ''' Follows the same path as GetItemsByCustomerID, filtered by severity.
  ''' </summary>
  Public Async Function GetItemsByIssueSeverity(ByVal IssueSeverity As Guid) As Task(Of ServerModelListReplyContext(Of IssueModel))
    Dim IssueProxy As New IssueProxy
    Dim GetReply = Await IssueProxy.GetIssueByIssueSeverityAsync(IssueSeverity, False)

    LoadList(GetReply)

    If Not Me.IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return GetReply
  End Function

  ''' <summary>
  ''' Follows the same path as GetItemsByCustomerID, filtered by area.
  ''' </summary>
  Public Async Function GetItemsByIssueArea(ByVal IssueArea As Guid) As Task(Of ServerModelListReplyContext(Of IssueModel))
    Dim IssueProxy As New IssueProxy
    Dim GetReply = Await IssueProxy.GetIssueByIssueAreaAsync(IssueArea, False)

    LoadList(GetReply)

    If Not Me.IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return GetReply
  End Function


  ''' <summary>
  ''' Follows the same path as GetItemsByCustomerID, filtered by classification.
  ''' </summary>
  Public Async Function GetItemsByIssueClassification(ByVal IssueClassification As Guid) As Task(Of ServerModelListReplyContext(Of IssueModel))
    Dim IssueProxy As New IssueProxy
    Dim GetReply = Await IssueProxy.GetIssueByIssueClassificationAsync(IssueClassification, False)

    LoadList(GetReply)

    If Not Me.IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return GetReply
  End Function

  ''' <summary>
  ''' Follows the same path as GetItemsByCustomerID, filtered by team.
  ''' </summary>
  Public Async Function GetItemsByIssueTeam(ByVal IssueTeam As Guid) As Task(Of ServerModelListReplyContext(Of IssueModel))
    Dim IssueProxy As New IssueProxy
    Dim GetReply = Await IssueProxy.GetIssueByIssueTeamAsync(IssueTeam, False)

    LoadList(GetReply)

    If Not Me.IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return GetReply
  End Function

  ''' <summary>
  ''' Follows the same path as GetItemsByCustomerID, filtered by the raiser's ID.
  ''' </summary>
  Public Async Function GetItemsByRaisedByZendevioID(ByVal RaisedByZendevioID As Guid) As Task(Of ServerModelListReplyContext(Of IssueModel))
    Dim IssueProxy As New IssueProxy
    Dim GetReply = Await IssueProxy.GetIssueByRaisedByZendevioIDAsync(RaisedByZendevioID, False)

    LoadList(GetReply)

    If Not Me.IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return GetReply
  End Function

  ''' <summary>
  ''' Follows the same path as GetItemsByCustomerID, filtered by a status code such as those in
  ''' SelectedStatusList.
  ''' </summary>
  Public Async Function GetItemsByIssueStatus(ByVal IssueStatus As String) As Task(Of ServerModelListReplyContext(Of IssueModel))
    Dim IssueProxy As New IssueProxy
    Dim GetReply = Await IssueProxy.GetIssueByIssueStatusAsync(IssueStatus, False)

    LoadList(GetReply)

    If Not Me.IsDependancyViewModel Then
      LookupsLoaded = Await LoadLookups()
    End If
    Return GetReply
  End Function

  ''' <summary>
  ''' Sends dirty items to the server in three phases and stops at the first failed phase, returning
  ''' that reply. With nothing dirty, the ServerReplyContext created here is returned.
  ''' </summary>
  Public Async Function UpdateListAsync() As Task(Of ServerReplyContext)
    Dim ServerReply As New ServerReplyContext
    Dim IssueProxy As New IssueProxy

    Dim IssueSyncList As New List(Of syncIssueModel)
    Dim IssueDeleteList As New List(Of Guid)

    For Each IssueViewModel In (From x In Me.vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted)
      ' The lookup check comes first, so a deleted item whose lookup has ModifyProperties set goes
      ' into the sync list, not the delete list. Deleted items are checked only when that lookup
      ' test fails.
      If IssueViewModel.LKIssueViewModel IsNot Nothing _
                  AndAlso IssueViewModel.LKIssueViewModel.ModifyProperties Then

        ' Copies into the sync model the fields that the sync call takes from the view model.
        Dim SyncItem = New syncIssueModel With
          {
            .IssueID = IssueViewModel.IssueID,
            .IssueSummary = IssueViewModel.IssueSummary,
            .IssueNo = IssueViewModel.IssueNo,
            .CustomerID = IssueViewModel.CustomerID,
            .RaisedByZendevioID = IssueViewModel.RaisedByZendevioID,
            .RaisedByName = IssueViewModel.RaisedByName,
            .IssueDateTime = IssueViewModel.IssueDateTime,
            .LastUpdateDateTime = IssueViewModel.LastUpdateDateTime,
            .IssueStatus = IssueViewModel.IssueStatus,
            .IssueSeverity = IssueViewModel.IssueSeverity,
            .IssueClassification = IssueViewModel.IssueClassification,
            .IssueTeam = IssueViewModel.IssueTeam,
            .IssueArea = IssueViewModel.IssueArea,
            .ResolvedDate = IssueViewModel.ResolvedDate,
            .AllocatedToZendevioID = IssueViewModel.AllocatedToZendevioID,
            .Rating = IssueViewModel.Rating,
            .Archive = IssueViewModel.Archive
          }

        IssueSyncList.Add(SyncItem)

      ElseIf IssueViewModel.ItemModelBase.IsDeleted Then
        IssueDeleteList.Add(IssueViewModel.IssueID)
      End If
    Next

    If IssueSyncList.Count > 0 Then
      ServerReply = Await IssueProxy.UpdateIssueListToSyncAsync(True, IssueSyncList, False)

      If Not ServerReply.Success Then
        Return ServerReply
      End If

    End If

    If IssueDeleteList.Count > 0 Then
      ServerReply = Await IssueProxy.DeleteIssueListToSyncAsync(True, IssueDeleteList, False)

      If Not ServerReply.Success Then
        Return ServerReply
      End If

    End If


    ' Every dirty model goes into the full update, including those already sent in the sync or
    ' delete phase.
    Dim IssueList As List(Of IssueModel) = (From x In Me.vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.IsAddedOrModifiedOrDeleted Select x.ItemModel).ToList


    If IssueList.Count > 0 Then
      ServerReply = Await IssueProxy.UpdateIssueListAsync(IssueList, False)

      If ServerReply.Success Then

        ' After a successful update, each added or modified item fetches its lookup model again,
        ' one awaited call at a time. A failed fetch is skipped and does not change the returned
        ' reply.
        For Each ListItem As IssueViewModel In (From x In Me.vmList Where x.ItemModelBase IsNot Nothing AndAlso x.ItemModelBase.WasAddedOrModified)

          Dim LKIssueReply = Await IssueProxy.IssueLookupItemAsync(ListItem.IssueID, False)
          If LKIssueReply.Success Then
            If ListItem.LKIssueViewModel IsNot Nothing Then
              ListItem.LKIssueViewModel.LKIssueModel = LKIssueReply.Model
            End If
          End If

        Next

      End If

      'Set the Update stage progress
      If ParentRecordCardViewModel IsNot Nothing Then
        ' Progress rises by one whenever the full update was attempted, whatever its result,
        ' matching the single stage IncrementUpdateStages adds. Early returns from the first two
        ' phases skip this step.
        ParentRecordCardViewModel.UpdateProgress += 1
      End If

    End If

    Return ServerReply

  End Function

  ''' <summary>
  ''' Standalone form for the support screen. The lookup counts load on a thread-pool task that is
  ''' not awaited, so the constructor returns before NoOfIsuesWithUser and the other counters are
  ''' filled; they arrive through property change notifications.
  ''' </summary>
  Public Sub New(OperationMode As TortenixEnums.OperationModeEnum)
    MyBase.new()
    Me.OperationMode = OperationMode
    UseMasterDatabase = Me.OperationMode = TortenixEnums.OperationModeEnum.SupportIssue

    Task.Run(
    Async Function()
      'Do somthing async

      Await LoadLookupCurrentItemsAsync()

    End Function)

  End Sub

  ''' <summary>
  ''' Maps a command string to a panel change. Unknown strings change nothing, and the reply reports
  ''' success in every case. Documentation opens a web address with Process.Start on a thread-pool
  ''' task, and that task is awaited.
  ''' </summary>
  Public Overrides Async Function ProcessCommandAsync(ByVal Param As Object) As Task(Of CommandReplyContext)
    Dim Action As String
    Action = Param

    Select Case Action
      Case "GetStarted"
        SelectedOptionIndex = SelectedOptionEnum.GetStarted
      Case "Documentation"
        Await Task.Run(Sub()
                         Dim URL As String = "http:\\help.tortenix.com"
                         System.Diagnostics.Process.Start(URL)
                       End Sub)

      Case "KnowledgeBase"
        SelectedOptionIndex = SelectedOptionEnum.KnowledgeBase
      Case "EnsembleNews"
        SelectedOptionIndex = SelectedOptionEnum.EnsembleNews
      Case "EnsembleForums"
        SelectedOptionIndex = SelectedOptionEnum.EnsembleForums
      Case "NewSupportRequest"
        SelectedOptionIndex = SelectedOptionEnum.NewIssue
      Case "AllSupportRequests"
        SelectedOptionIndex = SelectedOptionEnum.AllIssues
    End Select

    Return New CommandReplyContext(True)
  End Function

  ''' <summary>
  ''' Fetches issue lookup rows, using UseMasterDatabase as the database switch, and counts open
  ''' issues by status for the support summary. Both Select branches make the same call. Each row is
  ''' wrapped in an IssueViewModel owned by this collection, and RefreshCollectionList runs once
  ''' after the loop.
  ''' </summary>
  Public Async Function LoadLookupCurrentItemsAsync() As Task(Of ServerReplyContext)
    Dim IssueProxy As New IssueProxy
    Dim ProxySchemaType As TortenixEnums.OperationModeEnum = OperationMode
    Dim LoadLookupListItemsReply As ServerLKModelListReplyContext(Of LKIssueModel)

    Select Case ProxySchemaType
      Case TortenixEnums.OperationModeEnum.CustomerIssues
        LoadLookupListItemsReply = Await IssueProxy.IssueLookupAsync("", UseMasterDatabase)
      Case Else
        LoadLookupListItemsReply = Await IssueProxy.IssueLookupAsync("", UseMasterDatabase)
    End Select


    'Set Open Issues
    NoOfIsuesWithUser = 0
    ' The counters are zeroed before the success check, so a failed call leaves them at 0 without
    ' raising any notification.
    NoOfIssuesWithHelpDesk = 0
    NoOfIssuesResolved = 0

    If Not LoadLookupListItemsReply.Success Then Return LoadLookupListItemsReply.ToServerReplyContext

    For Each LKIssueModel In LoadLookupListItemsReply.ModelList
      'Calculate the Total No Of Issues with User
      Dim IssueViewModel = New IssueViewModel(Me, True) With {.LKViewModel = New LKIssueViewModel With {.LKIssueModel = LKIssueModel}}
      ' Only U, H and R are counted; other statuses, such as C, are skipped. Example: statuses U,
      ' U, H, C give counts of 2, 1 and 0.
      Select Case IssueViewModel.IssueStatus
        Case "U"
          NoOfIsuesWithUser += 1
        Case "H"
          NoOfIssuesWithHelpDesk += 1
        Case "R"
          NoOfIssuesResolved += 1
      End Select
    Next

    RefreshCollectionList()

    RaisePropertyChanged("NoOfIsuesWithUser")
    RaisePropertyChanged("NoOfIssuesWithHelpDesk")
    RaisePropertyChanged("NoOfIssuesResolved")

    Return LoadLookupListItemsReply.ToServerReplyContext
  End Function

  ''' <summary>
  ''' Loads known issues once per instance, using a filter text that the server evaluates. On
  ''' failure the error is shown and the flag is still set, so the next visit to the panel does not
  ''' retry. On success the first entry becomes the selection.
  ''' </summary>
  Private Async Function LoadKnownIssues() As Task

    If KnownIssuesLoaded Then Exit Function

    Dim ListProxy As New IssueKnownProxy

    Dim ServerReply = Await ListProxy.IssueKnownLookupAsync("DateCreated>Date('now','-1 month') or Status<>'R'", True)

    If Not ServerReply.Success Then
      BaseViewModel.DisplayErrorMessage("Get Known Issues", ServerReply.ErrorContext, Nothing)
    Else

      For Each Model As LKIssueKnownModel In ServerReply.ModelList
        Dim ViewModel As New LKIssueKnownViewModel With {.LKIssueKnownModel = Model}
        LKIssueKnownViewModelList.Add(ViewModel)
      Next

    End If
    RaisePropertyChanged("LKIssueKnownViewModelList")

    If LKIssueKnownViewModelList.Count > 0 Then
      SelectedLKIssueKnownViewModel = LKIssueKnownViewModelList(0)
    End If

    KnownIssuesLoaded = True
  End Function

  ''' <summary>
  ''' Loads the four lookup lists once. LookupsLoaded is set before any await, so a second call made
  ''' while the first is still running returns True at once, possibly before the lists are filled.
  ''' Dependent collections return straight away because their getters read the parent.
  ''' </summary>
  Public Overrides Async Function LoadLookups() As Task(Of Boolean)

    'Is this the first time lookups have been loaded
    If Me.LookupsLoaded Then Return True

    'If not set to true so further calls to this procedure are avoided
    LookupsLoaded = True

    If IsDependancyViewModel Then

      Return True

    Else

      ' Each lookup follows the same steps: query with an empty filter, wrap every model in its
      ' view model, then store the list. A failed query stores an empty list, so the Available
      ' getters still have a list to filter.
      Dim IssueSeverityProxy As New IssueSeverityProxy
      Dim LKIssueSeverityReply = Await IssueSeverityProxy.IssueSeverityLookupAsync("", False)
      Dim IssueSeverityListVM As New List(Of LKIssueSeverityViewModel)
      If LKIssueSeverityReply.Success Then

        For Each LKIssueSeverityModel In LKIssueSeverityReply.ModelList
          Dim LKSeverity As New LKIssueSeverityViewModel
          LKSeverity.LKIssueSeverityModel = LKIssueSeverityModel
          IssueSeverityListVM.Add(LKSeverity)
        Next
        Me.IssueSeverityLK = IssueSeverityListVM
      Else
        Me.IssueSeverityLK = New List(Of LKIssueSeverityViewModel)
      End If

      ' Raises the Available list so bound pickers rebuild from the new lookup data.
      RaisePropertyChanged("AvailableIssueSeverityLK")
      RaisePropertyChanged("IssueSeverity_DisplayName")
      RaisePropertyChanged("IssueSeverity_DisplayName")

      ' Follows the same steps as the severity block, here for classifications.
      Dim IssueClassificationProxy As New IssueClassificationProxy
      Dim LKIssueClassificationReply = Await IssueClassificationProxy.IssueClassificationLookupAsync("", False)
      Dim IssueClassificationListVM As New List(Of LKIssueClassificationViewModel)
      If LKIssueClassificationReply.Success Then

        For Each LKIssueClassificationModel In LKIssueClassificationReply.ModelList
          Dim LKClassification As New LKIssueClassificationViewModel
          LKClassification.LKIssueClassificationModel = LKIssueClassificationModel
          IssueClassificationListVM.Add(LKClassification)
        Next
        Me.IssueClassificationLK = IssueClassificationListVM
      Else
        Me.IssueClassificationLK = New List(Of LKIssueClassificationViewModel)
      End If

      RaisePropertyChanged("AvailableIssueClassificationLK")
      RaisePropertyChanged("IssueClassification_DisplayName")
      RaisePropertyChanged("IssueClassification_DisplayName")

      ' Follows the same steps as the severity block, here for teams.
      Dim IssueTeamProxy As New IssueTeamProxy
      Dim LKIssueTeamReply = Await IssueTeamProxy.IssueTeamLookupAsync("", False)
      Dim IssueTeamListVM As New List(Of LKIssueTeamViewModel)
      If LKIssueTeamReply.Success Then

        For Each LKIssueTeamModel In LKIssueTeamReply.ModelList
          Dim LKTeam As New LKIssueTeamViewModel
          LKTeam.LKIssueTeamModel = LKIssueTeamModel
          IssueTeamListVM.Add(LKTeam)
        Next
        Me.IssueTeamLK = IssueTeamListVM
      Else
        Me.IssueTeamLK = New List(Of LKIssueTeamViewModel)
      End If

      RaisePropertyChanged("AvailableIssueTeamLK")
      RaisePropertyChanged("IssueTeam_DisplayName")
      RaisePropertyChanged("IssueTeam_DisplayName")

      ' Follows the same steps as the severity block, here for areas.
      Dim IssueAreaProxy As New IssueAreaProxy
      Dim LKIssueAreaReply = Await IssueAreaProxy.IssueAreaLookupAsync("", False)
      Dim IssueAreaListVM As New List(Of LKIssueAreaViewModel)
      If LKIssueAreaReply.Success Then

        For Each LKIssueAreaModel In LKIssueAreaReply.ModelList
          Dim LKArea As New LKIssueAreaViewModel
          LKArea.LKIssueAreaModel = LKIssueAreaModel
          IssueAreaListVM.Add(LKArea)
        Next
        Me.IssueAreaLK = IssueAreaListVM
      Else
        Me.IssueAreaLK = New List(Of LKIssueAreaViewModel)
      End If

      RaisePropertyChanged("AvailableIssueAreaLK")
      RaisePropertyChanged("IssueArea_DisplayName")
      RaisePropertyChanged("IssueArea_DisplayName")

    End If

    ' Returns True whether or not the individual lookup queries succeeded.
    Return True
  End Function
End Class
