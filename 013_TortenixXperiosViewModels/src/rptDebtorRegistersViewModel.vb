' Backs a debtors register report screen, where Boolean flags choose the register to print and two
' dates bound the period. DefineReports reads the flags in a fixed priority order and builds a
' TortenixReport for the first one that is set. It adds that report to DefinedReports with its
' date parameters and header fields, and returns False when no flag matches or the report flags an
' error. The settable properties raise PropertyChanged only when ChangePropertyValue reports a
' change, except AddInfoVisible, which raises none.
Imports Tortenix.Xperios.Models
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Core
Imports System.Text.Json
Imports System.Xml.Serialization
Imports Microsoft.SqlServer
Imports System.Reflection


Public Class rptDebtorRegistersViewModel
    Inherits ReportBaseViewModel
    ''' <summary>
    ''' ItemTypeDsc is set to the class name first, and outside design mode DefineInitialState then
    ''' replaces it, so the class-name value remains only in the designer.
    ''' </summary>
    Public Sub New()

        MyBase.New()
        ItemTypeDsc = "rptDebtorRegistersViewModel"
        If Not Bootstrapper.IsDesignMode Then
            DefineInitialState()
            LoadAutoLookups()
            LoadLookups()
        End If

    End Sub

    ''' <summary>
    ''' Of the register flags only DLInvoiceRegister starts True, so an untouched screen produces
    ''' the sales invoice register.
    ''' </summary>
    Private m_CardRegister As Boolean = False
    Public Property CardRegister() As Boolean
        Get
            Return m_CardRegister
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_CardRegister, value) Then RaisePropertyChanged("CardRegister")
        End Set
    End Property
    Private m_DLInvoiceRegister As Boolean = True
    Public Property DLInvoiceRegister() As Boolean
        Get
            Return m_DLInvoiceRegister
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_DLInvoiceRegister, value) Then RaisePropertyChanged("DLInvoiceRegister")
        End Set
    End Property
    Private m_DLAdjustmentRegister As Boolean
    Public Property DLAdjustmentRegister() As Boolean
        Get
            Return m_DLAdjustmentRegister
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_DLAdjustmentRegister, value) Then RaisePropertyChanged("DLAdjustmentRegister")
        End Set
    End Property
    Private m_DLReceiptRegister As Boolean
    Public Property DLReceiptRegister() As Boolean
        Get
            Return m_DLReceiptRegister
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_DLReceiptRegister, value) Then RaisePropertyChanged("DLReceiptRegister")
        End Set
    End Property
    Private m_DLRefundRegister As Boolean
    Public Property DLRefundRegister() As Boolean
        Get
            Return m_DLRefundRegister
        End Get
        Set(ByVal value As Boolean)
            If ChangePropertyValue(m_DLRefundRegister, value) Then RaisePropertyChanged("DLRefundRegister")
        End Set
    End Property
    ''' <summary>
    ''' Both dates default to today with the time stripped, taken when the instance is built, so an
    ''' untouched screen covers a single day.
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
    ''' Each label and tooltip passes XperiosLanguage a key with English text beside it. Some keys,
    ''' such as "ToDate" and "SalesInvoices", drop the _Label suffix of the property, so a key
    ''' cannot be worked out from the property name.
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

    Public ReadOnly Property RegisterType_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("RegisterType_Label", "Register Type : ")
        End Get
    End Property
    Public ReadOnly Property SalesInvoices_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("SalesInvoices", "Sales Invoices")
        End Get
    End Property
    Public ReadOnly Property Adjustments_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Adjustments_Label", "Adjustments")
        End Get
    End Property
    Public ReadOnly Property CardTransactions_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("CardTransactions_Label", "Card Transactions")
        End Get
    End Property
    Public ReadOnly Property Receipts_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Receipts_Label", "Receipts")
        End Get
    End Property
    Public ReadOnly Property Refunds_Label() As String
        Get
            Return XperiosLanguage.GetLanguageString("Refunds_Label", "Refunds")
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


    Public Overrides Sub DefineInitialState()
        MyBase.DefineInitialState()
        ItemTypeDsc = "Debtors Registers"
    End Sub
    ''' <summary>
    ''' Builds at most one report per call. The If chain stops at the first set flag, checking
    ''' CardRegister, DLInvoiceRegister, DLReceiptRegister and then DLRefundRegister, so when
    ''' several are set the earliest wins. Each branch sets the layout name and the query name
    ''' together.
    ''' </summary>
    Public Overrides Function DefineReports() As Boolean
        Dim Report As TortenixReport = Nothing
        Dim __ReportTitle As String = ""

        If CardRegister Then
            __ReportTitle = "Card Register"
            Report = New TortenixReport(System.Reflection.Assembly.GetExecutingAssembly, "rptx_CardRegister")
            Report.ReportSQLCommand.Commandtext = "BIQuery_CardRegister"
        ElseIf DLInvoiceRegister Then
            __ReportTitle = "Sales Invoice Register"
            Report = New TortenixReport(System.Reflection.Assembly.GetExecutingAssembly, "rptx_DLInvoiceRegister")
            Report.ReportSQLCommand.Commandtext = "BIQuery_DLInvoiceRegister"
        ElseIf DLReceiptRegister Then
            __ReportTitle = "Debtor Receipt Register"
            Report = New TortenixReport(System.Reflection.Assembly.GetExecutingAssembly, "rptx_DLReceiptRegister")
            Report.ReportSQLCommand.Commandtext = "BIQuery_DLReceiptRegister"
        ElseIf DLRefundRegister Then
            __ReportTitle = "Debtor Refund Register"
            Report = New TortenixReport(System.Reflection.Assembly.GetExecutingAssembly, "rptx_DLRefundRegister")
            Report.ReportSQLCommand.Commandtext = "BIQuery_DLRefundRegister"
        End If


        ' The date range is appended even when no flag matched. With dd-MMM-yy each date shows a
        ' two-digit day, an abbreviated month name and a two-digit year.
        __ReportTitle += String.Format(" - between {0:dd-MMM-yy} and {1:dd-MMM-yy}", FromDate, ToDate)
        ' ErrorStatus is checked straight after construction, so a report that failed to set up
        ' makes the method return False.
        If Report IsNot Nothing AndAlso Report.ErrorStatus = False Then
            Report.ReportSQLCommand.SQLParameterModels.Add(New SQLParameterModel("FromDate", FromDate, GetType(Date)))
            ' ToDate is sent as 00:00 on the following day, so a ToDate of day D at any time
            ' becomes D+1 00:00, and a query that takes rows before that bound covers the whole
            ' last day.
            Report.ReportSQLCommand.SQLParameterModels.Add(New SQLParameterModel("ToDate", ToDate.Date.AddDays(1), GetType(Date)))

            Report.RunTimeLocalFields.Add("__ReportBusinessName", XperiosViewModel.CurrentConfiguration.BusinessName)
            Report.RunTimeLocalFields.Add("__ReportBusinessEmailAddress", XperiosViewModel.CurrentConfiguration.EmailAddress)
            Report.RunTimeLocalFields.Add("__ReportBusinessTelNo", XperiosViewModel.CurrentConfiguration.TelNo)
            Report.RunTimeLocalFields.Add("__ReportTitle", __ReportTitle)

            ' The report is added only on this path, so a False result leaves DefinedReports
            ' unchanged.
            DefinedReports.Add(Report)

            Return True
        Else
            Return False
        End If

    End Function


End Class
