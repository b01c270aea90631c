' Base form for analysis screens, with a ribbon, a parameters tab and a results grid, plus
' status-bar text and a progress bar. Ribbon clicks go to one handler: the StartAnalysis button
' calls the overridable getAnalysisResults, binds the returned table to the grid and switches to
' the Results tab. The export button saves that grid to an xls file. Status-bar panel 0 holds the
' text and panel 1 the progress bar. The set* helpers marshal updates from worker threads onto the
' UI thread, and a UI timer can advance the bar on its own. Each instance adds itself to
' Common.OpenForms on Load and removes itself on Closing.
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinToolbars
Public Class frmAnalysisBase
    Inherits frmBase
    ''' <summary>
    ''' Delegate types used by the set* helpers to re-enter themselves on the UI thread through
    ''' Invoke.
    ''' </summary>
    Protected Delegate Sub dSetStatusText(ByVal value As String)
    Protected Delegate Sub dsetProgressValue(ByVal value As Integer)
    Protected Delegate Sub dsetProgressMaximum(ByVal value As Integer)
    Property ProgressMaximum() As Integer
        Get
            Return statusBar.Panels(1).ProgressBarInfo.Maximum
        End Get
        Set(ByVal Value As Integer)
            ' DoEvents pumps pending messages so the bar repaints even while long work is running
            ' on the UI thread.
            statusBar.Panels(1).ProgressBarInfo.Maximum = Value
            Application.DoEvents()
        End Set
    End Property
    Property ProgressValue() As Integer
        Get
            Return statusBar.Panels(1).ProgressBarInfo.Value
        End Get
        Set(ByVal Value As Integer)
            statusBar.Panels(1).ProgressBarInfo.Value = Value
            Application.DoEvents()
        End Set
    End Property
    Property StatusText() As String
        Get
            Return statusBar.Panels(0).Text
        End Get
        Set(ByVal Value As String)
            ' Writing and pumping messages happen only when the text actually changes, so repeated
            ' identical updates cost nothing.
            If statusBar.Panels(0).Text <> Value Then
                statusBar.Panels(0).Text = Value
                Application.DoEvents()
            End If
        End Set
    End Property
    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can touch the status bar
    ''' directly.
    ''' </summary>
    Private WithEvents ProgressTimer As New System.Windows.Forms.Timer()
    Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            If Not Tortenix.CoreV4.Common.Product Is Nothing Then
                tbMain.Ribbon.ApplicationMenuButtonImage = StyleManager.LogoMenu
            End If

        Catch ex As Exception
        End Try

        ' The Results group and the ViewResults button stay hidden until an analysis returns rows.
        tbMain.Ribbon.Tabs("Analysis").Groups("Results").Visible = False

        tbMain.Tools("ViewResults").SharedProps.Visible = False


    End Sub
    Public Sub SetToolVisibility(ByVal ToolName As String, ByVal Visible As Boolean)
        Try
            ' Any exception from the lookup or assignment, such as an unknown tool key, is caught
            ' and shown as an error naming the tool.
            tbMain.Tools(ToolName).SharedProps.Visible = Visible
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage("SetToolVisibility - Tool " & ToolName & " is not a member of this form", "SetToolVisibility")
        End Try

    End Sub
    Public Sub IncrementProgressValue()
        ' The bar wraps back to 1, not 0, once it reaches Maximum. With Maximum 3 the values run
        ' 1, 2, 3, 1, 2, and so on, giving an endless busy indicator.
        If statusBar.Panels(1).ProgressBarInfo.Value = statusBar.Panels(1).ProgressBarInfo.Maximum Then
            statusBar.Panels(1).ProgressBarInfo.Value = 1
        Else
            statusBar.Panels(1).ProgressBarInfo.Value += 1
        End If
    End Sub
    Public Sub ProgressStartAutoDisplay(ByVal Interval As Integer)
        ProgressTimer.Interval = Interval
        ProgressTimer.Start()
    End Sub
    Public Sub ProgressStartAutoDisplay()
        ' Overload with a default interval of 100 ms, which gives ten increments per second.
        ProgressTimer.Interval = 100
        ProgressTimer.Start()
    End Sub

    Public Sub ProgressStopAutoDisplay()
        ProgressTimer.Stop()
    End Sub
    Public Sub ProgressComplete(ByVal ProgressText As String)
        statusBar.Panels(0).Text = ProgressText
        statusBar.Panels(1).ProgressBarInfo.Value = statusBar.Panels(1).ProgressBarInfo.Maximum
    End Sub
    ''' <summary>
    ''' Panel 0 is sized to fit the text measured in the form's font, plus 5 pixels. A measured
    ''' width of 112.4 gives 117.4, which CInt rounds to 117.
    ''' </summary>
    Public Sub ProgressStart(ByVal ProgressText As String, ByVal ShowLabel As Boolean)
        Dim g As Graphics = statusBar.CreateGraphics
        Dim ProgressWidth As SizeF = g.MeasureString(ProgressText, Font)
        g.Dispose()
        statusBar.Panels(0).Width = CInt(ProgressWidth.Width + 5)
        statusBar.Panels(0).Text = ProgressText
        statusBar.Panels(1).ProgressBarInfo.ShowLabel = ShowLabel
    End Sub
    ''' <summary>
    ''' Clear the status text and reset the progress bar to 0
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ProgressClear()
        statusBar.Panels(0).Text = ""
        statusBar.Panels(1).ProgressBarInfo.Value = 0

    End Sub
    ''' <summary>
    ''' The base version returns Nothing, so the StartAnalysis button reports "0 records returned"
    ''' unless a derived form overrides this to run its query.
    ''' </summary>
    Public Overridable Function getAnalysisResults() As DataTable
        Return Nothing
    End Function
    Private Sub Ribbon_ToolClick(sender As Object, e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbMain.ToolClick
        ' When the shared standard-menu handler returns True the click counts as handled, and none
        ' of the cases below run.
        If RibbonExtender.ProcessStandardmenu(e.Tool.Key) Then

        Else
            Select Case e.Tool.Key
                Case "AboutTortenix"
                    Dim frm As New frmAbout
                    frm.ShowDialog()
                    frm.Dispose()
                Case "Close"
                    Close()
                Case "StartAnalysis"
                    Dim results As DataTable = Nothing
                    Try
                        ' Any exception from the derived query is shown to the user, and the
                        ' handler exits with the grid left unchanged.
                        results = getAnalysisResults()


                    Catch ex As System.Exception
                        CoreFunctions.ShowErrorMessage(String.Format("Error while querying database: {0}", ex.Message), "An Error Occurred")
                        Exit Sub
                    End Try

                    If results Is Nothing OrElse results.Rows.Count = 0 Then
                        CoreFunctions.ShowErrorMessage("0 records returned", "No Data")
                    Else
                        dgResults.DataSource = results
                        tcMain.Tabs("Results").Selected = True
                        tbMain.Ribbon.Tabs("Analysis").Groups("Results").Visible = True
                        ' Only the caption changes, and the key stays "StartAnalysis", so a later
                        ' click runs this same branch again.
                        tbMain.Tools("StartAnalysis").SharedProps.Caption = "Refresh Analysis"

                    End If

                Case "ViewParameters"
                    ' ViewParameters and ViewResults swap visibility, so only the button leading
                    ' to the other tab is shown.
                    tbMain.Tools("ViewResults").SharedProps.Visible = True
                    tbMain.Tools("ViewParameters").SharedProps.Visible = False
                    tcMain.Tabs("Parameters").Selected = True
                Case "ViewResults"
                    tbMain.Tools("ViewResults").SharedProps.Visible = False
                    tbMain.Tools("ViewParameters").SharedProps.Visible = True
                    tcMain.Tabs("Results").Selected = True
                Case "ExportToExcel"
                    Try
                        ' The status text is set before the dialog opens, and it is cleared again
                        ' on cancel or on failure.
                        setStatusText("Exporting - Please wait...")
                        Dim dlg As New SaveFileDialog
                        Dim InitialDirectory As String = Tortenix.CoreV4.Common.curConfiguration.SharedLocation

                        ' If the shared location exists, an Export subfolder inside it is used and
                        ' created when absent. Otherwise the configured path is passed to the
                        ' dialog unchanged.
                        If IO.Directory.Exists(InitialDirectory) Then
                            InitialDirectory = IO.Path.Combine(Tortenix.CoreV4.Common.curConfiguration.SharedLocation, "Export")

                            If Not IO.Directory.Exists(InitialDirectory) Then
                                IO.Directory.CreateDirectory(InitialDirectory)
                            End If
                        End If

                        dlg.InitialDirectory = InitialDirectory
                        dlg.Filter = "xls|*.xls"
                        ' The default name is the year followed by the zero-padded month and day.
                        ' Month 3 and day 7 end the name in "0307".
                        dlg.FileName = String.Format("Export_{0}{1}{2}", Now.Year, Format(Now.Month, "00"), Format(Now.Day, "00"))
                        Dim results As DialogResult = dlg.ShowDialog

                        If results = DialogResult.OK Then
                            Dim ger As New Infragistics.Win.UltraWinGrid.ExcelExport.UltraGridExcelExporter
                            ' No formatting options are carried over, so only the grid's data is
                            ' written.
                            ger.ExportFormattingOptions = Infragistics.Win.UltraWinGrid.ExcelExport.ExportFormattingOptions.None

                            ger.Export(dgResults, dlg.FileName)

                            ' The count comes from the grid's rows, not the source DataTable.
                            Tortenix.CoreV4.CoreFunctions.ShowMessage(String.Format("Export Complete - {0} records exported", dgResults.Rows.Count), "Export To Excel")
                            setStatusText("Export Complete")
                        Else
                            setStatusText("")
                        End If

                    Catch ex As Exception
                        setStatusText("")

                        Tortenix.CoreV4.CoreFunctions.ShowMessage("The export failed with the following issue - " & ex.Message, "Export To Excel")
                    End Try


            End Select
        End If
    End Sub
    Private Sub ProgressTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProgressTimer.Tick
        IncrementProgressValue()

    End Sub

    Private Sub frm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Removes the form from the shared open-forms list that frmBase_Load added it to.
        Common.OpenForms.Remove(Me)
        GC.Collect()
    End Sub
    ''' <summary>
    ''' Copies the form's Text into the ribbon caption; derived forms can override this to add their
    ''' own setup.
    ''' </summary>
    Protected Friend Overridable Sub InitialiseFunction()
        tbMain.Ribbon.Caption = Me.Text
    End Sub
    Private Sub frmBase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Common.OpenForms.Add(Me)

        If Not Tortenix.CoreV4.Common.Product Is Nothing Then
            Me.Icon = StyleManager.Icon
        End If


    End Sub

    Protected Sub setProgressValue(ByVal value As Integer)
        ' The delegate points back to this same method. On a worker thread Invoke runs it on the
        ' UI thread, where InvokeRequired is False and the property is set directly. Invoke blocks
        ' until that is done.
        Dim b As New dsetProgressValue(AddressOf setProgressValue)
        If Me.InvokeRequired Then
            ' This is a worker thread so delegate the task.
            Me.Invoke(b, value)
        Else
            ' This is the UI thread so perform the task.
            Me.ProgressValue = value
        End If
    End Sub

    ''' <summary>
    ''' Same marshalling pattern as setProgressValue, applied to the bar's Maximum.
    ''' </summary>
    Protected Sub setProgressMaximum(ByVal value As Integer)
        Dim b As New dsetProgressMaximum(AddressOf setProgressMaximum)
        If Me.InvokeRequired Then
            ' This is a worker thread so delegate the task.
            Me.Invoke(b, value)
        Else
            ' This is the UI thread so perform the task.
            Me.ProgressMaximum = value
        End If
    End Sub
    ''' <summary>
    ''' Set the status text on the form
    ''' </summary>
    ''' <param name="value"></param>
    ''' <remarks></remarks>
    Protected Sub setStatusText(ByVal value As String)
        ' Same marshalling pattern, and StatusText then skips the write when the text is
        ' unchanged.
        Dim b As New dSetStatusText(AddressOf setStatusText)
        If Me.InvokeRequired Then
            ' This is a worker thread so delegate the task.
            Me.Invoke(b, value)
        Else
            ' This is the UI thread so perform the task.
            Me.StatusText = value
        End If
    End Sub


End Class
