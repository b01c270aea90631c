' Base form for running one long operation from a ribbon toolbar and reporting its progress in a
' status bar. A "StartProcess" click sets isProcessing, gathers option strings from
' GetProcessOptions, writes them to the status text, builds a new UpdateContext, calls
' StartProcess and then passes its result to ProcessComplete. Closing is refused while
' isProcessing is true. Progress is shown through properties that pump messages, a timer that
' steps the bar, and setters that route calls from worker threads to the UI thread. Load adds the
' form to Common.OpenForms and a successful close removes it.
Imports Tortenix.CoreV4
Imports System.ComponentModel
Imports System.Text

Public Class frmProcessBase
    Inherits frmBase
    ''' <summary>
    ''' True only while the "StartProcess" click is inside StartProcess; frm_Closing reads it to
    ''' cancel the close.
    ''' </summary>
    Private isProcessing As Boolean
    Public FileName As String
    ''' <summary>
    ''' It has a Tick event, so this is the Windows Forms timer, which ticks on the UI thread and
    ''' only when messages are being pumped, such as during the DoEvents calls below.
    ''' </summary>
    Private WithEvents ProgressTimer As New Timer
    Private OpenFileDialog As New OpenFileDialog
    Public SaveFileDialog As New SaveFileDialog
    ''' <summary>
    ''' Rebuilt on each "StartProcess" click before StartProcess runs, so subclasses can read it
    ''' inside their override.
    ''' </summary>
    Public UpdateContext As DataObject.UpdateContext


    Public Sub New()

        InitializeComponent()
        Me.isProcessing = False

        'Load the Application Logo
        Try
            ' A failure to load the logo is swallowed so that the form is still built.
            tbProcessBase.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu()
        Catch ex As Exception

        End Try


    End Sub


#Region "Properties"

    Public Property ProgressMaximum As Integer
        Get
            Return StatusBar.Panels("Progress").ProgressBarInfo.Maximum
        End Get
        Set(value As Integer)
            StatusBar.Panels("Progress").ProgressBarInfo.Maximum = value
            ' DoEvents repaints the bar while the UI thread is busy, but it also runs any other
            ' queued events, such as clicks and timer ticks.
            Application.DoEvents()
        End Set
    End Property
    Public Property ProgressValue As Integer
        Get
            Return StatusBar.Panels("Progress").ProgressBarInfo.Value
        End Get
        Set(value As Integer)
            StatusBar.Panels("Progress").ProgressBarInfo.Value = value
            Application.DoEvents()
        End Set
    End Property
    Public Property StatusText As String
        Get
            Return StatusBar.Panels("Message").Text
        End Get
        Set(value As String)
            ' Messages are only pumped when the text really changes, so setting the same text
            ' again costs nothing.
            If StatusBar.Panels("Message").Text <> value Then
                StatusBar.Panels("Message").Text = value
                Application.DoEvents()
            End If
        End Set
    End Property
    Public Property ShowProgressBar As Boolean
        Get
            Return StatusBar.Panels("Progress").Visible
        End Get
        Set(value As Boolean)
            StatusBar.Panels("Progress").Visible = value
            ' A visible bar fixes the message panel's width to leave room for the bar; a hidden
            ' bar lets the message panel size itself.
            If value Then
                StatusBar.Panels("Message").SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Fixed
            Else
                StatusBar.Panels("Message").SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Automatic
            End If
        End Set
    End Property
    Public Sub SetToolVisibility(ToolName As String, Visible As Boolean)

        Try
            ' An unknown tool key throws, and the handler turns that into an error message instead
            ' of an exception.
            Me.tbProcessBase.Tools(ToolName).SharedProps.Visible = Visible
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("SetToolVisibility - Tool " + ToolName + " is not a member of this form", "SetToolVisibility")
        End Try

    End Sub
    Public Sub SetToolCaption(ToolName As String, Caption As String)

        Try
            Me.tbProcessBase.Tools(ToolName).SharedProps.Caption = Caption
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("SetToolVisibility - Tool " + ToolName + " is not a member of this form", "SetToolVisibility")
        End Try

    End Sub

#End Region

#Region "Subs and Functons"

    ''' <summary>
    ''' The value wraps to 1, not 0, when it reaches the maximum; with Maximum = 3 the ticks give 1,
    ''' 2, 3, 1, 2 and so on.
    ''' </summary>
    Public Sub IncrementProgressValue()
        'Confirms status of Progress Bar
        If StatusBar.Panels("Progress").ProgressBarInfo.Value = StatusBar.Panels("Progress").ProgressBarInfo.Maximum Then
            StatusBar.Panels("Progress").ProgressBarInfo.Value = 1
        Else
            StatusBar.Panels("Progress").ProgressBarInfo.Value += 1
        End If
    End Sub

    Public Sub ProgressStartAutoDisplay(ByVal Interval As Integer)
        ' Starts a timer to update the progress bar - used to increment when there are large gridviews just being populated 
        ProgressTimer.Interval = Interval
        ProgressTimer.Start()

    End Sub
    ''' <summary>
    ''' Same as the overload above with a fixed 100 ms interval.
    ''' </summary>
    Public Sub ProgressStartAutoDisplay()
        ' Starts a timer to update the progress bar - used to increment when there are large gridviews just being populated 
        ProgressTimer.Interval = 100
        ProgressTimer.Start()

    End Sub
    Public Sub ProgressStopAutoDisplay()
        ' Stops the timer to update the progress bar
        ProgressTimer.Stop()

    End Sub

    ''' <summary>
    ''' The timer is not stopped here; if it is still running, the next tick wraps the full bar back
    ''' to 1.
    ''' </summary>
    Public Sub ProgressComplete(ByVal ProgressText As String)
        'Updates the text to display the result
        StatusBar.Panels("Message").Text = ProgressText
        StatusBar.Panels("Progress").ProgressBarInfo.Value = StatusBar.Panels("Progress").ProgressBarInfo.Maximum
    End Sub

    ''' <summary>
    ''' The bar's value is left as it is; call ProgressClear first to start from 0.
    ''' </summary>
    Public Sub ProgressStart(ByVal ProgressText As String, ShowLabel As Boolean)
        StatusBar.Panels("Message").Text = ProgressText
        StatusBar.Panels("Progress").ProgressBarInfo.ShowLabel = ShowLabel

    End Sub
    Public Sub ProgressClear()
        StatusBar.Panels("Message").Text = ""
        StatusBar.Panels("Progress").ProgressBarInfo.Value = 0

    End Sub
    Public Sub StartCircle()
        LoadingCircle.Active = True
    End Sub
    Public Sub StopCircle()
        LoadingCircle.Active = False
    End Sub
#End Region

#Region ":: Menu and Toolbar Procesing"

    ''' <summary>
    ''' Subclasses override this to do the work; the click handler catches any exception it throws
    ''' and treats it as False.
    ''' </summary>
    Public Overridable Function StartProcess() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' Subclasses add readable option strings to the list, which are shown in the status text
    ''' before the process starts.
    ''' </summary>
    Public Overridable Sub GetProcessOptions(ByRef Options As List(Of String))

    End Sub
    ''' <summary>
    ''' Always called after StartProcess, with False if StartProcess threw.
    ''' </summary>
    Public Overridable Sub ProcessComplete(result As Boolean)

    End Sub

    Private Sub Ribbon_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbProcessBase.ToolClick
        ' Keys handled by RibbonExtender.ProcessStandardmenu stop here; only unhandled keys reach
        ' the cases below.
        If Not RibbonExtender.ProcessStandardmenu(e.Tool.Key) Then
            Select Case e.Tool.Key
                Case "AboutTortenix"
                    Dim frmAbout As New frmAbout()
                    frmAbout.ShowDialog()
                    ' A form shown with ShowDialog is not disposed when it closes, so it is
                    ' disposed here.
                    frmAbout.Dispose()

                Case "Quit"
                    Me.Close()

                Case "StartProcess"
                    Dim Result As Boolean = False
                    Me.isProcessing = True
                    Dim Options As New List(Of String)
                    GetProcessOptions(Options)
                    Dim Sb As New StringBuilder
                    Sb.Append($"Process {m_FunctionKey} Started")
                    If Options.Count > 0 Then
                        Sb.Append(" with options : ")
                        For Each s As String In Options
                            Sb.Append(s)
                            Sb.Append(", ")
                        Next
                        ' Removes the trailing ", "; options "A" and "B" give "Process X Started
                        ' with options : A, B".
                        Sb.Remove(Sb.Length - 2, 2)
                    End If
                    ' The StatusText setter pumps messages, so this text is shown before
                    ' StartProcess blocks the UI thread.
                    Me.StatusText = Sb.ToString()


                    ' Ties the run to the current user's ID and this form's m_FunctionKey.
                    UpdateContext = New DataObject.UpdateContext(Common.CurrenttblUser.UserID, m_FunctionKey)

                    Try
                        Result = Me.StartProcess()
                    Catch ex As Exception
                        CoreFunctions.ShowErrorMessage($"Error while processing: {ex.Message}", "An Error Occurred")
                        Result = False
                    Finally
                        ' Cleared in Finally so that the form can still close after a failed run.
                        Me.isProcessing = False
                    End Try

                    Me.ProcessComplete(Result)

                Case Else
                    ' Any other key goes to the subclass; its return value is not used.
                    Me.ToolBarClick(e)


            End Select
        End If
    End Sub
    Public Overridable Function ToolBarClick(e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Shows an error and returns Nothing for an unknown key, so callers must check the result.
    ''' </summary>
    Function getRibbonTab(ByVal key As String) As Infragistics.Win.UltraWinToolbars.RibbonTab
        If tbProcessBase.Ribbon.Tabs.Exists(key) Then
            Return tbProcessBase.Ribbon.Tabs(key)
        Else
            CoreFunctions.ShowErrorMessage("GetRibbonTab - Tab " + key + " is not a member of this form", "GetRibbonTab")
            Return Nothing
        End If

    End Function

    Protected Friend Sub SetRibbonGroupVisibility(ByVal RibbonTabKey As String, ByVal RibbonGroupKey As String, ByVal Visible As Boolean)
        If tbProcessBase.Ribbon.Tabs.Exists(RibbonTabKey) AndAlso tbProcessBase.Ribbon.Tabs(RibbonTabKey).Groups.Exists(RibbonGroupKey) Then
            tbProcessBase.Ribbon.Tabs(RibbonTabKey).Groups(RibbonGroupKey).Visible = Visible
        Else
            CoreFunctions.ShowErrorMessage("SetRibbonGroupVisibility - Tab " + RibbonTabKey + " Group " + RibbonGroupKey + " is not a member of this form", "SetRibbonGroupVisibility")
        End If
    End Sub

    Protected Friend Function AddRibbonTab(ByVal Key As String, ByVal Description As String, ByVal Visible As Boolean) As Infragistics.Win.UltraWinToolbars.RibbonTab

        ' An existing tab is returned as it is; Description and Visible are not applied to it.
        If tbProcessBase.Ribbon.Tabs.Exists(Key) Then
            Return tbProcessBase.Ribbon.Tabs(Key)
        Else
            Dim MeetingsPanelsTab = New Infragistics.Win.UltraWinToolbars.RibbonTab(Key, Description)
            tbProcessBase.Ribbon.NonInheritedRibbonTabs.AddRange(New Infragistics.Win.UltraWinToolbars.RibbonTab() {MeetingsPanelsTab})
            ' New tabs are placed before the "Help" tab, which therefore has to exist in the
            ' ribbon.
            tbProcessBase.Ribbon.Tabs(MeetingsPanelsTab.Key).Reposition(tbProcessBase.Ribbon.Tabs("Help"), Infragistics.Win.RelativePosition.BeforeItem)
            MeetingsPanelsTab.Visible = Visible

            Return MeetingsPanelsTab
        End If

    End Function

#End Region
    Private Sub ProgressTimer_Tick(sender As Object, e As EventArgs) Handles ProgressTimer.Tick
        IncrementProgressValue()
    End Sub
    ''' <summary>
    ''' Paired with frmBase_Load: the form leaves Common.OpenForms only when the close is not
    ''' cancelled.
    ''' </summary>
    Private Sub frm_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If isProcessing Then
            CoreFunctions.ShowErrorMessage("Form could not be closed as it is still processing", "Processing")
            e.Cancel = True
        Else
            Common.OpenForms.Remove(Me)
            GC.Collect()
        End If
    End Sub

    Protected Friend Overridable Sub InitialiseFunction()
        ' The ribbon caption is copied from the form's Text, so Text must be set before this is
        ' called.
        Me.tbProcessBase.Ribbon.Caption = Me.Text
    End Sub


    Private Sub frmBase_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Common.OpenForms.Add(Me)

        If Common.Product IsNot Nothing Then
            Me.Icon = StyleManager.Icon()
        End If

    End Sub
    'Delegate Declarations to allow access to Thread Components
    Protected Delegate Sub dSetStatusText(ByVal value As String)
    Protected Delegate Sub dsetProgressMaximum(ByVal value As Integer)
    Protected Delegate Sub dsetProgressValue(ByVal value As Integer)

    ''' <summary>
    ''' Invoke runs this same method on the UI thread and waits for it, where InvokeRequired is
    ''' False and the property is set.
    ''' </summary>
    Protected Sub setProgressValue(ByVal value As Integer)
        'This function is used to update the progress bar from a thread - This avoids control not 
        'held by thread - error
        If Me.InvokeRequired Then
            Me.Invoke(New dsetProgressValue(AddressOf setProgressValue), New Object() {value})
        Else
            Me.ProgressValue = value
        End If
    End Sub
    Protected Sub setProgressMaximum(ByVal value As Integer)
        'This function is used to update the progress bar from a thread - This avoids control not 
        'held by thread - error
        If Me.InvokeRequired Then
            ' Same marshalling as setProgressValue, applied to the bar's maximum.
            Me.Invoke(New dsetProgressMaximum(AddressOf setProgressMaximum), New Object() {value})
        Else
            Me.ProgressMaximum = value
        End If
    End Sub
    Protected Sub setStatusText(ByVal value As String)
        'This function is used to update the progressbar from a thread - This avoids contril not
        'held bby therad - error
        If Me.InvokeRequired Then
            ' Same marshalling for the message text; the property setter then skips unchanged
            ' text.
            Me.Invoke(New dSetStatusText(AddressOf setStatusText), New Object() {value})

        Else
            Me.StatusText = value
        End If

    End Sub

End Class
