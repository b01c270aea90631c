' Collects a date range and a layout choice for a card transactions listing and turns them into
' one report definition. DefineReports loads either the by-date or the by-ledger-code layout and
' binds it to the same query, with the date range as parameters. It adds business contact details
' and a title as run-time fields, then appends the report to DefinedReports. The constructor sets
' the display title and loads lookups outside design mode.
Imports System.Reflection
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Public Class rptListCardTransactionsViewModel
    Inherits ReportBaseViewModel
    Sub New()
        ItemTypeDsc = NameOf(rptListCardTransactionsViewModel)
        If Bootstrapper.IsDesignMode = False Then
            DefineInitialState()
            LoadAutoLookups()
            LoadLookups()
        End If
    End Sub

    Public Overrides Sub DefineInitialState()
        MyBase.DefineInitialState()
        ItemTypeDsc = "List Card Transactions"

    End Sub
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
    ''' <summary>
    ''' Both dates default to today at midnight, so an untouched range covers today only.
    ''' </summary>
    Private m_FromDate As Date = Date.Now.Date
    Private m_ToDate As Date = Date.Now.Date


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
    ''' DefineReports reads only rdoByDate to choose the layout. rdoByLedgerCode is never consulted
    ''' there, so if both flags are False the ledger-code layout is still used.
    ''' </summary>
    Private m_rdoByDate As Boolean = True
    Public Property rdoByDate As Boolean
        Get
            Return m_rdoByDate
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_rdoByDate, value) Then RaisePropertyChanged("rdoByDate")
        End Set
    End Property
    Private m_rdoByLedgerCode As Boolean = False
    Public Property rdoByLedgerCode As Boolean
        Get
            Return m_rdoByLedgerCode
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_rdoByLedgerCode, value) Then RaisePropertyChanged("rdoByLedgerCode")
        End Set
    End Property

    ''' <summary>
    ''' Returns True only after a report has been added. When the layout fails to load, ErrorStatus
    ''' is set, nothing is added and the result is False.
    ''' </summary>
    Public Overrides Function DefineReports() As Boolean
        Dim bRet As Boolean
        Dim TitleString As String = ""
        Dim pRep As TortenixReport
        ' The title formats each date as a two-digit day, short month name and two-digit year,
        ' using the dates as picked, before any adjustment.
        TitleString = $"Card Transactions Listing between {FromDate:dd-MMM-yy} and {ToDate:dd-MMM-yy}"

        If rdoByDate = True Then
            pRep = New TortenixReport(Assembly.GetExecutingAssembly, "rptx_ListCardTransactions")
        Else
            pRep = New TortenixReport(Assembly.GetExecutingAssembly, "rptx_ListCardTransactionsByLedgerCode")
        End If

        If pRep.ErrorStatus = False Then
            ' Both layouts run the same query; only the layout that presents its rows differs.
            pRep.ReportSQLCommand.Commandtext = "BIQuery_ListCardTransactions"
            pRep.ReportSQLCommand.SQLParameterModels.Add(New SQLParameterModel("FromDate", FromDate, GetType(Date)))
            ' The upper bound moves to midnight after the chosen day. For example, a ToDate of day
            ' 15 at any time becomes day 16 at 00:00, so transactions during day 15 can fall
            ' inside the range. The title still shows day 15.
            pRep.ReportSQLCommand.SQLParameterModels.Add(New SQLParameterModel("ToDate", ToDate.Date.AddDays(1), GetType(Date)))
            ' Run-time fields give the layout the business name, email and phone from the current
            ' configuration, plus the title built above.
            pRep.RunTimeLocalFields.Add("__ReportBusinessName", XperiosViewModel.CurrentConfiguration.BusinessName)
            pRep.RunTimeLocalFields.Add("__ReportBusinessEmailAddress", XperiosViewModel.CurrentConfiguration.EmailAddress)
            pRep.RunTimeLocalFields.Add("__ReportBusinessTelNo", XperiosViewModel.CurrentConfiguration.TelNo)
            pRep.RunTimeLocalFields.Add("__ReportTitle", TitleString)

            DefinedReports.Add(pRep)
            bRet = True
        Else
            bRet = False
        End If
        Return bRet

    End Function


#Region "Language Support"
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
    Public ReadOnly Property ByDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ByDate_Label", "By Date : ")
        End Get
    End Property
    Public ReadOnly Property ByLedgerCode_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ByLedgerCode_Label", "By Ledger Code : ")
        End Get
    End Property
#End Region

End Class
