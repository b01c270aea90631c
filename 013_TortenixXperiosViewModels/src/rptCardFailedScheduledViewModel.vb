' Sets up the report that lists active scheduled card transactions whose last processing attempt
' failed, and holds ScheduledDate as a bindable date. DefineReports loads the layout from this
' assembly, names its query, and adds business details and a fixed title before registering the
' report in DefinedReports. A layout load error makes it return False without registering
' anything. The remaining properties supply localised captions, including two explanatory
' paragraphs, with English fallbacks.
Imports System.Reflection
Imports Tortenix.Xperios.Models

Public Class rptCardFailedScheduledViewModel
  Inherits ReportBaseViewModel

#Region "Constructors / Destructors"

  Public Sub New()
    MyBase.New()

    ItemTypeDsc = "rptCardFailedScheduledViewModel"

    If Not (Bootstrapper.IsDesignMode) Then
      DefineInitialState()
      LoadAutoLookups()
      LoadLookups()
    End If
  End Sub

#End Region

#Region "Public Methods"

  Public Overrides Sub DefineInitialState()
    MyBase.DefineInitialState()

    ItemTypeDsc = "Print List of Failed Scheduled Transactions"

  End Sub

  ''' <summary>
  ''' Starts at today's date with the time stripped. ScheduledDate is raised only when
  ''' ChangePropertyValue reports a change.
  ''' </summary>
  Private m_ScheduledDate As Date = Date.Now.Date
  Public Property ScheduledDate As Date
    Get
      Return m_ScheduledDate
    End Get
    Set(ByVal value As Date)
      If ChangePropertyValue(Of Date)(m_ScheduledDate, value) Then
        RaisePropertyChanged("ScheduledDate")
      End If
    End Set
  End Property

  Public Overrides Function DefineReports() As Boolean

    Dim reportType As String = ""
    Dim newReport As TortenixReport = New TortenixReport(Assembly.GetExecutingAssembly, "rptx_CardFailedScheduled")
    ' The title is a fixed string, not a localised one like the captions below.
    reportType = "List of Failed and Active Scheduled Transactions"
    If Not newReport.ErrorStatus Then

      ' Only the stored query name is set; no SQL parameters are added to this command.
      newReport.ReportSQLCommand.Commandtext = "BIQuery_CardFailedScheduled"
      newReport.RunTimeLocalFields.Add("__ReportBusinessName", XperiosViewModel.CurrentConfiguration.BusinessName)
      newReport.RunTimeLocalFields.Add("__ReportBusinessEmailAddress", XperiosViewModel.CurrentConfiguration.EmailAddress)
      newReport.RunTimeLocalFields.Add("__ReportBusinessTelNo", XperiosViewModel.CurrentConfiguration.TelNo)
      newReport.RunTimeLocalFields.Add("__ReportTitle", reportType)

      DefinedReports.Add(newReport)
      Return True
    Else
      Return False
    End If

  End Function

#End Region

#Region "Public Properties"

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
  Public ReadOnly Property CardFailedScheduled_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("CardFailedScheduled_Label", "List any currently active Scheduled Card Transactions where the last attempt to process the transaction failed.")
    End Get
  End Property
  ''' <summary>
  ''' Both long explanations go through the same lookup as the short captions, so a missing language
  ''' key falls back to the full English text given here.
  ''' </summary>
  Public ReadOnly Property CardFailedScheduled2_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("CardFailedScheduled2_Label", "Failed transactions are automatically reschedule up to a maximum number of attempts as defined in your parameters. Once this number of attempts has been reached you will need to contact the card owner to make alternative arrangements.")
    End Get
  End Property
    ''' <summary>
    ''' A plain field-backed property that raises no change notification.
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
#End Region

#Region "Commands"


#End Region

End Class
