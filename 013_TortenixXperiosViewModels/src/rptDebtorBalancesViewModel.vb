' Lets the user choose one of three debtor reports up to a cut-off date: debtor balances,
' outstanding invoices, or detailed outstanding invoices. DefineReports checks the flags in that
' order, so the first True flag decides the layout, query and title. Each flag setter recomputes
' IncludeScheduledDebtVisible from the two outstanding-invoice flags. IncludeScheduledDebt is sent
' to the query only for those two reports. ToDate supplies both the date in the title and the
' query's ToDate parameter.
Imports System.Reflection
Imports Tortenix.Xperios.Models

Public Class rptDebtorBalancesViewModel
  Inherits ReportBaseViewModel

#Region "Constructors / Destructors"

  Public Sub New()
    MyBase.New()

    ' DefineInitialState replaces this with "Debtors Registers" outside design mode.
    ItemTypeDsc = "rptDebtorBalancesViewModel"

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

    ItemTypeDsc = "Debtors Registers"

  End Sub

  Public Overrides Function DefineReports() As Boolean

    ' newReport stays Nothing until a branch creates it. Every branch also sets the query name and
    ' a title that shows ToDate as a two-digit day, a short month name and a two-digit year.
    Dim newReport As TortenixReport = Nothing
    Dim reportTitle As String = ""

    If DebtorBalances Then
      reportTitle = $"Debtor Balances - as at {ToDate:dd-MMM-yy}"
      newReport = New TortenixReport(Assembly.GetExecutingAssembly, "rptx_DebtorBalances")
      newReport.ReportSQLCommand.Commandtext = "BIQuery_DebtorBalances"
    ElseIf OutstandingInvoices Then
      reportTitle = $"Outstanding Invoices List up to {ToDate:dd-MMM-yy}"
      newReport = New TortenixReport(Assembly.GetExecutingAssembly, "rptx_DLInvoiceOutstanding")
      newReport.ReportSQLCommand.Commandtext = "BIQuery_DLInvoiceOutstanding"
    ElseIf OutstandingInvoicesDetailed Then
      reportTitle = $"Detailed Outstanding Invoices List up to {ToDate:dd-MMM-yy}"
      newReport = New TortenixReport(Assembly.GetExecutingAssembly, "rptx_DLInvoiceOutstandingDetailed")
      newReport.ReportSQLCommand.Commandtext = "BIQuery_DLInvoiceOutstandingDetailed"
    End If
    ' ErrorStatus reflects whether the chosen layout loaded. On failure the method returns False
    ' and nothing is added to DefinedReports.
    If Not newReport.ErrorStatus Then
      ' The parameter is the start of the day after ToDate: the time part is dropped and one day
      ' is added. For example, a ToDate of day 14 at any hour is sent as day 15 at 00:00.
      newReport.ReportSQLCommand.SQLParameterModels.Add(New SQLParameterModel("ToDate", Me.ToDate.Date.AddDays(1), GetType(Date)))
      ' IncludeScheduledPaymentDebt is added only for the two outstanding-invoice reports; the
      ' balances query receives ToDate alone.
      If (OutstandingInvoices Or OutstandingInvoicesDetailed) Then
        newReport.ReportSQLCommand.SQLParameterModels.Add(New SQLParameterModel("IncludeScheduledPaymentDebt", Me.IncludeScheduledDebt, GetType(Boolean)))
      End If
      newReport.RunTimeLocalFields.Add("__ReportBusinessName", XperiosViewModel.CurrentConfiguration.BusinessName)
      newReport.RunTimeLocalFields.Add("__ReportBusinessEmailAddress", XperiosViewModel.CurrentConfiguration.EmailAddress)
      newReport.RunTimeLocalFields.Add("__ReportBusinessTelNo", XperiosViewModel.CurrentConfiguration.TelNo)
      newReport.RunTimeLocalFields.Add("__ReportTitle", reportTitle)
      DefinedReports.Add(newReport)
      Return True
    Else
      Return False
    End If

  End Function

#End Region

#Region "Public Properties"

  ''' <summary>
  ''' DebtorBalances starts True, so a fresh view model defines the balances report and keeps the
  ''' scheduled-debt option hidden.
  ''' </summary>
  Private m_DebtorBalances As Boolean = True
  Public Property DebtorBalances As Boolean
    Get
      Return m_DebtorBalances
    End Get
    Set(ByVal value As Boolean)
      ' Each of the three report flags recomputes IncludeScheduledDebtVisible from the two
      ' outstanding-invoice flags, then raises its notice again even if the value did not change.
      ' For example, setting OutstandingInvoices True makes it True. Later setting DebtorBalances
      ' True alone leaves it True until OutstandingInvoices is cleared.
      If ChangePropertyValue(Of Boolean)(m_DebtorBalances, value) Then
        RaisePropertyChanged("DebtorBalances")
        If OutstandingInvoicesDetailed = True Or OutstandingInvoices = True Then
          IncludeScheduledDebtVisible = True
        Else
          IncludeScheduledDebtVisible = False
        End If
        RaisePropertyChanged("IncludeScheduledDebtVisible")
      End If
    End Set
  End Property

  Private m_OutstandingInvoices As Boolean
  Public Property OutstandingInvoices As Boolean
    Get
      Return m_OutstandingInvoices
    End Get
    Set(ByVal value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_OutstandingInvoices, value) Then
        RaisePropertyChanged("OutstandingInvoices")
        If OutstandingInvoicesDetailed = True Or OutstandingInvoices = True Then
          IncludeScheduledDebtVisible = True
        Else
          IncludeScheduledDebtVisible = False
        End If
        RaisePropertyChanged("IncludeScheduledDebtVisible")
      End If
    End Set
  End Property

  ''' <summary>
  ''' m_OutstandingInvoicesAnalysis backs OutstandingInvoicesDetailed, and its setter raises the
  ''' name "OutstandingInvoicesDetailed".
  ''' </summary>
  Private m_OutstandingInvoicesAnalysis As Boolean = False
  Public Property OutstandingInvoicesDetailed As Boolean
    Get
      Return m_OutstandingInvoicesAnalysis
    End Get
    Set(ByVal value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_OutstandingInvoicesAnalysis, value) Then
        RaisePropertyChanged("OutstandingInvoicesDetailed")
        If OutstandingInvoicesDetailed = True Or OutstandingInvoices = True Then
          IncludeScheduledDebtVisible = True
        Else
          IncludeScheduledDebtVisible = False
        End If
        RaisePropertyChanged("IncludeScheduledDebtVisible")
      End If
    End Set
  End Property

  ''' <summary>
  ''' The value is kept while its option is hidden, so a choice made for an invoice report is still
  ''' held if the user switches report type and back.
  ''' </summary>
  Private m_IncludeScheduledDebt As Boolean = False
  Public Property IncludeScheduledDebt As Boolean
    Get
      Return m_IncludeScheduledDebt
    End Get
    Set(ByVal value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_IncludeScheduledDebt, value) Then
        RaisePropertyChanged("IncludeScheduledDebt")
      End If
    End Set
  End Property

  Private m_IncludeScheduledDebtVisible As Boolean = False
  Public Property IncludeScheduledDebtVisible As Boolean
    Get
      Return m_IncludeScheduledDebtVisible
    End Get
    Set(ByVal value As Boolean)
      If ChangePropertyValue(Of Boolean)(m_IncludeScheduledDebtVisible, value) Then
        RaisePropertyChanged("IncludeScheduledDebtVisible")
      End If
    End Set
  End Property


  ''' <summary>
  ''' Starts at today's date with the time stripped. DefineReports shows how it becomes the query
  ''' parameter.
  ''' </summary>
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
  Public ReadOnly Property ListDebtorBalances_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("ListDebtorBalances_Label", "List Debtor Balances")
    End Get
  End Property

  Public ReadOnly Property ListDebtorBalances_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("ListDebtorBalances_ToolTip", "List all Debtors with a balances as at the provided date")
    End Get
  End Property

  Public ReadOnly Property ListOutstandingInvoices_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("ListOutstandingInvoices_Label", "List Outstanding Invoices")
    End Get
  End Property
  Public ReadOnly Property ListOutstandingInvoices_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("ListOutstandingInvoices_ToolTip", "List all unpaid invoices raised on or before the provided date and show the value outstanding")
    End Get
  End Property
  Public ReadOnly Property DetailedOutstandingInvoices_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("DetailedOutstandingInvoices_Label", "Detailed Outstanding Invoices")
    End Get
  End Property
  Public ReadOnly Property DetailedOutstandingInvoices_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("DetailedOutstandingInvoices_ToolTip", "Detailed listing of unpaid invoices raised on or before the provided date and show the value outstanding")
    End Get
  End Property
  ''' <summary>
  ''' Uses the shared "ToDate" language key rather than a key matching the property name.
  ''' </summary>
  Public ReadOnly Property ToDate_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("ToDate", "To Date : ")
    End Get
  End Property
  ''' <summary>
  ''' This caption and the tooltip below belong to the IncludeScheduledDebt option, whose visibility
  ''' IncludeScheduledDebtVisible controls.
  ''' </summary>
  Public ReadOnly Property ScheduledDebt_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("ScheduledDebt_Label", "Scheduled Debt : ")
    End Get
  End Property
  Public ReadOnly Property ScheduledDebt_ToolTip As String
    Get
      Return XperiosLanguage.GetLanguageString("ScheduledDebt_ToolTip", "Exclude invoices where the Scheduled Payments will clear the debt")
    End Get
  End Property
  Public ReadOnly Property ReportType_Label As String
    Get
      Return XperiosLanguage.GetLanguageString("ReportType_Label", "Report Type : ")
    End Get
  End Property
    ''' <summary>
    ''' A field-backed property with no change notification, unlike the report flags above.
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
