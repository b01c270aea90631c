' Manages the analysis form's shutdown, relays report progress to the status bar, loads saved
' connections, and keeps ribbon tabs and right-click menus in step with the selected tab. Closing
' writes AnalysisBase.Connections to an XML file under the common application data folder. It then
' walks the tcAnalysis tab tree to find modified document definitions, offers to save them, and
' disposes the documents. ReadConnections reads that same file back into AnalysisBase.Connections.
' Every handler expects each tab page's first control to be an AnalysisWorkspace, or otherwise an
' AnalysisTemplate whose first control is an AnalysisDocument.
Imports Tortenix.CoreV4
Imports Infragistics.Win.UltraWinTabControl
Imports Tortenix.Insight.Chart
Imports System.Xml
Partial Class frmAnalysis
    Inherits Tortenix.CoreV4.frmBase

#Region "FormEvents"

#Region "FormClosing"

    ''' <summary>
    ''' Runs in a fixed order: busy guard, connection save, scan for modified definitions, optional
    ''' save, then disposal. Connections are written before the prompt, so a later Cancel still
    ''' leaves the connections file updated.
    ''' </summary>
    Private Sub frmAnalysis_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' While an action is running, the close is refused outright and nothing is written or
        ' disposed.
        If InsightPerformingAction Then
            CoreFunctions.ShowMessage("Insight is currently perform an action - Please wait for it to complete before closing", "Close Down")
            e.Cancel = True
            Exit Sub
        End If


        Dim oDirectory As System.IO.DirectoryInfo

        ' The file is rewritten only when the flag is set. The path must match the one built in
        ' ReadConnections, or saved connections would not be found on the next load.
        If AnalysisBase.ConnectionsModified Then
            oDirectory = New System.IO.DirectoryInfo(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Tortenix\Tortenix.Insight")

            If Not oDirectory.Exists Then
                oDirectory.Create()
            End If

            Dim sFilename As String = oDirectory.FullName + "\" + "TortenixInsightConnections.xml"

            ' A write failure is only reported, and closing carries on to the definition checks.
            Try

                'Configure the XMLWriter Object
                Dim oSetting As New XmlWriterSettings
                oSetting.Indent = True
                oSetting.IndentChars = ("    ")

                'Create XMLDocument
                Using oXMLWriter As XmlWriter = XmlWriter.Create(sFilename, oSetting)
                    ' ReadConnections checks this root name without regard to case. Each
                    ' connection then writes its own child elements through the shared writer.
                    oXMLWriter.WriteStartElement("Connections")

                    For Each oConnection As Tortenix.Connector.Connection In AnalysisBase.Connections
                        oConnection.WriteConnection(oXMLWriter)
                    Next

                    oXMLWriter.WriteEndElement()
                    oXMLWriter.Flush()
                End Using


            Catch ex As Exception
                MessageBox.Show("Error Writing XML - " & ex.Message)
            End Try
        End If

        'Check for Any Modified Reports or templates

        Dim oModified As New System.Text.StringBuilder
        ' Index 0 of tcAnalysis is skipped and never checked. For a workspace, only the data
        ' collection on its currently selected workspace tab is examined, so modified documents on
        ' other workspace tabs are not listed.
        For iIndex As Int16 = 1 To tcAnalysis.Tabs.Count - 1
            Dim oTab As UltraTab = tcAnalysis.Tabs(iIndex)
            If TypeOf (oTab.TabPage.Controls(0)) Is AnalysisWorkspace Then
                Dim oWorkspace As AnalysisWorkspace = oTab.TabPage.Controls(0)
                Dim oAnalysis As AnalysisDataCollection = oWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0)
                ' Data collection tabs also start at 1, so the first tab is skipped, and only tabs
                ' hosting an AnalysisDocument are considered.
                For iDataIndex As Int16 = 1 To oAnalysis.tcDataCollection.Tabs.Count - 1
                    Dim oDataTab As UltraTab = oAnalysis.tcDataCollection.Tabs(iDataIndex)

                    If TypeOf (oDataTab.TabPage.Controls(0)) Is AnalysisDocument Then
                        Dim oDocument As AnalysisDocument = oDataTab.TabPage.Controls(0)
                        If oDocument.ModifiedDesign Then
                            oModified.AppendLine(oDocument.Name)
                        End If
                    End If

                Next
            Else
                ' Any first control that is not a workspace is cast to AnalysisTemplate, and its
                ' own first control is taken as the document. A different control type here would
                ' throw an invalid cast.
                Dim oTemplate As AnalysisTemplate = oTab.TabPage.Controls(0)
                Dim oDocument As AnalysisDocument = oTemplate.Controls(0)
                If oDocument.ModifiedDesign Then
                    oModified.AppendLine(oDocument.Name)
                End If
            End If
        Next iIndex

        ' A non-zero length converts to True, so the prompt appears only when at least one name
        ' was collected.
        If oModified.Length Then
            ' Cancel keeps the form open. No skips saving but still runs the disposal pass. Yes
            ' runs the save pass below.
            Dim oResult As DialogResult = CoreFunctions.Prompt("The following Definition(s) have been modified.  Would you like to save them before you close Insight?" & vbCrLf & vbCrLf & oModified.ToString, "Save Definitions", MessageBoxButtons.YesNoCancel)
            If oResult = Windows.Forms.DialogResult.Cancel Then
                e.Cancel = True
                Exit Sub

            ElseIf oResult = Windows.Forms.DialogResult.Yes Then
                'Save Definitions

                'Save Documents

                'Check for Any Modified Reports or templates

                For iIndex As Int16 = 1 To tcAnalysis.Tabs.Count - 1
                    ' Repeats the same traversal as the scan, saving each modified document in
                    ' turn. If SaveDefinition returns Cancel, the close stops at that point, and
                    ' documents already saved stay saved.
                    Dim oTab As UltraTab = tcAnalysis.Tabs(iIndex)
                    If TypeOf (oTab.TabPage.Controls(0)) Is AnalysisWorkspace Then
                        Dim oWorkspace As AnalysisWorkspace = oTab.TabPage.Controls(0)
                        Dim oAnalysis As AnalysisDataCollection = oWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0)
                        For iDataIndex As Int16 = 1 To oAnalysis.tcDataCollection.Tabs.Count - 1
                            Dim oDataTab As UltraTab = oAnalysis.tcDataCollection.Tabs(iDataIndex)

                            If TypeOf (oDataTab.TabPage.Controls(0)) Is AnalysisDocument Then
                                Dim oDocument As AnalysisDocument = oDataTab.TabPage.Controls(0)
                                If oDocument.ModifiedDesign Then
                                    If oDocument.SaveDefinition = Windows.Forms.DialogResult.Cancel Then
                                        e.Cancel = True
                                        Exit Sub
                                    End If
                                End If
                            End If

                        Next
                    Else
                        Dim oTemplate As AnalysisTemplate = oTab.TabPage.Controls(0)
                        Dim oDocument As AnalysisDocument = oTemplate.Controls(0)
                        If oDocument.ModifiedDesign Then
                            If oDocument.SaveDefinition = Windows.Forms.DialogResult.Cancel Then
                                e.Cancel = True
                                Exit Sub
                            End If
                        End If
                    End If
                Next iIndex

            End If
        End If

        'Clean Up Reports and Templates
        For iIndex As Int16 = 1 To tcAnalysis.Tabs.Count - 1
            ' Only workspace tabs are cleaned up. The empty Else leaves templates and their
            ' documents untouched.
            Dim oTab As UltraTab = tcAnalysis.Tabs(iIndex)
            If TypeOf (oTab.TabPage.Controls(0)) Is AnalysisWorkspace Then
                Dim oWorkspace As AnalysisWorkspace = oTab.TabPage.Controls(0)
                Dim oAnalysis As AnalysisDataCollection = oWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0)
                For iDataIndex As Int16 = 1 To oAnalysis.tcDataCollection.Tabs.Count - 1
                    Dim oDataTab As UltraTab = oAnalysis.tcDataCollection.Tabs(iDataIndex)

                    If TypeOf (oDataTab.TabPage.Controls(0)) Is AnalysisDocument Then
                        Dim oDocument As AnalysisDocument = oDataTab.TabPage.Controls(0)
                        ' The document is taken off its tab page before it is disposed.
                        oDataTab.TabPage.Controls.Remove(oDocument)
                        oDocument.Dispose()
                    End If

                Next

                ' The data collection from the selected workspace tab is disposed after its
                ' documents. Data collections on other workspace tabs are not reached.
                oAnalysis.Dispose()

            Else
            End If
        Next iIndex


    End Sub

#End Region 'FormClosing

#Region "Progress"

    ''' <summary>
    ''' Passes the report event straight on to this form's own subscribers, with the original sender
    ''' unchanged.
    ''' </summary>
    Private Sub ReportDocument_ProcessReportObject(ByVal sender As Object, ByVal e As ProcessReportObject_EventArgs)
        RaiseEvent ProcessReportObject(sender, e)
    End Sub
    ''' <summary>
    ''' Forwards publish-data requests to this form's subscribers, so the hosting application can
    ''' supply the data.
    ''' </summary>
    Private Sub ReportDocument_InsightGetPublishData(ByVal sender As Object, ByVal e As InsightGetPublishData_EventArgs)
        RaiseEvent InsightGetPublishData(sender, e)
    End Sub
    ''' <summary>
    ''' Maps the progress stage onto the status bar. Stages 1 and 2 fix the Process panel width and
    ''' show the bar. Stage 3 lets the panel spring and hides the bar. Stage 4 also clears the text.
    ''' Any other stage leaves the layout alone but still updates the percentage.
    ''' </summary>
    Private Sub ReportDocument_Progress(ByVal Sender As Object, ByVal e As ProgressReport_EventArgs)
        Try
            Select Case e.Stage
                Case 1
                    StatusBar.Panels("Process").SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Fixed
                    StatusBar.Panels("Process").Text = "Analysing Data"
                    StatusBar.Panels("ProgressBar").Visible = True
                Case 2
                    StatusBar.Panels("Process").SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Fixed
                    StatusBar.Panels("Process").Text = "Creating Document"
                    StatusBar.Panels("ProgressBar").Visible = True
                Case 3
                    StatusBar.Panels("Process").SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
                    StatusBar.Panels("Process").Text = "Loading Document Into Viewer - Please Wait"
                    StatusBar.Panels("ProgressBar").Visible = False
                Case 4
                    StatusBar.Panels("Process").Text = ""
                    StatusBar.Panels("Process").SizingMode = Infragistics.Win.UltraWinStatusBar.PanelSizingMode.Spring
                    StatusBar.Panels("ProgressBar").Visible = False
            End Select
            ' The percentage is written on every call, including stages 3 and 4 where the bar is
            ' hidden.
            StatusBar.Panels("ProgressBar").ProgressBarInfo.Value = e.StagePercentage
            ' Pumps pending messages so the status bar repaints during long synchronous work on
            ' the UI thread.
            Application.DoEvents()
            'Raise event to calling application 
            RaiseEvent Progress(Me, e)
        Catch ex As Exception

        End Try

    End Sub

#End Region 'Progress

#End Region 'FormEvents

#Region "Connection Management"

    ''' <summary>
    ''' Loads connections from the same file FormClosing writes. Every exception is swallowed, so a
    ''' missing file, a wrong root or bad XML leaves Connections as it was, with no message.
    ''' </summary>
    Private Sub ReadConnections()

        Dim oDirectory As System.IO.DirectoryInfo

        Try
            ' The folder is created even when only reading, but the file itself is not.
            oDirectory = New System.IO.DirectoryInfo(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) + "\Tortenix\Tortenix.Insight")

            If Not oDirectory.Exists Then
                oDirectory.Create()
            End If

            Dim sFilename As String = oDirectory.FullName + "\" + "TortenixInsightConnections.xml"

            'Read the XML to File
            Dim oSetting As New XmlReaderSettings
            ' Fragment conformance lets the reader accept content without a full document
            ' declaration.
            oSetting.ConformanceLevel = ConformanceLevel.Fragment
            oSetting.IgnoreWhitespace = True
            oSetting.IgnoreComments = True

            Using oXMLReader As XmlReader = XmlReader.Create(sFilename, oSetting)
                ' Skips any declaration or whitespace so that Name refers to the root element.
                oXMLReader.MoveToContent()

                ' Accepts "Connections" in any case. Any other root throws, and that exception is
                ' caught below and silently ignored.
                If oXMLReader.Name.ToLower = "connections" Then

                    'Run through the root elements
                    While oXMLReader.Read
                        ' Both branches of the inner loop set bFound, so it runs at most once per
                        ' outer Read. On a start element, the reader is handed to the Connection
                        ' constructor, and how far that advances the reader decides what the next
                        ' Read lands on.
                        Dim bFound As Boolean = False
                        'Check element is a start tag
                        While Not bFound And Not oXMLReader.EOF
                            If oXMLReader.IsStartElement Then
                                AnalysisBase.Connections.Add(New Tortenix.Connector.Connection(oXMLReader))
                                bFound = True
                            Else
                                bFound = True
                            End If
                        End While
                    End While


                Else
                    Throw New System.Exception("The file does not contain connection info")
                End If
            End Using

        Catch Ex As Exception

        End Try

    End Sub


#End Region

#Region "CodeSection -- Right Click Context Menu"

    ''' <summary>
    ''' Handles right-clicks only. The cursor is mapped into this form's client coordinates and
    ''' hit-tested against the workspace tabs first, then against the data collection tabs of the
    ''' selected workspace tab. The first hit selects that tab and shows the cmReport popup.
    ''' </summary>
    Private Sub Workspace_MouseClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        If e.Button = Windows.Forms.MouseButtons.Right Then
            LocalMousePosition = Me.PointToClient(Cursor.Position)

            If TypeOf (tcAnalysis.SelectedTab.TabPage.Controls(0)) Is AnalysisWorkspace Then
                Dim oWorkspace As AnalysisWorkspace = tcAnalysis.SelectedTab.TabPage.Controls(0)

                'Run throu the tabs and check for a click 
                For Each oTab As UltraTab In oWorkspace.tcWorkspace.Tabs
                    ' Tab bounds come from screen-based accessibility bounds minus the form's own.
                    ' For example, a tab at screen X 500 on a form at screen X 300 yields X 200
                    ' for the test.
                    Dim oTabBounds As New Rectangle(oTab.AccessibilityObject.Bounds.X - Me.AccessibilityObject.Bounds.X, oTab.AccessibilityObject.Bounds.Y - Me.AccessibilityObject.Bounds.Y, oTab.AccessibilityObject.Bounds.Width, oTab.AccessibilityObject.Bounds.Height)
                    If oTabBounds.Contains(LocalMousePosition.X, LocalMousePosition.Y) Then
                        'Rightclick Happened in Tab
                        oTab.Selected = True

                        CType(tbManager.Tools("cmReport"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).ShowPopup()
                        Exit Sub
                    End If
                Next

                ' Reached only if no workspace tab was hit. The selected workspace tab is assumed
                ' to host an AnalysisDataCollection.
                Dim oDataCollection As AnalysisDataCollection = oWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0)

                For Each oTab As UltraTab In oDataCollection.tcDataCollection.Tabs
                    ' The tab captioned "Data" is excluded, so right-clicking the grid tab shows
                    ' no report menu.
                    If oTab.Text <> "Data" Then
                        Dim oTabBounds As New Rectangle(oTab.AccessibilityObject.Bounds.X - Me.AccessibilityObject.Bounds.X, oTab.AccessibilityObject.Bounds.Y - Me.AccessibilityObject.Bounds.Y, oTab.AccessibilityObject.Bounds.Width, oTab.AccessibilityObject.Bounds.Height)
                        If oTabBounds.Contains(LocalMousePosition.X, LocalMousePosition.Y) Then
                            'Rightclick Happened in Tab
                            oTab.Selected = True

                            CType(tbManager.Tools("cmReport"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).ShowPopup()
                            Exit Sub
                        End If
                    End If
                Next
            End If

        End If

    End Sub

    ''' <summary>
    ''' Right-clicking a tcAnalysis tab other than "Welcome" or "Data" shows cmReport. Unlike the
    ''' workspace handler, it does not select the hit tab or stop after a hit.
    ''' </summary>
    Private Sub tcAnalysis_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles tcAnalysis.MouseClick

        If e.Button = Windows.Forms.MouseButtons.Right Then
            'Map the Mouse Location to the Local Coordinates of the Tab
            'Run through the tabs and check for a click 
            LocalMousePosition = Me.PointToClient(Cursor.Position)

            For Each oTab As UltraTab In tcAnalysis.Tabs
                If oTab.Text <> "Welcome" And oTab.Text <> "Data" Then
                    Dim oTabBounds As New Rectangle(oTab.AccessibilityObject.Bounds.X - Me.AccessibilityObject.Bounds.X, oTab.AccessibilityObject.Bounds.Y - Me.AccessibilityObject.Bounds.Y, oTab.AccessibilityObject.Bounds.Width, oTab.AccessibilityObject.Bounds.Height)
                    If oTabBounds.Contains(LocalMousePosition.X, LocalMousePosition.Y) Then
                        'Rightclick Happened in Tab
                        CType(tbManager.Tools("cmReport"), Infragistics.Win.UltraWinToolbars.PopupMenuTool).ShowPopup()
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Shows and selects ribbon tabs to match the content now selected. Welcome hides all five
    ''' tabs. A workspace is routed by its selected data collection tab, which may be the data grid,
    ''' a chart or a document. Any other non-empty page is treated as a template.
    ''' </summary>
    Private Sub tcAnalysis_SelectedTabChanged(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinTabControl.SelectedTabChangedEventArgs) Handles tcAnalysis.SelectedTabChanged
        If tcAnalysis.SelectedTab Is Nothing Then Exit Sub

        ' Only the "Welcome" key needs special handling. Every other key falls through to the type
        ' checks below.
        Select Case tcAnalysis.SelectedTab.Key
            Case "Welcome"

                tbManager.Ribbon.Tabs("Data").Visible = False
                tbManager.Ribbon.Tabs("Document").Visible = False

                tbManager.Ribbon.Tabs("Chart").Visible = False

                tbManager.Ribbon.Tabs("ObjectDesign").Visible = False
                tbManager.Ribbon.Tabs("ReportDesign").Visible = False

                Exit Sub


        End Select

        'Make Data Tab Visible for non design mode tabs
        If tcAnalysis.SelectedTab.TabPage.Controls.Count Then

            If TypeOf (tcAnalysis.SelectedTab.TabPage.Controls(0)) Is AnalysisWorkspace Then

                Dim oWorkspace As AnalysisWorkspace = tcAnalysis.SelectedTab.TabPage.Controls(0)
                ' Reads the data collection on the selected workspace tab, so the ribbon reflects
                ' that tab rather than any other.
                Dim oDataCollection As AnalysisDataCollection = CType(oWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)


                ' The data collection tab keyed "Data" is the grid view. It takes precedence over
                ' the type checks for chart and document.
                If oDataCollection.tcDataCollection.SelectedTab.Key = "Data" Then
                    tbManager.Ribbon.Tabs("Data").Visible = True
                    tbManager.Ribbon.Tabs("Document").Visible = False
                    tbManager.Ribbon.Tabs("ReportDesign").Visible = False

                    tbManager.Ribbon.Tabs("Chart").Visible = False

                    tbManager.Ribbon.Tabs("ObjectDesign").Visible = False


                    tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("Data")

                    ' The Group caption names the action the tool will take. OutlookGroupBy means
                    ' grouping is on, so the caption offers to hide it.
                    If oDataCollection.dgAnalysis.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy Then
                        tbManager.Tools("Group").SharedProps.Caption = "Hide Grouping"
                    Else
                        tbManager.Tools("Group").SharedProps.Caption = "Show Grouping"
                    End If

                    ' The Datasource group and the SQL toggle are offered only on the first
                    ' workspace tab. Later tabs hide the group and disable the toggle.
                    If oWorkspace.tcWorkspace.SelectedTab.Index = 0 Then
                        tbManager.Ribbon.Tabs("Data").Groups("Datasource").Visible = True

                        ' With no SQL, the SQL view is switched off and the toggle on
                        ' AnalysisBase.Console.tbManager, not this form's tbManager, is disabled.
                        If oWorkspace.SQL = "" Then
                            oDataCollection.EnableSQL = False
                            AnalysisBase.Console.tbManager.Tools.Item("ShowHideSQL").SharedProps.Caption = "Show SQL"
                            AnalysisBase.Console.tbManager.Tools.Item("ShowHideSQL").SharedProps.Enabled = False
                        Else
                            AnalysisBase.Console.tbManager.Tools.Item("ShowHideSQL").SharedProps.Enabled = True
                            If oDataCollection.EnableSQL Then
                                AnalysisBase.Console.tbManager.Tools.Item("ShowHideSQL").SharedProps.Caption = "Hide SQL"
                            Else
                                AnalysisBase.Console.tbManager.Tools.Item("ShowHideSQL").SharedProps.Caption = "Show SQL"
                            End If
                        End If

                    Else
                        tbManager.Ribbon.Tabs("Data").Groups("Datasource").Visible = False
                        AnalysisBase.Console.tbManager.Tools.Item("ShowHideSQL").SharedProps.Caption = "Show SQL"
                        AnalysisBase.Console.tbManager.Tools.Item("ShowHideSQL").SharedProps.Enabled = False
                    End If

                ElseIf TypeOf (oDataCollection.tcDataCollection.SelectedTab.TabPage.Controls(0)) Is AnalysisChart Then
                    tbManager.Ribbon.Tabs("Data").Visible = False
                    tbManager.Ribbon.Tabs("Document").Visible = False
                    tbManager.Ribbon.Tabs("ReportDesign").Visible = False

                    tbManager.Ribbon.Tabs("Chart").Visible = True
                    tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("Chart")

                    tbManager.Ribbon.Tabs("ObjectDesign").Visible = False

                ElseIf TypeOf (oDataCollection.tcDataCollection.SelectedTab.TabPage.Controls(0)) Is AnalysisDocument Then
                    ' ObjectDesign visibility is not changed here, so it keeps whatever state an
                    ' earlier branch left.
                    tbManager.Ribbon.Tabs("Data").Visible = False
                    tbManager.Ribbon.Tabs("Document").Visible = True
                    tbManager.Ribbon.Tabs("ReportDesign").Visible = True

                    tbManager.Ribbon.Tabs("Chart").Visible = False
                    tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("Document")

                    SetReportMenuTools()
                End If
            Else
                'Template
                tbManager.Ribbon.Tabs("Data").Visible = False
                tbManager.Ribbon.Tabs("Document").Visible = True
                tbManager.Ribbon.Tabs("ReportDesign").Visible = True

                tbManager.Ribbon.Tabs("Chart").Visible = False

                ' A template page's first control is an AnalysisTemplate, and its first control is
                ' the document whose view type picks the ribbon tab.
                Dim oTemplate As AnalysisTemplate = tcAnalysis.SelectedTab.TabPage.Controls(0)
                Dim oDocument As AnalysisDocument = oTemplate.Controls(0)
                ' In EditDesign view the ReportDesign tab is selected. Otherwise the Document tab
                ' is selected.
                If oDocument.DocumentViewType = AnalysisDocument.DocumentViewTypeEnum.EditDesign Then
                    tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("ReportDesign")
                Else
                    tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("Document")
                End If
                ' Called in both the document and template branches after the ribbon tab is
                ' chosen.
                SetReportMenuTools()

            End If
        End If


    End Sub

#End Region

End Class
