' Holds the properties part of the issue view model collection: issue counters with their display
' strings, chart data, navigation between option pages, filter selections and the state of the
' new-issue wizard. Most setters write a backing field through ChangePropertyValue and, only when
' the value changes, raise PropertyChanged for themselves and for every computed property that
' depends on them. SelectedOptionIndex is the main control point: changing it resets or loads the
' state of the page being opened, and starts background refreshes for health, statistics, getting
' started and issue detail without waiting for them. Filter setters such as SelectedStatus,
' SelectedCreatedPeriod and SelectedAllocatedToMember call RefreshCollectionList directly, so
' setting one of them also reloads the list.
#Region "... Imports ...."

Imports DataHelpers
Imports HtmlAgilityPack
Imports Microsoft.CodeAnalysis.VisualBasic
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.Client
Imports Tortenix.Xperios.Core.Comms
Imports Tortenix.Xperios.Core.Controls
Imports Tortenix.Xperios.Core.Utils
Imports Tortenix.Xperios.Framework.Business
Imports Tortenix.Xperios.Models
Imports SkiaSharp
Imports System.Collections.ObjectModel
Imports System.Data.Common
Imports System.IO
Imports System.Net.Http
Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports System.Text.Json
Imports System.Text.Json.Serialization
Imports System.Web
Imports System.Xml.Linq
Imports VelneNor.SDKCore

#End Region

Partial Public Class IssueViewModelCollection

#Region "... Properties ...."

    ''' <summary>
    ''' Count of assigned issues; a change also refreshes the combined "count/unread" text and the
    ''' flag that shows the assigned fact.
    ''' </summary>
    Public Property NoOfIssuesAssigned As Integer
        Get
            Return m_NoOfIssuesAssigned
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_NoOfIssuesAssigned, value) Then
                RaisePropertyChanged(NameOf(NoOfIssuesAssigned))
                RaisePropertyChanged(NameOf(NoOfIssuesAssignedDsc))
                RaisePropertyChanged(NameOf(ShowNoOfIssuesAssignedFact))
            End If
        End Set
    End Property

    ''' <summary>
    ''' A change here notifies the release description and ShowNoAwaitingDevelopmentFact, so a view
    ''' bound to that fact re-reads it when this count moves.
    ''' </summary>
    Public Property NoAwaitingSoftwareRelease As Integer
        Get
            Return m_NoAwaitingSoftwareRelease
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_NoAwaitingSoftwareRelease, value) Then
                RaisePropertyChanged(NameOf(NoAwaitingSoftwareRelease))
                RaisePropertyChanged(NameOf(NoAwaitingSoftwareReleaseDsc))
                RaisePropertyChanged(NameOf(ShowNoAwaitingDevelopmentFact))
            End If
        End Set
    End Property

    ''' <summary>
    ''' The unread count drives the "/unread" suffix of NoOfIssuesWithUserDsc, and both the user and
    ''' the manager fact flags are re-read when it changes.
    ''' </summary>
    Public Property NoOfIssuesWithUserUnread As Integer
        Get
            Return m_NoOfIssuesWithUserUnread
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_NoOfIssuesWithUserUnread, value) Then
                RaisePropertyChanged(NameOf(NoOfIssuesWithUserUnread))
                RaisePropertyChanged(NameOf(NoOfIssuesWithUserDsc))
                RaisePropertyChanged(NameOf(ShowNoOfIssuesWithUserFactForUser))
                RaisePropertyChanged(NameOf(ShowNoOfIssuesWithUserFactForManager))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the help-desk description is notified here; the total help-desk count has no setter in
    ''' this part.
    ''' </summary>
    Public Property NoOfIssuesWithHelpDeskUnread As Integer
        Get
            Return m_NoOfIssuesWithHelpDeskUnread
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_NoOfIssuesWithHelpDeskUnread, value) Then
                RaisePropertyChanged(NameOf(NoOfIssuesWithHelpDeskUnread))
                RaisePropertyChanged(NameOf(NoOfIssuesWithHelpDeskDsc))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shares NoOfIssuesAssignedDsc with NoOfIssuesAssigned, so the description is raised from both
    ''' setters.
    ''' </summary>
    Public Property NoOfIssuesAssignedUnread As Integer
        Get
            Return m_NoOfIssuesAssignedUnread
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_NoOfIssuesAssignedUnread, value) Then
                RaisePropertyChanged(NameOf(NoOfIssuesAssignedUnread))
                RaisePropertyChanged(NameOf(NoOfIssuesAssignedDsc))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Notifies the description and the fact flag so both follow the total.
    ''' </summary>
    Public Property NoInDevelopment As Integer
        Get
            Return m_NoInDevelopment
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_NoInDevelopment, value) Then
                RaisePropertyChanged(NameOf(NoInDevelopment))
                RaisePropertyChanged(NameOf(NoInDevelopmentDsc))
                RaisePropertyChanged(NameOf(ShowNoInDevelopmentFact))
            End If
        End Set
    End Property

    ''' <summary>
    ''' The unread part of NoInDevelopmentDsc; only the description needs re-reading on change.
    ''' </summary>
    Public Property NoInDevelopmentUnread As Integer
        Get
            Return m_NoInDevelopmentUnread
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_NoInDevelopmentUnread, value) Then
                RaisePropertyChanged(NameOf(NoInDevelopmentUnread))
                RaisePropertyChanged(NameOf(NoInDevelopmentDsc))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shows the plain total when nothing is unread, otherwise "total/unread"; for example 12 in
    ''' development with 3 unread gives "12/3", and with 0 or a negative unread count it gives "12".
    ''' The Integer total is converted to String on return.
    ''' </summary>
    Public ReadOnly Property NoInDevelopmentDsc As String
        Get
            If NoInDevelopmentUnread <= 0 Then
                Return NoInDevelopment
            Else
                Return NoInDevelopment & "/" & NoInDevelopmentUnread
            End If
        End Get
    End Property


    ''' <summary>
    ''' Feeds the suffix of NoAwaitingSoftwareReleaseDsc.
    ''' </summary>
    Public Property NoAwaitingSoftwareReleaseUnread As Integer
        Get
            Return m_NoAwaitingSoftwareReleaseUnread
        End Get
        Set(ByVal value As Integer)
            If ChangePropertyValue(m_NoAwaitingSoftwareReleaseUnread, value) Then
                RaisePropertyChanged(NameOf(NoAwaitingSoftwareReleaseUnread))
                RaisePropertyChanged(NameOf(NoAwaitingSoftwareReleaseDsc))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same "total/unread" format as NoInDevelopmentDsc, built from NoOfIssuesWithUser and its
    ''' unread count.
    ''' </summary>
    Public ReadOnly Property NoOfIssuesWithUserDsc As String
        Get
            If NoOfIssuesWithUserUnread <= 0 Then
                Return NoOfIssuesWithUser
            Else
                Return NoOfIssuesWithUser & "/" & NoOfIssuesWithUserUnread
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same format for the help-desk queue; for example 5 with 2 unread gives "5/2".
    ''' </summary>
    Public ReadOnly Property NoOfIssuesWithHelpDeskDsc As String
        Get
            If NoOfIssuesWithHelpDeskUnread <= 0 Then
                Return NoOfIssuesWithHelpDesk
            Else
                Return NoOfIssuesWithHelpDesk & "/" & NoOfIssuesWithHelpDeskUnread
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same format for feature requests; the counts it reads are kept elsewhere in the class.
    ''' </summary>
    Public ReadOnly Property NoOfFeatureRequestsDsc As String
        Get
            If NoOfFeatureRequestsUnread <= 0 Then
                Return NoOfFeatureRequests
            Else
                Return NoOfFeatureRequests & "/" & NoOfFeatureRequestsUnread
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same format for issues needing consultation.
    ''' </summary>
    Public ReadOnly Property NoOfConsultationRequiredDsc As String
        Get
            If NoOfConsultationRequiredUnread <= 0 Then
                Return NoOfConsultationRequired
            Else
                Return NoOfConsultationRequired & "/" & NoOfConsultationRequiredUnread
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same format for issues awaiting development.
    ''' </summary>
    Public ReadOnly Property NoAwaitingDevelopmentDsc As String
        Get
            If NoAwaitingDevelopmentUnread <= 0 Then
                Return NoAwaitingDevelopment
            Else
                Return NoAwaitingDevelopment & "/" & NoAwaitingDevelopmentUnread
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same format for assigned issues; the setters of both inputs raise this property.
    ''' </summary>
    Public ReadOnly Property NoOfIssuesAssignedDsc As String
        Get
            If NoOfIssuesAssignedUnread <= 0 Then
                Return NoOfIssuesAssigned
            Else
                Return NoOfIssuesAssigned & "/" & NoOfIssuesAssignedUnread
            End If
        End Get
    End Property

    ''' <summary>
    ''' Same format for issues awaiting a software release.
    ''' </summary>
    Public ReadOnly Property NoAwaitingSoftwareReleaseDsc As String
        Get
            If NoAwaitingSoftwareReleaseUnread <= 0 Then
                Return NoAwaitingSoftwareRelease
            Else
                Return NoAwaitingSoftwareRelease & "/" & NoAwaitingSoftwareReleaseUnread
            End If
        End Get
    End Property
    ''' <summary>
    ''' Chart data for ratings. Only assigning a new list raises PropertyChanged; adding to or
    ''' changing the current list in place does not notify the view.
    ''' </summary>
    Public Property RatingByUser As List(Of ChartStringValuePair)
        Get
            Return m_RatingByUser
        End Get
        Set(ByVal value As List(Of ChartStringValuePair))
            If ChangePropertyValue(m_RatingByUser, value) Then
                RaisePropertyChanged(NameOf(RatingByUser))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Daily issue counts for charting; as with the other list properties, the list must be
    ''' replaced to notify.
    ''' </summary>
    Public Property NoOfIssuesByDate As List(Of IssueDay)
        Get
            Return m_NoOfIssuesByDate
        End Get
        Set(ByVal value As List(Of IssueDay))
            If ChangePropertyValue(m_NoOfIssuesByDate, value) Then
                RaisePropertyChanged(NameOf(NoOfIssuesByDate))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Daily counts of resolved issues; replace the list rather than change it to update bound
    ''' charts.
    ''' </summary>
    Public Property NoOfResolvedIssuesByDate As List(Of IssueDay)
        Get
            Return m_NoOfResolvedIssuesByDate
        End Get
        Set(ByVal value As List(Of IssueDay))
            If ChangePropertyValue(m_NoOfResolvedIssuesByDate, value) Then
                RaisePropertyChanged(NameOf(NoOfResolvedIssuesByDate))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Daily counts of unresolved issues; notifies only when a different list is assigned.
    ''' </summary>
    Public Property NoOfUnResolvedIssuesByDate As List(Of IssueDay)
        Get
            Return m_NoOfUnResolvedIssuesByDate
        End Get
        Set(ByVal value As List(Of IssueDay))
            If ChangePropertyValue(m_NoOfUnResolvedIssuesByDate, value) Then
                RaisePropertyChanged(NameOf(NoOfUnResolvedIssuesByDate))
            End If
        End Set
    End Property

    ''' <summary>
    ''' True for every option except SupportOptions, so the value is False only while that option is
    ''' selected; the same inverted pattern holds for the six properties that follow.
    ''' </summary>
    Public ReadOnly Property SupportOptionsVisible As Boolean
        Get
            Return SelectedOptionIndex <> SelectedOptionEnum.SupportOptions
        End Get
    End Property

    ''' <summary>
    ''' False only while the new-issue page is selected.
    ''' </summary>
    Public ReadOnly Property SupportNewIssueVisible As Boolean
        Get
            Return SelectedOptionIndex <> SelectedOptionEnum.NewIssue
        End Get
    End Property

    ''' <summary>
    ''' False only while the about page is selected.
    ''' </summary>
    Public ReadOnly Property AboutInformationVisible As Boolean
        Get
            Return SelectedOptionIndex <> SelectedOptionEnum.AboutInformation
        End Get
    End Property

    ''' <summary>
    ''' False only while the all-issues page is selected.
    ''' </summary>
    Public ReadOnly Property AllIssuesVisible As Boolean
        Get
            Return SelectedOptionIndex <> SelectedOptionEnum.AllIssues
        End Get
    End Property

    ''' <summary>
    ''' False only while service health is selected.
    ''' </summary>
    Public ReadOnly Property ServiceHealthVisible As Boolean
        Get
            Return SelectedOptionIndex <> SelectedOptionEnum.ServiceHealth
        End Get
    End Property

    ''' <summary>
    ''' False only while service statistics is selected.
    ''' </summary>
    Public ReadOnly Property ServiceStatisticsVisible As Boolean
        Get
            Return SelectedOptionIndex <> SelectedOptionEnum.ServiceStatistics
        End Get
    End Property

    ''' <summary>
    ''' False only while getting started is selected.
    ''' </summary>
    Public ReadOnly Property GetStartedVisible As Boolean
        Get
            Return SelectedOptionIndex <> SelectedOptionEnum.GetStarted
        End Get
    End Property

    ''' <summary>
    ''' Caches the executing assembly on first read; the image stream properties below use it to
    ''' find embedded resources.
    ''' </summary>
    Private ReadOnly Property Assembly As Assembly
        Get
            If m_Assembly Is Nothing Then
                m_Assembly = System.Reflection.Assembly.GetExecutingAssembly
            End If
            Return m_Assembly
        End Get
    End Property

    ''' <summary>
    ''' Mode of assistance operation; notifies only when the value changes.
    ''' </summary>
    Public Property OperationMode As TortenixEnums.AssistanceOperationModeEnum
        Get
            Return m_OperationMode
        End Get
        Set(value As TortenixEnums.AssistanceOperationModeEnum)
            If ChangePropertyValue(m_OperationMode, value) Then
                RaisePropertyChanged(NameOf(OperationMode))
            End If
        End Set
    End Property


    ''' <summary>
    ''' Status filter for the list. A change refreshes the list at once, and an empty key ("all
    ''' statuses") also resets the created-period filter to the first entry of
    ''' SelectedCreatedPeriodList, which triggers a second refresh if that period was different.
    ''' </summary>
    Public Property SelectedStatus As KeyValuePair(Of String, String)
        Get
            Return m_SelectedStatus
        End Get
        Set(value As KeyValuePair(Of String, String))
            If ChangePropertyValue(m_SelectedStatus, value) Then
                RaisePropertyChanged(NameOf(SelectedStatus))
                RaisePropertyChanged(NameOf(SelectedCreatedPeriodVisible))
                RaisePropertyChanged(NameOf(IncludeClosedIssues_Visible))
                RefreshCollectionList()
                If value.Key = "" Then
                    SelectedCreatedPeriod = SelectedCreatedPeriodList(0)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter has a side effect: for any status key other than "C" or the empty key, reading it
    ''' forces SelectedCreatedPeriod to entry 5 of SelectedCreatedPeriodList, which refreshes the
    ''' list if the period changes. Because the SelectedStatus setter raises this property, a bound
    ''' view reading it applies that reset, and the list must hold at least six entries.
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
    ''' Created-period filter; each real change reloads the list through RefreshCollectionList.
    ''' </summary>
    Public Property SelectedCreatedPeriod As KeyValuePair(Of Integer, String)
        Get
            Return m_SelectedCreatedPeriod
        End Get
        Set(value As KeyValuePair(Of Integer, String))
            If ChangePropertyValue(m_SelectedCreatedPeriod, value) Then
                RaisePropertyChanged(NameOf(SelectedCreatedPeriod))
                RefreshCollectionList()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Assignment filter backed by m_SelectedAssignedToMember; a change reloads the list.
    ''' </summary>
    Public Property SelectedAllocatedToMember As AllocatedToMember
        Get
            Return m_SelectedAssignedToMember
        End Get
        Set(value As AllocatedToMember)
            If ChangePropertyValue(m_SelectedAssignedToMember, value) Then
                RaisePropertyChanged(NameOf(SelectedAllocatedToMember))
                RefreshCollectionList()
            End If
        End Set
    End Property

    ''' <summary>
    ''' Built on first read from the loaded teams and their members, in the way
    ''' IssueClassificationList is built.
    ''' </summary>
    Public ReadOnly Property AllocatedToList As List(Of AllocatedToMember)
        Get
            ' Team entries come first, each followed by its members, so the list reads as team
            ' headings with people under them. Individual is False for teams, whose MemberID is
            ' the team ID, and True for members, whose MemberID is the user ID. Once built, the
            ' list is not rebuilt, so teams loaded later do not appear.
            If m_AllocatedToList Is Nothing Then
                m_AllocatedToList = New List(Of AllocatedToMember)
                For Each Team In AvailableIssueTeamLK
                    m_AllocatedToList.Add(New AllocatedToMember With {.DisplayName = Team.IssueTeamDsc, .MemberID = Team.ID, .Individual = False})
                    ' A team without a member list still gets its own entry; only the member loop
                    ' is skipped.
                    If Team.LKIssueTeamMemberViewModelList Is Nothing Then Continue For
                    For Each Member In Team.LKIssueTeamMemberViewModelList
                        m_AllocatedToList.Add(New AllocatedToMember With {.DisplayName = $"{Member.LKIssueTeamMemberModel.FirstName} {Member.LKIssueTeamMemberModel.LastName}", .MemberID = Member.UserID, .Individual = True})
                    Next
                Next
            End If
            Return m_AllocatedToList
        End Get
    End Property

    ''' <summary>
    ''' Text typed into the issue number search box; setting it does not refresh the list.
    ''' </summary>
    Public Property IssueNoSearch As String
        Get
            Return m_IssueNoSearch
        End Get
        Set(value As String)
            If ChangePropertyValue(m_IssueNoSearch, value) Then
                RaisePropertyChanged(NameOf(IssueNoSearch))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Issue number filter; like the search text, it only raises PropertyChanged.
    ''' </summary>
    Public Property IssueNoFilter As String
        Get
            Return m_IssueNoFilter
        End Get
        Set(value As String)
            If ChangePropertyValue(m_IssueNoFilter, value) Then
                RaisePropertyChanged(NameOf(IssueNoFilter))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Selects the visible option page and runs the setup for that page.
    ''' </summary>
    Public Property SelectedOptionIndex As SelectedOptionEnum
        Get
            Return m_SelectedOptionIndex
        End Get
        Set(value As SelectedOptionEnum)
            ' The previous option is saved only on a real change and before the field is
            ' overwritten, so re-selecting the current option leaves PreviousSelectedOptionIndex
            ' as it was.
            If value <> m_SelectedOptionIndex Then
                PreviousSelectedOptionIndex = m_SelectedOptionIndex
            End If
            ' When the option changes, every visibility flag and SelectedOptionButton is raised
            ' first, so views switch pages before the page-specific work below runs.
            If ChangePropertyValue(m_SelectedOptionIndex, value) Then
                RaisePropertyChanged(NameOf(SelectedOptionIndex))
                RaisePropertyChanged(NameOf(SupportOptionsVisible))
                RaisePropertyChanged(NameOf(SupportNewIssueVisible))
                RaisePropertyChanged(NameOf(AllIssuesVisible))
                RaisePropertyChanged(NameOf(ServiceHealthVisible))
                RaisePropertyChanged(NameOf(ServiceStatisticsVisible))
                RaisePropertyChanged(NameOf(GetStartedVisible))
                RaisePropertyChanged(NameOf(AboutInformationVisible))
                RaisePropertyChanged(NameOf(SelectedOptionButton))

                ' Delete Library here
                If value <> SelectedOptionEnum.GetStarted Then
                    ' The getting-started library is released whenever another page is opened, and
                    ' GetStarted_Refresh loads it again when that page is chosen.
                    LibraryGetStartedViewModel = Nothing
                End If

                ' Opening all issues normally resets the status filter to the "all statuses"
                ' entry, the one with an empty key. A caller can set ClearStatusFilter to False
                ' just before navigating to keep its own status, since the flag is set back to
                ' True at the end of every set.
                If value = SelectedOptionEnum.AllIssues Then
                    If ClearStatusFilter = True Then
                        SelectedStatus = SelectedStatusList.Where(Function(x) x.Key = "").FirstOrDefault()
                    End If
                Else
                    'When choosing a Btn, since it clears the selected btn text and re-reaches the request we hide the expand
                    AllocatedTo_Checked = False
                    ' Closing these filter panels and the expander on every page except all issues
                    ' keeps them from being left open when that page is opened again.
                    AreaFilter_Checked = False
                    ClassificationFilter_Checked = False
                    ExpanderOpen = False
                End If

                Select Case value
                    Case SelectedOptionEnum.SupportOptions
                        ' The summary page and the all-issues page share RefreshCollectionList,
                        ' and CurrentFiltersSetToSummary tells that refresh which filter set to
                        ' use, so the flag is set before each refresh.
                        If CurrentFiltersSetToSummary = False Then
                            CurrentFiltersSetToSummary = True
                        End If
                        RefreshCollectionList()
                    Case SelectedOptionEnum.AllIssues
                        If CurrentFiltersSetToSummary Then
                            CurrentFiltersSetToSummary = False
                        End If
                        RefreshCollectionList()
                    Case SelectedOptionEnum.ServiceHealth
                        ' Runs on a background task without awaiting, so the setter returns at
                        ' once. StatisticsCalculated is False while RefreshServiceHealth runs and
                        ' becomes True only after it completes, and stays False if it throws.
                        Task.Run(
                            Async Function()
                                StatisticsCalculated = False
                                Await RefreshServiceHealth()
                                StatisticsCalculated = True
                            End Function
                            )
                    Case SelectedOptionEnum.ServiceStatistics
                        ' Same pattern as service health, but for RefreshServiceStatistics.
                        Task.Run(
                            Async Function()
                                StatisticsCalculated = False
                                Await RefreshServiceStatistics()
                                StatisticsCalculated = True
                            End Function
                        )
                    Case SelectedOptionEnum.NewIssue
                        ' Opening the new-issue page restarts the wizard at page 0 and clears
                        ' every input from an earlier issue.
                        NewIssuePageNo = 0
                        IssueSummary = ""
                        SolutionQuestion = ""
                        SelectedLKIssueAreaViewModel = Nothing

                        '...Set default Issue Priority....
                        SelectedLKIssueSeverityViewModel = AvailableIssueSeverityLK.OrderBy(Function(x) x.IssueSeverityImportance).FirstOrDefault()
                        ' The default severity is the one with the lowest IssueSeverityImportance
                        ' value; FirstOrDefault gives Nothing when no severities are loaded.
                        ' Setting it also raises NewIssuePage3Enabled and NextPageButtonVisible.
                        IssueDetail = ""
                        ' New collections, not cleared old ones, so files or pasted content from
                        ' an earlier issue are not reused.
                        UploadFileList = New ObservableCollection(Of String)
                        PasteList = New ObservableCollection(Of ClipboardContent)
                    Case SelectedOptionEnum.GetStarted
                        ' Loading for getting started runs in the background and is not awaited.
                        Task.Run(
                            Async Function()
                                Await GetStarted_Refresh()
                            End Function
                        )

                    Case SelectedOptionEnum.NewEvent
                        ' A new event starts as a public note that changes the issue status, with
                        ' stage "U" and no text or attachments.
                        PrivateNote_Checked = False
                        ChangedIssueStatus_Checked = True
                        IssueStage = "U"
                        NewEventDetail = ""
                        NewEventUploadFileList = New ObservableCollection(Of String)
                        NewEventPasteList = New ObservableCollection(Of ClipboardContent)
                    Case SelectedOptionEnum.IssueDetail
                        ' The selected issue is captured in a local before the task starts, so the
                        ' detail refresh uses the issue selected at the moment of navigation even
                        ' if SelectedIssueID changes while it runs. When nothing is selected, no
                        ' refresh starts.
                        Dim issueToOpen As IssueViewModel = SelectedIssueViewModel
                        If issueToOpen IsNot Nothing Then
                            Task.Run(
                                Async Function()
                                    Await IssueDetailRefresh(issueToOpen.IssueID)
                                End Function
                                            )
                        End If
                End Select
                ' The wizard buttons and the three display-view flags depend on the page just set
                ' up, so they are raised after the Select Case rather than with the visibility
                ' flags above.
                RaisePropertyChanged(NameOf(NextPageButtonVisible))
                RaisePropertyChanged(NameOf(PreviousPageButtonVisible))
                RaisePropertyChanged(NameOf(RaiseIssuePageButtonVisible))

                RaisePropertyChanged(NameOf(DisplaySummaryView))
                RaisePropertyChanged(NameOf(DisplayAllIssuesView))
                RaisePropertyChanged(NameOf(DisplayOtherView))

            Else
                ' Selecting the option that is already shown does not re-run page setup; it only
                ' reloads the list.
                RefreshCollectionList()
            End If
            ' Runs on every set, whether or not the option changed, so a False value lasts for one
            ' navigation only.
            ClearStatusFilter = True
        End Set


    End Property

    ''' <summary>
    ''' Integer view of SelectedOptionIndex for bindings such as button groups; the value is
    ''' converted to the enum and goes through the full SelectedOptionIndex setter.
    ''' </summary>
    Public Property SelectedOptionButton As Integer
        Get
            Return SelectedOptionIndex
        End Get
        Set(value As Integer)
            SelectedOptionIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Set from the SelectedOptionIndex setter just before the option changes, so other code can
    ''' return to the page that was shown before.
    ''' </summary>
    Public Property PreviousSelectedOptionIndex As SelectedOptionEnum
        Get
            Return m_PreviousSelectedOptionIndex
        End Get
        Set(value As SelectedOptionEnum)
            If ChangePropertyValue(m_PreviousSelectedOptionIndex, value) Then
                RaisePropertyChanged(NameOf(PreviousSelectedOptionIndex))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resource names are the assembly name, a dot and the file name. Each read calls
    ''' GetManifestResourceStream again, and the result is Nothing when no resource of that name is
    ''' embedded.
    ''' </summary>
    Public ReadOnly Property EnsembleNewsImageStream As Stream
        Get
            Return Assembly.GetManifestResourceStream(Assembly.GetName().Name & ".Xperios.png")
        End Get
    End Property

    ''' <summary>
    ''' Embedded image read the same way as EnsembleNewsImageStream.
    ''' </summary>
    Public ReadOnly Property EnsembleForumImageStream As Stream
        Get
            Return Assembly.GetManifestResourceStream(Assembly.GetName().Name & ".Zendevio.png")
        End Get
    End Property

    ''' <summary>
    ''' Embedded image read the same way as the other image streams.
    ''' </summary>
    Public ReadOnly Property TwitterImageStream As Stream
        Get
            Return Assembly.GetManifestResourceStream(Assembly.GetName().Name & ".Twitter.png")
        End Get
    End Property

    ''' <summary>
    ''' Embedded image read the same way as the other image streams.
    ''' </summary>
    Public ReadOnly Property WorldImageStream As Stream
        Get
            Return Assembly.GetManifestResourceStream(Assembly.GetName().Name & ".World.png")
        End Get
    End Property

    ''' <summary>
    ''' Plain property with no change notification; assigning a new list does not update bound
    ''' views.
    ''' </summary>
    Public Property LKIssueKnownViewModelList As List(Of LKIssueKnownViewModel)
        Get
            Return _LKIssueKnownViewModelList
        End Get
        Set(value As List(Of LKIssueKnownViewModel))
            _LKIssueKnownViewModelList = value
        End Set
    End Property

    ''' <summary>
    ''' Selected known issue; notifies on change only.
    ''' </summary>
    Public Property SelectedLKIssueKnownViewModel As LKIssueKnownViewModel
        Get
            Return m_SelectedLKIssueKnownViewModel
        End Get
        Set(value As LKIssueKnownViewModel)
            If ChangePropertyValue(m_SelectedLKIssueKnownViewModel, value) Then
                RaisePropertyChanged(NameOf(SelectedLKIssueKnownViewModel))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set to Nothing by the SelectedOptionIndex setter whenever a page other than getting started
    ''' is selected.
    ''' </summary>
    Public Property LibraryGetStartedViewModel As LibraryViewModel
        Get
            Return m_LibraryGetStartedViewModel
        End Get
        Set(value As LibraryViewModel)
            If ChangePropertyValue(m_LibraryGetStartedViewModel, value) Then
                RaisePropertyChanged(NameOf(LibraryGetStartedViewModel))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Turning on the custom range fills in missing bounds and starts the range statistics; turning
    ''' it off starts their removal. Both run on background tasks that are not awaited.
    ''' </summary>
    Public Property CustomDateRange_Checked As Boolean
        Get
            Return m_CustomDateRange_Checked
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_CustomDateRange_Checked, value) Then

                RaisePropertyChanged(NameOf(CustomDateRange_Checked))
                If value = True Then
                    ' CDR_CStatsCalculated is cleared here and set again right after the task is
                    ' started, not when RunCustomDateRange completes.
                    CDR_CStatsCalculated = False
                    ' An unset DateTime equals Nothing (its default value), so only bounds the
                    ' user has not set are filled in: the start from FirstDate and the end from
                    ' the current time.
                    If CustomDateRangeStart = Nothing
                        CustomDateRangeStart = FirstDate
                    End If

                    If CustomDateRangeEnd = Nothing
                        CustomDateRangeEnd = DateTime.Now
                    End If

                    ' Cleared before the range run starts; this setter does not set it back to
                    ' True.
                    StatisticsCalculated = False
                    Task.Run(
                        Async Function()
                            Call RunCustomDateRange()
                        End Function)
                    CDR_CStatsCalculated = True
                Else
                    Task.Run(
                        Async Function()
                            Call RunRemoveCustomDateRange()
                        End Function)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Plain flag with no change notification, set only by the CustomDateRange_Checked setter in
    ''' this part.
    ''' </summary>
    Public Property CDR_CStatsCalculated As Boolean
        Get
            Return _CDR_CStatsCalculated
        End Get
        Set(value As Boolean)
            _CDR_CStatsCalculated = value
        End Set
    End Property

    ''' <summary>
    ''' Earliest date available; used as the default start of a custom date range.
    ''' </summary>
    Public Property FirstDate As DateTime
        Get
            Return m_FirstDate
        End Get
        Set(value As DateTime)
            If ChangePropertyValue(m_FirstDate, value) Then
                RaisePropertyChanged(NameOf(FirstDate))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the current time on every read, through assignment to the property name; it is never
    ''' cached.
    ''' </summary>
    Public ReadOnly Property DisplayDateEnd As DateTime
        Get
            DisplayDateEnd = DateTime.Now
        End Get
    End Property

    ''' <summary>
    ''' Built on first read with periods in days; 90 stands for three months, 183 for six months,
    ''' 365 for a year, and 0 is paired with the "All History" label. Labels come from
    ''' XperiosLanguage with English fallbacks.
    ''' </summary>
    Public ReadOnly Property SelectedStatsPeriodList As List(Of KeyValuePair(Of Integer, String))
        Get
            If (m_SelectedStatsPeriodList Is Nothing) Then
                m_SelectedStatsPeriodList = New List(Of KeyValuePair(Of Integer, String)) From {
                    New KeyValuePair(Of Integer, String)(7, XperiosLanguage.GetLanguageString("7Days_Label", "Past 7 Days")),
                    New KeyValuePair(Of Integer, String)(14, XperiosLanguage.GetLanguageString("14Days_Label", "Past 14 Days")),
                    New KeyValuePair(Of Integer, String)(30, XperiosLanguage.GetLanguageString("30Days_Label", "Past 30 Days")),
                    New KeyValuePair(Of Integer, String)(60, XperiosLanguage.GetLanguageString("60Days_Label", "Past 60 Days")),
                    New KeyValuePair(Of Integer, String)(90, XperiosLanguage.GetLanguageString("3Months_Label", "Past 3 Months")),
                    New KeyValuePair(Of Integer, String)(183, XperiosLanguage.GetLanguageString("6Months_Label", "Past 6 Months")),
                    New KeyValuePair(Of Integer, String)(365, XperiosLanguage.GetLanguageString("1Year_Label", "Past Year")),
                    New KeyValuePair(Of Integer, String)(0, XperiosLanguage.GetLanguageString("History_Label", "All History"))
                }
                ' First use also selects the first period (seven days). DefaultSetOfPeriod is True
                ' only while that assignment runs, so code running during it can tell this default
                ' from a user choice.
                DefaultSetOfPeriod = True
                SelectedStatsPeriod = m_SelectedStatsPeriodList(0)
                DefaultSetOfPeriod = False
            End If
            Return m_SelectedStatsPeriodList
        End Get

    End Property

    ''' <summary>
    ''' Private marker raised around the default period selection in SelectedStatsPeriodList; it has
    ''' no change notification.
    ''' </summary>
    Private Property DefaultSetOfPeriod As Boolean
        Get
            Return _DefaultSetOfPeriod
        End Get
        Set(value As Boolean)
            _DefaultSetOfPeriod = value
        End Set
    End Property

    ''' <summary>
    ''' Stores only the ID. SelectedIssueViewModel is raised with it because that property is looked
    ''' up from this ID.
    ''' </summary>
    Public Property SelectedIssueID As Guid
        Get
            Return m_SelectedIssueID
        End Get
        Set(value As Guid)
            If ChangePropertyValue(m_SelectedIssueID, value) Then
                RaisePropertyChanged(NameOf(SelectedIssueID))
                RaisePropertyChanged(NameOf(SelectedIssueViewModel))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Searches VmList on every read, so it reflects the current list and returns Nothing when the
    ''' ID is not in it, for example after a filter removes the issue.
    ''' </summary>
    Public ReadOnly Property SelectedIssueViewModel As IssueViewModel
        Get
            Return VmList.Where(Function(x) x.IssueID = SelectedIssueID).FirstOrDefault()
        End Get
    End Property

    ''' <summary>
    ''' Wizard page number; a change re-evaluates every wizard button that depends on the page.
    ''' </summary>
    Public Property NewIssuePageNo As Integer
        Get
            Return m_NewIssuePageNo
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_NewIssuePageNo, value) Then
                RaisePropertyChanged(NameOf(NewIssuePageNo))
                RaisePropertyChanged(NameOf(NextPageButtonVisible))
                RaisePropertyChanged(NameOf(PreviousPageButtonVisible))
                RaisePropertyChanged(NameOf(RaiseIssuePageButtonVisible))
                RaisePropertyChanged(NameOf(PasteButtonVisible))
                RaisePropertyChanged(NameOf(SaveButtonVisible))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Severity is checked on page 3, so a change re-evaluates that page and the Next button.
    ''' </summary>
    Public Property SelectedLKIssueSeverityViewModel As LKIssueSeverityViewModel
        Get
            Return m_SelectedLKIssueSeverityViewModel
        End Get
        Set(value As LKIssueSeverityViewModel)
            If ChangePropertyValue(m_SelectedLKIssueSeverityViewModel, value) Then
                RaisePropertyChanged(NameOf(SelectedLKIssueSeverityViewModel))
                RaisePropertyChanged(NameOf(NewIssuePage3Enabled))
                RaisePropertyChanged(NameOf(NextPageButtonVisible))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Choosing an area reveals the summary input through IssueSummary_Visible.
    ''' </summary>
    Public Property SelectedLKIssueAreaViewModel As LKIssueAreaViewModel
        Get
            Return m_SelectedLKIssueAreaViewModel
        End Get
        Set(value As LKIssueAreaViewModel)
            If ChangePropertyValue(m_SelectedLKIssueAreaViewModel, value) Then
                RaisePropertyChanged(NameOf(SelectedLKIssueAreaViewModel))
                RaisePropertyChanged(NameOf(IssueSummary_Visible))
            End If
        End Set
    End Property

    ''' <summary>
    ''' Summary text decides whether page 1 may continue, so it raises NewIssuePage1Enabled and
    ''' NextPageButtonVisible.
    ''' </summary>
    Public Property IssueSummary As String
        Get
            Return m_IssueSummary
        End Get
        Set(value As String)
            If ChangePropertyValue(m_IssueSummary, value) Then
                RaisePropertyChanged(NameOf(IssueSummary))
                RaisePropertyChanged(NameOf(NewIssuePage1Enabled))
                RaisePropertyChanged(NameOf(NextPageButtonVisible))
            End If
        End Set
    End Property
    ''' <summary>
    ''' The summary input stays hidden until an area is chosen; clearing the area hides it again.
    ''' </summary>
    Public ReadOnly Property IssueSummary_Visible As Boolean
        Get
            Return SelectedLKIssueAreaViewModel IsNot Nothing
        End Get
    End Property

    ''' <summary>
    ''' Next is hidden outside the new-issue page and on page 3, the last page. On page 1 or 2 it
    ''' follows that page's Enabled flag; for example page 2 with NewIssuePage2Enabled True shows
    ''' it, while page 0 hides it.
    ''' </summary>
    Public ReadOnly Property NextPageButtonVisible As Boolean
        Get
            If SelectedOptionIndex <> SelectedOptionEnum.NewIssue OrElse NewIssuePageNo = 3 Then
                Return False
            ElseIf NewIssuePageNo = 1 AndAlso NewIssuePage1Enabled Then
                Return True
            ElseIf NewIssuePageNo = 2 AndAlso NewIssuePage2Enabled Then
                Return True
            ElseIf NewIssuePageNo = 3 AndAlso NewIssuePage3Enabled Then
                Return True
            Else
                Return False

            End If
        End Get
    End Property

#End Region

End Class
