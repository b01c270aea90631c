' Keeps the analysis form's ribbon in step with whatever document is showing, commits in-place tab
' renames, and opens a saved report definition into a new workspace. Opening a definition settles
' on a connection, builds a workspace through AddWorkspace and wires that workspace's data
' collection events to this form. It then attaches the report as a document and calls
' SetReportMenuTools. A rename that changes a document's name also marks the design modified and
' calls SetReportMenuTools, so the save tools follow the change. SetReportMenuTools is guarded by
' the SettingMenu flag, so a call that arrives while it is already updating controls returns at
' once.
Imports System.IO
Imports Infragistics.Win
Imports Tortenix.Connector
Imports Tortenix.Insight.Chart
Imports Tortenix.DataObject
Imports Tortenix.CoreV4
Partial Public Class frmAnalysis
    Inherits Tortenix.CoreV4.frmBase

#Region "Declarations"

#End Region

#Region "Menu Functions"

    ''' <summary>
    ''' Finds the AnalysisDocument behind the selected top-level tab. That is either workspace, then
    ''' data collection, then document, or the first control of an AnalysisTemplate. It then shows,
    ''' hides, enables and re-captions ribbon tools according to the key of the document's mode tab.
    ''' A mode key other than the three handled leaves the mode-specific tools as they were, but the
    ''' ReportDocument save tools after the Select are still updated.
    ''' </summary>
    Private Sub SetReportMenuTools()
        'I have an interesting problem
        'SettingControls results in a control that apparently initializes and sends a create event.
        'That control in turn recalls this function which can result in a stack overflow.
        'To be 100% sure that this can't occur, I view this as a critical region.
        If Not SettingMenu Then
            ' The flag is raised before any tool is touched, so that a nested call caused by a
            ' control update finds it set and does nothing.
            SettingMenu = True
            Try
                ' With no selected tab there is nothing to reflect; control falls through to the
                ' flag reset below.
                If tcAnalysis.SelectedTab Is Nothing Then
                Else
                    Dim DocumentSelected As AnalysisDocument
                    If TypeOf tcAnalysis.SelectedTab.TabPage.Controls(0) Is AnalysisWorkspace Then
                        Dim WorkspaceSelected As AnalysisWorkspace = CType(tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisWorkspace)
                        ' Only the innermost tab is type-checked; the workspace's selected page is
                        ' assumed to hold a data collection as its first control.
                        Dim DataCollectionSelected As AnalysisDataCollection = CType(WorkspaceSelected.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)
                        If TypeOf DataCollectionSelected.tcDataCollection.SelectedTab.TabPage.Controls(0) Is AnalysisDocument Then
                            DocumentSelected = CType(DataCollectionSelected.tcDataCollection.SelectedTab.TabPage.Controls(0), AnalysisDocument)
                        Else
                            ' Exit Try skips the rest of the block but still reaches the flag
                            ' reset after End Try, so later calls are not locked out.
                            Exit Try
                        End If
                    Else 'If TypeOf us Is AnalysisTemplates Then
                        ' Any top-level page whose first control is not a workspace is treated as
                        ' a template whose first control is the document.
                        Dim TemplateSelected As AnalysisTemplate = CType(tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisTemplate)
                        DocumentSelected = CType(TemplateSelected.Controls(0), AnalysisDocument)
                    End If
                    Select Case DocumentSelected.tcMode.SelectedTab.Key
                        Case "FormDisplay"
                            tbManager.Ribbon.Tabs("Document").Groups.Item("Print").Visible = True
                            tbManager.Ribbon.Tabs("Document").Visible = True
                            tbManager.Ribbon.Tabs("ReportDesign").Visible = True
                            tbManager.Ribbon.Tabs("View").Visible = True
                            tbManager.Ribbon.Tabs("ObjectDesign").Visible = False

                            ' Form display has no pages, zoom, sections or publishing, so every
                            ' one of those tools is disabled and their groups are hidden.
                            tbManager.Tools("FirstPage").SharedProps.Enabled = False
                            tbManager.Tools("PreviousPage").SharedProps.Enabled = False
                            tbManager.Tools("LastPage").SharedProps.Enabled = False
                            tbManager.Tools("NextPage").SharedProps.Enabled = False
                            tbManager.Tools("ZoomIn").SharedProps.Enabled = False
                            tbManager.Tools("ZoomOut").SharedProps.Enabled = False
                            tbManager.Ribbon.Tabs("ReportDesign").Groups.Item("Clipboard").Visible = False
                            tbManager.Ribbon.Tabs("ReportDesign").Groups.Item("PageSetup").Visible = False
                            tbManager.Ribbon.Tabs("Document").Groups.Item("Pages").Visible = False
                            tbManager.Tools("PrintAllSections").SharedProps.Enabled = False
                            tbManager.Tools("SaveAllSections").SharedProps.Enabled = False
                            tbManager.Ribbon.Tabs("Document").Groups.Item("Sections").Visible = False
                            tbManager.Tools("NextSection").SharedProps.Enabled = False
                            tbManager.Tools("PreviousSection").SharedProps.Enabled = False
                            tbManager.Tools("PublishDocument").SharedProps.Enabled = False
                            tbManager.Tools("ShowNavigationBar").SharedProps.Enabled = False
                        ' Design mode only toggles tabs and groups; the enabled state of the page,
                        ' zoom and section tools is left as the previous mode set it.
                        Case "ReportDefinitionDesign"
                            tbManager.Ribbon.Tabs("Document").Visible = False
                            tbManager.Ribbon.Tabs("ReportDesign").Visible = True
                            tbManager.Ribbon.Tabs("View").Visible = True
                            tbManager.Ribbon.Tabs("Document").Groups.Item("Print").Visible = False
                            tbManager.Ribbon.Tabs("Document").Groups.Item("Pages").Visible = False
                            tbManager.Ribbon.Tabs("Document").Groups.Item("Sections").Visible = False
                            tbManager.Ribbon.Tabs("ReportDesign").Groups.Item("Clipboard").Visible = True
                            tbManager.Ribbon.Tabs("ReportDesign").Groups.Item("PageSetup").Visible = True
                        Case "Report"
                            tbManager.Ribbon.Tabs("Document").Visible = True
                            tbManager.Ribbon.Tabs("ReportDesign").Visible = False
                            tbManager.Ribbon.Tabs("View").Visible = False
                            tbManager.Ribbon.Tabs("ObjectDesign").Visible = False
                            ' isPrevPage drives First and Previous together, and isNextPage drives
                            ' Last and Next, so on page 1 of 3 only Next and Last are enabled.
                            If DocumentSelected.isPrevPage Then
                                tbManager.Tools("FirstPage").SharedProps.Enabled = True
                                tbManager.Tools("PreviousPage").SharedProps.Enabled = True
                            Else
                                tbManager.Tools("FirstPage").SharedProps.Enabled = False
                                tbManager.Tools("PreviousPage").SharedProps.Enabled = False
                            End If
                            If DocumentSelected.isNextPage Then
                                tbManager.Tools("LastPage").SharedProps.Enabled = True
                                tbManager.Tools("NextPage").SharedProps.Enabled = True
                            Else
                                tbManager.Tools("LastPage").SharedProps.Enabled = False
                                tbManager.Tools("NextPage").SharedProps.Enabled = False
                            End If
                            ' Zoom buttons mirror the preview control's own limits, so at maximum
                            ' zoom only Zoom Out stays enabled.
                            If DocumentSelected.PrintPreviewControl.CanZoomIn Then
                                tbManager.Tools("ZoomIn").SharedProps.Enabled = True
                            Else
                                tbManager.Tools("ZoomIn").SharedProps.Enabled = False
                            End If
                            If DocumentSelected.PrintPreviewControl.CanZoomOut Then
                                tbManager.Tools("ZoomOut").SharedProps.Enabled = True
                            Else
                                tbManager.Tools("ZoomOut").SharedProps.Enabled = False
                            End If

                            tbManager.Ribbon.Tabs("ReportDesign").Groups.Item("Clipboard").Visible = False
                            tbManager.Ribbon.Tabs("ReportDesign").Groups.Item("PageSetup").Visible = False
                            tbManager.Ribbon.Tabs("Document").Groups.Item("Print").Visible = True
                            tbManager.Ribbon.Tabs("Document").Groups.Item("Pages").Visible = True
                            ' A document printed as individual sections gets the section group,
                            ' the all-sections tools and a "Save Section" caption; otherwise the
                            ' same tool saves the whole document.
                            If DocumentSelected.IndividualSections Then
                                tbManager.Tools("PrintAllSections").SharedProps.Enabled = True
                                tbManager.Tools("SaveSection").SharedProps.Caption = "Save Section"
                                tbManager.Tools("SaveAllSections").SharedProps.Enabled = True
                                tbManager.Ribbon.Tabs("Document").Groups.Item("Sections").Visible = True
                                If DocumentSelected.isNextSection Then
                                    tbManager.Tools("NextSection").SharedProps.Enabled = True
                                Else
                                    tbManager.Tools("NextSection").SharedProps.Enabled = False
                                End If
                                If DocumentSelected.isPreviousSection Then
                                    tbManager.Tools("PreviousSection").SharedProps.Enabled = True
                                Else
                                    tbManager.Tools("PreviousSection").SharedProps.Enabled = False
                                End If
                            Else
                                tbManager.Ribbon.Tabs("Document").Groups.Item("Sections").Visible = False
                                tbManager.Tools("PrintAllSections").SharedProps.Enabled = False
                                tbManager.Tools("SaveAllSections").SharedProps.Enabled = False
                                tbManager.Tools("SaveSection").SharedProps.Caption = "Save Document"
                            End If
                            ' Publishing needs both a publish e-mail column and a section band
                            ' column. For example, an e-mail column with an empty band column
                            ' leaves Publish disabled. When Report is Nothing, the tool keeps its
                            ' earlier state.
                            If DocumentSelected.TortenixDocument.TortenixDocumentType = ITortenixDocument.TortenixDocumentTypeEnum.Report Then
                                If CType(DocumentSelected.TortenixDocument, ReportDocument).Report Is Nothing Then
                                ElseIf CType(DocumentSelected.TortenixDocument, ReportDocument).Report.PublishEmailColumn = "" Or CType(DocumentSelected.TortenixDocument, ReportDocument).Report.SectionBandColumn = "" Then
                                    tbManager.Tools("PublishDocument").SharedProps.Enabled = False
                                Else
                                    tbManager.Tools("PublishDocument").SharedProps.Enabled = True
                                End If
                            End If
                            ' The navigation bar is disabled only for a loaded report that has no
                            ' section band column; non-report documents and reports with no Report
                            ' object keep it enabled.
                            If DocumentSelected.TortenixDocument.TortenixDocumentType = ITortenixDocument.TortenixDocumentTypeEnum.Report AndAlso CType(DocumentSelected.TortenixDocument, ReportDocument).Report IsNot Nothing AndAlso CType(DocumentSelected.TortenixDocument, ReportDocument).Report.SectionBandColumn = "" Then
                                tbManager.Tools("ShowNavigationBar").SharedProps.Enabled = False
                            Else
                                tbManager.Tools("ShowNavigationBar").SharedProps.Enabled = True
                                If Not DocumentSelected.ShowNavigation Then
                                    ' The Tag records the action the next click performs: "S" to
                                    ' show a hidden bar, "H" to hide a visible one. The caption is
                                    ' matched to it.
                                    tbManager.Tools("ShowNavigationBar").Tag = "S"
                                    tbManager.Tools("ShowNavigationBar").SharedProps.Caption = "Show Navigation Bar"
                                Else
                                    tbManager.Tools("ShowNavigationBar").Tag = "H"
                                    tbManager.Tools("ShowNavigationBar").SharedProps.Caption = "Hide Navigation Bar"
                                End If
                            End If
                    End Select
                    ' These save tools are set in every mode, after the mode-specific block.
                    If TypeOf DocumentSelected.TortenixDocument Is ReportDocument Then
                        ' Save needs both unsaved design changes and an existing design file. A
                        ' definition that has no file name yet keeps Save disabled and relies on
                        ' Save As.
                        If DocumentSelected.ModifiedDesign AndAlso CType(DocumentSelected.TortenixDocument, ReportDocument).DesignFileName <> "" Then
                            tbManager.Tools("SaveDocumentDefinition").SharedProps.Enabled = True
                        Else
                            tbManager.Tools("SaveDocumentDefinition").SharedProps.Enabled = False
                        End If
                        ' Templates and ordinary definitions share the same two tools; only the
                        ' captions tell them apart.
                        If CType(DocumentSelected.TortenixDocument, ReportDocument).Design.isTemplate Then
                            tbManager.Tools("SaveDocumentDefinition").SharedProps.Caption = "Save Template"
                            tbManager.Tools("SaveDocumentDefinitionAs").SharedProps.Caption = "Save Template As"
                        Else
                            tbManager.Tools("SaveDocumentDefinition").SharedProps.Caption = "Save Definition"
                            tbManager.Tools("SaveDocumentDefinitionAs").SharedProps.Caption = "Save Definition As"
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Any failure is reported as a message box instead of being rethrown, and the flag
                ' below is still cleared.
                MsgBox(ex.Message & " while setting menu options")
            End Try
            SettingMenu = False
        End If
    End Sub

    ''' <summary>
    ''' Enter/Return commits the text after the same duplicate-name check as txtRename_Leave.
    ''' </summary>
    Private Sub txtRename_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtRename.KeyUp
        ' Both key codes are checked; only these keys commit, and other keys just edit the text.
        If e.KeyCode = Windows.Forms.Keys.Enter Or e.KeyCode = Windows.Forms.Keys.Return Then
            ' The text box's Tag holds the tab being renamed; the access is late-bound because
            ' sender is typed as Object.
            Dim tab As UltraWinTabControl.UltraTab = sender.tag
            Dim Tabs As UltraWinTabControl.UltraTabsCollection.TabEnumerator = tab.TabControl.Tabs.GetEnumerator
            While Tabs.MoveNext
                ' Every other tab on the same tab control is compared without regard to case, so
                ' renaming to "sales" is rejected when a tab "Sales" exists.
                If Tabs.Current IsNot tab AndAlso Tabs.Current.Text.ToLower = Me.txtRename.Text.ToLower Then
                    CoreFunctions.ShowErrorMessage("Dataset names must be unique", "Rename Dataset")
                    ' On a clash the box text is reset to the tab's Tag value and the box stays
                    ' visible for another try.
                    Me.txtRename.Text = tab.Tag
                    Exit Sub
                End If
            End While
            tab.Text = Me.txtRename.Text
            Me.txtRename.Visible = False
            ' Chart tabs only take the new tab text; nothing else is updated for them.
            If TypeOf tab.TabPage.Controls(0) Is AnalysisChart Then
            ElseIf TypeOf tab.TabPage.Controls(0) Is AnalysisDocument Then
                ' A document's own name follows the tab text, and the design is flagged as
                ' modified so SetReportMenuTools can enable Save.
                CType(tab.TabPage.Controls(0), AnalysisDocument).TortenixDocument.DocumentName = Me.txtRename.Text
                CType(tab.TabPage.Controls(0), AnalysisDocument).ModifiedDesign = True
                SetReportMenuTools()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs the same uniqueness check and commit as the Enter key handler, but when focus leaves
    ''' the box.
    ''' </summary>
    Private Sub txtRename_Leave(sender As Object, e As EventArgs) Handles txtRename.Leave
        Dim tab As UltraWinTabControl.UltraTab = sender.tag

        'Check for unqiueness in name
        Dim Tabs As UltraWinTabControl.UltraTabsCollection.TabEnumerator = tab.TabControl.Tabs.GetEnumerator
        While Tabs.MoveNext
            Dim CheckTab = Tabs.Current
            If CheckTab IsNot tab AndAlso CheckTab.Text.ToLower = Me.txtRename.Text.ToLower Then
                CoreFunctions.ShowErrorMessage("Dataset names must be unique", "Rename Dataset")
                ' The rename is abandoned by restoring the Tag value; the tab text is not changed.
                Me.txtRename.Text = tab.Tag
                Exit Sub
            End If
        End While

        tab.Text = Me.txtRename.Text
        Me.txtRename.Visible = False
        ' As with the key handler, only document tabs propagate the name and refresh the ribbon.
        If TypeOf tab.TabPage.Controls(0) Is AnalysisChart Then
        ElseIf TypeOf tab.TabPage.Controls(0) Is AnalysisDocument Then
            CType(tab.TabPage.Controls(0), AnalysisDocument).TortenixDocument.DocumentName = Me.txtRename.Text
            CType(tab.TabPage.Controls(0), AnalysisDocument).ModifiedDesign = True
            SetReportMenuTools()
        End If
    End Sub

    Private Sub OpenQueryDefinition(ByVal DefinitionName As String)
    End Sub

    ''' <summary>
    ''' Loads a saved report design, ties it to a usable connection, creates a workspace for it and
    ''' attaches it there as a document.
    ''' </summary>
    Private Sub OpenReportDefinition(ByVal DefinitionName As String)
        Dim ReportDocument As New ReportDocument
        ReportDocument.OpenDesign(DefinitionName)

        ' The report source is cleared and the design takes the file's base name, so "Monthly
        ' Sales.xml" becomes "Monthly Sales", which is also the workspace name for query
        ' connections.
        ReportDocument.Design.asReport.ReportSource = ""
        ReportDocument.Design.Name = Path.GetFileNameWithoutExtension(DefinitionName)
        ' The form handles the document's progress, object processing and publish-data events from
        ' here on.
        AddHandler ReportDocument.Progress, AddressOf ReportDocument_Progress
        AddHandler ReportDocument.ProcessReportObject, AddressOf ReportDocument_ProcessReportObject
        AddHandler ReportDocument.InsightGetPublishData, AddressOf ReportDocument_InsightGetPublishData

        Dim FoundConnection As Connection

        Dim Complete As Boolean = False
        Dim elm As Connector.Connection

        ' Loops until a workspace is created. In stand-alone mode a failed workspace clears the
        ' connection, so the next pass asks the user for a new one. Outside stand-alone mode, a
        ' failure or an unknown connection type ends the method.
        While Not Complete
            If AnalysisBase.StandAloneMode Then
                ' With no stored connection the wizard is shown; Cancel abandons the open
                ' entirely.
                If ReportDocument.Design.asReport.Connection Is Nothing Then
                    Dim connectform As New frmWorkspaceWizard
                    Dim dg As Windows.Forms.DialogResult
                    dg = connectform.UpdateConnection
                    If dg = Windows.Forms.DialogResult.Cancel Then
                        Exit Sub
                    End If
                    ReportDocument.Design.asReport.Connection = connectform.Connection
                Else
                    '10/8/2009 added to search through for an identical connection before saving this one?
                    FoundConnection = Nothing
                    ' Takes the first shared connection that isSame reports as matching the
                    ' design's. Without a match the loop leaves the last element in
                    ' FoundConnection, so the check below repeats isSame before reusing it.
                    For Each elm In AnalysisBase.Connections
                        FoundConnection = elm
                        If FoundConnection.isSame(ReportDocument.Design.asReport.Connection) Then
                            Exit For
                        End If
                    Next
                    ' Example: with shared connections A and B and a design matching B, B is
                    ' reused. With no match, or an empty list, the design's connection is added
                    ' and the list marked modified so it is saved.
                    If FoundConnection IsNot Nothing AndAlso FoundConnection.isSame(ReportDocument.Design.asReport.Connection) Then
                        'identicle value already exists
                        ReportDocument.Design.asReport.Connection = FoundConnection
                    Else
                        FoundConnection = ReportDocument.Design.asReport.Connection
                        AnalysisBase.Connections.Add(FoundConnection)
                        AnalysisBase.ConnectionsModified = True
                    End If
                    ' The chosen connection becomes the current shared connection for the rest of
                    ' the program.
                    ConnectorSharedData.curConnection = FoundConnection
                End If
            Else

                ' Outside stand-alone mode the design's stored connection is replaced by the
                ' current shared one on every pass.
                ReportDocument.Design.asReport.Connection = ConnectorSharedData.curConnection
            End If

            ' The connection type picks the workspace kind: query types use the design's SQL and
            ' the design name, the record types use a workspace named "Data" with no SQL.
            Select Case ReportDocument.Design.asReport.Connection.ConnectionType
                'Define a SQL Server Workspace
                Case Connection.ConnectionTypeEnum.insightonlinetransaction, _
                        Connection.ConnectionTypeEnum.insightrecord, _
                        Connection.ConnectionTypeEnum.SQLQuery, _
                        Connection.ConnectionTypeEnum.insightqueryprofile
                    'Defines a query workspace within an insight file
                    If AddWorkspace(ReportDocument.Design.Name, ReportDocument.Design.asReport.Connection, ReportDocument.Design.asReport.SQL) Is Nothing Then
                        ' Clearing the connection is what sends stand-alone mode back through the
                        ' wizard on the next pass.
                        ReportDocument.Design.asReport.Connection = Nothing
                        If Not AnalysisBase.StandAloneMode Then
                            Exit Sub
                        End If
                    Else
                        tcAnalysis.Style = UltraWinTabControl.UltraTabControlStyle.Default
                        tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("Data")
                        ' Query workspaces show their SQL, so the toggle starts in the "Hide SQL"
                        ' state and enabled.
                        tbManager.Tools("ShowHideSQL").SharedProps.Caption = "Hide SQL"
                        tbManager.Tools("ShowHideSQL").SharedProps.Enabled = True
                        Complete = True
                    End If

                Case Connection.ConnectionTypeEnum.avRecord, Connection.ConnectionTypeEnum.avinfo
                    'Define a Visual FoxPro Workspace
                    If AddWorkspace("Data", ReportDocument.Design.asReport.Connection, "") Is Nothing Then
                        ReportDocument.Design.asReport.Connection = Nothing
                        If Not AnalysisBase.StandAloneMode Then
                            Exit Sub
                        End If
                    Else
                        tcAnalysis.Style = UltraWinTabControl.UltraTabControlStyle.Default
                        tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("Data")
                        ' These workspaces have no SQL to show, so the toggle is disabled.
                        tbManager.Tools("ShowHideSQL").SharedProps.Enabled = False
                        Complete = True
                    End If

                ' Any other connection type cannot host the definition, so the open stops without
                ' a workspace.
                Case Else
                    Exit Sub
            End Select
        End While

        tcAnalysis.Style = UltraWinTabControl.UltraTabControlStyle.Default
        tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("Data")
        'Add A Document:
        Dim Workspace As AnalysisWorkspace = CType(tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisWorkspace)
        ' Relies on the workspace just created being the selected tab, with a data collection on
        ' its selected page.
        Dim DataCollection As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)
        ' Design, data, print, paging and mouse events from the collection are routed to this
        ' form's handlers before the document is attached.
        AddHandler DataCollection.DefinitionDesignModified, AddressOf AnalysisDataCollection_DefinitionDesignModified
        AddHandler DataCollection.DefinitionDesignSelectedObjectsChanged, AddressOf AnalysisDataCollection_DefinitionDesignSelectedObjectsChanged
        AddHandler DataCollection.DefinitionDesignFieldExplorerSelected, AddressOf AnalysisDataCollection_DefinitionDesignUIToolBoxItemSelected
        AddHandler DataCollection.DefinitionDesignUIElementMouseOver, AddressOf AnalysisDataCollection_DefinitionDesignUIElementMouseOver
        AddHandler DataCollection.DataRead, AddressOf AnalysisDataCollection_DataRead
        AddHandler DataCollection.PrintProgress, AddressOf AnalysisDataCollection_PrintProgress
        AddHandler DataCollection.CurrentPageChanged, AddressOf AnalysisDataCollection_CurrentPageChanged
        AddHandler DataCollection.MouseClicked, AddressOf Workspace_MouseClicked
        ' AttachDocument may return Nothing; in that case the ribbon and navigation setup below
        ' are skipped.
        Dim Form As AnalysisDocument = DataCollection.AttachDocument(ReportDocument)
        If Form Is Nothing Then
        Else
            ' The document is flagged for a refresh, and the ribbon is set for its mode before the
            ' navigation default is chosen.
            Form.RefreshRequired = True
            SetReportMenuTools()
            ' The navigation bar starts visible only for documents printed as individual sections.
            If Form.IndividualSections Then
                'initialize the showing of the navigation frame (showing or hiding as appropriate)
                Form.ShowNavigation = True
            Else
                Form.ShowNavigation = False
            End If
        End If
        ' Overrides whatever SetReportMenuTools set, so a definition that was just opened starts
        ' with Save Definition disabled.
        tbManager.Tools("SaveDocumentDefinition").SharedProps.Enabled = False
    End Sub

#End Region

End Class
