' Holds the options a user picks for an exam session pupil list report and exposes them for data
' binding. Outside design mode, the constructor sets the initial state and then loads the exam
' session lookup synchronously. AvailableExamSessionLK filters that lookup to unarchived sessions.
' The three report-type flags share one side effect: turning Summary or Detail on shows the
' include options, and turning Analysis on hides them. The date range, selected session and
' include-all settings are notified properties, and the label properties supply translated text
' with English fallbacks.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Public Class rptExamSessionPupilListViewModel
    Inherits ReportBaseViewModel
    Private m_SelectedLKExamSessionViewModel As LKExamSessionViewModel
    ''' <summary>
    ''' Holds the full lookup, archived sessions included. Each LoadAutoLookups call replaces it
    ''' with a new list, and views reach it only through AvailableExamSessionLK.
    ''' </summary>
    Private Property ExamSessionLK As List(Of LKExamSessionViewModel)

    ''' <summary>
    ''' Returns only active (unarchived) sessions, as a new list on each read. It is Nothing until
    ''' LoadAutoLookups has filled ExamSessionLK.
    ''' </summary>
    Public ReadOnly Property AvailableExamSessionLK As List(Of LKExamSessionViewModel)
        Get
            If ExamSessionLK IsNot Nothing Then
                Return ExamSessionLK.Where(Function(a) Not a.Archive).ToList

            Else
                Return Nothing
            End If

        End Get

    End Property

    ''' <summary>
    ''' Fetches the exam session lookup, wraps each model in an LKExamSessionViewModel and then
    ''' tells the view that the filtered list has changed. It blocks the calling thread until the
    ''' lookup returns.
    ''' </summary>
    Public Overrides Sub LoadAutoLookups()
        Dim sProxy As New DataProxy.ExamSessionProxy
        ' Task.Run starts the async lookup on a pool thread, so the blocking wait below does not
        ' depend on a continuation that needs the calling thread.
        Dim dTask = Task.Run(Async Function() Await sProxy.ExamSessionLookupAsync(""))
        dTask.ConfigureAwait(False)
        ' A failed lookup surfaces here as an AggregateException, which is thrown before
        ' ExamSessionLK is replaced, so any earlier list stays in place.
        Task.WaitAll(dTask)
        ExamSessionLK = New List(Of LKExamSessionViewModel)

        For Each sEntity As Models.LKExamSessionModel In dTask.Result.ModelList
            ExamSessionLK.Add(New LKExamSessionViewModel With {.LKExamSessionModel = sEntity})
        Next
        ' Notifies AvailableExamSessionLK rather than ExamSessionLK, because views bind to the
        ' filtered property and the full list is private.
        RaisePropertyChanged("AvailableExamSessionLK")

    End Sub
    ''' <summary>
    ''' ItemTypeDsc first gets the class name, which is kept only in design mode. DefineInitialState
    ''' then replaces it with the display title. Lookups load only after the initial state is
    ''' defined.
    ''' </summary>
    Sub New()
        ItemTypeDsc = NameOf(rptExamSessionPupilListViewModel)
        If Bootstrapper.IsDesignMode = False Then
            DefineInitialState()
            LoadAutoLookups()
            LoadLookups()
        End If
    End Sub

    Public Overrides Sub DefineInitialState()
        MyBase.DefineInitialState()
        ItemTypeDsc = "Print ExamSession Pupil List Report"

    End Sub

    ''' <summary>
    ''' Both dates default to today at midnight, so an untouched range covers a single day.
    ''' </summary>
    Private m_FromDate As Date = Date.Now.Date
    Private m_ToDate As Date = Date.Now.Date

    Public Property SelectedLKExamSessionViewModel As LKExamSessionViewModel
        Get
            Return m_SelectedLKExamSessionViewModel
        End Get
        Set(value As LKExamSessionViewModel)
            ' Captured before ChangePropertyValue overwrites the field, so PropertyModified
            ' receives the previous selection. This is the only property here that reports through
            ' PropertyModified.
            Dim oldValue = m_SelectedLKExamSessionViewModel
            If ChangePropertyValue(m_SelectedLKExamSessionViewModel, value) Then
                RaisePropertyChanged("SelectedLKExamSessionViewModel")
                PropertyModified("SelectedLKExamSessionViewModel", oldValue)
            End If
        End Set
    End Property

    Public Property FromDate As Date
        Get
            Return m_FromDate
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_FromDate, value) Then RaisePropertyChanged("FromDate")
        End Set
    End Property

    Public Property ToDate As Date
        Get
            Return m_ToDate
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_ToDate, value) Then RaisePropertyChanged("ToDate")
        End Set
    End Property
    ''' <summary>
    ''' Summary is the default report type. Its field is set directly, so ShowIncludeOptions starts
    ''' True from its own initializer, not through this setter.
    ''' </summary>
    Private m_SummaryReport As Boolean = True
    Private m_DetailReport As Boolean = False
    Private m_AnalysisReport As Boolean = False
    Private m_SpecifiedExamSession As Boolean = False

    Public Property SummaryReport As Boolean
        Get
            Return m_SummaryReport
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_SummaryReport, value) Then
                RaisePropertyChanged("SummaryReport")
                ' Only a change to True touches ShowIncludeOptions, and clearing a flag leaves it
                ' as it was. Setting one flag does not clear the other two, so several flags can
                ' be True at once.
                If value = True Then
                    Me.ShowIncludeOptions = True
                End If
            End If
        End Set
    End Property
    Public Property DetailReport As Boolean
        Get
            Return m_DetailReport
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DetailReport, value) Then
                RaisePropertyChanged("DetailReport")
                If value = True Then
                    Me.ShowIncludeOptions = True
                End If
            End If
        End Set
    End Property
    Public Property AnalysisReport As Boolean
        Get
            Return m_AnalysisReport
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_AnalysisReport, value) Then
                RaisePropertyChanged("AnalysisReport")
                ' Analysis is the one type that hides the include options. For example, with
                ' Summary True, setting Analysis True leaves ShowIncludeOptions False. Setting
                ' Summary True again then changes nothing, because ChangePropertyValue sees no
                ' change; Detail going True, or Summary going from False to True, restores the
                ' options.
                If value = True Then
                    Me.ShowIncludeOptions = False
                End If
            End If
        End Set
    End Property
    Public Property SpecifiedExamSession As Boolean

        Get
            Return m_SpecifiedExamSession
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_SpecifiedExamSession, value) Then RaisePropertyChanged("SpecifiedExamSession")
        End Set
    End Property
    ''' <summary>
    ''' Raises no change notification, so a bound view sees only the value present when it reads the
    ''' property.
    ''' </summary>
    Private _AddInfoVisible As Boolean = False
    Public Property AddInfoVisible As Boolean
        Get
            Return _AddInfoVisible
        End Get
        Set(value As Boolean)
            _AddInfoVisible = value
        End Set
    End Property
    Private m_IncludeAll As Boolean
    Public Property IncludeAll As Boolean

        Get
            Return m_IncludeAll
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeAll, value) Then RaisePropertyChanged("IncludeAll")
        End Set
    End Property
    Private m_ShowIncludeOptions As Boolean = True
    Public Property ShowIncludeOptions As Boolean
        Get
            Return m_ShowIncludeOptions
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowIncludeOptions, value) Then RaisePropertyChanged("ShowIncludeOptions")
        End Set
    End Property


#Region "Language Support"
    ''' <summary>
    ''' Each label asks XperiosLanguage for a key and falls back to the given English text. Some
    ''' keys differ from their property names (ToDate, FromDate, Summary), so renaming a property
    ''' must keep the key string unchanged.
    ''' </summary>
    Public ReadOnly Property Help_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("Help_ToolTip", "Show Help for this Window")
        End Get
    End Property
    Public ReadOnly Property DisplayReport_ToolTip As String
        Get
            Return XperiosLanguage.GetLanguageString("DisplayReport_ToolTip", "Display Report")
        End Get
    End Property
    Public ReadOnly Property EventDates_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("EventDates_Label", "Events running between dates")
        End Get
    End Property
    Public ReadOnly Property ExamSessions_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ExamSessions_Label", "Exam Sessions running between dates")
        End Get
    End Property
    Public ReadOnly Property ToDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ToDate", "To Date : ")
        End Get
    End Property
    Public ReadOnly Property FromDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("FromDate", "From Date :")
        End Get
    End Property
    Public ReadOnly Property ExamSession_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ExamSession_Label", "ExamSession : ")
        End Get
    End Property
    Public ReadOnly Property SpecifiedExamSession_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SpecifiedExamSession_Label", "Specified Exam Session")
        End Get
    End Property
    Public ReadOnly Property Summarycolon_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Summary", "Summary : ")
        End Get
    End Property
    Public ReadOnly Property Detailed_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Detailed_Label", "Detailed : ")
        End Get
    End Property
    Public ReadOnly Property Analysis_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Analysis_Label", "Analysis : ")
        End Get
    End Property
    Public ReadOnly Property TypeOfReport_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("TypeOfReport_Label", "Type of Report")
        End Get
    End Property
    Public ReadOnly Property IncludeAllPupils_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IncludeAllPupils_Label", "Include All Pupils")
        End Get
    End Property


#End Region
End Class
