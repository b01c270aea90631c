' Abstract base view model that runs a set of report definitions and shows or hides a collapsible
' criteria dialog beside them. A derived class fills DefinedReports in DefineReports and can hook
' into each report's run through BeforeReportProduced, SetRelationships and AfterReportProduced.
' PreviewReport moves every definition through criteria gathering, an async data read, an
' empty-result check and display through InsightViewModel, and sets ErrorStatus to skip the later
' stages for that report. DisplayReportCommand runs the preview and then collapses the dialog,
' while ReportCommand with "DisplayDialog" switches it between expanded and collapsed. One shared
' timer shows a help popup 5 seconds after the first collapse and after the first re-expansion.
Imports Tortenix.Core
Imports Tortenix.Core.ViewModels

Public MustInherit Class ReportBaseViewModel
    Inherits BaseViewModel
    Implements IReportBaseViewModel

#Region "Properties"


    ''' <summary>
    ''' Receives each finished report for display and holds the ProgressStage text that
    ''' PreviewReport clears whenever a report stops early.
    ''' </summary>
    Public Property InsightViewModel As InsightViewModel = New InsightViewModel(WorkspaceTypeEnum.RunReport)
    ''' <summary>
    ''' Emptied at the start of every PreviewReport and refilled by the DefineReports override; a
    ''' count above zero is also what lets ReportCommandExecute toggle the dialog.
    ''' </summary>
    Public Property DefinedReports As New List(Of TortenixReport)

#End Region
#Region "Constructors"

    ''' <summary>
    ''' The timer is only set up here. The command handlers start it, and DisplayTitleHelp stops it
    ''' first, so each start gives a single popup about 5000 ms later.
    ''' </summary>
    Public Sub New()

        HelpTimer = New Timers.Timer
        HelpTimer.Interval = 5000
        AddHandler HelpTimer.Elapsed, AddressOf DisplayTitleHelp

    End Sub

#End Region

#Region "Data Definition"


    Public Property View As Object
        Get
            Return m_View
        End Get
        Set(value As Object)
            ' The notification is raised only when ChangePropertyValue reports a change, and the
            ' same pattern is used by the dialog properties below.
            If ChangePropertyValue(m_View, value) Then RaisePropertyChanged("View")
        End Set
    End Property
    Private HelpTimer As Timers.Timer
    ''' <summary>
    ''' Set from the display command's parameter on the first successful preview and passed as the
    ''' target of every help popup shown or hidden afterwards.
    ''' </summary>
    Private ReportContainer As Object
    ''' <summary>
    ''' These two flags make each help hint start the timer at most once for the life of this
    ''' instance.
    ''' </summary>
    Private HorizMsgDisplayed As Boolean = False
    Private VertMsgDisplayed As Boolean = False

    Private m_View As Object

    Protected Friend Property Processing As Boolean Implements IReportBaseViewModel.Processing
        Get
            Return m_Processing
        End Get
        Set(value As Boolean)
            ' Unlike the other setters, this raises its notification on every assignment, and it
            ' also notifies the two dependent properties below, which are always opposite to each
            ' other.
            m_Processing = value
            RaisePropertyChanged("Processing")

            RaisePropertyChanged("ShowPrintPreview")
            RaisePropertyChanged("ShowProgressAnimation")
        End Set
    End Property
    Public ReadOnly Property ShowPrintPreview As Boolean
        Get
            If Processing = True Then
                Return False
            End If
            Return True
        End Get
    End Property
    Public ReadOnly Property ShowProgressAnimation As Boolean
        Get
            If Processing = True Then
                Return True
            End If
            Return False
        End Get
    End Property
    Private m_Processing As Boolean

    Public Property ItemTypeDsc As String Implements IReportBaseViewModel.ItemTypeDsc

    Public Property MenuItem As Core.ViewModels.MenuItem Implements IReportBaseViewModel.MenuItem

    Public Property DialogDetailVisible As Boolean
        Get
            Return m_DialogDetailVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_DialogDetailVisible, value) Then RaisePropertyChanged("DialogDetailVisible")
        End Set
    End Property
    ''' <summary>
    ''' With angle 0 and width "*", the dialog starts expanded. The three dialog properties move
    ''' together: expanded is 0, True and "*", and collapsed is 270, False and "Auto".
    ''' </summary>
    Private m_DialogDetailVisible As Boolean = True
    Public Property DialogTitleAngle As Integer
        Get
            Return m_DialogTitleAngle
        End Get
        Set(value As Integer)
            If ChangePropertyValue(m_DialogTitleAngle, value) Then RaisePropertyChanged("DialogTitleAngle")
        End Set
    End Property
    Private m_DialogTitleAngle As Integer
    Public Property DialogWidth As String
        Get
            Return m_DialogWidth
        End Get
        Set(value As String)
            If ChangePropertyValue(m_DialogWidth, value) Then RaisePropertyChanged("DialogWidth")
        End Set
    End Property
    Private m_DialogWidth As String = "*"

    Public Property HelpPopupVisible As Boolean
        Get
            Return m_HelpPopupVisible
        End Get
        Set(value As Boolean)
            If ChangePropertyValue(m_HelpPopupVisible, value) Then RaisePropertyChanged("HelpPopupVisible")
        End Set
    End Property
    Private m_HelpPopupVisible As Boolean = True

    Public ReadOnly Property DisplayReportCommand As Object
        Get
            ' The command is created on first access through the factory resolved from
            ' Bootstrapper, and the same instance is returned after that.
            If m_DisplayReportCommand Is Nothing Then
                Dim CommandFactory As ICommandFactory = Bootstrapper.Resolve(GetType(ICommandFactory))
                m_DisplayReportCommand = CommandFactory.CreateCommandInstance(AddressOf DisplayReportCommandExecute, AddressOf DisplayReportCommandCanExecute)
            End If
            Return m_DisplayReportCommand
        End Get
    End Property
    Private m_DisplayReportCommand As Object

    ''' <summary>
    ''' Blocks overlapping previews when the display command fires again while an await is still
    ''' pending.
    ''' </summary>
    Private m_PreviewRunning As Boolean

    Private Function DisplayReportCommandCanExecute() As Boolean
        Return True
    End Function

#Region "Help Methods"
    Private Sub DisplayTitleHelp()
        HelpTimer.Stop()
        ' An angle of 270 means the dialog is collapsed, so the hint explains how to reopen it;
        ' any other angle gives the hint for closing it.
        If DialogTitleAngle = 270 Then
            Dim Helper As IHelpManager = Bootstrapper.Resolve(GetType(IHelpManager))
            Helper.DisplayHelpPopup(ReportContainer, "Click on the report title to open the dialog area and select new criteria")
        Else
            Dim Helper As IHelpManager = Bootstrapper.Resolve(GetType(IHelpManager))
            Helper.DisplayHelpPopup(ReportContainer, "Click on the report title to close the dialog area")
        End If
    End Sub
#End Region


    Public ReadOnly Property ReportCommand As Object
        Get
            If m_ReportCommand Is Nothing Then
                Dim CommandFactory As ICommandFactory = Bootstrapper.Resolve(GetType(ICommandFactory))
                m_ReportCommand = CommandFactory.CreateCommandInstance(AddressOf ReportCommandExecute, AddressOf ReportCommandCanExecute)
            End If
            Return m_ReportCommand
        End Get
    End Property
    Private m_ReportCommand As Object

    Private Function ReportCommandCanExecute() As Boolean
        Return True
    End Function

    Private Sub ReportCommandExecute(Param As Object)
        ' Only the "DisplayDialog" parameter does anything; every other value falls through to the
        ' empty Case Else.
        Select Case Param
            Case "DisplayDialog"

                HelpTimer.Stop() ' if active

                ' Before any preview has produced definitions the toggle does nothing. Once it can
                ' act, any pending or visible help is cancelled first so a stale hint is not left
                ' over after the switch.
                If DefinedReports.Count > 0 Then
                    Dim Helper As IHelpManager = Bootstrapper.Resolve(GetType(IHelpManager))
                    Helper.HideHelpPopup(ReportContainer)

                    If DialogTitleAngle = 0 Then
                        DialogTitleAngle = 270
                        DialogDetailVisible = False
                        DialogWidth = "Auto"
                    Else
                        DialogTitleAngle = 0
                        DialogDetailVisible = True
                        DialogWidth = "*"

                        ' Only the first re-expansion schedules the "close the dialog" hint.
                        If HorizMsgDisplayed = False Then
                            HelpTimer.Start()
                            HorizMsgDisplayed = True
                        End If

                    End If
                End If
            Case Else
        End Select
    End Sub

#End Region

#Region "ViewModel-Specific Logic"

    ''' <summary>
    ''' The hooks in this region are empty by default, so a derived class overrides only the stages
    ''' it needs.
    ''' </summary>
    Protected Overridable Sub PropertyModified(PropertyName As String, OldValue As Object) Implements IReportBaseViewModel.PropertyModified


    End Sub

    Protected Overridable Sub AfterReportProduced(Report As TortenixReport)

    End Sub


    Protected Overridable Sub BeforeReportProduced(Report As TortenixReport)

    End Sub

    Protected Overridable Sub SetRelationships(Report As TortenixReport)

    End Sub

    Protected Overridable Sub ProcessGetPublishData(e As InsightGetPublishData_EventArgs)

    End Sub

    Overridable Sub LoadAutoLookups() Implements IReportBaseViewModel.LoadAutoLookups
    End Sub
    Overridable Sub LoadLookups() Implements IReportBaseViewModel.LoadLookups
    End Sub
    Overridable Function DefineReports() As Boolean Implements IReportBaseViewModel.DefineReports
        ' With no override, PreviewReport returns False right away and no report is read.
        Return False
    End Function
    Overridable Sub DefineInitialState() Implements IReportBaseViewModel.DefineInitialState
    End Sub
    Overridable ReadOnly Property ReportExplanation As String
#End Region

    ''' <summary>
    ''' This is an Async Sub, so the command cannot await it; the guard together with the Finally
    ''' reset keeps later clicks working even if the preview throws.
    ''' </summary>
    Private Async Sub DisplayReportCommandExecute(Param As Object)
        ' executing 
        If m_PreviewRunning Then Return
        m_PreviewRunning = True
        Try
            ' The dialog is collapsed only when the preview reports that at least one row was
            ' read.
            If Await PreviewReport() Then
                HelpTimer.Stop()
                DialogTitleAngle = 270
                DialogDetailVisible = False
                DialogWidth = "Auto"
                If VertMsgDisplayed = False Then
                    ' The container is captured only on this first pass, and later popups reuse
                    ' it.
                    ReportContainer = Param
                    HelpTimer.Start()
                    VertMsgDisplayed = True
                End If
            End If
        Finally
            m_PreviewRunning = False
        End Try
    End Sub

    Public Async Function PreviewReport() As Task(Of Boolean)
        Dim ReportOK As Boolean = True
        Try
            ' Clearing first stops definitions from an earlier run from being processed again or
            ' counted toward the toggle check.
            DefinedReports.Clear()
            If DefineReports() = False Then
                Return False ' canceled  by user
            End If
            Dim AllNoData As Boolean = False
            ' Holds the total row count over all reports whose read succeeded.
            Dim AllEmpty As Integer
            For Each ReportDefinition As TortenixReport In DefinedReports
                ' display progress stage string in scrolling textblock does not work;
                Try
                    ' ErrorStatus is checked again before each stage, so a failure in one stage
                    ' skips every later stage for this report only.
                    If ReportDefinition.ErrorStatus = False Then
                        ' gather defined criteria
                        BeforeReportProduced(ReportDefinition)
                    End If
                    If ReportDefinition.ErrorStatus = False Then
                        ' read selected data
                        InsightViewModel.ProgressStage = "Reading Data "
                        Dim ReadCtx As ServerReplyContext = Await ReportDefinition.ReadDataAsync()
                        If ReadCtx.Success = False Then

                            BaseViewModel.DisplayErrorMessage("Report Exception", ReadCtx.ErrorContext)
                            ReportDefinition.ErrorStatus = True
                            InsightViewModel.ProgressStage = ""
                        Else
                            ' For example, two reports returning 0 and 5 rows give a total of 5,
                            ' so ReportOK stays True even though the first report is flagged and
                            ' not displayed.
                            AllEmpty += CType(ReportDefinition.ReportDataSource, DataSet).Tables(0).Rows.Count
                            If ReportDefinition.ErrorStatus = False AndAlso
                                CType(ReportDefinition.ReportDataSource, DataSet).Tables(0).Rows.Count = 0 Then
                                ' A report that suppresses its own warning instead marks
                                ' AllNoData, which allows the combined message after the loop.
                                If ReportDefinition.SuppressNoDataWarning = False Then
                                    BaseViewModel.DisplayMessage("Reading Data", "The Data selection for the Report " & ReportDefinition.ReportDefinitionName & " did not return any records")
                                Else
                                    AllNoData = True
                                End If
                                ReportDefinition.ErrorStatus = True
                                InsightViewModel.ProgressStage = ""
                            End If
                        End If
                    End If
                    If ReportDefinition.ErrorStatus = False Then
                        ' transform rows
                    End If
                    If ReportDefinition.ErrorStatus = False Then
                        SetRelationships(ReportDefinition)
                        ' The first table is renamed to the definition name before display; only
                        ' table 0 is counted or renamed.
                        CType(ReportDefinition.ReportDataSource, DataSet).Tables(0).TableName = ReportDefinition.ReportDefinitionName
                        ' Create a Report View from the Report Definition and pass it the definition
                        If Await InsightViewModel.DisplayReport(ReportDefinition) Then
                            AfterReportProduced(ReportDefinition)
                        End If
                    End If
                Catch ex As Exception
                    ' The error is caught for each report, so one failing report is flagged and
                    ' the loop goes on to the next definition.
                    BaseViewModel.DisplayErrorMessage("Reading Data", "Report operation terminated with the following error: " & InsightFunctions.GetCompleteErrorText(ex))
                    ReportDefinition.ErrorStatus = True
                    InsightViewModel.ProgressStage = ""
                End Try
            Next
            ' do something with the report definitions
            If AllEmpty = 0 Then
                ' no data selected for any report

                If DefinedReports.Count > 1 And AllNoData Then
                    ' This shows only when more than one report was defined and at least one of
                    ' them suppressed its individual warning.
                    BaseViewModel.DisplayMessage("Reading Data", "The Data selection for the set of Reports did not return any records")
                End If

                InsightViewModel.ProgressStage = ""
                ' The total is also 0 when every read failed or every report was flagged before
                ' reading, so any run that produced no rows returns False.
                ReportOK = False
            End If
        Catch ex As Exception
            ' The rethrow keeps the original stack trace and passes failures outside the
            ' per-report handling, such as a throwing DefineReports, up to the caller.
            Throw
        Finally

        End Try


        ' True means at least one row was read across all reports, even if some reports failed or
        ' were empty.
        Return ReportOK

    End Function
End Class
