' Drives a report screen that can hold one or more reports. A subclass fills DefinedReports
' through DefineReports, and PreviewReportAsync reads each report's data and passes it to
' InsightViewModel for display, calling the overridable hooks around each step.
' DisplayReportCommand runs that preview and, on success, collapses the criteria dialog by setting
' DialogTitleAngle to 270, hiding the detail and setting the width to "Auto". ReportCommand with
' "DisplayDialog" toggles the dialog between that collapsed state and the open one. A five-second
' timer shows a one-time help popup after the first collapse and after the first reopening, with
' text chosen by the current title angle.
Imports System.ComponentModel
Imports System.Threading
Imports Tortenix.Xperios.Client
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.DataProxy
Imports Tortenix.Xperios.Models

Public Class ReportBaseViewModel
    Inherits BaseViewModel
    Implements IReportBaseViewModel

    Public Property InsightViewModel As New InsightViewModel
    ''' <summary>
    ''' Cleared and refilled through DefineReports at the start of every preview;
    ''' ReportCommandExecute ignores "DisplayDialog" while this list is empty.
    ''' </summary>
    Public Property DefinedReports As New List(Of TortenixReport)

    ''' <summary>
    ''' Fires after 5000 ms on a timer thread; DisplayTitleHelp stops it, so each Start yields at
    ''' most one popup.
    ''' </summary>
    Private HelpTimer As System.Timers.Timer
    ''' <summary>
    ''' Target handed to the help manager; it is assigned only from the command parameter in
    ''' DisplayReportCommandExecute.
    ''' </summary>
    Private ReportContainer As Object
    ''' <summary>
    ''' HorizMsgDisplayed limits the help popup to the first reopening of the dialog, and
    ''' VertMsgDisplayed limits it to the first collapse after a preview.
    ''' </summary>
    Private HorizMsgDisplayed As Boolean = False
    Private VertMsgDisplayed As Boolean = False

    Private m_View As Object
    Private m_Processing As Boolean
    Private m_DialogDetailVisible As Boolean = True
    Private m_DialogTitleAngle As Integer
    Private m_DialogWidth As String = "*"
    Private m_HelpPopupVisible As Boolean = True
    Private m_DisplayContainerViewModel As IContainerViewModel
    Private m_DisplayReportCommand As Object
    ''' <summary>
    ''' Guards DisplayReportCommandExecute against a second run while a preview is still awaiting.
    ''' </summary>
    Private m_PreviewRunning As Boolean
    Private m_ReportCommand As Object

    Public Sub New()
        HelpTimer = New System.Timers.Timer
        HelpTimer.Interval = 5000
        ' The handler takes no arguments; Visual Basic relaxed delegate conversion lets it handle
        ' Elapsed.
        AddHandler HelpTimer.Elapsed, AddressOf DisplayTitleHelp
    End Sub

    Public Property View As Object
        Get
            Return m_View
        End Get
        Set(value As Object)
            If Me.ChangePropertyValue(Of Object)(m_View, value) Then
                Me.RaisePropertyChanged("View")
            End If
        End Set
    End Property

    Protected Friend Property Processing As Boolean
        Get
            Return m_Processing
        End Get
        Set(value As Boolean)
            ' Sets the field and raises notifications even when the value is unchanged, including
            ' for the two properties derived from it so their bindings refresh.
            m_Processing = value
            Me.RaisePropertyChanged("Processing")
            Me.RaisePropertyChanged("ShowPrintPreview")
            Me.RaisePropertyChanged("ShowProgressAnimation")
        End Set
    End Property

    ''' <summary>
    ''' Always the negation of Processing; ShowProgressAnimation mirrors it.
    ''' </summary>
    Public ReadOnly Property ShowPrintPreview As Boolean
        Get
            If Processing Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Public ReadOnly Property ShowProgressAnimation As Boolean
        Get
            If Processing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public Property ItemTypeDsc As String Implements IReportBaseViewModel.ItemTypeDsc

    Public Property MenuItem As MenuItem Implements IReportBaseViewModel.MenuItem

    Public Property DialogDetailVisible() As Boolean
        Get
            Return m_DialogDetailVisible
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_DialogDetailVisible, value) Then
                Me.RaisePropertyChanged("DialogDetailVisible")
            End If
        End Set
    End Property

    Public Property DialogTitleAngle() As Integer
        Get
            Return m_DialogTitleAngle
        End Get
        Set(value As Integer)
            If Me.ChangePropertyValue(Of Integer)(m_DialogTitleAngle, value) Then
                Me.RaisePropertyChanged("DialogTitleAngle")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Holds "*" while the dialog is open and "Auto" while it is collapsed; every switch sets it
    ''' together with DialogTitleAngle and DialogDetailVisible.
    ''' </summary>
    Public Property DialogWidth() As String
        Get
            Return m_DialogWidth
        End Get
        Set(value As String)
            If Me.ChangePropertyValue(Of String)(m_DialogWidth, value) Then
                Me.RaisePropertyChanged("DialogWidth")
            End If
        End Set
    End Property

    Public Property HelpPopupVisible() As Boolean
        Get
            Return m_HelpPopupVisible
        End Get
        Set(value As Boolean)
            If Me.ChangePropertyValue(Of Boolean)(m_HelpPopupVisible, value) Then
                Me.RaisePropertyChanged("HelpPopupVisible")
            End If
        End Set
    End Property

    Public ReadOnly Property DisplayContainerViewModel As IContainerViewModel
        Get
            Return m_DisplayContainerViewModel
        End Get
    End Property

    Public ReadOnly Property DisplayReportCommand As Object
        Get
            If m_DisplayReportCommand Is Nothing Then
                ' Created lazily on first read and cached, so bindings get the same instance each
                ' time; the factory is resolved from the Bootstrapper container.
                Dim factory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_DisplayReportCommand = factory.CreateCommandInstance(
                    Sub(Param) DisplayReportCommandExecute(Param),
                    Function() DisplayReportCommandCanExecute())
            End If
            Return m_DisplayReportCommand
        End Get
    End Property

    Private Function DisplayReportCommandCanExecute() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Runs from the timer's Elapsed event. An angle of 270 means the dialog is collapsed, so the
    ''' popup invites opening it; any other angle invites closing it.
    ''' </summary>
    Private Sub DisplayTitleHelp()
        HelpTimer.Stop()
        If DialogTitleAngle = 270 Then
            CType(Bootstrapper.Resolve(GetType(IHelpManager)), IHelpManager).DisplayHelpPopup(ReportContainer, "Click on the report title to open the dialog area and select new criteria")
        Else
            CType(Bootstrapper.Resolve(GetType(IHelpManager)), IHelpManager).DisplayHelpPopup(ReportContainer, "Click on the report title to close the dialog area")
        End If
    End Sub

    Public ReadOnly Property ReportCommand As Object
        Get
            If m_ReportCommand Is Nothing Then
                Dim factory = CType(Bootstrapper.Resolve(GetType(ICommandFactory)), ICommandFactory)
                m_ReportCommand = factory.CreateCommandInstance(
                    Sub(Param) ReportCommandExecute(Param),
                    Function() ReportCommandCanExecute())
            End If
            Return m_ReportCommand
        End Get
    End Property

    Private Function ReportCommandCanExecute() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Param is converted implicitly to String; any value other than "DisplayDialog" does nothing.
    ''' </summary>
    Private Sub ReportCommandExecute(Param As Object)
        Dim p As String = Param
        Select Case p
            Case "DisplayDialog"
                HelpTimer.Stop()
                If DefinedReports.Count > 0 Then
                    ' Any popup still showing is hidden before the layout changes.
                    CType(Bootstrapper.Resolve(GetType(IHelpManager)), IHelpManager).HideHelpPopup(ReportContainer)
                    ' Toggle: angle 0 becomes 270 with the detail hidden and width "Auto"; any
                    ' other angle returns to 0 with width "*" and visible detail. Only the first
                    ' reopening starts the help timer.
                    If DialogTitleAngle = 0 Then
                        DialogTitleAngle = 270
                        DialogDetailVisible = False
                        DialogWidth = "Auto"
                    Else
                        DialogTitleAngle = 0
                        DialogDetailVisible = True
                        DialogWidth = "*"
                        If Not HorizMsgDisplayed Then
                            HelpTimer.Start()
                            HorizMsgDisplayed = True
                        End If
                    End If
                End If
        End Select

    End Sub

    ''' <summary>
    ''' Empty default hooks for subclasses. PreviewReportAsync calls BeforeReportProduced before
    ''' reading, SetRelationships before display, and AfterReportProduced only when display
    ''' succeeds.
    ''' </summary>
    Protected Overridable Sub PropertyModified(ByVal PropertyName As String, ByVal OldValue As Object) Implements IReportBaseViewModel.PropertyModified

    End Sub

    Protected Overridable Sub AfterReportProduced(ByVal Report As TortenixReport)

    End Sub

    Protected Overridable Sub BeforeReportProduced(ByVal Report As TortenixReport)

    End Sub

    Protected Overridable Sub SetRelationships(ByVal Report As TortenixReport)

    End Sub

    Public Overridable Sub LoadAutoLookups() Implements IReportBaseViewModel.LoadAutoLookups

    End Sub

    Public Overridable Sub LoadLookups() Implements IReportBaseViewModel.LoadLookups

    End Sub

    ''' <summary>
    ''' An override must fill DefinedReports and return True; the base returns False, which makes
    ''' PreviewReportAsync return False without reading anything.
    ''' </summary>
    Public Overridable Function DefineReports() As Boolean Implements IReportBaseViewModel.DefineReports
        Return False
    End Function

    Public Overridable Sub DefineInitialState() Implements IReportBaseViewModel.DefineInitialState

    End Sub

    Public Overridable ReadOnly Property ReportExplanation As String

    ''' <summary>
    ''' Async Sub bound to the command. m_PreviewRunning drops repeat invocations while a preview is
    ''' awaiting, and the Finally block resets it even if the preview throws.
    ''' </summary>
    Private Async Sub DisplayReportCommandExecute(Param As Object)
        If m_PreviewRunning Then Return
        m_PreviewRunning = True
        Try
            ' On success the dialog collapses. The first time, Param is kept as the popup
            ' container and the timer schedules the collapse hint.
            If Await PreviewReportAsync() Then
                HelpTimer.Stop()
                DialogTitleAngle = 270
                DialogDetailVisible = False
                DialogWidth = "Auto"
                If Not VertMsgDisplayed Then
                    ReportContainer = Param
                    HelpTimer.Start()
                    VertMsgDisplayed = True
                End If
            End If
        Finally
            m_PreviewRunning = False
        End Try

    End Sub

    ''' <summary>
    ''' Returns False when DefineReports returns False or when the reports read zero records in
    ''' total, including when every read failed. Otherwise it returns True, even if some reports
    ''' were skipped.
    ''' </summary>
    Public Async Function PreviewReportAsync() As Task(Of Boolean)
        Dim SomethingDidNotWork As Boolean = True
        Try
            DefinedReports.Clear()
            If DefineReports() = False Then
                Return False
            End If
            ' Set when a report with no rows had its own warning suppressed; it later decides
            ' whether a combined no-data message appears.
            Dim ReadNoDataWarningIssued As Boolean = False
            Dim TotalRecords As Integer
            For Each Report As TortenixReport In DefinedReports
                Try
                    ' ErrorStatus is rechecked before each stage, so a hook or a failed step stops
                    ' the remaining stages for this report only.
                    If Not Report.ErrorStatus Then
                        BeforeReportProduced(Report)
                    End If
                    If Not Report.ErrorStatus Then
                        InsightViewModel.ProgressStage = "Reading Data "
                        Dim ctx = Await Report.ReadDataAsync
                        If Not ctx.Success Then
                            DisplayErrorMessage("Report Exception", ctx.ErrorContext, True, Nothing)
                            Report.ErrorStatus = True
                            InsightViewModel.ProgressStage = ""
                        Else
                            ' Records are counted only after a successful read, so failed reads
                            ' add nothing to the total.
                            TotalRecords += Report.RecordCount
                            If Not Report.ErrorStatus Then
                                ' A report with no rows is flagged so it is not displayed. Its own
                                ' message is shown unless SuppressNoDataWarning is set, in which
                                ' case only the flag is recorded.
                                If Report.RecordCount = 0 Then
                                    If Not Report.SuppressNoDataWarning Then
                                        DisplayMessage("Reading Data", String.Concat("The Data selection for the Report ", Report.ReportDefinitionName, " did not return any records"))
                                    Else
                                        ReadNoDataWarningIssued = True
                                    End If
                                    Report.ErrorStatus = True
                                    InsightViewModel.ProgressStage = ""
                                End If
                            End If
                        End If
                    End If
                    If Not Report.ErrorStatus Then
                        SetRelationships(Report)
                        Dim Result = Await InsightViewModel.DisplayReportAsync(Report)
                        If Result Then
                            AfterReportProduced(Report)
                        End If
                    End If
                Catch ex As Exception
                    ' Exceptions are caught per report, so the loop continues with the next
                    ' report.
                    DisplayErrorMessage("Reading Data", "Report operation terminated with the following error: " & InsightFunctions.GetCompleteErrorText(ex), True)
                    Report.ErrorStatus = True
                    InsightViewModel.ProgressStage = ""
                End Try
            Next
            ' Example: two reports both return 0 rows, the first with SuppressNoDataWarning. The
            ' second shows its own message; then a count of 2 and the set flag add the combined
            ' message, and the function returns False. With 10 and 0 rows, the total is 10 and it
            ' returns True.
            If TotalRecords = 0 Then
                If DefinedReports.Count > 1 And ReadNoDataWarningIssued Then
                    DisplayMessage("Reading Data", "The Data selection for the set of Reports did not return any records")
                End If
                SomethingDidNotWork = False
            End If
            InsightViewModel.ProgressStage = ""
        Catch ex As Exception
            ' Rethrows unchanged, so exceptions from DefineReports or the list handling reach the
            ' caller.
            Throw
        End Try
        Return SomethingDidNotWork
    End Function

End Class
