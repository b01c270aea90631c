' Runs a database upgrade, install or configure pass on a BackgroundWorker while this dialog shows
' progress and writes a log file. Display stores the run option and calls BeginUpdate, which
' refuses two connection cases, opens the log, starts a looping progress timer and hands the
' option to DoWork. DoWork talks to the form only through ReportProgress with
' DatabaseUpdateMessage objects, which ProgressChanged routes to the status label, the details
' list or the log on the UI thread. RunWorkerCompleted judges the outcome from the shared
' CurrentDatabaseState, closes the log, and closes the form on success, while the Closing handler
' refuses to close until the worker ends.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.Connector
Imports System.ComponentModel

Public Class frmDatabaseUpdate
    Inherits frmBase

    ''' <summary>
    ''' Holds a reflected method together with an IDatabaseVersionControl instance.
    ''' </summary>
    Public Structure UserCode
        Public Method As System.Reflection.MethodInfo
        Public Instance As IDatabaseVersionControl
    End Structure

    ''' <summary>
    ''' Stores a type string and an owner name given at construction.
    ''' </summary>
    Protected Friend Class DatabaseObject
        Protected Friend xType As String
        Protected Friend Owner As String
        Protected Friend Sub New(ByVal xType As String, ByVal Owner As String)
            Me.xType = xType
            Me.Owner = Owner
        End Sub
    End Class

    ''' <summary>
    ''' Replaced with a new empty list at the start of each DoWork run.
    ''' </summary>
    Dim m_UserCode As List(Of UserCode)
    ''' <summary>
    ''' Opened in BeginUpdate and closed in RunWorkerCompleted; ProgressChanged writes to it in
    ''' between, and all three run on the UI thread.
    ''' </summary>
    Dim LogStreamWriter As IO.StreamWriter
    Dim LogFile As String

    Private m_RunOption As DatabaseUpdateOptions

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "DatabaseUpdate"
    End Sub

    ''' <summary>
    ''' The dialog is shown modally only if BeginUpdate actually started the worker; when
    ''' BeginUpdate refuses the connection, the caller gets the error message and no dialog.
    ''' </summary>
    Public Sub Display(RunOption As DatabaseUpdateOptions)
        m_RunOption = RunOption
        BeginUpdate()
        If BackgroundWorker.IsBusy Then Me.ShowDialog()
    End Sub

    Private Sub BeginUpdate()
        ' Both names are lowercased before comparing, so this one server and database pair is
        ' refused whatever its casing; And evaluates both sides.
        If Connector.ConnectorSharedData.curConnection.SQLDatabaseName.ToLower = "tortenixensemblev4" And Connector.ConnectorSharedData.curConnection.SQLServerName.ToLower = "tortenixdev" Then

            ' Do not proceed with the update - could this just be running in as development mode, running against the developers database?
            CoreV4.CoreFunctions.ShowErrorMessage("Running against development database so Update can not be run", "Database Update")
        ElseIf Connector.ConnectorSharedData.curConnection.SQLServerName = "" Then
            ' An empty SQL server name is treated as a cloud connection and the update is refused.
            CoreV4.CoreFunctions.ShowErrorMessage("Cloud database cannot be upgraded - please contact Tortenix support.", "Database Update")
        Else

            ' The timer only animates the status bar once a second; it does not reflect real
            ' progress, since DoWork always reports 0 percent.
            TimerProgress.Interval = 1000
            TimerProgress.Enabled = True
            TimerProgress.Start()


            Dim diLogFolder As New IO.DirectoryInfo(Application.StartupPath() & "\UpdateLogs")
            If diLogFolder.Exists = False Then
                diLogFolder.Create()
            End If

            ' The name carries the time to the minute, so two runs started in the same minute
            ' share one name, and this StreamWriter constructor overwrites an existing file.
            LogFile = diLogFolder.FullName & "\DatabaseUpdateLog-" & Format(Now, "yyMMddHHmm") & ".log"

            LogStreamWriter = New IO.StreamWriter(LogFile)
            LogStreamWriter.WriteLine(Date.Now & " - Database Update")

            ' Upgrade and Install keep the designer captions; only Configure changes the title and
            ' progress text.
            Select Case m_RunOption
                Case DatabaseUpdateOptions.Upgrade
                Case DatabaseUpdateOptions.Install
                Case DatabaseUpdateOptions.Configure
                    ' We are configuring an existing database
                    Me.Text = "Configure Database"
                    lblTitle.Text = "Configure Database"
                    lblProgress.Text = "Please wait while the database objects are defined"
            End Select

            ' The option goes through RunWorkerAsync, so DoWork reads it from e.Argument rather
            ' than from m_RunOption.
            BackgroundWorker.RunWorkerAsync(m_RunOption)
        End If
    End Sub

  
    ''' <summary>
    ''' Process significant interface event for form.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancelling here keeps the form and its log writer alive until RunWorkerCompleted; by then
    ''' IsBusy is already false, so the Close call made there succeeds.
    ''' </summary>
    Private Sub frmDatabaseUpdate_Closing(sender As Object, e As CancelEventArgs) Handles MyBase.Closing
        If BackgroundWorker.IsBusy Then
            ShowErrorMessage("The update is still in progress", "Database Update")
            e.Cancel = True
        End If
  
    End Sub

    Private Sub btnDetails_Click(sender As Object, e As EventArgs) Handles btnDetails.Click
        ' The button caption doubles as the toggle state: the expanded form shows the details list
        ' anchored on all sides, the collapsed form hides it.
        If btnDetails.Text = "Details >>" Then
            btnDetails.Text = "<< Details"
            Me.Height = 500
            Me.Width = 795
            lbUpdate.Visible = True
            lbUpdate.Left = 12
            lbUpdate.Top = 141
            lbUpdate.Height = 303
            lbUpdate.Width = 755
            lbUpdate.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Bottom Or AnchorStyles.Right
        Else
            btnDetails.Text = "Details >>"
            ' The anchor is cleared before the form shrinks so the hidden list keeps its 755 by
            ' 303 size for the next expand.
            lbUpdate.Anchor = AnchorStyles.None
            lbUpdate.Height = 303
            lbUpdate.Width = 755
            lbUpdate.Visible = False
            Me.Width = 795
            Me.Height = 180
        End If
    End Sub

    ''' <summary>
    ''' The bar counts up and wraps: with a maximum of 100, a value of 99 becomes 100 and the next
    ''' tick sets 1.
    ''' </summary>
    Private Sub TimerProgress_Tick(sender As Object, e As EventArgs) Handles TimerProgress.Tick
        If StatusBar.Panels.Item(1).ProgressBarInfo.Value = StatusBar.Panels.Item(1).ProgressBarInfo.Maximum Then
            StatusBar.Panels.Item(1).ProgressBarInfo.Value = 1
        Else
            StatusBar.Panels.Item(1).ProgressBarInfo.Value += 1
        End If
    End Sub

    Private Sub BackgroundWorker_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles BackgroundWorker.ProgressChanged
        ' DirectCast means every UserState passed to ReportProgress must be a
        ' DatabaseUpdateMessage. Stage messages only change the label, Detail messages go to the
        ' list and the log, ProcessMessage entries go to the log only.
        Select Case DirectCast(e.UserState, DatabaseUpdateMessage).MessageType
            Case DatabaseUpdateMessage.MessageTypeEnum.Stage
                lblStatus.Text = DirectCast(e.UserState, DatabaseUpdateMessage).Message
            Case DatabaseUpdateMessage.MessageTypeEnum.Detail
                Dim lstItem As Integer = lbUpdate.Items.Add(DirectCast(e.UserState, DatabaseUpdateMessage).ToString)
                lbUpdate.SelectedIndex = lstItem
                LogStreamWriter.WriteLine(DirectCast(e.UserState, DatabaseUpdateMessage).ToString)
            Case DatabaseUpdateMessage.MessageTypeEnum.ProcessMessage
                LogStreamWriter.WriteLine(DirectCast(e.UserState, DatabaseUpdateMessage).ToString)
        End Select

    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork returns or throws, so it re-enables the buttons and fills
    ''' the bar whatever the outcome.
    ''' </summary>
    Private Sub BackgroundWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles BackgroundWorker.RunWorkerCompleted
        btnClose.Enabled = True
        btnDetails.Enabled = True
        StatusBar.Panels.Item(1).ProgressBarInfo.Value = StatusBar.Panels.Item(1).ProgressBarInfo.Maximum
        ' Success is judged by the worker finishing without an error and by CurrentDatabaseState as left by DoWork.
        If e.Error Is Nothing AndAlso CurrentDatabaseState = Common.DatabaseStates.None Then

            lblStatus.Text = "Database Update Completed"
            btnClose.Text = "Continue"
            Me.Close()
        Else
            lblStatus.Text = "Database Update Failed"
        End If
        ' The log is closed here and nowhere else, after the success or failure text is set.
        LogStreamWriter.WriteLine(Date.Now & " - Database Update Complete")
        LogStreamWriter.Close()
        btnLogFile.Enabled = True
        lblStatus.Visible = True
        TimerProgress.Stop()

    End Sub

    Private Sub BackgroundWorker_ReportProgress(percentageProgress As Integer, userState As Object)
        BackgroundWorker.ReportProgress(percentageProgress, userState)
    End Sub

    Private Sub BackgroundWorker_DoWork(sender As Object, e As DoWorkEventArgs) Handles BackgroundWorker.DoWork

        ' The same text is sent twice: the Stage copy sets the label and the Detail copy is listed
        ' and logged.
        BackgroundWorker.ReportProgress(0, New DatabaseUpdateMessage(DatabaseUpdateMessage.MessageTypeEnum.Stage, "Start Database Update"))
        BackgroundWorker.ReportProgress(0, New DatabaseUpdateMessage(DatabaseUpdateMessage.MessageTypeEnum.Detail, "Start Database Update"))


        m_UserCode = New List(Of UserCode)
        Dim TrunkUpdateFlag As Boolean = False   ' with small customer updates do not want to update the trunk database - possibly design review and QA
        ' Only one release level value turns on the trunk flag, which is passed to every update
        ' call below.
        If ConnectorSharedData.ReleaseLevel = "T" Then
            TrunkUpdateFlag = True
        End If

        Dim strUpdatesPath As String = ""
        ' A local Updates folder is used only when running under the debugger against a named
        ' server; otherwise the path stays empty.
        If ConnectorSharedData.isRunningInVisualStudio AndAlso ConnectorSharedData.curConnection.SQLServerName <> "" Then
            strUpdatesPath = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Updates")
        End If


        Using objConfiguration As New ConfigurationManager(Common.ConnectionKey)
            ' Any other option value skips all work, leaving CurrentDatabaseState as it was when
            ' RunWorkerCompleted checks it.
            If CInt(e.Argument) = DatabaseUpdateOptions.Upgrade Or CInt(e.Argument) = DatabaseUpdateOptions.Install Or CInt(e.Argument) = DatabaseUpdateOptions.Configure Then

                'now get the datbase versions
                If (CInt(e.Argument) = DatabaseUpdateOptions.Upgrade) Then
                    Dim dbMinor As Integer = 0
                    Dim dbMajor As Integer = 0
                    Dim dbRevision As Integer = 0

                    dbMinor = objConfiguration.GetDatabaseMinor
                    dbMajor = objConfiguration.GetDatabaseMajor

                    dbRevision = objConfiguration.GetDatabaseRevision

                    'loop through each database version to the lastest, stopping at the first issue
                    Dim HaveNextVersion As Boolean = True
                    Using objDBUpdate As New DatabaseUpdate(Common.ConnectionKey)
                        ' The state is tested before each step, so the loop stops after the first
                        ' failed version, and runs no step if the state already shows a failure.
                        While (HaveNextVersion = True) AndAlso CurrentDatabaseState <> DatabaseStates.DatabaseUpdateFailed
                            ' The current version numbers are passed in, and a True result means a
                            ' further version is available.
                            HaveNextVersion = objDBUpdate.GetNextDatabaseVersion(strUpdatesPath, TrunkUpdateFlag, CoreV4.Common.CurrentCustomer.CustomerNo, dbMajor, dbMinor, dbRevision)
                            If HaveNextVersion Then
                                dbMinor = dbMinor + 1
                                BackgroundWorker.ReportProgress(0, New DatabaseUpdateMessage(DatabaseUpdateMessage.MessageTypeEnum.Detail, $"Database Updating to Version: 4.{dbMajor}.{dbMinor}.{dbRevision}"))
                                ' Messages gathered by the update are relayed in order before
                                ' success is judged, so the log holds them even for a failed
                                ' version.
                                Dim objResult As DatabaseUpdateResult = objDBUpdate.ProcessMajorUpdate(strUpdatesPath, TrunkUpdateFlag, dbMajor, dbMinor, dbRevision)
                                'report all the messages
                                For Each DatabaseUpdateMessageEntry As DatabaseUpdateMessage In objResult.DatabaseUpdateMessageList
                                    BackgroundWorker.ReportProgress(0, DatabaseUpdateMessageEntry)
                                Next

                                If objResult.Successful Then
                                    BackgroundWorker.ReportProgress(0, New DatabaseUpdateMessage(DatabaseUpdateMessage.MessageTypeEnum.Detail, $"Database Configured Version: 4.{dbMajor}.{dbMinor}.{dbRevision}"))
                                    CurrentDatabaseState = DatabaseStates.None
                                Else
                                    BackgroundWorker.ReportProgress(0, New DatabaseUpdateMessage(DatabaseUpdateMessage.MessageTypeEnum.Detail, $"Database Configure Failed"))
                                    CurrentDatabaseState = DatabaseStates.DatabaseUpdateFailed
                                End If

                            End If

                        End While
                    End Using

                Else
                    ' Configure passes True and Install passes False as the install flag of
                    ' ProcessMinorUpdate.
                    Dim blnInstall As Boolean = (CInt(e.Argument) = DatabaseUpdateOptions.Configure)
                    Using objDBUpdate As New DatabaseUpdate(Common.ConnectionKey)
                        Dim objResult As DatabaseUpdateResult = objDBUpdate.ProcessMinorUpdate(strUpdatesPath, TrunkUpdateFlag, blnInstall)
                        For Each DatabaseUpdateMessageEntry As DatabaseUpdateMessage In objResult.DatabaseUpdateMessageList
                            BackgroundWorker.ReportProgress(0, DatabaseUpdateMessageEntry)
                        Next

                        If objResult.Successful Then
                            BackgroundWorker.ReportProgress(0, New DatabaseUpdateMessage(DatabaseUpdateMessage.MessageTypeEnum.Detail, $"Database Configure Complete"))
                            CurrentDatabaseState = DatabaseStates.None
                        Else
                            BackgroundWorker.ReportProgress(0, New DatabaseUpdateMessage(DatabaseUpdateMessage.MessageTypeEnum.Detail, $"Database Configure Failed"))
                            CurrentDatabaseState = DatabaseStates.DatabaseUpdateFailed
                        End If
                    End Using
                End If
            End If
        End Using

    End Sub

    ''' <summary>
    ''' Stage messages update only the status label and are not written to the log.
    ''' </summary>
    Private Sub ShowStage(Stage As String)
        BackgroundWorker.ReportProgress(0, New DatabaseUpdateMessage(DatabaseUpdateMessage.MessageTypeEnum.Stage, Stage))
    End Sub

    ''' <summary>
    ''' ProcessMessage entries are written to the log without appearing in the details list.
    ''' </summary>
    Private Sub ShowProgress(Progress As String)
        BackgroundWorker.ReportProgress(0, New DatabaseUpdateMessage(DatabaseUpdateMessage.MessageTypeEnum.ProcessMessage, Progress))
    End Sub

    Private Sub btnLogFile_Click(sender As Object, e As EventArgs) Handles btnLogFile.Click
        ' The path is wrapped in quotes so a startup folder containing spaces still reaches the
        ' editor as one argument.
        Shell("notepad """ & LogFile & """", AppWinStyle.NormalFocus)
    End Sub
End Class
