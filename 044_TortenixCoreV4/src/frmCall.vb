' A top-most call window that drives an IPPhoneManager for one call at a time. It either answers
' an incoming call through CallReceived, or lets the user type a number after CallUnknownContact
' and dial it with the Call tool. CheckIfConnected creates the manager on first use and subscribes
' OnCallEvent. Each call event writes the shared call-state fields, then runs DisplayStatus on the
' UI thread to set the status label, the ribbon buttons and the duration. A timer re-runs
' DisplayStatus while a call is live, and CallInProgress stops the form from closing until the
' call ends.
Imports Tortenix.Manager.DataProxy
Imports Infragistics.Win

Public Class frmCall
#Region "Class Variables"
    ''' <summary>
    ''' Start time of the current call; DisplayStatus measures the duration from it, and both
    ''' CallReceived and the Established event reset it.
    ''' </summary>
    Private CallStarted As DateTime
    Private m_Modified As Boolean = False
    Private m_CurrentOIDCall As String = ""
    Private isConnected As Boolean = False
    ''' <summary>
    ''' Last event type received from the manager; OnCallEvent writes it and DisplayStatus reads it
    ''' on the UI thread.
    ''' </summary>
    Private CurrentCallEventType As IPPhoneManager.CallEventTypeEnum
    Private CurrentRemoteCallEventType As IPPhoneManager.CallEventTypeEnum
    ''' <summary>
    ''' System.Timers timer, so Elapsed fires on a pool thread and CallTimer_Elapsed must marshal to
    ''' the UI. It stays disabled until a call starts.
    ''' </summary>
    Private CallTimer As Timers.Timer
    ''' <summary>
    ''' Stays Nothing until CheckIfConnected creates it, so any manager call must come after that
    ''' method.
    ''' </summary>
    Private IPPhoneManager As IPPhoneManager
    ''' <summary>
    ''' While True, FormClosing cancels the close; Hangup, Idle and RemoteIdle clear it.
    ''' </summary>
    Public Property CallInProgress As Boolean = False
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised only when the close is actually allowed, that is, after the call has ended.
    ''' </summary>
    Public Event CloseCallForm(ByVal sender As Object, ByVal e As EventArgs)
#End Region

#Region "New Instance"
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.tbMain.Ribbon.ApplicationMenuButtonImage = StyleManager.Logo32

        Me.TopMost = True
        Me.CallTimer = New Timers.Timer
        Me.CallTimer.Enabled = False

        Me.Top = 0
        Me.Left = 0

        AddHandler CallTimer.Elapsed, AddressOf CallTimer_Elapsed
    End Sub

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Used for outgoing calls: hides the contact labels and puts the editable number box where the
    ''' number label was, so the typed text is what the Call tool dials.
    ''' </summary>
    Public Sub CallUnknownContact()
        Me.lblContactLabel.Visible = False
        Me.lblContact.Visible = False
        Me.lblTelNo.Visible = False
        Me.txtTelNo.Visible = True
        Me.txtTelNo.Location = Me.lblTelNo.Location

        Me.Show()

    End Sub

    ''' <summary>
    ''' Sets up the form for an incoming call, starts the duration clock, then answers through the
    ''' manager.
    ''' </summary>
    Public Sub CallReceived(ByVal ContactName As String, ByVal CurrentOIDCall As String, ByVal PhoneNo As String)
        m_CurrentOIDCall = CurrentOIDCall
        Me.lblContact.Text = ContactName
        Me.lblTelNo.Text = PhoneNo
        Me.lblStatus.Text = "Retrieving Contact"
        'Show buttons
        tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Call").SharedProps.Enabled = False
        tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Hangup").SharedProps.Enabled = True
        tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Hold").SharedProps.Enabled = True
        tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Retrieve").SharedProps.Enabled = False

        CallInProgress = True
        Me.CallTimer.Enabled = True
        CallStarted = Now

        Me.Show()

        ' Must run before AnswerCall, because it is what creates IPPhoneManager and hooks its
        ' events.
        CheckIfConnected()
        ' Lets the form paint before the answer request goes out.
        Application.DoEvents()
        IPPhoneManager.AnswerCall(CurrentOIDCall)
    End Sub
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Routes ribbon tool keys to manager commands, using the call id last stored by CallReceived
    ''' or OnCallEvent.
    ''' </summary>
    Private Sub tbMain_ToolClick(ByVal sender As System.Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbMain.ToolClick
        ' Handle the Click event of the buttons
        Try
            Select Case e.Tool.Key
                Case "Call"
                    If CheckIfConnected() Then
                        ' Disabled to prevent a second dial; the catch block or an Idle event
                        ' enables it again.
                        tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Call").SharedProps.Enabled = False

                        IPPhoneManager.MakeCall(Me.txtTelNo.Text)
                    End If

                Case "Hangup"
                    IPPhoneManager.Hangup(m_CurrentOIDCall)
                    Me.CallTimer.Enabled = False
                    ' Cleared before Close, or FormClosing would cancel the close.
                    CallInProgress = False
                    Me.Close()

                Case "Hold"
                    IPPhoneManager.HoldCall(m_CurrentOIDCall)

                Case "Retrieve"
                    IPPhoneManager.RetrieveCall(m_CurrentOIDCall)


            End Select
        Catch ex As Exception
            lblStatus.Text = "Idle"
            ' Only a failed dial re-enables Call, so the user can retry; the other tools keep
            ' their state.
            If e.Tool.Key = "Call" Then tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Call").SharedProps.Enabled = True
            ShowErrorMessage("There is a problem accessing to IPPhone Server - Please check the IPPhone connection details", "Connect to IPPhone Server")

        End Try
    End Sub

    ''' <summary>
    ''' Connects lazily and only once. After success, isConnected makes later calls return at once,
    ''' so the CallEvent handler is added a single time. If the constructor throws, isConnected
    ''' stays False and the next call tries again.
    ''' </summary>
    Private Function CheckIfConnected() As Boolean
        If isConnected = True Then
            Return True
        Else
            'Connect to IPPhone Manager Server
            Me.lblStatus.Text = "Connecting"
            Application.DoEvents()
            Try
                If IPPhoneManager Is Nothing Then
                    IPPhoneManager = New IPPhoneManager
                End If

            Catch ex As Exception

                lblStatus.Text = "Idle"
                ShowErrorMessage("There is a problem accessing to IPPhone Server - Please check the IPPhone connection details", "Connect to IPPhone Server")
                isConnected = False
                Return False

            End Try
            lblStatus.Text = "Idle"
            Application.DoEvents()
            isConnected = True
            AddHandler IPPhoneManager.CallEvent, AddressOf OnCallEvent

            Return True
        End If
    End Function

    Private Sub frmCall_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If CallInProgress Then
            ShowErrorMessage("Please terminate the current call before closing this form", "Close Form")
            e.Cancel = True
        Else
            RaiseEvent CloseCallForm(Me, New EventArgs)
        End If
    End Sub

    Private Delegate Sub dDisplayStatus()
    ''' <summary>
    ''' Runs on the UI thread only, from OnCallEvent or the timer. It maps the last event type to a
    ''' status text and button set, then refreshes the duration.
    ''' </summary>
    Private Sub DisplayStatus()
        Select Case CurrentCallEventType
            Case IPPhoneManager.CallEventTypeEnum.Dialing
                Me.lblStatus.Text = "Dialing"
                tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Hangup").SharedProps.Enabled = True

            Case IPPhoneManager.CallEventTypeEnum.Initiated
                tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Hangup").SharedProps.Enabled = True
                Me.lblStatus.Text = "Ringing"

            Case IPPhoneManager.CallEventTypeEnum.Established
                Me.lblStatus.Text = "Answered"
                tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Hangup").SharedProps.Enabled = True
                tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Hold").SharedProps.Enabled = True
                tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Retrieve").SharedProps.Enabled = False

            Case IPPhoneManager.CallEventTypeEnum.RemoteHungUp
                Me.lblStatus.Text = "Terminated"

            Case IPPhoneManager.CallEventTypeEnum.Idle
                Me.lblStatus.Text = "Idle"
                tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Hangup").SharedProps.Enabled = False
                tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Call").SharedProps.Enabled = True
                tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Hold").SharedProps.Enabled = False
                tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Retrieve").SharedProps.Enabled = False

            Case IPPhoneManager.CallEventTypeEnum.Holding
                Me.lblStatus.Text = "On Hold"
                tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Hangup").SharedProps.Enabled = False
                tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Hold").SharedProps.Enabled = False
                tbMain.Ribbon.Tabs("Home").Groups("Phone").Tools("Retrieve").SharedProps.Enabled = True

            Case Else
                Me.lblStatus.Text = "Unknown"
        End Select

        ' CallInProgress is checked, so the duration label stops changing once the call ends and
        ' keeps its last value.
        If CallInProgress Then
            Dim Elapsed As Integer
            Elapsed = CInt(DateDiff(DateInterval.Second, CallStarted, Now))
            ' A zero count converts to False, so nothing is shown during the first second. For
            ' example, 125 seconds gives 125 \ 60 = 2 and 125 Mod 60 = 5, which displays "2 mins 5
            ' secs".
            If Elapsed Then
                If Elapsed < 60 Then
                    Me.lblDuration.Text = Elapsed & " secs"
                Else
                    Me.lblDuration.Text = Elapsed \ 60 & " mins " & (Elapsed Mod 60) & " secs"
                End If
            End If
        End If


    End Sub

    ''' <summary>
    ''' Manager callback, which may arrive off the UI thread. The state fields are set first on the
    ''' calling thread, and the UI update is then marshalled.
    ''' </summary>
    Private Sub OnCallEvent(ByVal CallEventType As IPPhoneManager.CallEventTypeEnum, ByVal RemoteCallEventType As IPPhoneManager.CallEventTypeEnum, ByVal Callname As String, ByVal RemoteCallName As String, ByVal OIDCall As String)

        CurrentCallEventType = CallEventType
        CurrentRemoteCallEventType = RemoteCallEventType
        m_CurrentOIDCall = OIDCall

        Select Case CurrentCallEventType
            Case IPPhoneManager.CallEventTypeEnum.Dialing

            Case IPPhoneManager.CallEventTypeEnum.Initiated

            Case IPPhoneManager.CallEventTypeEnum.Established
                CallInProgress = True
                Me.CallTimer.Enabled = True
                ' Restarts the clock, so an answered outgoing call counts from the answer and not
                ' from the dial.
                CallStarted = Now

            Case IPPhoneManager.CallEventTypeEnum.RemoteIdle
                Me.CallTimer.Enabled = False
                CallInProgress = False

            Case IPPhoneManager.CallEventTypeEnum.Idle
                Me.CallTimer.Enabled = False
                CallInProgress = False

            Case Else

        End Select
        ' Control access must happen on the thread that owns the handle, so a cross-thread event
        ' goes through Invoke.
        If Me.InvokeRequired Then
            Dim d As New dDisplayStatus(AddressOf DisplayStatus)
            Me.Invoke(d)
        Else
            DisplayStatus()
        End If
    End Sub

    ''' <summary>
    ''' Each tick only refreshes the display. Invoke errors, such as after the form's handle is
    ''' gone, are swallowed so the pool thread does not fault.
    ''' </summary>
    Private Sub CallTimer_Elapsed(ByVal sender As Object, ByVal e As System.Timers.ElapsedEventArgs)
        Try
            Me.Invoke(New dDisplayStatus(AddressOf DisplayStatus))

        Catch ex As Exception

        End Try
    End Sub

#End Region

End Class
