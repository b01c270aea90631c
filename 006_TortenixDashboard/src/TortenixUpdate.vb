' Runs a system-tray agent that checks for and downloads new application files, polls
' support-ticket status and SMS replies, reports the connection state and shows desktop alerts.
' Each public starter builds a bwInfo job object, starts a tray-icon animation timer and hands the
' job to one shared BackgroundWorker. DoWork dispatches on the job type to a worker method that
' fills in the result fields, and RunWorkerCompleted passes the same object to a matching
' completion method on the starter's context. Results reach the user as NotifyBalloon alerts or,
' for background jobs, through the NotifyRequest event for the host to display. Because one worker
' serves every job, each starter checks IsBusy and does nothing while another job runs, and menu
' entries are addressed by the position fixed in CreateTrayIcon.
Imports System.Runtime.InteropServices
Imports Tortenix.DataObject.Models
Imports Tortenix.Manager.DataProxy
Imports Tortenix.Manager.DataObject
Imports Tortenix.Connector
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.CoreFunctions

Public Class TortenixUpdate
    ''' <summary>
    ''' Bit flags returned by InternetGetConnectedStateEx; GetConnectionState tests the modem, LAN,
    ''' proxy and offline bits.
    ''' </summary>
    Private Const INTERNET_CONNECTION_MODEM As Long = &H1
    Private Const INTERNET_CONNECTION_LAN As Long = &H2
    Private Const INTERNET_CONNECTION_PROXY As Long = &H4
    Private Const INTERNET_RAS_INSTALLED As Long = &H10
    Private Const INTERNET_CONNECTION_OFFLINE As Long = &H20
    Private Const INTERNET_CONNECTION_CONFIGURED As Long = &H40
    ''' <summary>
    ''' Format with {0} as the text and {1} as the font weight word; FormatLink(text, bold) fills it
    ''' for the alert's formatted text.
    ''' </summary>
    Private Const linkFormatString = "<span style=""font-weight:{1}_x003B_"">{0}</span><br/>"
    ''' <summary>
    ''' Two-line format with {0} and {1} as the line texts and {2} and {3} as six-digit hex colours,
    ''' filled by the four-argument FormatLink.
    ''' </summary>
    Private Const linkFormatStringMultiLine = "<span style=""color:_x0023_{2}_x003B__x0020_font-weight:normal_x003B_"">{0}</span><br/><span style=""color:_x0023_{3}_x003B_"">{1}</span><br/>"

    ''' <summary>
    ''' Message kinds. NotifyBalloon picks the text, buttons and close behaviour from this value,
    ''' and stores it in the alert window's Data so the link-click handler can tell what was
    ''' clicked.
    ''' </summary>
    Public Enum BalloonMessageType As Integer
        None = 0
        Info = 1
        [Error] = 3
        SupportTicketStatusChanged = 10
        ConnectionFailureNag = 11
        BackupWarning = 12
        DotNet35Required = 13
        IPPhoneError = 14
        IPPhoneReceiving = 15
        SMSRepliesAvailable = 16
        UpdateInstalled = 17
    End Enum

    'BMP PROPERTIES
    Private WithEvents NotifyIcon As System.Windows.Forms.NotifyIcon

    ' Our chunk size, save traffic jams and processing bursts.
    ' And chunk the file load up in 512K bites
    Private CHUNK_SIZE As Long = 524288
    ''' <summary>
    ''' Still tray image, restored whenever an animation stops.
    ''' </summary>
    Private bmTray As Bitmap
    ''' <summary>
    ''' Four animation frames at indices 0 to 3, each a copy of the logo rotated a further 90
    ''' degrees.
    ''' </summary>
    Private bmTrayAnimate(3) As Bitmap
    ''' <summary>
    ''' Current frame index, shared by every animation timer; each starter resets it to 0.
    ''' </summary>
    Private bmAnimateNo As Integer
    ''' <summary>
    ''' Timer for plugin background processes, kept in a field so the completion callback can stop
    ''' the one the start callback created.
    ''' </summary>
    Private PluginProcessTimer As Timers.Timer

    ''' <summary>
    ''' Details of the most recent incoming call. They are written when the incoming-call alert is
    ''' built and read when its button or link is clicked, so a newer call overwrites them.
    ''' </summary>
    Private CurrentIPPhoneCallerInfo As IPPhoneCallerInfo
    Private Structure IPPhoneCallerInfo
        Public ContactID As Guid
        Public IPCallID As String
        Public IPContactName As String
        Public IPPhoneNo As String
    End Structure

    ''' <summary>
    ''' Recreated on every NotifyBalloon call, so per-message settings and buttons always start from
    ''' the defaults in CreateAlert.
    ''' </summary>
    Private WithEvents NotifyAlert As Infragistics.Win.Misc.UltraDesktopAlert
    ''' <summary>
    ''' Progress window whose Display, updateProgress and updateStatus methods are wired into the
    ''' update job's delegates.
    ''' </summary>
    Private WithEvents frmUpdateStatus As New frmUpdateStatus

    ''' <summary>
    ''' Single worker shared by all job types; starters check IsBusy because RunWorkerAsync throws
    ''' while a job is still running.
    ''' </summary>
    Private WithEvents bwTortenixManagerServices As New System.ComponentModel.BackgroundWorker
    ''' <summary>
    ''' Job selector carried in bwInfo; DoWork acts only on UpdateSoftware, CheckSupportTickets and
    ''' CheckForSMSReplyNotification.
    ''' </summary>
    Protected Friend Enum bwProcessTypeEnum As Integer
        UpdateSoftware = 0
        GetConnectionState = 1
        CheckSupportTickets = 2
        SyncSMSReplies = 3
        CheckForSMSReplyNotification = 4
    End Enum

    ''' <summary>
    ''' Callbacks the update job uses to drive the progress window: the list of files to fetch, the
    ''' bytes received so far for a file, and a per-file status text.
    ''' </summary>
    Public Delegate Sub dFilesRequired(reqUpdateList As List(Of dtoTortenixUpdateItem))
    Public Delegate Sub dUpdateProgress(AssemblyName As String, BytesRead As Long, ChuckSize As Long)
    Public Delegate Sub dUpdateStatus(AssemblyName As String, Status As String)

    ''' <summary>
    ''' Job object passed to the worker as its argument and returned as its result. The worker
    ''' method writes Success, Message and the type-specific fields, and the completion method reads
    ''' them.
    ''' </summary>
    Protected Friend Class bwInfo
        Protected Friend bwProcessType As bwProcessTypeEnum
        Protected Friend Success As Boolean
        Protected Friend Message As String
        Protected Friend NewUpdatesAvailable As Boolean
        Protected Friend SupportTicketsChanged As Boolean
        Protected Friend InBackground As Boolean = False
        Protected Friend Timer As System.Timers.Timer
        Protected Friend ConnectionException As Exception
        Protected Friend UpdateProgress As dUpdateProgress
        Protected Friend UpdateStatus As dUpdateStatus
        Protected Friend FilesRequired As dFilesRequired
        Protected Friend NewSMSReplies As List(Of tblSMSReply)

        ''' <summary>
        ''' The 500 ms timer starts enabled but has no handler yet. Callers attach Timer_Tick to
        ''' Elapsed so the tray icon spins until RunWorkerCompleted stops this timer.
        ''' </summary>
        Protected Friend Sub New(bwProcessType As bwProcessTypeEnum, InBackground As Boolean)
            Me.bwProcessType = bwProcessType
            Me.InBackground = InBackground
            Me.Timer = New System.Timers.Timer(500)
            Me.Timer.Enabled = True
            Me.ConnectionException = Nothing
        End Sub
    End Class

    ''' <summary>
    ''' Raised by CheckForUpdatesCompleted with the job's success flag, whether any files were moved
    ''' into Updates, and a status text.
    ''' </summary>
    Public Delegate Sub UpdateCompleteEventHandler(errorEncountered As Boolean, newUpdates As Boolean, Status As String)
    Public Event UpdateComplete As UpdateCompleteEventHandler
    ''' <summary>
    ''' Forwarded from worker progress reports; Message is the job's current bwInfo.Message.
    ''' </summary>
    Public Delegate Sub UpdateStatusEventHandler(Percentage As Integer, Message As String)
    Public Event UpdateStatus As UpdateStatusEventHandler
    ''' <summary>
    ''' Raised instead of showing an alert when work runs in background mode, which leaves the
    ''' display to the subscriber.
    ''' </summary>
    Public Delegate Sub NotifyRequestEventHandler(Title As String, Info As String, Type As BalloonMessageType)
    Public Event NotifyRequest As NotifyRequestEventHandler

    Protected hashThread As System.Threading.Thread
    Private NewReleaseUpdateMessageShown As Boolean = False

    ''' <summary>
    ''' Binds to the ANSI export. VBByRefStr passes the VB string as a writable buffer, so the
    ''' connection name the API writes is copied back into it.
    ''' </summary>
    <DllImport("wininet.dll", EntryPoint:="InternetGetConnectedStateExA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> Private Shared Function InternetGetConnectedStateEx(ByRef lpdwFlags As Integer,
       <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszConnectionName As String, ByVal dwNameLen As Integer,
       ByVal dwReserved As Integer) As Integer
    End Function

    ''' <summary>
    ''' Frees the native icon handle that Bitmap.GetHicon creates, since Icon.FromHandle does not
    ''' take ownership of that handle.
    ''' </summary>
    <DllImport("user32.dll", SetLastError:=True)> Private Shared Function DestroyIcon(ByVal hIcon As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' Checks for already staged newer files before the tray icon exists, then enables progress
    ''' reporting, without which ReportProgress throws.
    ''' </summary>
    Public Sub New()

        IsNewSoftwareAvailable = AreUpdatesAvailable()
        CreateTrayIcon()
        bwTortenixManagerServices.WorkerReportsProgress = True

    End Sub
    ''' <summary>
    ''' Starts a foreground update, so results are shown as alerts, and brings the progress window
    ''' up in its normal state.
    ''' </summary>
    Public Sub UpdateVersion()
        StartUpdate(False)
        If Not frmUpdateStatus Is Nothing Then
            CType(frmUpdateStatus, Control).Show()
            CType(frmUpdateStatus, Form).WindowState = FormWindowState.Normal
        End If


    End Sub
    ''' <summary>
    ''' Decides whether an update may run and then starts the UpdateSoftware job, in this order:
    ''' .NET warning, pending-restart check, machine allow list and customer setting, then the job
    ''' itself.
    ''' </summary>
    Public Sub StartUpdate(RunningInBackground As Boolean)
        ' While the flag is False, the installed .NET version is checked on every call; any
        ' failure of the check is swallowed so it cannot block the update.
        If Not NewReleaseUpdateMessageShown Then
            Try
                Dim versionChecker As New DotNetVersion
                versionChecker.GetVersion()
                If Not (versionChecker.isCompatable) Then
                    Dim msg As String = "From January 1st 2017 Ensemble requires Microsoft DotNet 4.5.2 or newer to be installed on your machine.  You currently have " + versionChecker.CurrentVersion + " installed. Please upgrade your DotNet installation"
                    DisplayNotifyBalloon(True, "Dot Net Version", msg, BalloonMessageType.None)
                End If
            Catch ex As Exception

            End Try

        End If

        ' Once newer files are already staged, nothing more is downloaded; the user is only told
        ' to restart.
        If IsNewSoftwareAvailable Then
            DisplayNotifyBalloon(True, "System Configuration", "System Configuration Complete - Please exit And restart the software", BalloonMessageType.UpdateInstalled)
            Exit Sub
        End If

        ' Lets pending UI messages run before the slower configuration checks start.
        Application.DoEvents()
        Try


            If Not bwTortenixManagerServices.IsBusy Then
                Dim AllowAutoUpdateToOccur As Boolean = False
                'Check if this computer is in the allow list
                Try
                    ' Optional allow list in the startup folder, holding comma-separated machine
                    ' names compared trimmed and case-insensitively. For example, "pc1, PC2"
                    ' enables the machine named pc2; with no file, every machine is allowed.
                    Dim curFile As New System.IO.FileInfo(System.IO.Path.Combine(Application.StartupPath, "tortenixupdate.config"))
                    If curFile.Exists Then
                        Using sr As System.IO.StreamReader = curFile.OpenText
                            Dim s As String = sr.ReadToEnd()
                            Dim sSplit() As String = s.Split(",")

                            For Each configName As String In sSplit
                                If configName.Trim.ToLower = Environment.MachineName.ToLower Then
                                    AllowAutoUpdateToOccur = True
                                End If
                            Next
                        End Using
                    Else
                        AllowAutoUpdateToOccur = True
                    End If
                Catch ex As Exception
                    ' Any failure while reading the list enables updates rather than blocking
                    ' them.
                    DisplayNotifyBalloon(RunningInBackground, "Tortenix Configuration Manager", $"An error occurred while determining whether to allow automatic updates, Auto Update has been enabled - {ex.Message}", BalloonMessageType.Info)
                    AllowAutoUpdateToOccur = True
                End Try

                ' Either the allow list or the customer's DisableAutoUpdate setting stops the job;
                ' the notice is shown only when the user started the run.
                If Not AllowAutoUpdateToOccur OrElse Common.CurrentCustomer.DisableAutoUpdate Then
                    If Not RunningInBackground Then DisplayNotifyBalloon(RunningInBackground, "Tortenix Configuration Manager", "Automatic Updates are Disabled", BalloonMessageType.Info)
                    Exit Sub
                End If

                'Turn state to Auto update
                Me.NotifyIcon.ContextMenu.MenuItems(0).Enabled = False


                ' The background flag decides later whether results are shown directly or raised
                ' through NotifyRequest.
                Dim curbwInfo As New bwInfo(bwProcessTypeEnum.UpdateSoftware, RunningInBackground)

                ' The progress window's methods become the job's callbacks, which CheckForUpdates
                ' invokes from the worker thread.
                curbwInfo.FilesRequired = AddressOf Me.frmUpdateStatus.Display
                curbwInfo.UpdateProgress = AddressOf Me.frmUpdateStatus.updateProgress
                curbwInfo.UpdateStatus = AddressOf Me.frmUpdateStatus.updateStatus
                ' The animation restarts at frame 0 and advances every 500 ms until
                ' RunWorkerCompleted stops this job's timer.
                bmAnimateNo = 0
                AddHandler curbwInfo.Timer.Elapsed, AddressOf Timer_Tick
                curbwInfo.Timer.Start()
                NotifyIcon.Text = "Tortenix Configuration Manager - Checking Configuration"
                bwTortenixManagerServices.RunWorkerAsync(curbwInfo)
                ' Item 0 is relabelled while the job runs, so menuItem1_Click shows the progress
                ' window instead of starting another job; CheckForUpdatesCompleted restores the
                ' label.
                Me.NotifyIcon.ContextMenu.MenuItems(0).Text = "Download Status"
                Me.NotifyIcon.ContextMenu.MenuItems(0).Enabled = True
            End If

        Catch ex As Exception
            ' Start errors are always logged to the debug output, and are also shown as an error
            ' alert when the user started the run.
            Debug.Print(String.Format("Start Update failed with error : {0} ", ex.Message))
            If Not RunningInBackground Then DisplayNotifyBalloon(False, "Tortenix Configuration Manager", "Start Update failed with error : " & ex.Message, BalloonMessageType.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Disposing removes the icon from the tray. Any later member that touches NotifyIcon would
    ''' then find Nothing, so this must be the last call.
    ''' </summary>
    Public Sub Close()
        NotifyIcon.Dispose()
        NotifyIcon = Nothing
    End Sub
    ''' <summary>
    ''' Starts the support-ticket job unless the worker is busy. The Check Support Tickets entry
    ''' (index 7, or index 1 on a menu with fewer than three items) stays disabled until
    ''' CheckSupportTicketsCompleted re-enables it.
    ''' </summary>
    Public Sub CheckSupportTickets(InBackground As Boolean)
        Try

            If Not bwTortenixManagerServices.IsBusy Then
                'Diable Menu Option
                If Me.NotifyIcon.ContextMenu.MenuItems.Count < 3 Then
                    Me.NotifyIcon.ContextMenu.MenuItems(1).Enabled = False
                Else
                    Me.NotifyIcon.ContextMenu.MenuItems(7).Enabled = False
                End If
                Dim curbwInfo As New bwInfo(bwProcessTypeEnum.CheckSupportTickets, InBackground)
                bmAnimateNo = 0
                AddHandler curbwInfo.Timer.Elapsed, AddressOf Timer_Tick
                curbwInfo.Timer.Start()
                NotifyIcon.Text = "Tortenix Configuration Manager - Checking Support Tickets"
                bwTortenixManagerServices.RunWorkerAsync(curbwInfo)
            End If
        Catch ex As Exception
            Debug.Print(String.Format("Check support tickets failed with error : {0} ", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Always runs in background mode, so new replies are raised through NotifyRequest rather than
    ''' shown here; the tooltip text is left unchanged.
    ''' </summary>
    Public Sub CheckForSMSReplyNotification()
        Try

            If Not bwTortenixManagerServices.IsBusy Then
                Dim curbwInfo As New bwInfo(bwProcessTypeEnum.CheckForSMSReplyNotification, True)
                bmAnimateNo = 0
                AddHandler curbwInfo.Timer.Elapsed, AddressOf Timer_Tick
                curbwInfo.Timer.Start()
                bwTortenixManagerServices.RunWorkerAsync(curbwInfo)
            End If
        Catch ex As Exception
            Debug.Print(String.Format("Check for SMS Reply notifications failed with error : {0} ", ex.Message))
        End Try
    End Sub
    ''' <summary>
    ''' Hands three callbacks to the plugin runner: start begins the icon animation, progress does
    ''' nothing, and complete restores the icon and reports a failure.
    ''' </summary>
    Public Sub PluginProcesStart(ElapseMinutes As Integer)
        CoreV4.Common.PluginDefinition.RunBackgroundProcesses(ElapseMinutes, New dPluginProcessStartCallBack(AddressOf PluginProcessStartCallBack), New dPluginProgressCallBack(AddressOf PluginProgressCallBack), New dPluginProcessCompleteCallBack(AddressOf PluginProcessCompleteCallBack))
    End Sub

    Public Delegate Sub dPluginProgressCallBack()
    Public Sub PluginProgressCallBack()

    End Sub
    Public Delegate Sub dPluginProcessStartCallBack(MsgText As String)
    ''' <summary>
    ''' Creates a new 500 ms timer for each run; the complete callback stops whichever timer is
    ''' stored in PluginProcessTimer at that moment.
    ''' </summary>
    Public Sub PluginProcessStartCallBack(MsgText As String)
        PluginProcessTimer = New Timers.Timer(500)
        bmAnimateNo = 0
        AddHandler PluginProcessTimer.Elapsed, AddressOf Timer_Tick
        PluginProcessTimer.Start()
        NotifyIcon.Text = MsgText
    End Sub
    Public Delegate Sub dPluginProcessCompleteCallBack(ProcessDsc As String, Success As Boolean, EX As Exception)
    ''' <summary>
    ''' Stops the animation and restores the still icon and tooltip, ignoring errors there, then
    ''' shows an error message naming the process when it failed.
    ''' </summary>
    Public Sub PluginProcessCompleteCallBack(ProcessDsc As String, Success As Boolean, ErrorEX As Exception)
        PluginProcessTimer.Stop()
        Try
            NotifyIcon.Icon = Icon.FromHandle(bmTray.GetHicon)
            NotifyIcon.Text = "Tortenix Configuration Manager"
        Catch ex As Exception
        End Try
        If Not Success Then
            ShowErrorMessage("Background Process " & ProcessDsc & " failed with error - " & ErrorEX.Message, "Tortenix Configuration")
        End If
    End Sub
    ''' <summary>
    ''' Customer number 0 marks an unregistered installation, which has no support tickets.
    ''' Otherwise only one ticket window is kept: it is created and shown when absent, and activated
    ''' when already open.
    ''' </summary>
    Public Sub DisplaySupportTickets()
        If ConnectorSharedData.curConnection.TortenixCustomerNo = 0 Then
            ShowMessage("Support Tickets are only available to registered users", "Open Support Tickets")
            Exit Sub
        End If

        If frmSupportTicketMgr Is Nothing Then
            frmSupportTicketMgr = New Tortenix.Dashboard.frmSupportTicketMgr()
            ' The FormClosed handler resets the field to Nothing, so the next request builds a new
            ' window.
            AddHandler frmSupportTicketMgr.FormClosed, AddressOf Me.frmSupportTicketMgr_FormClosed
            CType(frmSupportTicketMgr, Control).Show()
        Else
            CType(frmSupportTicketMgr, Form).Activate()
        End If

    End Sub
    ''' <summary>
    ''' Makes sure the ticket window exists without showing it, then lets that window create the
    ''' ticket from the message, the close flag and the optional screenshot.
    ''' </summary>
    Public Sub DisplayAndCreateTicket(msg As String, ApplicationWillClose As Boolean, Optional bmp As Bitmap = Nothing)
        If frmSupportTicketMgr Is Nothing Then
            frmSupportTicketMgr = New Tortenix.Dashboard.frmSupportTicketMgr()
            AddHandler frmSupportTicketMgr.FormClosed, AddressOf Me.frmSupportTicketMgr_FormClosed
        End If

        frmSupportTicketMgr.DisplayAndCreateTicket(msg, ApplicationWillClose, bmp)
    End Sub
    ''' <summary>
    ''' Reminds the user to restart only when staged files were found; otherwise it does nothing.
    ''' </summary>
    Public Sub CheckForNewSoftware()
        If IsNewSoftwareAvailable Then
            DisplayNotifyBalloon(True, "Software Update", "New versions of the software have been installed - Please exit and restart the software", BalloonMessageType.UpdateInstalled)
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Builds a new alert and one window whose text, buttons and close behaviour depend on the
    ''' message type, then shows it. The window's Key and Data let
    ''' NotifyAlert_DesktopAlertLinkClicked find it again and learn its type.
    ''' </summary>
    Public Sub NotifyBalloon(NotifyData As NotifyData)
        CreateAlert()
        Dim windowInfo As New Infragistics.Win.Misc.UltraDesktopAlertShowWindowInfo
        windowInfo.Caption = FormatLink(NotifyData.Title, True)
        windowInfo.FooterText = "Tortenix (c) " & Now.Year
        windowInfo.Data = NotifyData.Type
        ' Fixed key that the link-click handler passes to GetWindowInfo.
        windowInfo.Key = "TortenixUpdate"
        windowInfo.Sound = Infragistics.Win.SoundEvents.Warning

        ' Connection failure shows a fixed explanation plus a proxy hint when the error text names
        ' a 407 response; its buttons either snooze nags for a day or open the proxy dialog.
        If NotifyData.Type = BalloonMessageType.ConnectionFailureNag Then
            Dim l1msg As String = "A connection to the Tortenix Web Service can not be made. This is required to configure the system, access Online Help and enable Text Messages and Support Tickets. <br/>To make a connection the software needs a valid internet connection, check that you can access the web site www.vendor-support.example and if not please ask you system administrator to allow this."
            Dim l2msg As String = ""

            If NotifyData.Info.IndexOf("(407) Proxy Authentication Required") >= 0 Then
                l2msg = l2msg & "When an attempt to make a connection is made it is being blocked by your proxy server which is requesting Proxy Authentication details.  To resolve this problem right click on the icon below and select the option to set your Proxy details."
            End If


            windowinfo.Text = formatlink(l1msg, l2msg, Color.DarkBlue, Color.DarkBlue)

            Dim odaButtonSnooze As Infragistics.Win.Misc.UltraDesktopAlertButton = NotifyAlert.AlertButtons.Add("snooze")
            odaButtonSnooze.ToolTipText = "Snooze Connection warnings for 1 Day"
            odaButtonSnooze.Appearance.Image = My.Resources.Alert16

            Dim odaButtonProxy As Infragistics.Win.Misc.UltraDesktopAlertButton = NotifyAlert.AlertButtons.Add("proxy")
            odaButtonProxy.ToolTipText = "Set proxy settings"
            odaButtonProxy.Appearance.Image = My.Resources.Area16
        ElseIf NotifyData.Type = BalloonMessageType.DotNet35Required Then
            ' The framework notice stays open until closed (AutoClose False) and offers a snooze
            ' button.
            Dim l1msg As String = "New functions have been added to this release of the software that required on update to the version of the Microsoft DotNet Framework you currently have installed." + _
                                  "<br/>" + _
                                  "The software will continue to work normally but the new options will be disabled and appear greyed out. " + _
                                  "<br/>"

            Dim l2msg As String = "To enable these functions simply install Microsoft DotNet Version 3.5 SP1 or above <br/><br/> Click on the Icon below to snooze this message for seven days."


            windowinfo.Text = formatlink(l1msg, l2msg, Color.DarkBlue, Color.DarkBlue)
            Dim odaButtonSnooze As Infragistics.Win.Misc.UltraDesktopAlertButton = NotifyAlert.AlertButtons.Add("snoozedotnet")
            odaButtonSnooze.ToolTipText = "Snooze Connection warnings for 7 Days"
            odaButtonSnooze.Appearance.Image = My.Resources.Alert16
            NotifyAlert.AutoClose = Infragistics.Win.DefaultableBoolean.False


        ElseIf NotifyData.Type = BalloonMessageType.SupportTicketStatusChanged Then
            ' The text is made clickable so the link handler can open the ticket window.
            NotifyAlert.TreatTextAsLink = Infragistics.Win.DefaultableBoolean.True
            windowinfo.Text = FormatLink(NotifyData.Info, True)
        ElseIf NotifyData.Type = BalloonMessageType.IPPhoneError Then
            ' Phone errors stay open and offer the proxy dialog button.
            NotifyAlert.TreatTextAsLink = Infragistics.Win.DefaultableBoolean.True
            windowinfo.Text = FormatLink(NotifyData.Info, True)

            Dim odaButtonProxy As Infragistics.Win.Misc.UltraDesktopAlertButton = NotifyAlert.AlertButtons.Add("proxy")
            odaButtonProxy.ToolTipText = "Set proxy settings"
            odaButtonProxy.Appearance.Image = My.Resources.Area16
            NotifyAlert.AutoClose = Infragistics.Win.DefaultableBoolean.False

        ElseIf NotifyData.Type = BalloonMessageType.IPPhoneReceiving Then

            ' A leading plus and the next two characters are replaced by 0 before the caller
            ' lookup, so "+12345678" becomes "0345678".
            Dim PhoneNo As String = NotifyData.CallerName
            If Mid(PhoneNo, 1, 1) = "+" Then
                PhoneNo = "0" & Mid(PhoneNo, 4)
            End If
            Dim curContact As tblContact = CoreV4.Common.PluginDefinition.GetIPPhoneCaller(PhoneNo)
            Dim caller As String


            ' The structure is reset first so no field from an earlier call survives; an unknown
            ' caller gets an empty Guid and the name Unknown.
            CurrentIPPhoneCallerInfo = Nothing
            CurrentIPPhoneCallerInfo.IPCallID = NotifyData.CallID

            If Not curContact Is Nothing Then
                CurrentIPPhoneCallerInfo.ContactID = curContact.ContactID
                CurrentIPPhoneCallerInfo.IPContactName = curContact.ContactName
                caller = curContact.ContactName
            Else
                CurrentIPPhoneCallerInfo.ContactID = System.Guid.Empty
                CurrentIPPhoneCallerInfo.IPContactName = "Unknown"
                caller = "Unknown"
            End If
            CurrentIPPhoneCallerInfo.IPPhoneNo = PhoneNo


            ' The clickable text and the answer button both open the call form using
            ' CurrentIPPhoneCallerInfo.
            NotifyAlert.TreatTextAsLink = Infragistics.Win.DefaultableBoolean.True
            windowinfo.Text = FormatLink("Incoming Call from " & caller, "Click here to answer the call", Color.DarkBlue, Color.Blue)



            Dim odaButtonProxy As Infragistics.Win.Misc.UltraDesktopAlertButton = NotifyAlert.AlertButtons.Add("answercall")
            odaButtonProxy.ToolTipText = "Answer Call"
            odaButtonProxy.Appearance.Image = My.Resources.Call32


        ElseIf NotifyData.Type = BalloonMessageType.SMSRepliesAvailable Then
            windowinfo.Caption = FormatLink(NotifyData.Title, True)
            windowinfo.Text = FormatLink(NotifyData.Info, True)
        ElseIf NotifyData.Type = BalloonMessageType.UpdateInstalled Then
            ' Restart notices stay on screen until the user closes them.
            NotifyAlert.AutoClose = Infragistics.Win.DefaultableBoolean.False
            windowinfo.Text = FormatLink(NotifyData.Info, True)
        Else
            windowinfo.Text = FormatLink(NotifyData.Info, True)
        End If
        ' A failure to show the alert is ignored.
        Try
            NotifyAlert.Show(windowInfo)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Acts on the button keys added in NotifyBalloon. snooze postpones connection nags by a day
    ''' through NextNagDue, proxy opens the credentials dialog modally, and answercall opens the
    ''' call form for the stored caller. Keys are matched exactly as given.
    ''' </summary>
    Private Sub OnAlertButtonClicked(ByVal sender As Object, ByVal e As Infragistics.Win.Misc.AlertButtonClickedEventArgs)

        Dim AlertKey As String = e.Button.Key.ToLower

        Select Case e.Button.Key

            Case "snooze"
                ' CheckForConnectionNag returns early while NextNagDue still lies ahead.
                ConnectorSharedData.curConnectionSettings.NextNagDue = Now.AddDays(1)


            Case "proxy"
                Dim CredForm As New frmCredentials
                CredForm.ShowDialog()
            Case "answercall"
                Dim curForm As New Tortenix.CoreV4.frmCall
                curform.CallReceived(CurrentIPPhoneCallerInfo.IPContactName, CurrentIPPhoneCallerInfo.IPCallID, CurrentIPPhoneCallerInfo.IPPhoneNo)
                Tortenix.CoreV4.Common.PluginDefinition.DisplayIPPhoneContact(curForm, CurrentIPPhoneCallerInfo.ContactID)

        End Select

    End Sub

    ''' <summary>
    ''' Double-click runs the same synchronous connection check as the status menu entry and shows
    ''' the result titled with the running assembly's product version.
    ''' </summary>
    Private Sub NotifyIcon_DoubleClick(Sender As Object, e As EventArgs)
        Dim ConnectionStatus As String = "Status: " & GetConnectionState()
        DisplayNotifyBalloon(False, "Connection State V" & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).ProductVersion, ConnectionStatus, BalloonMessageType.Info)
    End Sub
    ''' <summary>
    ''' Item 0 serves as both Check for New Configuration and Download Status. While a job is
    ''' running it only shows the progress window; otherwise it starts a user-visible update.
    ''' </summary>
    Private Sub menuItem1_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        If bwTortenixManagerServices.IsBusy Then
            If Not frmUpdateStatus Is Nothing Then
                CType(frmUpdateStatus, Control).Show()
                CType(frmUpdateStatus, Form).WindowState = FormWindowState.Normal
            End If
        Else
            'AsyncCheck for updates
            StartUpdate(False)

        End If
    End Sub
    ''' <summary>
    ''' Disables its own entry during the synchronous check so it can't be clicked again, then
    ''' re-enables it afterwards.
    ''' </summary>
    Private Sub menuItem2_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Me.NotifyIcon.ContextMenu.MenuItems(2).Enabled = False
        Dim ConnectionStatus As String = "Status: " & GetConnectionState()


        DisplayNotifyBalloon(False, "Connection State V" & System.Diagnostics.FileVersionInfo.GetVersionInfo(System.Reflection.Assembly.GetExecutingAssembly.Location).ProductVersion, ConnectionStatus, BalloonMessageType.Info)
        Me.NotifyIcon.ContextMenu.MenuItems(2).Enabled = True
    End Sub
    Private Sub menuItem3_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim CredForm As New frmCredentials
        CredForm.ShowDialog()
    End Sub
    Private Sub menuItem4_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        DisplaySupportTickets()
    End Sub
    ''' <summary>
    ''' Same registration check as DisplaySupportTickets, then a foreground ticket check, which
    ''' shows a message even when nothing changed.
    ''' </summary>
    Private Sub menuItem5_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        If ConnectorSharedData.curConnection.TortenixCustomerNo = 0 Then
            ShowMessage("Support Tickets are only available to registered users", "Open Support Tickets")
            Exit Sub
        End If
        CheckSupportTickets(False)
    End Sub
    ''' <summary>
    ''' Loads the SMTP settings once, without validation, before the settings dialog opens.
    ''' </summary>
    Private Sub menuItem6_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        If curSMTPSettings Is Nothing Then
            curSMTPSettings = New SMTPSettings
            curSMTPSettings.GetSettingsNoValidation()
        End If
        Dim frmSMTP As New frmSMTPSettings
        frmSMTP.ShowDialog()
    End Sub

    ''' <summary>
    ''' Builds the tray icon, the four rotated animation frames and the context menu. Entries are
    ''' added as 0 check configuration, 1 separator, 2 connection status, 3 proxy, 4 SMTP, 5
    ''' separator, 6 open tickets, 7 check tickets and 8 .NET check. Other methods use these
    ''' positions, so inserting an entry shifts them.
    ''' </summary>
    Private Sub CreateTrayIcon()
        Dim components As New ComponentModel.Container
        NotifyIcon = New System.Windows.Forms.NotifyIcon(components)


        bmTray = New Bitmap(CoreV4.StyleManager.Logo32())
        bmTrayAnimate(0) = New Bitmap(CoreV4.StyleManager.Logo32())
        bmTrayAnimate(1) = New Bitmap(CoreV4.StyleManager.Logo32())
        ' Each frame is rotated a further 90 degrees, so cycling through 0 to 3 makes the logo
        ' appear to spin.
        bmTrayAnimate(1).RotateFlip(RotateFlipType.Rotate90FlipNone)
        bmTrayAnimate(2) = New Bitmap(CoreV4.StyleManager.Logo32())
        bmTrayAnimate(2).RotateFlip(RotateFlipType.Rotate180FlipNone)
        bmTrayAnimate(3) = New Bitmap(CoreV4.StyleManager.Logo32())
        bmTrayAnimate(3).RotateFlip(RotateFlipType.Rotate270FlipNone)

        NotifyIcon.Icon = Icon.FromHandle(bmTray.GetHicon)

        NotifyIcon.Text = "Tortenix Configuration Manager"

        NotifyIcon.Visible = True

        Dim PopMenu As New ContextMenu

        AddHandler NotifyIcon.DoubleClick, AddressOf Me.NotifyIcon_DoubleClick


        Dim menuItem1 As New MenuItem
        menuItem1.Index = 0
        menuItem1.Text = "Check for New Configuration"
        AddHandler menuItem1.Click, AddressOf menuItem1_Click
        PopMenu.MenuItems.Add(menuItem1)

        Dim menuItem0 As New MenuItem
        menuItem0.Index = 0
        menuItem0.Text = "-"
        PopMenu.MenuItems.Add(menuItem0)

        Dim menuItem2 As New MenuItem
        menuItem2.Index = 0
        menuItem2.Text = "Current Connection Status"
        AddHandler menuItem2.Click, AddressOf menuItem2_Click
        PopMenu.MenuItems.Add(menuItem2)


        Dim menuItem3 As New MenuItem
        menuItem3.Index = 0
        menuItem3.Text = "Set Proxy Details"
        AddHandler menuItem3.Click, AddressOf menuItem3_Click
        PopMenu.MenuItems.Add(menuItem3)

        Dim menuItem6 As New MenuItem
        menuItem6.Index = 0
        menuItem6.Text = "Set SMTP Details"
        AddHandler menuItem6.Click, AddressOf menuItem6_Click
        PopMenu.MenuItems.Add(menuItem6)

        Dim menuItem0b As New MenuItem
        menuItem0b.Index = 0
        menuItem0b.Text = "-"
        PopMenu.MenuItems.Add(menuItem0b)

        Dim menuItem4 As New MenuItem
        menuItem4.Index = 0
        menuItem4.Text = "Open Support Tickets"
        AddHandler menuItem4.Click, AddressOf menuItem4_Click
        PopMenu.MenuItems.Add(menuItem4)

        Dim menuItem5 As New MenuItem
        menuItem5.Index = 0
        menuItem5.Text = "Check Support Tickets"
        AddHandler menuItem5.Click, AddressOf menuItem5_Click
        PopMenu.MenuItems.Add(menuItem5)

        Dim menuItem7 As New MenuItem
        menuItem7.Index = 0
        menuItem7.Text = "Check DotNet"
        AddHandler menuItem7.Click, AddressOf menuItem7_Click
        PopMenu.MenuItems.Add(menuItem7)

        NotifyIcon.ContextMenu = PopMenu
    End Sub
    ''' <summary>
    ''' Sets the defaults every new alert starts with: 16-pixel buttons, auto close, and no
    ''' clickable caption, text or footer; NotifyBalloon overrides these per type. Both handlers are
    ''' attached to each new instance.
    ''' </summary>
    Private Sub CreateAlert()
        NotifyAlert = New Infragistics.Win.Misc.UltraDesktopAlert
        With NotifyAlert
            .Style = Infragistics.Win.Misc.DesktopAlertStyle.Office2007
            .ButtonImageSize = New System.Drawing.Size(16, 16)
            .AutoClose = Infragistics.Win.DefaultableBoolean.True
            .TreatTextAsLink = Infragistics.Win.DefaultableBoolean.False
            .TreatCaptionAsLink = Infragistics.Win.DefaultableBoolean.False
            .TreatFooterTextAsLink = Infragistics.Win.DefaultableBoolean.False

        End With

        AddHandler NotifyAlert.AlertButtonClicked, AddressOf Me.OnAlertButtonClicked
        AddHandler NotifyAlert.DesktopAlertLinkClicked, AddressOf Me.NotifyAlert_DesktopAlertLinkClicked
    End Sub

    ''' <summary>
    ''' Asks WinInet for the connection type, then whether the service can be reached, and returns a
    ''' status sentence. isConnected ends False on any failure or when the service is unavailable,
    ''' and the tray icon is reset in Finally.
    ''' </summary>
    Public Function GetConnectionState(ByRef isConnected As Boolean) As String
        Dim dwConnFlags As Long
        Dim result As String
        Dim bResult As Boolean
        Dim strPrefix As String = ""
        Dim proxyName As String = ""
        Dim ConnBuffer As String = ""


        Try
            isConnected = True
            ' The 513-character NUL buffer is passed with a length of 512, so the first NUL after
            ' the API's write marks the end of the connection name.
            ConnBuffer = ConnBuffer.PadRight(512 + 1, Chr(0))
            Dim rtn As Long = InternetGetConnectedStateEx(dwConnFlags, ConnBuffer, 512, 0)
            bResult = rtn
            If bResult Then
                Dim P As Long = InStr(ConnBuffer, Chr(0))
                If P > 0 Then
                    proxyName = "Using " & Mid$(ConnBuffer, 1, P - 1)
                End If
                ' LAN takes precedence over modem, and the proxy and offline bits are appended.
                ' For example, flags &H6 (LAN plus proxy) give "Via LAN and Proxy ", and adding
                ' &H20 appends "but Offline".
                If (dwConnFlags And INTERNET_CONNECTION_LAN) Then
                    strPrefix = "Via LAN "
                ElseIf (dwConnFlags And INTERNET_CONNECTION_MODEM) Then
                    strPrefix = "Via Modem "
                End If

                If (dwConnFlags And INTERNET_CONNECTION_PROXY) Then
                    strPrefix = strPrefix + "and Proxy "
                End If

                If (dwConnFlags And INTERNET_CONNECTION_OFFLINE) Then strPrefix = strPrefix + "but Offline"

                Try

                    ' Second stage: once Windows reports a connection, the data proxy's
                    ' ConnectionAvailable decides between a connected result and a
                    ' service-unavailable one.
                    Using firmManager As New Tortenix.Manager.DataProxy.TortenixManager
                        If Tortenix.Manager.DataProxy.TortenixManager.ConnectionAvailable Then
                            result = "Connected " + strPrefix & proxyName
                        Else
                            isConnected = False
                            result = "Connected " + strPrefix & " - Tortenix Not Available"
                        End If
                    End Using

                Catch ex As Exception
                    isConnected = False
                    ' The nag passes DisplayMessage False, so it always goes through the throttled
                    ' branch of CheckForConnectionNag.
                    CheckForConnectionNag(False, "Connection Failure", ex, False)

                    result = "Not Connected - " & ex.Message

                End Try


            Else
                isConnected = False
                result = "Not Connected"
            End If
        Catch ex As Exception
            isConnected = False
            CheckForConnectionNag(False, "Connection Failure", ex, False)
            result = "Not Connected - " & ex.Message
        Finally
            ' Restores the still icon; the returned text is built in the Try or Catch branches.
            NotifyIcon.Icon = Icon.FromHandle(bmTray.GetHicon)

        End Try


        Return result
    End Function
    ''' <summary>
    ''' Overload for callers that need only the text; the connected flag is discarded.
    ''' </summary>
    Private Function GetConnectionState() As String
        Return GetConnectionState(True)
    End Function
    ''' <summary>
    ''' Runs on a thread-pool thread every 500 ms. It advances the frame through 0, 1, 2, 3 and back
    ''' to 0, and destroys the previous icon's handle so each tick doesn't leak a native icon;
    ''' errors are swallowed.
    ''' </summary>
    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs)
        Try

            bmAnimateNo += 1
            If bmAnimateNo > 3 Then
                bmAnimateNo = 0
            End If
            Dim oldIcon As Icon = NotifyIcon.Icon
            NotifyIcon.Icon = Icon.FromHandle(bmTrayAnimate(bmAnimateNo).GetHicon)
            If oldIcon IsNot Nothing Then DestroyIcon(oldIcon.Handle)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and dispatches on the job type, returning the same bwInfo as
    ''' e.Result. An exception stops the animation timer and becomes the result instead, which
    ''' RunWorkerCompleted reports as an error.
    ''' </summary>
    Private Sub bwTortenixManagerServices_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) _
        Handles bwTortenixManagerServices.DoWork

        Try
            Dim curbwInfo As bwInfo = CType(e.Argument, bwInfo)
            Select Case curbwInfo.bwProcessType
                Case bwProcessTypeEnum.CheckSupportTickets
                    CheckSupportTickets(curbwInfo)
                    e.Result = curbwInfo
                Case bwProcessTypeEnum.UpdateSoftware
                    CheckForUpdates(curbwInfo)
                    e.Result = curbwInfo
                Case bwProcessTypeEnum.CheckForSMSReplyNotification
                    CheckForSMSReplyNotification(curbwInfo)
                    e.Result = curbwInfo
            End Select
        Catch ex As Exception
            If TypeOf e.Argument Is bwInfo Then CType(e.Argument, bwInfo).Timer.Stop()
            e.Result = ex
        End Try

    End Sub
    ''' <summary>
    ''' Raised on the worker's captured context with the percentage passed to ReportProgress and the
    ''' job's current Message.
    ''' </summary>
    Private Sub bwTortenixManagerServices_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) _
     Handles bwTortenixManagerServices.ProgressChanged
        RaiseEvent UpdateStatus(e.ProgressPercentage, CType(e.UserState, bwInfo).Message)
    End Sub
    ''' <summary>
    ''' Sends a finished job to its completion method, then stops its timer and restores the still
    ''' icon and tooltip. An exception result only restores the icon and shows the error.
    ''' </summary>
    Private Sub bwTortenixManagerServices_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) _
     Handles bwTortenixManagerServices.RunWorkerCompleted
        If TypeOf e.Result Is bwInfo Then
            Dim curbwInfo As bwInfo = CType(e.Result, bwInfo)
            Select Case curbwInfo.bwProcessType
                Case bwProcessTypeEnum.CheckSupportTickets
                    CheckSupportTicketsCompleted(curbwInfo)
                Case bwProcessTypeEnum.UpdateSoftware
                    CheckForUpdatesCompleted(curbwInfo)
                Case bwProcessTypeEnum.SyncSMSReplies
                    SyncSMSRepliesCompleted(curbwInfo)
                Case bwProcessTypeEnum.CheckForSMSReplyNotification
                    CheckForSMSReplyNotificationsCompleted(curbwInfo)
            End Select
            ' Stopped after the completion method, so the icon keeps spinning until the results
            ' have been displayed.
            curbwInfo.Timer.Stop()
            Try
                NotifyIcon.Icon = Icon.FromHandle(bmTray.GetHicon)
                NotifyIcon.Text = "Tortenix Configuration Manager"
            Catch ex As Exception

            End Try

        ElseIf TypeOf e.Result Is Exception Then
            Try
                NotifyIcon.Icon = Icon.FromHandle(bmTray.GetHicon)
                NotifyIcon.Text = "Tortenix Configuration Manager"
            Catch ex As Exception

            End Try
            ShowErrorMessage("Background Process failed with error - " & CType(e.Result, Exception).Message, "Tortenix Configuration")
        End If
    End Sub

    ''' <summary>
    ''' Worker side of the SMS check: reads the current user's new replies through an SMSLog on the
    ''' shared connection key. Any failure is recorded as a connection problem for the completion
    ''' method to nag about.
    ''' </summary>
    Private Sub CheckForSMSReplyNotification(ByRef bwInfo As bwInfo)
        Try
            Dim newReplies As List(Of tblSMSReply)
            Using curLog As New SMSLog(CoreV4.Common.ConnectionKey)
                Dim droping As New Tortenix.DataObject.UpdateContext(Nothing, "")
                newReplies = curLog.GetNewSMSReplies(droping, CoreV4.Common.CurrenttblUser.UserID)
            End Using

            bwInfo.NewSMSReplies = newReplies
            bwInfo.Success = True

        Catch ex As Exception
            bwInfo.Success = False
            bwInfo.Message = "Connection to Tortenix Not Available"
            bwInfo.ConnectionException = ex
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Worker side of the ticket check: asks the ticket service whether this customer's tickets
    ''' changed for the current login, and stores the answer with a matching message.
    ''' </summary>
    Private Sub CheckSupportTickets(ByRef bwInfo As bwInfo)
        Try
            Using TortenixManager As New TortenixSupportTicket
                If TortenixManager.CheckSupportTicketStatus(ConnectorSharedData.curConnection.TortenixCustomerNo, CurrenttblUser.ActualLoginID, "U") Then
                    bwInfo.SupportTicketsChanged = True
                    bwInfo.Message = "There has been a change to one or more Support Tickets"
                Else
                    bwInfo.SupportTicketsChanged = False
                    bwInfo.Message = "No recorded changes to any open Support Tickets"
                End If
            End Using
            bwInfo.Success = True

        Catch ex As Exception
            bwInfo.Success = False
            bwInfo.Message = "Connection to Tortenix Not Available"
            bwInfo.ConnectionException = ex
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Shows one alert per reply with the original recipient and text. It then records the time as
    ''' the last successful connection, which CheckForConnectionNag uses to suppress nags for seven
    ''' days.
    ''' </summary>
    Private Sub CheckForSMSReplyNotificationsCompleted(bwInfo As bwInfo)
        Try
            If bwInfo.Success Then
                Dim newSMSReplies As List(Of tblSMSReply) = bwInfo.NewSMSReplies
                For Each newReply As tblSMSReply In newSMSReplies
                    Dim strb As New Text.StringBuilder
                    strb.Append("From :")
                    strb.Append(newReply.tblSMSLog.SentTo)
                    strb.Append("<br />")
                    strb.Append("Message : ")
                    strb.Append(newReply.Message)

                    DisplayNotifyBalloon(bwInfo.InBackground, "New SMS Reply", strb.ToString, BalloonMessageType.SMSRepliesAvailable)

                Next
                ConnectorSharedData.curConnectionSettings.LastConnection = Now
            Else
                CheckForConnectionNag(bwInfo.InBackground, bwInfo.Message, bwInfo.ConnectionException, True)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Records a successful connection or nags on failure; the replies themselves are not displayed
    ''' here.
    ''' </summary>
    Private Sub SyncSMSRepliesCompleted(bwInfo As bwInfo)

        Try
            If bwInfo.Success Then
                Dim newReplies As List(Of tblSMSReply) = bwInfo.NewSMSReplies

                ConnectorSharedData.curConnectionSettings.LastConnection = Now
            Else
                CheckForConnectionNag(bwInfo.InBackground, bwInfo.Message, bwInfo.ConnectionException, True)
            End If

        Catch ex As Exception


        End Try
    End Sub
    ''' <summary>
    ''' A change always produces an alert and refreshes an open ticket window, while no change is
    ''' reported only to a user who asked. The menu entry disabled by CheckSupportTickets is
    ''' re-enabled whatever the outcome.
    ''' </summary>
    Private Sub CheckSupportTicketsCompleted(bwInfo As bwInfo)

        Try
            If bwInfo.Success Then
                If bwInfo.SupportTicketsChanged Then
                    DisplayNotifyBalloon(bwInfo.InBackground, "Tortenix Support Tickets", bwInfo.Message, BalloonMessageType.SupportTicketStatusChanged)
                    If Not frmSupportTicketMgr Is Nothing Then
                        Call frmSupportTicketMgr.RefreshDisplay()
                    End If
                Else
                    If Not bwInfo.InBackground Then DisplayNotifyBalloon(bwInfo.InBackground, "Tortenix Support Tickets", bwInfo.Message, BalloonMessageType.SupportTicketStatusChanged)
                End If

                ConnectorSharedData.curConnectionSettings.LastConnection = Now
            Else
                CheckForConnectionNag(bwInfo.InBackground, bwInfo.Message, bwInfo.ConnectionException, True)

            End If

            If Me.NotifyIcon.ContextMenu.MenuItems.Count < 3 Then
                Me.NotifyIcon.ContextMenu.MenuItems(1).Enabled = True
            Else
                Me.NotifyIcon.ContextMenu.MenuItems(7).Enabled = True
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Worker side of the update. It prepares Updates and UpdatesTemp, fetches the manifest for the
    ''' release level and selects files newer than those staged, then checks the licence. Each
    ''' selected file is downloaded to UpdatesTemp in chunks and its MD5 checked against the server,
    ''' before every temp file is moved into Updates. A failing stage sets Success False with a
    ''' message and returns.
    ''' </summary>
    Private Sub CheckForUpdates(bwInfo As bwInfo)
        Dim curDirectory As System.IO.DirectoryInfo
        Dim TempDirectory As System.IO.DirectoryInfo

        Try

            curDirectory = New System.IO.DirectoryInfo(Application.StartupPath & "\Updates")
            If Not curDirectory.Exists Then
                curDirectory.Create()
            Else
                ' Staged files whose names contain the suffix shown are removed before the
                ' comparison.
                For Each curFile As System.IO.FileInfo In curDirectory.GetFiles()
                    If curFile.Name.Contains("v15.2.dll") Then
                        curFile.Delete()
                    End If

                Next
            End If
        Catch ex As Exception
            bwInfo.Success = False
            bwInfo.Message = "Error while setting up the Update Folder - " & ex.Message & " - Please contact Tortenix Support"
            Exit Sub
        End Try
        Try
            TempDirectory = New System.IO.DirectoryInfo(Application.StartupPath & "\UpdatesTemp")

            If Not TempDirectory.Exists Then
                TempDirectory.Create()
            Else
                ' The temp folder is emptied so the final move only carries files from this run.
                For Each tmpFile As System.IO.FileInfo In TempDirectory.GetFiles
                    tmpFile.Delete()
                Next
            End If
        Catch ex As Exception
            bwInfo.Success = False
            bwInfo.Message = "Error while setting up the Configuration Temp Folder - " & ex.Message & " - Please contact Tortenix Support"
            Exit Sub
        End Try


        bwInfo.Message = "Connecting to Tortenix Servers to Check for New Configuration - Please Wait...."
        bwTortenixManagerServices.ReportProgress(0, bwInfo)
        Dim updatesRequired As New List(Of dtoTortenixUpdateItem)
        Dim curUpdateList As List(Of dtoTortenixUpdateItem)

        Try
            Using TortenixManager As New Tortenix.Manager.DataProxy.TortenixUpdate

                ' The manifest lists every file for the release level; of all the stages, only
                ' this failure stores a ConnectionException for the nag.
                curUpdateList = TortenixManager.GetManifest(ConnectorSharedData.ReleaseLevel)
            End Using

        Catch ex As Exception
            bwInfo.Success = False
            bwInfo.Message = "Connection to Tortenix Server Not Available"
            bwInfo.ConnectionException = ex
            Exit Sub
        End Try

        Try
            NotifyIcon.Text = "Checking Configuration..."
            Dim requiredLength As Long = 0
            ' A required file is fetched when it is missing from Updates, never when it is an
            ' existing .sql file, and otherwise only when the manifest version is higher than the
            ' staged assembly's version.
            For Each curItem As dtoTortenixUpdateItem In curUpdateList
                If curItem.Required Then
                    Dim doUpdate As Boolean = False
                    Dim curFileInfo As New IO.FileInfo(GetPathInFolder(Application.StartupPath & "\Updates", curItem.AssemblyName))
                    If Not curFileInfo.Exists Then
                        doUpdate = True
                    Else

                        If curFileInfo.Extension = ".sql" Then
                            doUpdate = False
                        Else


                            Dim curAssembly As System.Reflection.AssemblyName = System.Reflection.AssemblyName.GetAssemblyName(curFileInfo.FullName)
                            Dim parts() As String = curItem.AssemblyVersion.ToString.Split(".")


                            If (CInt(parts(0)) > curAssembly.Version.Major) OrElse
                        (CInt(parts(0)) = curAssembly.Version.Major AndAlso CInt(parts(1)) > curAssembly.Version.Minor) OrElse
                        (CInt(parts(0)) = curAssembly.Version.Major AndAlso CInt(parts(1)) = curAssembly.Version.Minor AndAlso CInt(parts(2)) > curAssembly.Version.Build) OrElse
                        (CInt(parts(0)) = curAssembly.Version.Major AndAlso CInt(parts(1)) = curAssembly.Version.Minor AndAlso CInt(parts(2)) = curAssembly.Version.Build AndAlso CInt(parts(3)) > curAssembly.Version.Revision) Then
                                doUpdate = True
                            End If
                        End If
                    End If

                    If doUpdate Then
                        requiredLength += curItem.Length
                        updatesRequired.Add(curItem)
                    End If
                End If

            Next
        Catch ex As Exception
            bwInfo.Success = False
            bwInfo.Message = "Error processing new Configuration - " & ex.Message & " - Please contact Tortenix Support"
            Exit Sub
        End Try

        ' The licence check applies only when something needs fetching. A customer record with
        ' VersionNo 4 may download; any other stops with a message about buying a support licence.
        Dim hasStandardCustomer As Boolean = False
        If updatesRequired.Count <> 0 Then
            'if this is an internal support licence type - let them proceed.
            Dim customer As New Customer()
            Dim customerDto As CurrentCustomer = customer.LoadCustomer(ConnectorSharedData.curConnection.TortenixCustomerNo, ConnectorSharedData.curConnection.TortenixPassword)
            If customerDto.VersionNo = 4 Then
                hasStandardCustomer = True
            End If
        End If

        If (Not hasStandardCustomer) AndAlso updatesRequired.Count <> 0 Then
            bwInfo.Success = False
            bwInfo.Message = "There are updates available. To get the latest updates please contact Tortenix to buy a Support Licence."
            Exit Sub
        Else

            Try
                Dim percent As Integer = 0
                Dim curIndex As Integer = 0
                If updatesRequired.Count <> 0 Then

                    NotifyIcon.Text = "Downloading new Configuration 0%"
                    ' The progress window receives the full list before any download starts.
                    bwInfo.FilesRequired.DynamicInvoke(updatesRequired)
                    Dim loadingMessage As String = ""
                    For Each curItem As dtoTortenixUpdateItem In updatesRequired
                        curIndex += 1
                        ' Percent counts files, not bytes. With three files it is 33, 67 and then
                        ' 100, because the Integer conversion rounds the Double.
                        percent = (curIndex / updatesRequired.Count) * 100
                        Try
                            ' Each file restarts at the 512K chunk size.
                            CHUNK_SIZE = 524288

                            Dim NotifyText As String = ""

                            Dim bytesRead As Long = 0
                            bwInfo.UpdateStatus.DynamicInvoke(curItem.AssemblyName, "Downloading...")
                            loadingMessage = "Getting File " & curItem.AssemblyName
                            Using fsUpdate As New IO.FileStream(GetPathInFolder(Application.StartupPath & "\UpdatesTemp", curItem.AssemblyName), IO.FileMode.Create, IO.FileAccess.ReadWrite)
                                ' Requests chunks at the running offset until the byte count
                                ' reaches the manifest length. For example, 1,200,000 bytes takes
                                ' three calls at offsets 0, 524288 and 1048576, with the last
                                ' returning 151424 bytes when the server sends the remainder.
                                Do While bytesRead < curItem.Length
                                    Dim TortenixChunk() As Byte
                                    Using TortenixManager As New Tortenix.Manager.DataProxy.TortenixUpdate
                                        TortenixChunk = TortenixManager.GetAssemblyChunk(ConnectorSharedData.ReleaseLevel, curItem.AssemblyName, bytesRead, CHUNK_SIZE)
                                    End Using
                                    fsUpdate.Write(TortenixChunk, 0, TortenixChunk.Length)
                                    fsUpdate.Flush()
                                    bytesRead += TortenixChunk.Length
                                    ' The tooltip text is cut to 63 characters, the NotifyIcon
                                    ' limit beyond which setting Text throws.
                                    NotifyIcon.Text = Mid(String.Format("{0} {1}%", curItem.AssemblyName, Math.Round(bytesRead / curItem.Length * 100, 0)), 1, 63)
                                    bwInfo.Message = Mid(String.Format("{0} {1}%", curItem.AssemblyName, Math.Round(bytesRead / curItem.Length * 100, 0)), 1, 63)
                                    bwTortenixManagerServices.ReportProgress(percent, bwInfo)
                                    ' The progress window gets the cumulative bytes received for
                                    ' this file.
                                    bwInfo.UpdateProgress.DynamicInvoke(curItem.AssemblyName, bytesRead, CHUNK_SIZE)
                                Loop

                            End Using

                            loadingMessage = "Validating File " & curItem.AssemblyName
                            Using fsDownload As New IO.FileStream(GetPathInFolder(Application.StartupPath & "\UpdatesTemp", curItem.AssemblyName), IO.FileMode.Open, IO.FileAccess.Read)
                                bwInfo.UpdateStatus.DynamicInvoke(curItem.AssemblyName, "Checking...")
                                Dim downloadHash As String = ""
                                Dim serverHash As String = ""
                                Dim md5Hasher As New System.Security.Cryptography.MD5CryptoServiceProvider
                                ' BitConverter.ToString gives uppercase hex pairs separated by
                                ' hyphens, so the server hash must use the same form for the
                                ' string comparison to match.
                                downloadHash = BitConverter.ToString(md5Hasher.ComputeHash(fsDownload))
                                Using TortenixManager As New Tortenix.Manager.DataProxy.TortenixUpdate
                                    serverHash = TortenixManager.GetFileHash(ConnectorSharedData.ReleaseLevel, curItem.AssemblyName)
                                End Using
                                ' A mismatch stops the whole run and leaves the downloaded files
                                ' in UpdatesTemp, where the next run's setup clears them.
                                If downloadHash <> serverHash Then
                                    bwInfo.Success = False
                                    bwInfo.Message = String.Format("Error downloading updates - hash check failed for {0} - Please Try Again", curItem.AssemblyName)
                                    bwInfo.UpdateStatus.DynamicInvoke(curItem.AssemblyName, "Hash check failed - Please Try Again")
                                    Exit Sub
                                Else
                                    bwInfo.UpdateStatus.DynamicInvoke(curItem.AssemblyName, "Installed")
                                End If
                            End Using

                        Catch ex As Exception
                            bwInfo.Success = False
                            bwInfo.Message = "Error processing Configuration - " & loadingMessage & " - " & ex.Message & " - Please contact Tortenix Support"
                            Exit Sub
                        End Try
                    Next

                    Try
                        'MoveFiles from Temp to Updates
                        bwInfo.NewUpdatesAvailable = False
                        ' Every file left in UpdatesTemp replaces its namesake in Updates;
                        ' NewUpdatesAvailable becomes True only if at least one file moved.
                        For Each curFile As System.IO.FileInfo In TempDirectory.GetFiles
                            Dim curDestination As New System.IO.FileInfo(curDirectory.FullName & "\" & curFile.Name)
                            If curDestination.Exists Then
                                curDestination.Delete()
                            End If
                            System.IO.File.Move(TempDirectory.FullName & "\" & curFile.Name, curDirectory.FullName & "\" & curFile.Name)
                            bwInfo.NewUpdatesAvailable = True
                        Next

                        Dim NewsupdatesAvailable As Boolean = False
                        If Not NewsupdatesAvailable Then
                            bwInfo.Success = True
                            If bwInfo.NewUpdatesAvailable Then
                                bwInfo.Message = "Configuration complete - Please restart the software"
                            Else
                                bwInfo.Success = True
                                bwInfo.Message = "No Configuration Required"
                            End If
                        End If
                    Catch ex As Exception
                        bwInfo.Success = False
                        bwInfo.Message = "Error Transfering from Temp Folder - " & ex.Message & " - Please contact Tortenix Support"
                        Exit Sub
                    End Try
                Else
                    ' When nothing was selected from the manifest, the run counts as a success
                    ' with no changes.
                    bwInfo.Success = True
                    bwInfo.Message = "No New Configuration Available"
                End If

            Catch ex As Exception
                bwInfo.Success = False
                bwInfo.Message = "Error Transfering from Temp Folder - " & ex.Message & " - Please contact Tortenix Support"
                Exit Sub
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Resolves fileName inside folder and throws IOException if the result would lie outside it.
    ''' The base path always ends with a separator, so "..\x.dll", or a path into a sibling folder
    ''' such as Updates2, fails the prefix test; the comparison ignores case.
    ''' </summary>
    Private Shared Function GetPathInFolder(folder As String, fileName As String) As String
        Dim basePath As String = System.IO.Path.GetFullPath(folder).TrimEnd(System.IO.Path.DirectorySeparatorChar) & System.IO.Path.DirectorySeparatorChar
        Dim fullPath As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(basePath, fileName))
        If Not fullPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase) Then
            Throw New System.IO.IOException("Invalid file name " & fileName)
        End If
        Return fullPath
    End Function

    ''' <summary>
    ''' UI-side finish of the update job. A failure nags (shown directly for user runs) and raises
    ''' UpdateComplete. Success with moved files shows a restart notice and sets
    ''' IsNewSoftwareAvailable, so later StartUpdate and CheckForNewSoftware calls only ask for a
    ''' restart; the first menu entry regains its label.
    ''' </summary>
    Private Sub CheckForUpdatesCompleted(bwInfo As bwInfo)
        Try
            If Not bwInfo.Success Then
                CheckForConnectionNag(bwInfo.InBackground, bwInfo.Message, bwInfo.ConnectionException, True)
                RaiseEvent UpdateComplete(bwInfo.Success, bwInfo.NewUpdatesAvailable, bwInfo.Message)
            Else

                If bwInfo.NewUpdatesAvailable Then
                    DisplayNotifyBalloon(bwInfo.InBackground, "Tortenix Configuration", "Configuration Complete - Please restart the software", BalloonMessageType.UpdateInstalled)
                    RaiseEvent UpdateComplete(bwInfo.Success, bwInfo.NewUpdatesAvailable, "Configuration Complete - Please restart the software")


                    IsNewSoftwareAvailable = True
                Else
                    Dim msg As String = "No Configuration Required"
                    If Not bwInfo.InBackground Then
                        DisplayNotifyBalloon(bwInfo.InBackground, "Tortenix Configuration", msg, BalloonMessageType.Info)

                    End If
                    RaiseEvent UpdateComplete(bwInfo.Success, bwInfo.NewUpdatesAvailable, msg)
                End If
                ' Any successful run counts as a connection for the seven-day nag suppression.
                ConnectorSharedData.curConnectionSettings.LastConnection = Now
            End If

            Me.NotifyIcon.ContextMenu.MenuItems(0).Text = "Check for New Configuration"

        Catch ex As Exception
            ShowErrorMessage("The configuration has finished but there is a problem displaying the notification - Please restart the program", "Configuration")
        End Try
    End Sub
    ''' <summary>
    ''' Foreground calls with DisplayMessage show the message at once. Otherwise the
    ''' connection-failure alert is throttled: none while the last successful connection is under
    ''' seven days old, none before NextNagDue, and each one shown pushes NextNagDue two hours
    ''' ahead.
    ''' </summary>
    Private Sub CheckForConnectionNag(inBackground As Boolean, Message As String, ConnectionException As Exception, DisplayMessage As Boolean)
        If Not inBackground AndAlso DisplayMessage Then
            DisplayNotifyBalloon(inBackground, "Connection to Tortenix", Message, BalloonMessageType.Info)
        Else

            ' Dates before the fixed cutoff count as unset. A last connection 3 days ago exits
            ' here, while one 10 days ago falls through to the snooze check.
            If ConnectorSharedData.curConnectionSettings.LastConnection >= "01-Jan-2000" AndAlso DateDiff(DateInterval.Day, ConnectorSharedData.curConnectionSettings.LastConnection, Now) < 7 Then Exit Sub
            If ConnectorSharedData.curConnectionSettings.NextNagDue >= "01-Jan-2000" AndAlso Now < ConnectorSharedData.curConnectionSettings.NextNagDue Then Exit Sub
            ' Set before displaying, so a repeat failure within two hours is suppressed; the
            ' snooze button moves it a full day ahead instead.
            ConnectorSharedData.curConnectionSettings.NextNagDue = Now.AddHours(2)
            Dim msg As String = ""
            If Not ConnectionException Is Nothing Then
                msg = ConnectionException.Message
            End If

            ' Background callers get the NotifyRequest event, and foreground callers get the alert
            ' with snooze and proxy buttons directly.
            If inBackground Then

                RaiseEvent NotifyRequest("Connection Failure", msg, BalloonMessageType.ConnectionFailureNag)
            Else

                Dim curNotify As New NotifyData
                curNotify.Title = "Connection Failure"
                curNotify.Info = ConnectionException.Message
                curNotify.Type = BalloonMessageType.ConnectionFailureNag
                NotifyBalloon(curNotify)

            End If

        End If
    End Sub

    Private Sub frmSupportTicketMgr_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        frmSupportTicketMgr = Nothing
    End Sub

    ''' <summary>
    ''' Single routing point for messages: background mode raises NotifyRequest for the host, and
    ''' foreground mode builds an alert here.
    ''' </summary>
    Private Sub DisplayNotifyBalloon(InBackground As Boolean, Title As String, Info As String, Type As BalloonMessageType)
        If InBackground Then
            RaiseEvent NotifyRequest(Title, Info, Type)
            Exit Sub
        Else
            Dim curNotify As New NotifyData
            curNotify.Title = Title
            curNotify.Info = Info
            curNotify.Type = Type
            NotifyBalloon(curNotify)
        End If

    End Sub

    ''' <summary>
    ''' Reads the type stored in the fixed-key window's Data. A ticket change opens or activates the
    ''' single ticket window, an incoming call opens the call form for the stored caller, and clicks
    ''' on other types do nothing.
    ''' </summary>
    Private Sub NotifyAlert_DesktopAlertLinkClicked(sender As Object, e As Infragistics.Win.Misc.DesktopAlertLinkClickedEventArgs)
        Select Case CType(NotifyAlert.GetWindowInfo("TortenixUpdate").Data, BalloonMessageType)
            Case BalloonMessageType.SupportTicketStatusChanged
                If frmSupportTicketMgr Is Nothing Then
                    frmSupportTicketMgr = New Tortenix.Dashboard.frmSupportTicketMgr()
                    AddHandler frmSupportTicketMgr.FormClosed, AddressOf Me.frmSupportTicketMgr_FormClosed
                    CType(frmSupportTicketMgr, Control).Show()
                Else
                    CType(frmSupportTicketMgr, Form).Activate()
                End If
            Case BalloonMessageType.IPPhoneReceiving

                Dim curForm As New Tortenix.CoreV4.frmCall
                curform.CallReceived(CurrentIPPhoneCallerInfo.IPContactName, CurrentIPPhoneCallerInfo.IPCallID, CurrentIPPhoneCallerInfo.IPPhoneNo)

                Tortenix.CoreV4.Common.PluginDefinition.DisplayIPPhoneContact(curForm, CurrentIPPhoneCallerInfo.ContactID)

        End Select
    End Sub

    ''' <summary>
    ''' Wraps the text in a span with bold or normal weight, followed by a line break.
    ''' </summary>
    Public Function FormatLink(text As String, bold As Boolean) As String
        Dim fontWeight As String = IIf(bold, "bold", "normal")

        Return String.Format(linkFormatString, text, fontWeight)
    End Function

    ''' <summary>
    ''' Produces two lines of text with separate colours. Alpha is masked off and the RGB written as
    ''' six lowercase hex digits, so Color.DarkBlue (00008B) gives "00008b" and Color.Blue gives
    ''' "0000ff".
    ''' </summary>
    Public Function FormatLink(line1Text As String, line2Text As String, line1ForeColor As Color, line2ForeColor As Color)
        Dim argb As Integer = line1ForeColor.ToArgb
        argb = (argb And &HFFFFFF)
        Dim hexColor As String = argb.ToString("x6")

        argb = line2ForeColor.ToArgb
        argb = (argb And &HFFFFFF)
        Dim c2ColorHex As String = argb.ToString("x6")

        Return String.Format(linkFormatStringMultiLine, line1Text, line2Text, hexColor, c2ColorHex)
    End Function

    ''' <summary>
    ''' Compares each non-.sql file in the Updates folder beside the running assembly with the
    ''' same-named file in that assembly's folder. It returns True at the first staged file with a
    ''' higher file version, or at one absent from the application folder unless its name is among
    ''' those listed.
    ''' </summary>
    Private Function AreUpdatesAvailable() As Boolean
        Dim assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly()
        Dim applicationDirectory = System.IO.Path.GetDirectoryName(assembly.Location)

        Dim newUpdatesAvailable As Boolean = False

        Dim updateFilePath As String = applicationDirectory & "\Updates"
        Dim updateDirectory As New System.IO.DirectoryInfo(updateFilePath)
        If updateDirectory.Exists Then
            Dim applicationDir As New System.IO.DirectoryInfo(applicationDirectory)
            If Not applicationDir.Exists Then applicationDir.Create()

            For Each updateFile As System.IO.FileInfo In updateDirectory.GetFiles
                Try
                    If updateFile.Extension <> ".sql" Then
                        Dim applicationFile As New System.IO.FileInfo(applicationDirectory & "\" & updateFile.Name)
                        If applicationFile.Exists Then
                            Dim applicationFileNowInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(applicationFile.FullName)
                            Dim applicationFileNewInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo(updateFile.FullName)


                            With applicationFileNewInfo
                                ' Four-part file version comparison in the same order as
                                ' CheckForUpdates, but using FileVersionInfo rather than assembly
                                ' versions.
                                If (.FileMajorPart > applicationFileNowInfo.FileMajorPart) OrElse
                        (.FileMajorPart = applicationFileNowInfo.FileMajorPart AndAlso .FileMinorPart > applicationFileNowInfo.FileMinorPart) OrElse
                        (.FileMajorPart = applicationFileNowInfo.FileMajorPart AndAlso .FileMinorPart = applicationFileNowInfo.FileMinorPart AndAlso .FileBuildPart > applicationFileNowInfo.FileBuildPart) OrElse
                        (.FileMajorPart = applicationFileNowInfo.FileMajorPart AndAlso .FileMinorPart = applicationFileNowInfo.FileMinorPart AndAlso .FileBuildPart = applicationFileNowInfo.FileBuildPart AndAlso .FilePrivatePart > applicationFileNowInfo.FilePrivatePart) Then

                                    newUpdatesAvailable = True
                                End If
                            End With


                        Else
                            'Temporay addition for migration
                            Select Case updateFile.Name
                                ' These staged names don't count as new when missing from the
                                ' application folder; any other missing name does.
                                Case "tortenix.academy.dll", "tortenix.solo.dll", "tortenix.ensembleenterprise.dll", "tortenix.ensemblelite.dll", "tortenix.ensembleschedule.dll"
                                    newUpdatesAvailable = False
                                Case Else
                                    newUpdatesAvailable = True
                            End Select

                        End If
                        ' Both overrides clear the result after the comparison, so a match on the
                        ' executable named here never counts, and running from a path containing
                        ' \bin never reports updates.
                        If applicationFile.Name.ToLower = "tortenix.exe" Then newUpdatesAvailable = False
                        If System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location).IndexOf("\bin") >= 0 Then newUpdatesAvailable = False
                        ' Stops at the first file whose result survives the overrides.
                        If newUpdatesAvailable Then Exit For

                    End If


                Catch ex As Exception
                    ' A per-file error is shown together with its inner exception text, and the
                    ' loop moves on to the next file.
                    Dim ErrorMessage As String = ex.Message
                    If Not ex.InnerException Is Nothing Then ErrorMessage = ErrorMessage & " " & ex.InnerException.Message
                    ShowErrorMessage(ErrorMessage, "Check New Configuration")

                End Try
            Next

        End If

        Return newUpdatesAvailable

    End Function

    ''' <summary>
    ''' Runs on each mouse press before the menu appears: customers with UpdateType N don't see the
    ''' first entry or the separator after it.
    ''' </summary>
    Private Sub NotifyIcon_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon.MouseDown
        If Not Common.CurrentCustomer Is Nothing AndAlso Common.CurrentCustomer.UpdateType = "N" Then
            Me.NotifyIcon.ContextMenu.MenuItems(0).Visible = False
            Me.NotifyIcon.ContextMenu.MenuItems(1).Visible = False
        Else
            Me.NotifyIcon.ContextMenu.MenuItems(0).Visible = True
            Me.NotifyIcon.ContextMenu.MenuItems(1).Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Reports whether the installed .NET version passes the compatibility check, always as a
    ''' foreground alert.
    ''' </summary>
    Private Sub menuItem7_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs)
        Dim versionChecker As New DotNetVersion
        versionChecker.GetVersion()

        Dim msg As String = ""

        If Not (versionChecker.isCompatable) Then
            msg = "On January 1st 2017 Ensemble will require Microsoft DotNet 4.5.2 or newer to be installed on your machine.  You currently have " + versionChecker.CurrentVersion + " installed. Please upgrade your DotNet installation"
        Else
            msg = "You currently have " + versionChecker.CurrentVersion + " installed. This is compatable with the next version of Ensemble"
        End If

        DisplayNotifyBalloon(False, "Dot Net Version", msg, BalloonMessageType.None)
    End Sub

End Class
