' Builds a single report definition listing card payments scheduled for one chosen date. The user
' sets ScheduledDate, which defaults to today. DefineReports loads the layout, passes the date to
' the query, and adds business details and a formatted title before appending the report to
' DefinedReports. The constructor sets the display title and loads lookups outside design mode.
Imports System.Reflection
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models
Public Class rptPaymentScheduleDuePaymentsViewModel
    Inherits ReportBaseViewModel
    ''' <summary>
    ''' Defaults to today at midnight.
    ''' </summary>
    Private m_ScheduledDate As Date = Date.Now.Date

    Sub New()
        ItemTypeDsc = NameOf(rptPaymentScheduleDuePaymentsViewModel)
        If Bootstrapper.IsDesignMode = False Then
            DefineInitialState()
            LoadAutoLookups()
            LoadLookups()
        End If
    End Sub

    Public Overrides Sub DefineInitialState()
        MyBase.DefineInitialState()
        ItemTypeDsc = "Print List of Scheduled Card Payments"

    End Sub


    Public Property ScheduledDate As Date
        Get
            Return m_ScheduledDate
        End Get
        Set(value As Date)
            If ChangePropertyValue(m_ScheduledDate, value) Then RaisePropertyChanged("ScheduledDate")
        End Set
    End Property

    Public Overrides Function DefineReports() As Boolean
        Dim bRet As Boolean
        Dim pRep As TortenixReport
        Dim TitleString As String = ""

        ' The layout is loaded before the title is built, and its ErrorStatus is checked only
        ' afterwards.
        pRep = New TortenixReport(Assembly.GetExecutingAssembly, "rptx_PaymentScheduleDuePayments")

        TitleString = String.Format("List card payments scheduled for {0:dd-MMM-yy}", ScheduledDate)


        ' When the layout failed to load, nothing is added to DefinedReports and False is
        ' returned.
        If pRep.ErrorStatus = False Then
            pRep.ReportSQLCommand.Commandtext = "BIQuery_PaymentScheduleDuePayments"
            ' The parameter is named ScheduleDate, not ScheduledDate, and that name is what goes
            ' with the command. The date is passed unchanged, with no day added, unlike a range
            ' end.
            pRep.ReportSQLCommand.SQLParameterModels.Add(New SQLParameterModel("ScheduleDate", ScheduledDate, GetType(Date)))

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
#Region "Developer UI Field Helpers"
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


    Public ReadOnly Property ScheduledDate_Label As String
        Get
            Return XperiosLanguage.GetLanguageString("ScheduledDate_Label", "Scheduled Date : ")
        End Get
    End Property

#End Region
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
End Class
