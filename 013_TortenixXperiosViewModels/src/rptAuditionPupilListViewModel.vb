' Holds the selections for an audition pupil list report: a lookup of auditions loaded
' synchronously at construction, a chosen audition, a date range and report-type flags. Outside
' design mode, the constructor runs DefineInitialState, LoadAutoLookups and LoadLookups in that
' order, so AvailableAuditionLK is filled before construction ends. The report-type setters drive
' ShowIncludeOptions. The caption properties return localised text with English fallbacks.
Imports System.Runtime.CompilerServices
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy

Public Class rptAuditionPupilListViewModel
  Inherits ReportBaseViewModel

#Region "Constructors / Destructors"

  Public Sub New()
    MyBase.New()

    ' DefineInitialState replaces this value unless the constructor is in design mode.
    ItemTypeDsc = "rptAuditionPupilListViewModel"

    If Not (Bootstrapper.IsDesignMode) Then
      DefineInitialState()
      LoadAutoLookups()
      LoadLookups()
    End If
  End Sub

#End Region

#Region "Public Methods"

  ''' <summary>
  ''' Calls AuditionLookupAsync with an empty argument on a thread-pool task and blocks until it
  ''' ends, so construction waits for the lookup. A fault surfaces from WaitAll as an
  ''' AggregateException, and AuditionLK is then left unassigned. Each returned model is wrapped in
  ''' an LKAuditionViewModel. The change notice is raised for AvailableAuditionLK because that
  ''' public property is the one that exposes the list.
  ''' </summary>
  Public Overrides Sub LoadAutoLookups()
    Dim Proxy As AuditionProxy = New AuditionProxy()
    Dim Task = System.Threading.Tasks.Task.Run(Async Function() Await Proxy.AuditionLookupAsync(""))
    Task.ConfigureAwait(False)
    System.Threading.Tasks.Task.WaitAll(Task)
    AuditionLK = New List(Of LKAuditionViewModel)

    For Each myLK As LKAuditionModel In Task.Result.ModelList
      AuditionLK.Add(New LKAuditionViewModel With {.LKAuditionModel = myLK})
    Next
    RaisePropertyChanged("AvailableAuditionLK")
  End Sub

  Public Overrides Sub DefineInitialState()
    MyBase.DefineInitialState()

    ItemTypeDsc = "Print Audition Pupil List Report"

  End Sub

#End Region

#Region "Public Properties"

  Private m_SelectedLKAuditionViewModel As LKAuditionViewModel
  Public Property SelectedLKAuditionViewModel As LKAuditionViewModel
    Get
      Return m_SelectedLKAuditionViewModel
    End Get
    Set(ByVal value As LKAuditionViewModel)
      ' The old value is captured before ChangePropertyValue overwrites the field, so
      ' PropertyModified receives the previous selection. Nothing is raised when
      ' ChangePropertyValue returns False.
      Dim oldvalue As LKAuditionViewModel = m_SelectedLKAuditionViewModel
      If ChangePropertyValue(Of LKAuditionViewModel)(m_SelectedLKAuditionViewModel, value) Then
        RaisePropertyChanged("SelectedLKAuditionViewModel")
        PropertyModified("SelectedLKAuditionViewModel", oldvalue)
      End If
    End Set
  End Property

#Region "AuditionLookup"
  Private Property AuditionLK As List(Of LKAuditionViewModel)

  ''' <summary>
  ''' Returns a fresh copy of the loaded list on every read, since the always-true filter keeps
  ''' every item. Callers that change the result therefore do not alter AuditionLK. Returns Nothing
  ''' before the lookup has loaded.
  ''' </summary>
  ReadOnly Property AvailableAuditionLK As List(Of LKAuditionViewModel)
    Get
      If AuditionLK IsNot Nothing Then
        Return AuditionLK.Where(Function(LK) True).ToList
      Else
        Return Nothing
      End If
    End Get
  End Property
#End Region

  ''' <summary>
  ''' Both dates start at today with the time part removed. The setters do not compare FromDate with
  ''' ToDate.
  ''' </summary>
  Private m_FromDate As Date = Date.Now.Date
  Public Property FromDate As Date
    Get
      Return m_FromDate
    End Get
    Set(ByVal value As Date)
      If ChangePropertyValue(Of Date)(m_FromDate, value) Then
        RaisePropertyChanged("FromDate")
      End If
    End Set
  End Property

  Private m_ToDate As Date = Date.Now.Date
  Public Property ToDate As Date
    Get
      Return m_ToDate
    End Get
    Set(ByVal value As Date)
      If ChangePropertyValue(Of Date)(m_ToDate, value) Then
        RaisePropertyChanged("ToDate")
      End If
    End Set
  End Property

  Private m_SummaryReport As Boolean = True
  Public Property SummaryReport As Boolean
    Get
      Return m_SummaryReport
    End Get
    Set(ByVal value As Boolean)
      ' Setting SummaryReport or DetailReport to True shows the include options, and setting
      ' AnalysisReport to True hides them. Clearing any flag leaves ShowIncludeOptions as it was.
      ' For example, Analysis True hides them, Detail True then shows them, and Detail False
      ' afterwards keeps them shown.
      If ChangePropertyValue(Of Boolean)(m_SummaryReport, value) Then
        RaisePropertyChanged("SummaryReport")
        If value Then
          ShowIncludeOptions = True
        End If
      End If
    End Set
  End Property

  Private m_DetailReport As Boolean = False
  Public Property DetailReport As Boolean
    Get
      Return m_DetailReport
    End Get
    Set(ByVal value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_DetailReport, value) Then
        RaisePropertyChanged("DetailReport")
        If value Then
          ShowIncludeOptions = True
        End If
      End If
    End Set
  End Property

  Private m_AnalysisReport As Boolean = False
  Public Property AnalysisReport As Boolean
    Get
      Return m_AnalysisReport
    End Get
    Set(ByVal value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_AnalysisReport, value) Then
        RaisePropertyChanged("AnalysisReport")
        If value Then
          ShowIncludeOptions = False
        End If
      End If
    End Set
  End Property

  Private m_SpecifiedAudition As Boolean = False
  Public Property SpecifiedAudition As Boolean
    Get
      Return m_SpecifiedAudition
    End Get
    Set(ByVal value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_SpecifiedAudition, value) Then
        RaisePropertyChanged("SpecifiedAudition")
      End If
    End Set
  End Property
    ''' <summary>
    ''' Unlike the other settable properties, this setter writes the field without
    ''' ChangePropertyValue or a change notification. A bound view therefore sees a new value only
    ''' when it reads the property again.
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

  ''' <summary>
  ''' IncludeAll has no initializer, so it starts False.
  ''' </summary>
  Private m_IncludeAll As Boolean
  Public Property IncludeAll As Boolean
    Get
      Return m_IncludeAll
    End Get
    Set(ByVal value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_IncludeAll, value) Then
        RaisePropertyChanged("IncludeAll")
      End If
    End Set
  End Property

  Private m_ShowIncludeOptions As Boolean = True
  Public Property ShowIncludeOptions As Boolean
    Get
      Return m_ShowIncludeOptions
    End Get
    Set(ByVal value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_ShowIncludeOptions, value) Then
        RaisePropertyChanged("ShowIncludeOptions")
      End If
    End Set
  End Property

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
  Public ReadOnly Property TypeOfReport_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("TypeOfReport_Label", "Type of Report")
    End Get
  End Property
  ''' <summary>
  ''' Some captions look up keys that differ from their property names: "Summary" here, and "ToDate"
  ''' and "FromDate" below. The language data must use those keys for these captions to be
  ''' translated.
  ''' </summary>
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
  Public ReadOnly Property AuditionDates_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("AuditionDates_Label", "Auditions running between dates")
    End Get
  End Property
  Public ReadOnly Property Audition_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("Audition_Label", "Auditions :")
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
  Public ReadOnly Property SpecifiedAudition_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("SpecifiedAudition_Label", "Specified Audition")
    End Get
  End Property
  Public ReadOnly Property IncludeAllPupils_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("IncludeAllPupils_Label", "Include All Pupils")
    End Get
  End Property

#End Region

#Region "Commands"

#End Region

End Class
