' A base ribbon form for file-oriented screens: each ribbon tool click is first offered to
' RibbonExtender and otherwise routed to an overridable function that returns False here until a
' derived form overrides it. Panel 0 of the status bar carries text and panel 1 a progress bar.
' Callers drive these panels directly, through a UI timer, or from worker threads via marshalled
' setters. The form adds itself to OpenForms on Load and removes itself on FormClosing, and ribbon
' tabs are created, shown, hidden and selected by key.
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.Misc
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinTree
Imports Tortenix.CoreV4
Imports Tortenix.CoreV4.Common
Imports Tortenix.CoreV4.Runtime
Imports Tortenix.CoreV4.CoreFunctions
Imports Infragistics.Win.UltraWinStatusBar

Public Class frmFileBase
    Inherits Tortenix.CoreV4.frmBase

    Public FileName As String
    ''' <summary>
    ''' Changing the maximum pumps pending messages so the status bar repaints during long work on
    ''' the UI thread; handlers for other queued input can also run at that point.
    ''' </summary>
    Public Property ProgressMaximum As Integer
        Get
            Return StatusBar.Panels(1).ProgressBarInfo.Maximum
        End Get
        Set(value As Integer)
            StatusBar.Panels(1).ProgressBarInfo.Maximum = value
            Application.DoEvents()
        End Set
    End Property
    Public Property ProgressValue As Integer
        Get
            Return StatusBar.Panels(1).ProgressBarInfo.Value
        End Get
        Set(value As Integer)
            StatusBar.Panels(1).ProgressBarInfo.Value = value
            Application.DoEvents()
        End Set
    End Property
    ''' <summary>
    ''' The setter writes and pumps messages only when the text actually changes, so repeated
    ''' identical updates in a loop cost nothing.
    ''' </summary>
    Public Property StatusText As String
        Get
            Return StatusBar.Panels(0).Text
        End Get
        Set(value As String)
            If StatusBar.Panels(0).Text <> value Then
                StatusBar.Panels(0).Text = value
                Application.DoEvents()
            End If
        End Set
    End Property
#Region " Toolbar Tools "
    ''' <summary>
    ''' The Show*Tool properties index the tool collection directly with no error handling, unlike
    ''' SetToolVisibility.
    ''' </summary>
    Public Property ShowStartProcessTool() As Boolean
        Get
            Return tbFileBase.Tools("StartProcess").SharedProps.Visible
        End Get
        Set(value As Boolean)
            tbFileBase.Tools("StartProcess").SharedProps.Visible = value
        End Set
    End Property
    Public Property ShowOpenFileTool() As Boolean
        Get
            Return tbFileBase.Tools("Open").SharedProps.Visible
        End Get
        Set(value As Boolean)
            tbFileBase.Tools("Open").SharedProps.Visible = value
        End Set
    End Property
    Public Property ShowSaveFileTool() As Boolean
        Get
            Return tbFileBase.Tools("Save").SharedProps.Visible
        End Get
        Set(value As Boolean)
            tbFileBase.Tools("Save").SharedProps.Visible = value
        End Set
    End Property
    Public Property ShowSaveAsFileTool() As Boolean
        Get
            Return tbFileBase.Tools("SaveAs").SharedProps.Visible
        End Get
        Set(value As Boolean)
            tbFileBase.Tools("SaveAs").SharedProps.Visible = value
        End Set
    End Property
    Public Property ShowNewTool() As Boolean
        Get
            Return tbFileBase.Tools("New").SharedProps.Visible
        End Get
        Set(value As Boolean)
            tbFileBase.Tools("New").SharedProps.Visible = value
        End Set
    End Property
    Public Property ShowExportToXMLTool() As Boolean
        Get
            Return tbFileBase.Tools("ExportToXML").SharedProps.Visible
        End Get
        Set(value As Boolean)
            tbFileBase.Tools("ExportToXML").SharedProps.Visible = value
        End Set
    End Property
    Public Property ShowExportToExcelTool() As Boolean
        Get
            Return tbFileBase.Tools("ExportToExcel").SharedProps.Visible
        End Get
        Set(value As Boolean)
            tbFileBase.Tools("ExportToExcel").SharedProps.Visible = value
        End Set
    End Property
#End Region
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' If the logo cannot be obtained, the exception is swallowed, the ribbon keeps its default
        ' menu image and construction still completes.
        Try
            tbFileBase.Ribbon.ApplicationMenuButtonImage = Tortenix.CoreV4.StyleManager.LogoMenu()

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Unlike SetToolVisibility, an unknown tab or group key is not caught here, so the exception
    ''' reaches the caller.
    ''' </summary>
    Public Sub SetGroupVisibility(ByVal TabKey As String, ByVal GroupKey As String, ByVal Visibility As Boolean)
        tbFileBase.Ribbon.Tabs(TabKey).Groups(GroupKey).Visible = Visibility
    End Sub
    Public Sub SetToolVisibility(ByVal ToolName As String, ByVal Visibility As Boolean)
        ' Any failure is reported to the user through ShowErrorMessage instead of being thrown.
        Try
            tbFileBase.Tools(ToolName).SharedProps.Visible = Visibility
        Catch ex As Exception
            ShowErrorMessage("SetToolVisibility - Tool " & ToolName & " is not a member of this form", "SetToolVisibility")
        End Try
    End Sub
    Public Overridable Function StartProcess() As Boolean
        Return False
    End Function
    Public Overridable Function OpenFile() As Boolean
        Return False
    End Function
    Public Overridable Function SaveFile() As Boolean
        Return False
    End Function
    Public Overridable Function SaveFileAs() As Boolean
        Return False
    End Function
    Public Overridable Function NewCommand() As Boolean
        Return False
    End Function
    Public Overridable Function ExportExcel() As Boolean
        Return False
    End Function
    Public Overridable Function ExportXML() As Boolean
        Return False
    End Function
    Public Overridable Function Analysis() As Boolean
        Return False
    End Function
    Private Sub RibbonFileBase_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbFileBase.ToolClick


        ' Standard menu keys are handled by RibbonExtender first, and the form's own dispatch runs
        ' only when that call returns False.
        If Not RibbonExtender.ProcessStandardmenu(e.Tool.Key) Then

            Select Case e.Tool.Key
                Case "AboutTortenix"
                    ' ShowDialog does not dispose a modal form when it closes, hence the explicit
                    ' Dispose afterwards.
                    Dim objAbout As frmAbout
                    objAbout = New frmAbout
                    objAbout.ShowDialog()
                    objAbout.Dispose()
                ' The Boolean results of these overridable commands are ignored by the dispatcher.
                Case "New"
                    NewCommand()
                Case "Open"
                    OpenFile()
                Case "Save"
                    SaveFile()
                Case "SaveAs"
                    SaveFileAs()
                Case "StartProcess"
                    StartProcess()
                Case "Analysis"
                    Analysis()
                Case "Close"
                    Me.Close()
                ' Any key not matched above, including ExportToXML and ExportToExcel, is passed to
                ' ToolBarClick for derived forms to handle.
                Case Else
                    ToolBarClick(e)


            End Select
        End If

    End Sub
#Region " Progress Messages "
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can touch the status bar
    ''' without Invoke.
    ''' </summary>
    Private WithEvents ProgressTimer As New System.Windows.Forms.Timer
    Private OpenFileDialog As New System.Windows.Forms.OpenFileDialog
    Private SaveFileDialog As New System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' The value wraps to 1 rather than 0 when it reaches the maximum, e.g. with Maximum 3 a
    ''' cleared bar goes 0, 1, 2, 3, 1, 2, and so on, giving a cycling display.
    ''' </summary>
    Public Sub IncrementProgressValue()
        If StatusBar.Panels(1).ProgressBarInfo.Value = StatusBar.Panels(1).ProgressBarInfo.Maximum Then
            StatusBar.Panels(1).ProgressBarInfo.Value = 1
        Else
            StatusBar.Panels(1).ProgressBarInfo.Value += 1
        End If
    End Sub
    ''' <summary>
    ''' Interval is in milliseconds, and each tick advances the bar by one through
    ''' IncrementProgressValue until ProgressStopAutoDisplay is called.
    ''' </summary>
    Public Sub ProgressStartAutoDisplay(ByVal Interval As Integer)
        ProgressTimer.Interval = Interval
        ProgressTimer.Start()
    End Sub
    Public Sub ProgressStopAutoDisplay()
        ProgressTimer.Stop()
    End Sub
    ''' <summary>
    ''' Unlike the property setters, this writes the panels without pumping messages, so the repaint
    ''' waits until the UI thread is next idle.
    ''' </summary>
    Public Sub ProgressComplete(ByVal ProgressText As String)
        StatusBar.Panels(0).Text = ProgressText
        StatusBar.Panels(1).ProgressBarInfo.Value = StatusBar.Panels(1).ProgressBarInfo.Maximum
    End Sub
    ''' <summary>
    ''' Panel 0 is resized to fit the text measured with the form's font plus 5 pixels, e.g. a 120.4
    ''' pixel measurement gives CInt(125.4) = 125.
    ''' </summary>
    Public Sub ProgressStart(ByVal ProgressText As String, ByVal ShowLabel As Boolean)
        Dim objGraphics As System.Drawing.Graphics
        Dim objSizeF As System.Drawing.SizeF

        ' The Graphics object is disposed immediately after measuring because it holds an
        ' unmanaged device context.
        objGraphics = StatusBar.CreateGraphics
        objSizeF = objGraphics.MeasureString(ProgressText, Me.Font)
        objGraphics.Dispose()
        StatusBar.Panels(0).Width = CInt(objSizeF.Width + 5)
        StatusBar.Panels(0).Text = ProgressText
        StatusBar.Panels(1).ProgressBarInfo.ShowLabel = ShowLabel
    End Sub
    ''' <summary>
    ''' Resetting to 0 means the next IncrementProgressValue yields 1.
    ''' </summary>
    Public Sub ProgressClear()
        StatusBar.Panels(0).Text = ""
        StatusBar.Panels(1).ProgressBarInfo.Value = 0
    End Sub
    Private Sub ProgressTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProgressTimer.Tick
        IncrementProgressValue()
    End Sub
#End Region
    ''' <summary>
    ''' Derived forms may override this; the base version copies the form's Text into the ribbon
    ''' caption, so it must run after Text is set.
    ''' </summary>
    Protected Friend Overridable Sub InitialiseFunction()
        tbFileBase.Ribbon.Caption = Me.Text
    End Sub
    ''' <summary>
    ''' Removing the form here balances the OpenForms.Add in the Load handler.
    ''' </summary>
    Private Sub frmFileBase_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        OpenForms.Remove(Me)
        GC.Collect()
    End Sub
    Private Sub frmBase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        OpenForms.Add(Me)
        ' The icon is applied only when a product has been set in Common.
        If Not Common.Product Is Nothing Then
            Me.Icon = StyleManager.Icon()
        End If
    End Sub
    ''' <summary>
    ''' Receives every clicked tool key the base dispatcher does not recognise; the base version
    ''' does nothing and returns False.
    ''' </summary>
    Public Overridable Function ToolBarClick(e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) As Boolean
        Return False
    End Function
    ''' <summary>
    ''' The call is idempotent per key: an existing tab is returned unchanged, ignoring Description
    ''' and Visible.
    ''' </summary>
    Protected Friend Function AddRibbonTab(ByVal Key As String, ByVal Description As String, ByVal Visible As Boolean) As RibbonTab
        Dim objRibbonTab As RibbonTab
        If tbFileBase.Ribbon.Tabs.Exists(Key) Then
            Return tbFileBase.Ribbon.Tabs(Key)
        Else
            objRibbonTab = New RibbonTab(Key, Description)
            ' New tabs go into the non-inherited collection and are then moved before the tab
            ' keyed "Help", which must exist for the reposition to succeed.
            tbFileBase.Ribbon.NonInheritedRibbonTabs.AddRange(New RibbonTab() {objRibbonTab})
            tbFileBase.Ribbon.Tabs(objRibbonTab.Key).Reposition(tbFileBase.Ribbon.Tabs("Help"), RelativePosition.BeforeItem)
            objRibbonTab.Visible = Visible
            Return objRibbonTab

        End If

    End Function
    ''' <summary>
    ''' Selection is reassigned only when the requested tab is not already selected; a missing key
    ''' is reported through ShowErrorMessage.
    ''' </summary>
    Protected Friend Sub SwitchRibbonTab(ByVal Key As String)

        If tbFileBase.Ribbon.Tabs.Exists(Key) Then
            If tbFileBase.Ribbon.SelectedTab.Key <> Key Then
                tbFileBase.Ribbon.SelectedTab = tbFileBase.Ribbon.Tabs(Key)
            End If
        Else
            ShowErrorMessage("Cannot switch to Ribbon Tab " & Key & " it does not exist", "SwitchRibbonTab")

        End If

    End Sub
    ''' <summary>
    ''' The tab is hidden first, and selection moves to NewRibbonTabKey only if that tab exists,
    ''' otherwise selection is left as it is.
    ''' </summary>
    Protected Friend Sub HideRibbonTab(ByVal Key As String, ByVal NewRibbonTabKey As String)

        If tbFileBase.Ribbon.Tabs.Exists(Key) Then
            tbFileBase.Ribbon.Tabs(Key).Visible = False
            If tbFileBase.Ribbon.Tabs.Exists(NewRibbonTabKey) Then
                tbFileBase.Ribbon.SelectedTab = tbFileBase.Ribbon.Tabs(NewRibbonTabKey)
            End If
        Else
            ShowErrorMessage("Cannot hide to Ribbon Tab " & Key & " it does not exist", "SwitchRibbonTab")
        End If

    End Sub
    ''' <summary>
    ''' A missing key is reported through ShowErrorMessage, and SelectTab controls whether the tab
    ''' is also selected after it is shown.
    ''' </summary>
    Protected Friend Sub ShowRibbonTab(ByVal Key As String, ByVal SelectTab As Boolean)
        If tbFileBase.Ribbon.Tabs.Exists(Key) Then
            tbFileBase.Ribbon.Tabs(Key).Visible = True
            If SelectTab Then
                tbFileBase.Ribbon.SelectedTab = tbFileBase.Ribbon.Tabs(Key)
            End If
        Else
            ShowErrorMessage("Cannot hide to Ribbon Tab " & Key & " it does not exist", "SwitchRibbonTab")
        End If

    End Sub
#Region "Set progress information from a worker thread"

    ' This delegate enables asynchronous calls for setting
    ' the progress and status text property in a thread-safe way. 
    Protected Delegate Sub dsetProgressValue(ByVal [value] As Integer)
    ''' <summary>
    ''' Each delegate matches the signature of its setter, so the setter can pass itself to Invoke.
    ''' </summary>
    Protected Delegate Sub dsetProgressMaximum(ByVal [value] As Integer)
    Protected Delegate Sub dSetStatusText(ByVal [value] As String)
    ''' <summary>
    ''' Called off the UI thread, this re-enters itself on the UI thread, where InvokeRequired is
    ''' False and the property setter runs.
    ''' </summary>
    Protected Sub setProgressValue(ByVal [value] As Integer)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.InvokeRequired Then
            Dim d As New dsetProgressValue(AddressOf setProgressValue)
            ' Invoke is synchronous, so the worker thread blocks until the UI thread has applied
            ' the value.
            Me.Invoke(d, New Object() {[value]})
        Else
            Me.ProgressValue = [value]
        End If
    End Sub
    ''' <summary>
    ''' The same marshalling pattern as setProgressValue applies, ending in the ProgressMaximum
    ''' setter.
    ''' </summary>
    Protected Sub setProgressMaximum(ByVal [value] As Integer)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.InvokeRequired Then
            Dim d As New dsetProgressMaximum(AddressOf setProgressMaximum)
            Me.Invoke(d, New Object() {[value]})
        Else
            Me.ProgressMaximum = [value]
        End If
    End Sub
    ''' <summary>
    ''' Text is routed through the StatusText property, so an unchanged value still costs one Invoke
    ''' from a worker but no repaint.
    ''' </summary>
    Protected Sub setStatusText(ByVal [value] As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.InvokeRequired Then
            Dim d As New dSetStatusText(AddressOf setStatusText)
            Me.Invoke(d, New Object() {[value]})
        Else
            Me.StatusText = [value]
        End If
    End Sub
#End Region
End Class
