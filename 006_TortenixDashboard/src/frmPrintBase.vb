' Provides a base form for report-printing screens. Clicking the Preview ribbon tool builds an
' update context and runs PreviewReport, which asks the subclass to fill Reports through
' DefineReports, reads each report's data and hands it to a single frmAnalysis for display.
' Subclasses shape the run through overridable hooks: before and after each report, when
' relationships are set, and when frmAnalysis raises report-object or publish-data events. Status
' text goes to status bar panel 0 and progress to the bar in panel 1, and the set* helpers move
' those updates onto the UI thread first. The form adds itself to the shared open-forms list on
' load and removes itself on closing.
Option Strict On
Imports Tortenix.Connector
Imports Tortenix.DataObject
Imports Tortenix.Insight
Imports System.ComponentModel
Imports Tortenix.Models

Public Class frmPrintBase
    Inherits Tortenix.CoreV4.frmBase

#Region "Variables"

    ''' <summary>
    ''' Filled by a DefineReports override. PreviewReport then works through the list in order.
    ''' </summary>
    Protected Friend Reports As New List(Of Report)
    ''' <summary>
    ''' Rebuilt on every Preview click from the current user's ID and m_FunctionKey.
    ''' </summary>
    Protected Friend UpdateContext As UpdateContext
    ''' <summary>
    ''' These delegates let each set* helper call itself again on the UI thread through Invoke.
    ''' </summary>
    Protected Delegate Sub dSetStatusText(ByVal value As String)
    Protected Delegate Sub dsetProgressMaximum(ByVal value As Integer)
    Protected Delegate Sub dsetProgressValue(ByVal value As Integer)
    ''' <summary>
    ''' Cached bar maximum. The ProgressMaximum setter writes to the bar only when a new value
    ''' differs from this cache.
    ''' </summary>
    Private m_ProgressMaximum As Integer

#End Region

#Region "Properties"

    Public Property ProgressMaximum() As Integer
        Get
            Return Me.m_ProgressMaximum
        End Get
        Set(ByVal value As Integer)
            ' ReportDocument_Progress writes the bar's maximum directly and keeps
            ' m_ProgressMaximum in step with it.
            If Me.m_ProgressMaximum <> value Then
                Me.m_ProgressMaximum = value
                ' Skips the write once the status bar is disposed while the form closes. DoEvents
                ' lets the bar repaint during long synchronous work.
                If Not Me.StatusBar.IsDisposed Then
                    StatusBar.Panels(1).ProgressBarInfo.Maximum = value
                    Application.DoEvents()
                End If
            End If
        End Set
    End Property

    Public Property ProgressValue() As Integer
        Get
            ' Reads the bar itself rather than a cached field, unlike ProgressMaximum.
            Return Me.StatusBar.Panels(1).ProgressBarInfo.Value
        End Get
        Set(ByVal value As Integer)
            If Not Me.StatusBar.IsDisposed Then
                StatusBar.Panels(1).ProgressBarInfo.Value = value
                Application.DoEvents()
            End If
        End Set
    End Property

    Public Property StatusText() As String
        Get
            Return Me.StatusBar.Panels(0).Text
        End Get
        Set(ByVal value As String)
            If Not Me.StatusBar.IsDisposed Then
                ' DoEvents runs only when the text actually changes, so repeated identical calls
                ' cost nothing.
                If StatusBar.Panels(0).Text <> value Then
                    StatusBar.Panels(0).Text = value
                    Application.DoEvents()
                End If
            End If
        End Set
    End Property

    Public Property RibbonText() As String
        Get
            Return tbPrintBase.Ribbon.Caption
        End Get
        Set(ByVal value As String)
            tbPrintBase.Ribbon.Caption = value
        End Set
    End Property

#End Region

#Region "Virtual methods"

    ''' <summary>
    ''' Called only when frmAnalysis.DisplayReport returns True for this report.
    ''' </summary>
    Protected Overridable Sub AfterReportProduced(ByVal Report As Report)
    End Sub

    ''' <summary>
    ''' Called before data is read, and only if the report has no error yet. An override can set
    ''' ErrorStatus to skip reading and display for that report.
    ''' </summary>
    Protected Overridable Sub BeforeReportProduced(ByVal Report As Report)
    End Sub

    ''' <summary>
    ''' Called only after data was read and returned at least one row, just before display.
    ''' </summary>
    Protected Overridable Sub SetRelationships(ByVal Report As Report)
    End Sub

    Protected Overridable Sub InitialiseFunction()
        tbPrintBase.Ribbon.Caption = Me.Text
    End Sub

    ''' <summary>
    ''' The base only shows an error. If Reports stays empty, PreviewReport's loop does nothing.
    ''' </summary>
    Protected Overridable Sub DefineReports()
        CoreV4.CoreFunctions.ShowErrorMessage("You must override the base method DefineReports", "Use of frmPrintBase")
    End Sub

    ''' <summary>
    ''' Receives the element and arguments from frmAnalysis's ProcessReportObject event through
    ''' ReportDocument_ProcessReportObject.
    ''' </summary>
    Protected Overridable Sub ProcessReportObject(ByVal ReportElement As Tortenix.Insight.ReportElement, ByVal e As ProcessReportObject_EventArgs)
    End Sub

    Protected Overridable Sub ProcessGetPublishData(ByVal e As InsightGetPublishData_EventArgs)
    End Sub

    Public Overridable Sub PrintFromRecordCard(ByVal FunctionKey As String, ByVal dGetReportParameters As [Delegate])
        CoreV4.CoreFunctions.ShowErrorMessage("You must override the base method PrintFromRecordCard", "Used in frmPrintBase")
    End Sub

#End Region

#Region "Public Methods"

    Public Sub New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Try
            ' A failure to load the logo image is ignored, so the form still constructs.
            tbPrintBase.Ribbon.ApplicationMenuButtonImage = CoreV4.StyleManager.LogoMenu
        Catch ex As Exception
        End Try
    End Sub

    Public Sub SetToolVisibility(ByVal ToolName As String, ByVal Visible As Boolean)
        Try
            ' An unknown key makes Tools.Item throw. The error is caught and shown as a message
            ' instead of propagating.
            Me.tbPrintBase.Tools.Item(ToolName).SharedProps.Visible = Visible
        Catch ex As Exception
            CoreV4.CoreFunctions.ShowErrorMessage("SetToolVisibility - Tool " + ToolName + " is not a member of this form", "SetToolVisibility")
        End Try
    End Sub

#End Region

#Region "Private methods"

    Private Sub Ribbon_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbPrintBase.ToolClick

        ' Keys handled by the standard menu return True, and local handling is skipped.
        If RibbonExtender.ProcessStandardmenu(e.Tool.Key) Then Exit Sub
        Select Case e.Tool.Key
            Case "AboutTortenix"
                Dim frm As New CoreV4.frmAbout
                frm.ShowDialog()
            Case "Preview"
                ' Hidden while the run is in progress, because DoEvents pumps messages and could
                ' start a second run. PreviewReport's Finally makes it visible again.
                Me.tbPrintBase.Tools("Preview").SharedProps.Visible = False
                Me.UpdateContext = New UpdateContext(Tortenix.CoreV4.Common.CurrenttblUser.UserID, Me.m_FunctionKey)
                Me.PreviewReport()
            Case "Quit"
                Me.Close()
        End Select


    End Sub

#End Region

#Region "Protected methods"

    Protected Sub PreviewReport()
        Dim ReportRect As Rectangle
        Dim ReportPoint As Point
        ' Running total of rows across every report whose data read succeeded.
        Dim RecordCount As Integer
        ' Set when an empty report's warning was suppressed.
        Dim NoDataSelectedQuiet As Boolean

        Try
            Me.Cursor = Cursors.WaitCursor

            Call DefineReports()

            setProgressText("Producing Report - Please Wait .....")

            Dim Report As Report
            NoDataSelectedQuiet = False

            ' One frmAnalysis serves every report in the run, so its handlers are attached once.
            Dim frmAnalysis As New frmAnalysis
            AddHandler frmAnalysis.Progress, AddressOf Me.ReportDocument_Progress
            AddHandler frmAnalysis.ProcessReportObject, AddressOf Me.ReportDocument_ProcessReportObject
            AddHandler frmAnalysis.InsightGetPublishData, AddressOf Me.ReportDocument_InsightGetPublishData

            For Each Report In Reports
                Try
                    ' Each Progress event from the report advances the bar by one step through
                    ' IncrementProgress.
                    AddHandler Report.Progress, AddressOf Me.Report_Progress
                    ' ErrorStatus is checked before each stage. Any stage that sets it skips the
                    ' rest for this report only, and the loop moves on.
                    If Not Report.ErrorStatus Then BeforeReportProduced(Report)
                    If Not Report.ErrorStatus Then
                        setProgressText("Reading Data - Please Wait .....")
                        Me.setProgressValue(0)
                        Report.ReadData()
                        ' A data source of Nothing means the selection itself failed, which is
                        ' distinct from returning no rows.
                        If Report.ReportDataSource Is Nothing Then
                            CoreV4.CoreFunctions.ShowMessage("The Data selection for the Report " & Report.ReportDefinitionName & " failed to execute", "Reading Data")
                            Report.ErrorStatus = True
                        Else
                            ' For example, reports returning 0 and 5 rows leave RecordCount at 5.
                            RecordCount = RecordCount + CType(Report.ReportDataSource, DataSet).Tables(0).Rows.Count
                            If Report.ErrorStatus = False Then
                                ' An empty result marks the report as an error so it is not
                                ' displayed. The message appears unless SuppressNoDataWarning is
                                ' set.
                                If CType(Report.ReportDataSource, DataSet).Tables(0).Rows.Count = 0 Then
                                    If Report.SuppressNoDataWarning = False Then
                                        CoreV4.CoreFunctions.ShowMessage("The Data selection for the Report " & Report.ReportDefinitionName & " did not return any records", "Reading Data")
                                    Else
                                        NoDataSelectedQuiet = True
                                    End If
                                    Report.ErrorStatus = True
                                End If
                            End If
                        End If
                    End If

                    If Not Report.ErrorStatus Then
                        SetRelationships(Report)
                        setProgressText("Displaying Report - Please Wait .....")

                        ' The first table is renamed to the report definition name before it is
                        ' passed to DisplayReport.
                        CType(Report.ReportDataSource, DataSet).Tables(0).TableName = Report.ReportDefinitionName

                        If frmAnalysis.DisplayReport(CType(Report.ReportDataSource, DataSet), Report.dsReportSchemaInfo, Report.ReportDefinitionName, Report.ReportDefinition, Report.RunTimeLocalFields, Report.RunTimeLocalImages, Report.ReportSource, Report.DesignFileName, Report.SQLCmdText, ConnectorSharedData.curConnection) Then
                            AfterReportProduced(Report)
                        End If

                    End If

                Catch ex As Exception
                    ' An exception in one report is shown and flags that report, and the remaining
                    ' reports still run.
                    CoreV4.CoreFunctions.ShowMessage("Report operation terminated with the following error" & CoreV4.CoreFunctions.GetCompleteErrorText(ex), "Reading Data")
                    Report.ErrorStatus = True
                End Try
            Next
            ' A combined message appears only when there is more than one report, no rows came
            ' back in total and at least one warning was suppressed. For example, two empty
            ' reports with suppressed warnings yield this single message.
            If RecordCount = 0 And Me.Reports.Count > 1 And NoDataSelectedQuiet Then CoreV4.CoreFunctions.ShowMessage("The Data selection for the set of Reports did not return any records", "Reading Data")

            setProgressText("Process Complete")
            Me.setProgressValue(0)
        Catch ex As Exception
            ' Rethrows with the original stack. The Finally block still restores the Preview tool
            ' and the cursor.
            Throw
        Finally
            tbPrintBase.Tools("Preview").SharedProps.Visible = True
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ReportDocument_Progress(ByVal Sender As Object, ByVal e As ProgressReport_EventArgs)
        ' Stages 1 and 2 reset the bar to a 0–100 scale and show StagePercentage. Stages 3 and 4
        ' hide the bar. m_ProgressMaximum is kept equal to the bar so the ProgressMaximum setter
        ' compares against the real maximum.
        Select Case e.Stage
            Case 1
                StatusBar.Panels(1).ProgressBarInfo.Minimum = 0
                StatusBar.Panels(1).ProgressBarInfo.Maximum = 100
                Me.m_ProgressMaximum = 100
                StatusBar.Panels(0).Text = "Analysing Data"
                StatusBar.Panels(1).Visible = True
                StatusBar.Panels(1).ProgressBarInfo.Value = e.StagePercentage
            Case 2
                StatusBar.Panels(1).ProgressBarInfo.Minimum = 0
                StatusBar.Panels(1).ProgressBarInfo.Maximum = 100
                Me.m_ProgressMaximum = 100
                StatusBar.Panels(0).Text = "Creating Document"
                StatusBar.Panels(1).Visible = True
                StatusBar.Panels(1).ProgressBarInfo.Value = e.StagePercentage
            Case 3
                StatusBar.Panels(0).Text = "Loading Document Into Viewer - Please Wait"
                StatusBar.Panels(1).Visible = False
            Case 4 ' Document Produced
                StatusBar.Panels(0).Text = ""
                StatusBar.Panels(1).Visible = False
        End Select
        Application.DoEvents()
    End Sub

    Private Sub ReportDocument_ProcessReportObject(ByVal Sender As Object, ByVal e As ProcessReportObject_EventArgs)
        Call ProcessReportObject(e.ReportElement, e)
    End Sub

    Private Sub ReportDocument_InsightGetPublishData(ByVal Sender As Object, ByVal e As InsightGetPublishData_EventArgs)
        Call ProcessGetPublishData(e)
    End Sub

    Private Sub frm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' Balances the Add in frmBase_Load.
        CoreV4.Common.OpenForms.Remove(Me)
        GC.Collect()
    End Sub

    Private Sub Report_Progress(sender As Object, e As EventArgs)
        IncrementProgress()
    End Sub

    Private Sub frmBase_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CoreV4.Common.OpenForms.Add(Me)
        ' The icon is applied only when a product is set.
        If CoreV4.Common.Product Is Nothing = False Then
            Me.Icon = CoreV4.StyleManager.Icon
        End If

    End Sub

    Protected Sub IncrementProgress()
        Try
            ' Wraps instead of overflowing: with a maximum of 100, a value of 100 goes back to 1.
            ' Any error from the bar is ignored.
            If StatusBar.Panels(1).ProgressBarInfo.Value = StatusBar.Panels(1).ProgressBarInfo.Maximum Then
                StatusBar.Panels(1).ProgressBarInfo.Value = 1
            Else
                StatusBar.Panels(1).ProgressBarInfo.Value += 1
            End If
        Catch ex As Exception
        End Try
        Application.DoEvents()
    End Sub

    Protected Sub setProgressValue(ByVal value As Integer)
        Try
            ' When called from another thread, the method re-enters itself on the UI thread, where
            ' InvokeRequired is False. Errors are swallowed so progress reporting never stops a
            ' run.
            If Me.InvokeRequired Then
                Me.Invoke(New dsetProgressValue(AddressOf setProgressValue), New Object() {value})
            Else
                Me.ProgressValue = value
            End If
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub setProgressMaximum(ByVal value As Integer)
        Try
            ' Same marshalling pattern as setProgressValue.
            If Me.InvokeRequired Then
                Me.Invoke(New dsetProgressMaximum(AddressOf setProgressMaximum), New Object() {value})
            Else
                Me.ProgressMaximum = value
            End If
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub setProgressText(ByVal value As String)
        Try
            If Me.InvokeRequired Then
                ' Same marshalling pattern as setProgressValue.
                Me.Invoke(New dSetStatusText(AddressOf setProgressText), New Object() {value})
            Else
                Me.StatusText = value
            End If
        Catch ex As Exception
        End Try
    End Sub

    Protected Sub SetProgress(ByVal progressVal As Integer, ByVal progressMax As Integer, ByVal status As String)
        Try
            If Me.InvokeRequired Then
                Me.Invoke(New dSetProgress(AddressOf SetProgress), New Object() {progressVal, progressMax, status})
            Else
                ' If the new value exceeds the cached maximum, the maximum is raised before the
                ' value is set, so the bar never holds a value above its maximum. For example,
                ' with a maximum of 10, calling (50, 100) sets the maximum to 100 and then the
                ' value to 50. Otherwise the value is set first.
                If Me.m_ProgressMaximum < progressVal Then
                    Me.ProgressMaximum = progressMax
                    Me.ProgressValue = progressVal
                Else
                    Me.ProgressValue = progressVal
                    Me.ProgressMaximum = progressMax
                End If

                Me.StatusText = status
            End If
        Catch ex As Exception
        End Try
    End Sub

#End Region

End Class
