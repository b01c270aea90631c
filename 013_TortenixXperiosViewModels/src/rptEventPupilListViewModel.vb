' Holds the choices for an event pupil list report: a date range, five report-type flags, an
' optional event and which pupils to include. At construction LoadAutoLookups fetches the events
' from EventProxy and wraps each one in an LKEventViewModel, and AvailableEventLK exposes the ones
' that are not archived. Setting a report-type flag to True turns ShowIncludeOptions on or off.
' That property, together with IncludeAll, decides ShowIncludeEvaluating, so the include options
' follow the chosen report type.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports System.Text.Json
Imports System.Xml.Serialization
Imports Microsoft.SqlServer


Public Class rptEventPupilListViewModel
    Inherits ReportBaseViewModel
    ''' <summary>
    ''' Outside design mode DefineInitialState runs first and replaces ItemTypeDsc. LoadAutoLookups
    ''' then blocks on the event lookup, so building this view model waits for that service call.
    ''' </summary>
    Public Sub New()

        MyBase.New()
        ItemTypeDsc = "rptEventPupilListViewModel"
        If Not Bootstrapper.IsDesignMode Then
            DefineInitialState()
            LoadAutoLookups()
            LoadLookups()
        End If

    End Sub

    Private m_SelectedLKEventViewModel As LKEventViewModel
    Public Property SelectedLKEventViewModel() As LKEventViewModel
        Get
            Return m_SelectedLKEventViewModel
        End Get
        Set(ByVal value As LKEventViewModel)
            ' The previous selection is captured before ChangePropertyValue overwrites the field,
            ' so PropertyModified receives the old value rather than the new one.
            Dim old As LKEventViewModel = m_SelectedLKEventViewModel
            If ChangePropertyValue(m_SelectedLKEventViewModel, value) Then
                RaisePropertyChanged("SelectedLKEventViewModel")
                PropertyModified("SelectedLKEventViewModel", old)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds every event the lookup returned, archived ones included, and stays Nothing until
    ''' LoadAutoLookups assigns it.
    ''' </summary>
    Private Property EventLK As List(Of LKEventViewModel)
    ''' <summary>
    ''' Builds a new list on every read that leaves out historic (archived) events. It returns Nothing until
    ''' LoadAutoLookups has run, which never happens in design mode.
    ''' </summary>
    Public ReadOnly Property AvailableEventLK() As List(Of LKEventViewModel)
        Get
            If EventLK IsNot Nothing Then
                Return EventLK.Where(Function(fld) fld.Archive = False).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' The base lookups load before the events, and the events are fetched synchronously on the
    ''' calling thread's behalf.
    ''' </summary>
    Public Overrides Sub LoadAutoLookups()
        MyBase.LoadAutoLookups()

        Dim proxy As New EventProxy
        ' Task.Run moves the async call onto the thread pool, and Task.WaitAll blocks until it
        ' finishes. If the call faults, WaitAll throws an AggregateException and EventLK keeps
        ' whatever value it held before.
        Dim cmdTask1 = Task.Run(Async Function() Await proxy.EventLookupAsync("")) 'Get All
        cmdTask1.ConfigureAwait(False)
        Task.WaitAll(New Task() {cmdTask1})

        ' A new list replaces any earlier one, so a repeated load does not duplicate events. The
        ' PropertyChanged that follows makes bindings read AvailableEventLK again and get a
        ' freshly filtered list.
        EventLK = New List(Of LKEventViewModel)
        For Each fld In cmdTask1.Result.ModelList
            EventLK.Add(New LKEventViewModel With {.LKEventModel = fld})
        Next
        RaisePropertyChanged("AvailableEventLK")


    End Sub

    Public Overrides Sub DefineInitialState()
        MyBase.DefineInitialState()
        ItemTypeDsc = "Print Event Pupil List Report"
    End Sub

    ''' <summary>
    ''' Both dates default to today with the time stripped, taken when the instance is built.
    ''' </summary>
    Private m_FromDate As Date = Date.Now.Date
    Public Property FromDate() As Date
        Get
            Return m_FromDate
        End Get
        Set(ByVal value As Date)
            If ChangePropertyValue(m_FromDate, value) Then RaisePropertyChanged("FromDate")
        End Set
    End Property
    Private m_ToDate As Date = Date.Now.Date
    Public Property ToDate() As Date
        Get
            Return m_ToDate
        End Get
        Set(ByVal value As Date)
            If ChangePropertyValue(m_ToDate, value) Then RaisePropertyChanged("ToDate")
        End Set
    End Property
    ''' <summary>
    ''' Of the five report-type flags only SummaryReport starts True. Detail and Summary turn
    ''' ShowIncludeOptions on when set True, while Analysis, FinanceSummary and FinanceDetailed turn
    ''' it off. Setting any flag False leaves ShowIncludeOptions as it is, and the flags never clear
    ''' one another here.
    ''' </summary>
    Private m_DetailReport As Boolean = False
    Public Property DetailReport() As Boolean
        Get
            Return m_DetailReport
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_DetailReport, value) Then
                RaisePropertyChanged("DetailReport")
                If value = True Then
                    ShowIncludeOptions = True
                End If
            End If
        End Set
    End Property
    Private m_SummaryReport As Boolean = True
    Public Property SummaryReport() As Boolean
        Get
            Return m_SummaryReport
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_SummaryReport, value) Then
                RaisePropertyChanged("SummaryReport")
                If value = True Then ShowIncludeOptions = True
            End If
        End Set
    End Property
    Private m_AnalysisReport As Boolean = False
    Public Property AnalysisReport() As Boolean
        Get
            Return m_AnalysisReport
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_AnalysisReport, value) Then
                RaisePropertyChanged("AnalysisReport")
                If value = True Then ShowIncludeOptions = False
            End If
        End Set
    End Property
    Private m_FinanceSummaryReport As Boolean
    Public Property FinanceSummaryReport() As Boolean
        Get
            Return m_FinanceSummaryReport
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_FinanceSummaryReport, value) Then
                RaisePropertyChanged("FinanceSummaryReport")
                If value = True Then ShowIncludeOptions = False
            End If
        End Set
    End Property
    Private m_FinanceDetailedReport As Boolean
    Public Property FinanceDetailedReport() As Boolean
        Get
            Return m_FinanceDetailedReport
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_FinanceDetailedReport, value) Then
                RaisePropertyChanged("FinanceDetailedReport")
                If value = True Then ShowIncludeOptions = False
            End If
        End Set
    End Property
    Private m_SpecifiedEvent As Boolean = False
    Public Property SpecifiedEvent() As Boolean
        Get
            Return m_SpecifiedEvent
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_SpecifiedEvent, value) Then RaisePropertyChanged("SpecifiedEvent")
        End Set
    End Property
    Private m_IncludeEvaluating As Boolean = False
    Public Property IncludeEvaluating() As Boolean
        Get
            Return m_IncludeEvaluating
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_IncludeEvaluating, value) Then RaisePropertyChanged("IncludeEvaluating")
        End Set
    End Property
    Private m_IncludeAll As Boolean
    Public Property IncludeAll() As Boolean
        Get
            Return m_IncludeAll
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_IncludeAll, value) Then
                RaisePropertyChanged("IncludeAll")
                ' ShowIncludeEvaluating becomes True only when IncludeAll is off and include
                ' options are shown. For example, ticking IncludeAll hides the evaluating option,
                ' and unticking it while DetailReport or SummaryReport last set the options on
                ' shows it again.
                If Not IncludeAll AndAlso ShowIncludeOptions Then
                    ShowIncludeEvaluating = True
                Else
                    ShowIncludeEvaluating = False
                End If
            End If
        End Set
    End Property

    Private m_ShowIncludeOptions As Boolean = True
    Public Property ShowIncludeOptions() As Boolean
        Get
            Return m_ShowIncludeOptions
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_ShowIncludeOptions, value) Then RaisePropertyChanged("ShowIncludeOptions")
            ' This branch runs even when the value did not change, so every set recomputes
            ' ShowIncludeEvaluating as value AndAlso Not IncludeAll. For example, choosing
            ' AnalysisReport passes False and hides the evaluating option whatever IncludeAll
            ' holds, and choosing SummaryReport afterwards restores it only while IncludeAll is
            ' off.
            If IncludeAll Then
                ShowIncludeEvaluating = False
            Else
                ShowIncludeEvaluating = value
            End If
        End Set
    End Property
    ''' <summary>
    ''' Starts True to match the starting values of ShowIncludeOptions (True) and IncludeAll
    ''' (False), which the two setters above would also produce.
    ''' </summary>
    Private m_ShowIncludeEvaluating As Boolean = True
    Public Property ShowIncludeEvaluating() As Boolean
        Get
            Return m_ShowIncludeEvaluating
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_ShowIncludeEvaluating, value) Then RaisePropertyChanged("ShowIncludeEvaluating")
        End Set
    End Property

    ''' <summary>
    ''' Each label and tooltip passes XperiosLanguage a key with English text beside it. Keys such
    ''' as "Summary", "ToDate" and "FromDate" differ from the property names, so a key cannot be
    ''' worked out from the property name.
    ''' </summary>
    Public ReadOnly Property Help_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("Help_ToolTip", "Show Help for this Window")
        End Get
    End Property
    Public ReadOnly Property DisplayReport_ToolTip() As String
        Get
            Return XperiosLanguage.GetLanguageString("DisplayReport_ToolTip", "Display Report")
        End Get
    End Property
    Public ReadOnly Property EventDates_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("EventDates_Label", "Events running between dates")
        End Get
    End Property

    Public ReadOnly Property SpecifiedEvent_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("SpecifiedEvent_Label", "Specified Event")
        End Get
    End Property
    Public ReadOnly Property IncludeEvaluatingPupils_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("IncludeEvaluatingPupils_Label", "Include Evaluating Pupils")
        End Get
    End Property
    Public ReadOnly Property IncludeAllPupils_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("IncludeAllPupils_Label", "Include All Pupils")
        End Get
    End Property

    Public ReadOnly Property Summarycolon_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Summary", "Summary : ")
        End Get
    End Property
    Public ReadOnly Property Detailed_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Detailed_Label", "Detailed : ")
        End Get
    End Property
    Public ReadOnly Property Analysis_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Analysis_Label", "Analysis : ")
        End Get
    End Property
    Public ReadOnly Property FinanceDetailed_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("FinanceDetailed_Label", "Finance Detailed :")
        End Get
    End Property
    Public ReadOnly Property FinanceSummary_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("FinanceSummary_Label", "Finance Summary :")
        End Get
    End Property
    Public ReadOnly Property Event_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Event_Label", "Event :")
        End Get
    End Property
    Public ReadOnly Property ToDate_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("ToDate", "To Date : ")
        End Get
    End Property
    Public ReadOnly Property FromDate_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("FromDate", "From Date :")
        End Get
    End Property
    Public ReadOnly Property TypeOfReport_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("TypeOfReport_Label", "Type of Report")
        End Get
    End Property
    Private _AddInfoVisible As Boolean = False
    ''' <summary>
    ''' The setter assigns the field directly and raises no change notification, so a bound view
    ''' sees a new value only when it reads the property again.
    ''' </summary>
    Public Property AddInfoVisible As Boolean 'Used to show additional info to the user
        Get
            Return _AddInfoVisible
        End Get
        Set(value As Boolean)
            _AddInfoVisible = value
        End Set
    End Property



End Class
