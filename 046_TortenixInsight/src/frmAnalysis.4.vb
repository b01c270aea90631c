' Handles the analysis form's document tools: Tools_Documents takes a tool key, acts on it and
' returns True, or returns False for keys it does not know. Most cases reach the active
' AnalysisDataCollection in two steps: the first control of the selected analysis tab is an
' AnalysisWorkspace, and the first control of that workspace's selected tab is the collection.
' Cases that create or open a document attach the form's handlers to the collection's design,
' read, print, page and mouse events, then display the document, set its navigation and refresh
' the report menus through SetReportMenuTools. NewForm attaches the handlers only after the form
' is defined. DetachAnalysisHandlers removes those same handlers, so running a tool again on one
' collection does not stack them.
Imports Tortenix.Connector
Imports Tortenix.CoreV4

Partial Public Class frmAnalysis
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' Returns True for every listed key, even when the user cancels a dialog or a guard only shows
    ''' a message. Returns False for unknown keys, and also wherever a case leaves through Exit
    ''' Function, because the Boolean result then keeps its default of False.
    ''' </summary>
    Private Function Tools_Documents(ToolKey As String) As Boolean
        Select Case ToolKey
            Case "NewChart"
                ' The selected analysis tab holds the workspace as its first control, and the
                ' workspace's own selected tab holds the data collection as its first control.
                Dim Workspace As AnalysisWorkspace = tcAnalysis.SelectedTab.TabPage.Controls.Item(0)
                Dim Analysis As AnalysisDataCollection = Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0)
                Analysis.NewChart()
                Return True
            Case "ProduceReport"
                Dim Workspace As AnalysisWorkspace = tcAnalysis.SelectedTab.TabPage.Controls.Item(0)
                Dim Analysis As AnalysisDataCollection = Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0)
                ' Removing before adding keeps each handler attached once when a report is
                ' produced from the same collection more than once. Without it, each run would add
                ' another copy and every event would be handled that many times.
                DetachAnalysisHandlers(Analysis)
                AddHandler Analysis.DefinitionDesignModified, AddressOf AnalysisDataCollection_DefinitionDesignModified
                AddHandler Analysis.DefinitionDesignSelectedObjectsChanged, AddressOf AnalysisDataCollection_DefinitionDesignSelectedObjectsChanged
                AddHandler Analysis.DefinitionDesignFieldExplorerSelected, AddressOf AnalysisDataCollection_DefinitionDesignUIToolBoxItemSelected
                AddHandler Analysis.DataRead, AddressOf AnalysisDataCollection_DataRead
                AddHandler Analysis.PrintProgress, AddressOf AnalysisDataCollection_PrintProgress
                AddHandler Analysis.CurrentPageChanged, AddressOf AnalysisDataCollection_CurrentPageChanged
                AddHandler Analysis.DefinitionDesignUIElementMouseOver, AddressOf AnalysisDataCollection_DefinitionDesignUIElementMouseOver
                AddHandler Analysis.MouseClicked, AddressOf Workspace_MouseClicked
                ' DefineReport can return Nothing; then nothing is displayed, the handlers stay
                ' attached and the tool still counts as handled.
                Dim Definition As AnalysisDocument = Analysis.DefineReport
                If Definition IsNot Nothing Then
                    Definition.Display()
                    If Definition IsNot Nothing Then
                        SetReportMenuTools()
                        ' Navigation follows IndividualSections directly: True shows it and False
                        ' hides it.
                        If Definition.IndividualSections Then
                            Definition.ShowNavigation = True
                        Else
                            Definition.ShowNavigation = False
                        End If
                    End If
                End If
                Return True
            Case "ProduceLabels"
                Dim Workspace As AnalysisWorkspace = tcAnalysis.SelectedTab.TabPage.Controls.Item(0)
                Dim Analysis As AnalysisDataCollection = Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0)
                ' A grid with no DataSource is treated as data not yet read, as the message says,
                ' so labels are not attempted.
                If Analysis.dgAnalysis.DataSource Is Nothing Then
                    MessageBox.Show("Please wait for your selected data to be read before selecting this option", "Produce Labels")
                Else
                    Analysis.ProduceLabels("")
                End If
                ' Runs on both branches, so the menus are refreshed even when the user was only
                ' told to wait.
                SetReportMenuTools()
                Return True
            Case "ProduceLetters"
                Dim Workspace As AnalysisWorkspace = tcAnalysis.SelectedTab.TabPage.Controls.Item(0)
                Dim Analysis As AnalysisDataCollection = Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0)
                If Analysis.dgAnalysis.DataSource Is Nothing Then
                    MessageBox.Show("Please wait for your selected data to be read before selecting this option", "Produce Letters")
                Else
                    ' Unlike labels, letters hook the form's handlers first, detaching before
                    ' adding for the same reason as ProduceReport. The menus are refreshed only on
                    ' this branch.
                    DetachAnalysisHandlers(Analysis)
                    AddHandler Analysis.DefinitionDesignModified, AddressOf AnalysisDataCollection_DefinitionDesignModified
                    AddHandler Analysis.DefinitionDesignSelectedObjectsChanged, AddressOf AnalysisDataCollection_DefinitionDesignSelectedObjectsChanged
                    AddHandler Analysis.DefinitionDesignFieldExplorerSelected, AddressOf AnalysisDataCollection_DefinitionDesignUIToolBoxItemSelected
                    AddHandler Analysis.DataRead, AddressOf AnalysisDataCollection_DataRead
                    AddHandler Analysis.PrintProgress, AddressOf AnalysisDataCollection_PrintProgress
                    AddHandler Analysis.CurrentPageChanged, AddressOf AnalysisDataCollection_CurrentPageChanged
                    AddHandler Analysis.DefinitionDesignUIElementMouseOver, AddressOf AnalysisDataCollection_DefinitionDesignUIElementMouseOver
                    AddHandler Analysis.MouseClicked, AddressOf Workspace_MouseClicked
                    Analysis.ProduceLetters("")
                    SetReportMenuTools()
                End If
                Return True
            Case "RefreshDocument"
                ' Redisplays whichever document GetCurrentAnalysisDocument returns.
                Me.GetCurrentAnalysisDocument.Display()
                Return True
            Case "SaveDocumentDefinition"
                ' A template tab holds an AnalysisTemplate instead of a workspace, and its first
                ' child control is the AnalysisDocument. A template always goes through
                ' SaveDefinitionAs, even for a plain save.
                If TypeOf tcAnalysis.SelectedTab.TabPage.Controls.Item(0) Is AnalysisTemplate Then
                    Dim Template As AnalysisDocument = CType(CType(tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisTemplate).Controls(0), AnalysisDocument)
                    Template.SaveDefinitionAs()
                Else
                    Dim Workspace As AnalysisWorkspace = tcAnalysis.SelectedTab.TabPage.Controls.Item(0)
                    Dim Analysis As AnalysisDataCollection = Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0)
                    ' The current document is looked up again for each call. If ModifiedDesign is
                    ' False after saving, nothing is left unsaved and the Save tool is greyed out;
                    ' otherwise the tool stays as it was.
                    Me.GetCurrentAnalysisDocument.SaveDefinition()
                    If Me.GetCurrentAnalysisDocument.ModifiedDesign = False Then
                        tbManager.Tools("SaveDocumentDefinition").SharedProps.Enabled = False
                    End If
                End If

                Return True
            Case "SaveDocumentDefinitionAs"
                If TypeOf tcAnalysis.SelectedTab.TabPage.Controls.Item(0) Is AnalysisTemplate Then
                    Dim Template As AnalysisDocument = CType(CType(tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisTemplate).Controls(0), AnalysisDocument)
                    Template.SaveDefinitionAs()
                Else
                    Dim Workspace As AnalysisWorkspace = tcAnalysis.SelectedTab.TabPage.Controls.Item(0)
                    Dim Analysis As AnalysisDataCollection = Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0)
                    ' Save As greys out the plain Save tool too, but only when the design is no
                    ' longer marked modified afterwards.
                    Me.GetCurrentAnalysisDocument.SaveDefinitionAs()
                    If Me.GetCurrentAnalysisDocument.ModifiedDesign = False Then
                        tbManager.Tools("SaveDocumentDefinition").SharedProps.Enabled = False
                    End If
                End If
                Return True
            Case "OpenReportDefinition"
                Dim fdOpen As New OpenFileDialog
                fdOpen.Title = "Open Report"
                fdOpen.Filter = "Report Definitions|*.rptx"
                ' Stand-alone mode uses a fixed folder. Otherwise the folder is named after the
                ' product key, e.g. CommonApplicationData\Tortenix\<Product.Key>.
                If AnalysisBase.StandAloneMode = True Then
                    fdOpen.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\Tortenix.Insight"
                Else
                    fdOpen.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\" & Common.Product.Key
                End If
                ' On any result but OK, the GoTo jumps past the status-bar setup and the load, so
                ' nothing changes and the tool still reports as handled.
                Dim Result As DialogResult = fdOpen.ShowDialog
                If Result <> Windows.Forms.DialogResult.OK Then
                    GoTo ExitChoose
                Else
                    ' DoEvents processes pending messages after the dialog closes, before the
                    ' status panels and loading circle are shown for the load that follows.
                    Application.DoEvents()
                    Me.StatusBar.Panels(0).Visible = True
                    Me.StatusBar.Panels("Process").Visible = True
                    Me.StatusBar.Panels("Process").Text = "Loading Report Definition"
                    Me.LoadingCircle.Active = True
                End If
                ' Only reached after OK, because the cancel path jumps to ExitChoose below it.
                OpenReportDefinition(fdOpen.FileName)
ExitChoose:
                Return True
            Case "NewForm"
                ' AddWorkspace runs before the lookups, which then take whichever workspace tab is
                ' selected after it returns.
                AddWorkspace()
                Dim Workspace As AnalysisWorkspace = tcAnalysis.SelectedTab.TabPage.Controls.Item(0)
                Dim Analysis As AnalysisDataCollection = Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0)
                Dim NewReport As AnalysisDocument = Analysis.DefineForm()
                If NewReport IsNot Nothing Then
                    NewReport.Display()
                    If NewReport IsNot Nothing Then
                        SetReportMenuTools()
                        If NewReport.IndividualSections Then
                            NewReport.ShowNavigation = True
                        Else
                            NewReport.ShowNavigation = False
                        End If
                    End If
                    ' Handlers are attached only when DefineForm returned a document, and
                    ' DetachAnalysisHandlers is not called first here.
                    AddHandler Analysis.DefinitionDesignModified, AddressOf AnalysisDataCollection_DefinitionDesignModified
                    AddHandler Analysis.DefinitionDesignSelectedObjectsChanged, AddressOf AnalysisDataCollection_DefinitionDesignSelectedObjectsChanged
                    AddHandler Analysis.DefinitionDesignFieldExplorerSelected, AddressOf AnalysisDataCollection_DefinitionDesignUIToolBoxItemSelected
                    AddHandler Analysis.DefinitionDesignUIElementMouseOver, AddressOf AnalysisDataCollection_DefinitionDesignUIElementMouseOver
                    AddHandler Analysis.DataRead, AddressOf AnalysisDataCollection_DataRead
                    AddHandler Analysis.PrintProgress, AddressOf AnalysisDataCollection_PrintProgress
                    AddHandler Analysis.CurrentPageChanged, AddressOf AnalysisDataCollection_CurrentPageChanged
                    AddHandler Analysis.MouseClicked, AddressOf Workspace_MouseClicked
                End If
                Return True
            Case "OpenFormDefinition"
                Dim fdOpen As New OpenFileDialog
                fdOpen.Title = "Open Forms"
                fdOpen.Filter = "Letter Definitions|*.frmx"
                ' The starting folder is chosen the same way as for the report dialog above.
                If AnalysisBase.StandAloneMode = True Then
                    fdOpen.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\Tortenix.Insight"
                Else
                    fdOpen.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\" & Common.Product.Key
                End If
                Dim Result As DialogResult = fdOpen.ShowDialog

                ' Cancel skips the whole open, including the new workspace and the ribbon change.
                If Result <> Windows.Forms.DialogResult.OK Then
                    GoTo ExitOpen
                End If
                Application.DoEvents()
                ' The design file is read into a ReportDocument first. The workspace that will
                ' host it is only added afterwards.
                Dim FNDocument As New ReportDocument
                FNDocument.OpenDesign(fdOpen.FileName)
                Me.tcAnalysis.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Default
                Me.tbManager.Ribbon.SelectedTab = Me.tbManager.Ribbon.Tabs("Data")
                AddWorkspace()
                Dim Workspace As AnalysisWorkspace = tcAnalysis.SelectedTab.TabPage.Controls.Item(0)
                Dim Analysis As AnalysisDataCollection = Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0)
                ' Handlers go on before AttachDocument and Display, so any of these events the
                ' collection raises while attaching or displaying already reach the form.
                AddHandler Analysis.DefinitionDesignModified, AddressOf AnalysisDataCollection_DefinitionDesignModified
                AddHandler Analysis.DefinitionDesignSelectedObjectsChanged, AddressOf AnalysisDataCollection_DefinitionDesignSelectedObjectsChanged
                AddHandler Analysis.DefinitionDesignFieldExplorerSelected, AddressOf AnalysisDataCollection_DefinitionDesignUIToolBoxItemSelected
                AddHandler Analysis.DefinitionDesignUIElementMouseOver, AddressOf AnalysisDataCollection_DefinitionDesignUIElementMouseOver
                AddHandler Analysis.DataRead, AddressOf AnalysisDataCollection_DataRead
                AddHandler Analysis.PrintProgress, AddressOf AnalysisDataCollection_PrintProgress
                AddHandler Analysis.CurrentPageChanged, AddressOf AnalysisDataCollection_CurrentPageChanged
                AddHandler Analysis.MouseClicked, AddressOf Workspace_MouseClicked
                Dim DefDoc As AnalysisDocument = Analysis.AttachDocument(FNDocument)
                If DefDoc IsNot Nothing Then
                    DefDoc.Display()
                    SetReportMenuTools()
                    If DefDoc.IndividualSections Then
                        DefDoc.ShowNavigation = True
                    Else
                        DefDoc.ShowNavigation = False
                    End If
                End If
                ' A definition that has just been opened starts with the Save tool disabled.
                Me.tbManager.Tools("SaveDocumentDefinition").SharedProps.Enabled = False
                ' The data collection's first tab is hidden once the form definition is attached.
                Analysis.tcDataCollection.Tabs(0).Visible = False
ExitOpen:
                Return True
            Case "OpenLetterDefinition"
                Dim fdOpen As New OpenFileDialog
                fdOpen.Title = "Open Letters"
                fdOpen.Filter = "Letter Definitions|*.ltrx"
                If AnalysisBase.StandAloneMode = True Then
                    fdOpen.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\Tortenix.Insight"
                Else
                    fdOpen.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\" & Common.Product.Key
                End If
                Dim Result As DialogResult = fdOpen.ShowDialog

                If Result <> Windows.Forms.DialogResult.OK Then
                    GoTo ExitOpenLetter
                End If
                Application.DoEvents()
                Dim FNDocument As New ReportDocument
                FNDocument.OpenDesign(fdOpen.FileName)
                ' For letters, these handlers are also hooked on the ReportDocument itself; the
                ' form path hooks none on it.
                AddHandler FNDocument.Progress, AddressOf ReportDocument_Progress
                AddHandler FNDocument.ProcessReportObject, AddressOf ReportDocument_ProcessReportObject
                AddHandler FNDocument.InsightGetPublishData, AddressOf ReportDocument_InsightGetPublishData

                ' The loop repeats until a workspace has been added for the letter's connection.
                ' It can only go round again in stand-alone mode, where a failed AddWorkspace
                ' clears the connection so the next pass reopens the connection wizard. Outside
                ' stand-alone mode the same failure leaves the function.
                Dim ConnectionFound As Boolean = False

                While ConnectionFound = False
                    If AnalysisBase.StandAloneMode = True Then
                        If FNDocument.Design.asReport.Connection Is Nothing Then
                            Dim frmWorkspace As New frmWorkspaceWizard
                            ' Cancel in the wizard ends the whole tool through Exit Function,
                            ' which returns False. Any other result, through the empty Then
                            ' branch, goes on to take the wizard's connection.
                            Dim DRet = frmWorkspace.UpdateConnection()
                            If DRet <> Windows.Forms.DialogResult.Cancel Then
                            Else
                                Exit Function
                            End If
                            FNDocument.Design.asReport.Connection = frmWorkspace.Connection
                        Else
                            'Check that the connection is in the connection list
                            Dim Conn As Connection = Nothing
                            ' After a For Each ends without Exit For, Conn keeps the last item of
                            ' the list, or Nothing when the list is empty. That is why the match
                            ' is checked again below rather than assumed.
                            For Each Conn In AnalysisBase.Connections
                                If Conn.isSame(FNDocument.Design.asReport.Connection) Then
                                    Exit For
                                End If
                            Next
                            ' A matching list entry replaces the letter's own connection object,
                            ' so the letter uses the instance already in the list. Otherwise the
                            ' letter's connection is added to the list and ConnectionsModified is
                            ' set.
                            If Conn IsNot Nothing AndAlso Conn.isSame(FNDocument.Design.asReport.Connection) Then
                                FNDocument.Design.asReport.Connection = Conn
                            Else
                                Conn = FNDocument.Design.asReport.Connection
                                AnalysisBase.Connections.Add(Conn)
                                AnalysisBase.ConnectionsModified = True
                            End If
                        End If
                    Else
                        If FNDocument.Design.asReport.Connection Is Nothing Then
                            ' Outside stand-alone mode, a letter with no stored connection takes
                            ' the current shared connection.
                            FNDocument.Design.asReport.Connection = Tortenix.Connector.ConnectorSharedData.curConnection
                        Else
                            ' A letter with its own SQL connection prompts the user. Only Yes
                            ' jumps to the ConnectionFound label and keeps that connection; No or
                            ' Cancel reach Exit Function and return False. Stored connections of
                            ' other types pass without a prompt.
                            If FNDocument.Design.asReport.Connection.ConnectionType = Tortenix.Connector.Connection.ConnectionTypeEnum.SQL Then
                                Dim Resp = CoreFunctions.Prompt("This letter cannot be produced using data from the current database - Would you like to open it anyway?", "Validate Connection", MessageBoxButtons.YesNoCancel)
                                If Resp <> DialogResult.Yes Then
                                Else
                                    GoTo ConnectionFound
                                End If
                                Exit Function
                            End If
                        End If
' The label is only a GoTo target for the Yes answer; the Boolean of the same name is what ends
' the loop.
ConnectionFound:
                    End If
                    ' The connection type decides the workspace: SQL and SQLCE pass the letter's
                    ' stored SQL, the two Excel types pass "" in its place and disable the
                    ' Show/Hide SQL tool, and any other type ends with Exit Function.
                    Select Case FNDocument.Design.asReport.Connection.ConnectionType
                        Case Connection.ConnectionTypeEnum.SQL,
                             Connection.ConnectionTypeEnum.SQLCE
                            ' When a workspace comes back, the flag ends the loop and the SQL tool
                            ' is enabled with the caption Hide SQL.
                            If AddWorkspace("Data", FNDocument.Design.asReport.Connection, FNDocument.Design.asReport.SQL) IsNot Nothing Then
                                Me.tcAnalysis.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Default
                                Me.tbManager.Ribbon.SelectedTab = Me.tbManager.Ribbon.Tabs("Data")
                                ConnectionFound = True
                                Me.tbManager.Tools("ShowHideSQL").SharedProps.Caption = "Hide SQL"
                                Me.tbManager.Tools("ShowHideSQL").SharedProps.Enabled = True
                            Else
                                ' Clearing the connection sends stand-alone mode back through the
                                ' wizard on the next pass. For example, a rejected SQL connection
                                ' leads to UpdateConnection being shown again.
                                FNDocument.Design.asReport().Connection = Nothing
                                If AnalysisBase.StandAloneMode = False Then
                                    Exit Function
                                End If
                            End If
                        Case Connection.ConnectionTypeEnum.Excel,
                         Connection.ConnectionTypeEnum.SimplifiedExcel
                            If AddWorkspace("Data", FNDocument.Design.asReport.Connection, "") IsNot Nothing Then
                                Me.tcAnalysis.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Default
                                Me.tbManager.Ribbon.SelectedTab = Me.tbManager.Ribbon.Tabs("Data")
                                ConnectionFound = True
                                Me.tbManager.Tools("ShowHideSQL").SharedProps.Enabled = False
                            Else
                                FNDocument.Design.asReport().Connection = Nothing
                                If AnalysisBase.StandAloneMode = False Then
                                    Exit Function
                                End If
                            End If

                        Case Else
                            Exit Function
                    End Select
                End While

                ' Style and ribbon tab are set again after the loop; by this point a workspace has
                ' been added.
                Me.tcAnalysis.Style = Infragistics.Win.UltraWinTabControl.UltraTabControlStyle.Default
                Me.tbManager.Ribbon.SelectedTab = Me.tbManager.Ribbon.Tabs("Data")
                ' The lookups take the selected tab after AddWorkspace, and, as in the form path,
                ' the handlers are attached before AttachDocument.
                Dim Workspace As AnalysisWorkspace = tcAnalysis.SelectedTab.TabPage.Controls.Item(0)
                Dim Analysis As AnalysisDataCollection = Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0)

                AddHandler Analysis.DefinitionDesignModified, AddressOf AnalysisDataCollection_DefinitionDesignModified
                AddHandler Analysis.DefinitionDesignSelectedObjectsChanged, AddressOf AnalysisDataCollection_DefinitionDesignSelectedObjectsChanged
                AddHandler Analysis.DefinitionDesignFieldExplorerSelected, AddressOf AnalysisDataCollection_DefinitionDesignUIToolBoxItemSelected
                AddHandler Analysis.DefinitionDesignUIElementMouseOver, AddressOf AnalysisDataCollection_DefinitionDesignUIElementMouseOver
                AddHandler Analysis.DataRead, AddressOf AnalysisDataCollection_DataRead
                AddHandler Analysis.PrintProgress, AddressOf AnalysisDataCollection_PrintProgress
                AddHandler Analysis.CurrentPageChanged, AddressOf AnalysisDataCollection_CurrentPageChanged
                AddHandler Analysis.MouseClicked, AddressOf Workspace_MouseClicked
                Dim DefDoc As AnalysisDocument = Analysis.AttachDocument(FNDocument)
                If DefDoc IsNot Nothing Then
                    DefDoc.Display()
                    SetReportMenuTools()
                    If DefDoc.IndividualSections Then
                        DefDoc.ShowNavigation = True
                    Else
                        DefDoc.ShowNavigation = False
                    End If
                End If
                ' As with form definitions, Save starts disabled and the data collection's first
                ' tab is hidden.
                Me.tbManager.Tools("SaveDocumentDefinition").SharedProps.Enabled = False

                Analysis.tcDataCollection.Tabs(0).Visible = False
ExitOpenLetter:
                Return True
            Case "OpenLabelDefinition"
                Dim fdOpen As New OpenFileDialog
                fdOpen.Title = "Open Label Definition"
                fdOpen.Filter = "Label Definition XML File|*.lblx"
                If AnalysisBase.StandAloneMode = True Then
                    fdOpen.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\Tortenix.Insight"
                Else
                    fdOpen.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\" & Common.Product.Key
                End If
                Dim Result As DialogResult = fdOpen.ShowDialog
                ' Cancel jumps past the load, and the tool still counts as handled.
                If Result <> Windows.Forms.DialogResult.OK Then
                    GoTo ExitOpenLabels
                Else
                    ' DoEvents processes pending messages after the dialog closes, before the
                    ' label definition is loaded.
                    Application.DoEvents()
                    OpenLabelDefinition(fdOpen.FileName)
                End If
ExitOpenLabels:
                Return True
            Case "TemplateCreate"
                ' No dialog is shown. NewTemplate is passed to CreateTemplate and the report menus
                ' are refreshed.
                CreateTemplate("NewTemplate")
                SetReportMenuTools()
                Return True
            Case "TemplateEdit"
                Dim fdOpen As New OpenFileDialog
                fdOpen.Title = "Open Template"
                fdOpen.Filter = "Letter Template|*.tplx"
                If AnalysisBase.StandAloneMode = True Then
                    fdOpen.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\Tortenix.Insight"
                Else
                    fdOpen.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData) & "\Tortenix\" & Common.Product.Key
                End If
                Dim Result As DialogResult = fdOpen.ShowDialog
                If Result <> Windows.Forms.DialogResult.OK Then
                    GoTo ExitEdit
                Else
                    ' AddTemplate receives the chosen .tplx path; cancel skips it through the
                    ' GoTo.
                    AddTemplate(fdOpen.FileName)
                End If
ExitEdit:
                Return True

            Case "MergeWithMSWord"
                Dim Workspace As AnalysisWorkspace = tcAnalysis.SelectedTab.TabPage.Controls.Item(0)
                Dim Analysis As AnalysisDataCollection = Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0)
                ' Same data-read guard as for labels and letters.
                If Analysis.dgAnalysis.DataSource Is Nothing Then
                    MessageBox.Show("Please wait for your selected data to be read before selecting this option", "Mail Merge")
                Else
                    ' The first communication entry is passed to the merge form when the list
                    ' exists and holds at least one. With no list or an empty one, Nothing is
                    ' passed.
                    Dim CommInfo As CommunicationInfo = Nothing
                    If Analysis.CommunicationList IsNot Nothing Then
                        If Analysis.CommunicationList.Count > 0 Then
                            CommInfo = Analysis.CommunicationList(0)
                        End If
                    End If
                    Dim frmWordMM As New frmWordMailMerge
                    ' The grid source may be a DataSet, whose first table is passed, or a
                    ' DataView, whose underlying Table is passed. Any RowFilter or Sort on the
                    ' view therefore does not shape the table handed over. Any other source type
                    ' opens nothing.
                    If TypeOf Analysis.dgAnalysis.DataSource Is System.Data.DataSet Then
                        frmWordMM.Display(CommInfo, CType(Analysis.dgAnalysis.DataSource, System.Data.DataSet).Tables(0), Nothing)
                    ElseIf TypeOf Analysis.dgAnalysis.DataSource Is System.Data.DataView Then
                        frmWordMM.Display(CommInfo, CType(Analysis.dgAnalysis.DataSource, System.Data.DataView).Table, Nothing)
                    End If
                End If
                Return True
            Case Else
                ' Unknown keys return False, so the caller can tell this group did not handle
                ' them.
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Takes the form's handlers off the data collection, so attaching them again on a later run
    ''' leaves each one attached once.
    ''' </summary>
    Private Sub DetachAnalysisHandlers(Analysis As AnalysisDataCollection)
        ' For an ordinary event, RemoveHandler with a handler that is not attached does nothing,
        ' so this can run before the first attach. It removes the same eight handlers the tool
        ' cases add.
        RemoveHandler Analysis.DefinitionDesignModified, AddressOf AnalysisDataCollection_DefinitionDesignModified
        RemoveHandler Analysis.DefinitionDesignSelectedObjectsChanged, AddressOf AnalysisDataCollection_DefinitionDesignSelectedObjectsChanged
        RemoveHandler Analysis.DefinitionDesignFieldExplorerSelected, AddressOf AnalysisDataCollection_DefinitionDesignUIToolBoxItemSelected
        RemoveHandler Analysis.DataRead, AddressOf AnalysisDataCollection_DataRead
        RemoveHandler Analysis.PrintProgress, AddressOf AnalysisDataCollection_PrintProgress
        RemoveHandler Analysis.CurrentPageChanged, AddressOf AnalysisDataCollection_CurrentPageChanged
        RemoveHandler Analysis.DefinitionDesignUIElementMouseOver, AddressOf AnalysisDataCollection_DefinitionDesignUIElementMouseOver
        RemoveHandler Analysis.MouseClicked, AddressOf Workspace_MouseClicked
    End Sub

End Class
