' Sets up the teacher schedule report. It has one ToDate option, two localized tooltips and a
' DefineReports that registers a single TortenixReport. The constructor runs DefineInitialState
' and the lookup loads only outside design mode. The report's title and query start date are both
' derived from ToDate when DefineReports is called, so the value set beforehand is the one used.
Imports System.ComponentModel
Imports Tortenix.Xperios.DataProxy


Public Class rptTeacherScheduleViewModel
    Inherits ReportBaseViewModel

    ''' <summary>
    ''' The "Teacher Schedules" description set by DefineInitialState replaces the class name here
    ''' except in design mode.
    ''' </summary>
    Public Sub New()
        ItemTypeDsc = "rptTeacherScheduleViewModel"
        If Not Bootstrapper.IsDesignMode Then
            Me.DefineInitialState()
            Me.LoadAutoLookups()
            Me.LoadLookups()
        End If
    End Sub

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

    Property AddInfoVisible As Boolean = False

    Public Overrides Sub DefineInitialState()
        MyBase.DefineInitialState()
        ItemTypeDsc = "Teacher Schedules"
    End Sub

    Public Overrides Function DefineReports() As Boolean
        Dim rptTeacherSchedule As TortenixReport = Nothing
        Dim rptTitle As String = ""

        ' The title shows ToDate as a two-digit day, an abbreviated month name and a two-digit
        ' year, joined by hyphens.
        rptTitle = $"Teacher Schedules - as at {ToDate:dd-MMM-yy}"

        rptTeacherSchedule = New TortenixReport(Reflection.Assembly.GetExecutingAssembly, "rptx_TeacherSchedule")

        rptTeacherSchedule.ReportSQLCommand.Commandtext = "BIQuery_TeacherSchedule"
        ' When the definition reports an error, no parameters or fields are added, nothing is
        ' registered and False is returned.
        If Not rptTeacherSchedule.ErrorStatus Then
            ' The query's start date is the day after ToDate with any time part dropped. For
            ' example, a ToDate on a Friday gives a FromWeekDate of the following Saturday.
            rptTeacherSchedule.ReportSQLCommand.SQLParameterModels.Add(New Models.SQLParameterModel("FromWeekDate", ToDate.Date.AddDays(1), GetType(Date)))
            rptTeacherSchedule.ReportSQLCommand.SQLParameterModels.Add(New Models.SQLParameterModel("TeacherID", Guid.Empty, GetType(Guid)))

            rptTeacherSchedule.RunTimeLocalFields.Add("__ReportBusinessName", XperiosViewModel.CurrentConfiguration.BusinessName)
            rptTeacherSchedule.RunTimeLocalFields.Add("__ReportBusinessEmailAddress", XperiosViewModel.CurrentConfiguration.EmailAddress)
            rptTeacherSchedule.RunTimeLocalFields.Add("__ReportBusinessTelNo", XperiosViewModel.CurrentConfiguration.TelNo)
            rptTeacherSchedule.RunTimeLocalFields.Add("__ReportTitle", rptTitle)

            DefinedReports.Add(rptTeacherSchedule)

            Return True
        Else
            Return False
        End If
    End Function


End Class
