' Holds the enums and small structures used by the issue view model, plus two members that start
' background work: changing the statistics period recalculates statistics, and changing the issue
' summary triggers a solutions lookup. Both start their async work on a thread-pool task and
' return without awaiting it.
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Client.DataCacheSubjectTypeEnum
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Core.DataCacheConfig
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models.DataConstants
Imports Tortenix.Xperios.Core.DataEnums
Imports SkiaSharp

Partial Public Class IssueViewModelCollection

    Enum QueryModeEnum
        AssistanceNewIssue = 0
        AssistanceQuery = 1
        AssistanceManager = 2
    End Enum
    Enum SelectedOptionEnum
        ''' <summary>
        ''' NotSet uses -1 so it cannot collide with the options numbered from 0 upward.
        ''' </summary>
        NotSet = -1
        SupportOptions = 0
        NewIssue = 1
        AllIssues = 2
        ServiceHealth = 3
        ServiceStatistics = 4
        GetStarted = 5
        KnowledgeBase = 6
        AboutInformation = 7
        EnsembleNews = 8
        EnsembleForums = 9
        IssueDetail = 10
        NewEvent = 11
    End Enum

    Public Structure ChartNoOfIssues
        Public Subject As String
    End Structure

    Private Structure AveCntStruct
        Friend Cnt As Integer
        Friend Total As Integer
    End Structure

#Region "Properties bound with UI controls for New Issue functionality"

#End Region

    Public Property SelectedStatsPeriod As KeyValuePair(Of Integer, String)
        Get
            Return m_SelectedStatsPeriod
        End Get
        Set(value As KeyValuePair(Of Integer, String))
            ' Notification and recalculation happen only when ChangePropertyValue returns True, so
            ' assigning the current period again does nothing.
            If Me.ChangePropertyValue(m_SelectedStatsPeriod, value, "") Then
                RaisePropertyChanged("SelectedStatsPeriod")
                ' While DefaultSetOfPeriod is set, the period changes without recalculating.
                ' Otherwise StatisticsCalculated is cleared before CalculatedStatisticsAsync
                ' starts.
                If Not DefaultSetOfPeriod Then
                    StatisticsCalculated = False
                    Task.Run(Async Function()
                                 Await CalculatedStatisticsAsync()
                             End Function)
                End If
            End If
        End Set
    End Property

    Private Sub GetSolutions()
        ' SolutionQuestion is updated before the task starts, so a repeat call with an unchanged
        ' summary is skipped even while a lookup is still running.
        If SolutionQuestion <> IssueSummary Then
            SolutionQuestion = IssueSummary
            Task.Run(Async Function()
                         Dim reply As CommandReplyContext = Await GetSolutionsAsync(SolutionQuestion)
                         ' Both navigation properties are raised from the background task once
                         ' GetSolutionsAsync completes.
                         RaisePropertyChanged("NewIssuePage2Enabled")
                         RaisePropertyChanged("NextPageButtonVisible")
                     End Function)
        End If
    End Sub

End Class
