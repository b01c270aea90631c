' Holds the options for the study pupil list report. These are a from/to date range, a set of
' report-type flags, a "specified study" choice with its selected study, and localized label text.
' At construction the study lookup is fetched synchronously into a private list. AvailableStudyLK
' then filters that list on every read against the current FromDate and ToDate. Setting a
' report-type flag to True also switches ShowIncludeOptions, which ties the include-pupil options
' to the chosen report type.
Imports System.ComponentModel
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models


Public Class rptStudyPupilListViewModel
    Inherits ReportBaseViewModel

    Private m_SelectedLKStudyViewModel As LKStudyViewModel

    Property SelectedLKStudyViewModel As LKStudyViewModel
        Get
            Return m_SelectedLKStudyViewModel
        End Get
        Set(value As LKStudyViewModel)
            ' The old value is read before ChangePropertyValue runs, so PropertyModified is given
            ' the selection held before the change.
            Dim WhatWas = m_SelectedLKStudyViewModel
            If ChangePropertyValue(m_SelectedLKStudyViewModel, value) Then
                RaisePropertyChanged("SelectedLKStudyViewModel")
                PropertyModified("SelectedLKStudyViewModel", WhatWas)
            End If
        End Set
    End Property
    Private Property StudyLK As List(Of LKStudyViewModel)
    ''' <summary>
    ''' Rebuilt on every read from StudyLK. A study is kept when it starts on or after FromDate or
    ''' ends on or before ToDate. With both dates set to today, a study that ended last week is
    ''' kept, while one running from last month to next month is left out. It returns Nothing until
    ''' LoadAutoLookups has run, as in design mode.
    ''' </summary>
    Public ReadOnly Property AvailableStudyLK As List(Of LKStudyViewModel)
        Get
            If StudyLK IsNot Nothing Then
                Return StudyLK.Where(Function(item) item.StartDate >= FromDate Or item.EndDate <= ToDate).ToList
            Else
                Return Nothing
            End If
        End Get
    End Property
    ''' <summary>
    ''' Runs the asynchronous study lookup on the thread pool and blocks the caller until it
    ''' finishes. If the lookup faults, WaitAll throws an AggregateException and StudyLK keeps its
    ''' earlier contents. On success each returned model is wrapped in an LKStudyViewModel.
    ''' </summary>
    Public Overrides Sub LoadAutoLookups()
        Dim LKStudyProxy As New StudyProxy
        Dim LKStudyTask = Task.Run(Async Function() Await LKStudyProxy.StudyLookupAsync(""))
        LKStudyTask.ConfigureAwait(False)
        Task.WaitAll(LKStudyTask)
        ' A new list replaces any earlier one, so calling this again reloads the studies rather
        ' than appending duplicates.
        StudyLK = New List(Of LKStudyViewModel)
        For Each item In LKStudyTask.Result.ModelList
            StudyLK.Add(New LKStudyViewModel With {.LKStudyModel = item})
        Next
        RaisePropertyChanged("AvailableStudyLK")
    End Sub

    Public Sub New()
        ItemTypeDsc = "rptStudyPupilListViewModel"
        ' The constructor first sets ItemTypeDsc to the class name, then calls DefineInitialState,
        ' which overwrites it. At run time the description ends up as "Print Study Pupil List
        ' Report", while in the designer it stays as the class name. DefineInitialState runs
        ' before the lookups load.
        If Not Bootstrapper.IsDesignMode Then
            Me.DefineInitialState()
            Me.LoadAutoLookups()
            Me.LoadLookups()
        End If
    End Sub

    Public Overrides Sub DefineInitialState()
        MyBase.DefineInitialState()
        ItemTypeDsc = "Print Study Pupil List Report"
    End Sub

    ''' <summary>
    ''' Both dates start at today's date with the time part dropped, so the first study filter
    ''' covers studies that start from today or end by today.
    ''' </summary>
    Dim m_FromDate As Date = DateTime.Now.Date
    Property FromDate As Date
        Get
            Return m_FromDate
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_FromDate, value) Then
                RaisePropertyChanged("FromDate")
            End If
        End Set
    End Property

    Dim m_ToDate As Date = DateTime.Now.Date
    Property ToDate As Date
        Get
            Return m_ToDate
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_ToDate, value) Then
                RaisePropertyChanged("ToDate")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Setting DetailReport or SummaryReport to True shows the include options. Setting
    ''' AnalysisReport, FinanceSummaryReport, FinanceDetailedReport or SpecifiedStudy to True hides
    ''' them. Setting any of these flags to False leaves ShowIncludeOptions alone, and none of them
    ''' clears another flag, so the last flag turned on decides what is shown.
    ''' </summary>
    Dim m_DetailReport As Boolean = True
    Property DetailReport As Boolean
        Get
            Return m_DetailReport
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DetailReport, value) Then
                RaisePropertyChanged("DetailReport")
                If value Then
                    ShowIncludeOptions = True
                End If
            End If
        End Set
    End Property
    Dim m_SummaryReport As Boolean = True
    Property SummaryReport As Boolean
        Get
            Return m_SummaryReport
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_SummaryReport, value) Then
                RaisePropertyChanged("SummaryReport")
                If value Then
                    ShowIncludeOptions = True
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Detail, summary and analysis all start as True, while the two finance flags start as False.
    ''' Because only the fields are initialized and no setter runs, ShowIncludeOptions keeps its own
    ''' starting value of True.
    ''' </summary>
    Dim m_AnalysisReport As Boolean = True
    Property AnalysisReport As Boolean
        Get
            Return m_AnalysisReport
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_AnalysisReport, value) Then
                RaisePropertyChanged("AnalysisReport")
                If value Then
                    ShowIncludeOptions = False
                End If
            End If
        End Set
    End Property
    Dim m_FinanceSummaryReport As Boolean
    Property FinanceSummaryReport As Boolean
        Get
            Return m_FinanceSummaryReport
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_FinanceSummaryReport, value) Then
                RaisePropertyChanged("FinanceSummaryReport")
                If value Then
                    ShowIncludeOptions = False
                End If
            End If
        End Set
    End Property

    Dim m_FinanceDetailedReport As Boolean
    Property FinanceDetailedReport As Boolean
        Get
            Return m_FinanceDetailedReport
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_FinanceDetailedReport, value) Then
                RaisePropertyChanged("FinanceDetailedReport")
                If value Then
                    ShowIncludeOptions = False
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Starts False. Turning it on hides the include options in the same way as the analysis and
    ''' finance flags.
    ''' </summary>
    Dim m_SpecifiedStudy As Boolean = False
    Property SpecifiedStudy As Boolean
        Get
            Return m_SpecifiedStudy
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_SpecifiedStudy, value) Then
                RaisePropertyChanged("SpecifiedStudy")
                If value Then
                    ShowIncludeOptions = False
                End If
            End If
        End Set
    End Property
    Dim m_IncludeAll As Boolean
    Property IncludeAll As Boolean
        Get
            Return m_IncludeAll
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_IncludeAll, value) Then
                RaisePropertyChanged("IncludeAll")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Changed only through its own setter and the side effects of the report-type setters above.
    ''' It is never recalculated from the current flag values.
    ''' </summary>
    Dim m_ShowIncludeOptions As Boolean = True
    Property ShowIncludeOptions As Boolean
        Get
            Return m_ShowIncludeOptions
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_ShowIncludeOptions, value) Then
                RaisePropertyChanged("ShowIncludeOptions")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Fixed at False here, so this screen never shows the additional-info area unless something
    ''' sets it.
    ''' </summary>
    Property AddInfoVisible As Boolean = False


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

    Public ReadOnly Property StudyDates_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("StudyDates_Label", "Studys running between dates")
        End Get
    End Property

    Public ReadOnly Property Summarycolon_Label As String
        Get
            ' Looks up the key "Summary" instead of one matching the property name. ToDate_Label
            ' and FromDate_Label below likewise use the keys "ToDate" and "FromDate".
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

    Public ReadOnly Property FinanceDetailed_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("FinanceDetailed_Label", "Finance Detailed :")
        End Get
    End Property

    Public ReadOnly Property FinanceSummary_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("FinanceSummary_Label", "Finance Summary :")
        End Get
    End Property

    Public ReadOnly Property Study_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("Study_Label", "Study : ")
        End Get
    End Property

    Public ReadOnly Property SpecifiedStudy_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("SpecifiedStudy_Label", "Specified Study")
        End Get
    End Property

    Public ReadOnly Property IncludeAllPupils_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("IncludeAllPupils_Label", "Include All Pupils")
        End Get
    End Property
End Class
