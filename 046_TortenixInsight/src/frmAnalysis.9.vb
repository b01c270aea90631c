' Opens workspaces and label definitions as tabs of the form's top-level tab control, finds the
' document the user is currently viewing, and keeps the ribbon in step with the kind of tab that
' is active. OpenLabelDefinition resolves a design's connection and calls the SQL overload of
' AddWorkspace. Every AddWorkspace overload selects its new tab, so the code that follows reads
' the new workspace back through tcAnalysis.SelectedTab. Each page's nesting is fixed: top tab,
' then AnalysisWorkspace, then the selected AnalysisDataCollection, then the selected
' AnalysisDocument, each as the first control of its tab page. Shared state includes
' AnalysisBase's StandAloneMode, Connections and ConnectionsModified, and the tbManager tools.
#Region " Imports "

Imports Infragistics.Win.UltraWinTabControl
Imports Tortenix.CoreV4
Imports Tortenix.Connector
Imports CoreV4 = Tortenix.CoreV4
Imports Infragistics.Win.Appearance
Imports Infragistics.Win.UltraWinEditors
Imports Microsoft.VisualBasic.ApplicationServices
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Documents.Report
Imports Tortenix.Insight.Connectors
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolTip
Imports Infragistics.Win.UltraWinGrid.ExcelExport

#End Region

Partial Public Class frmAnalysis
    Inherits Tortenix.CoreV4.frmBase

    ''' <summary>
    ''' Loads a label design, then repeats connection resolution until a workspace opens. In
    ''' standalone mode a failed open clears the connection, so the next pass goes back to the
    ''' wizard. Outside standalone mode, a failed open ends the method. A Cancel in the wizard, or a
    ''' No or Cancel at the prompt, also returns without opening anything.
    ''' </summary>
    Private Sub OpenLabelDefinition(ByVal DefinitionName As String)

        Dim Definition As New LabelDocument
        ' A design that cannot be opened is reported and abandoned before any tab or ribbon state
        ' changes.
        Try
            Definition.OpenDesign(DefinitionName)
        Catch ex As Exception
            CoreFunctions.ShowErrorMessage(ex.Message, "Open Definition")
            Exit Sub
        End Try

        ' Only a successful AddWorkspace sets this flag; every other path through the loop leaves
        ' by Exit Sub or goes round again with a cleared connection.
        Dim loaded As Boolean = False
        While loaded = False

            If AnalysisBase.StandAloneMode Then
                If Definition.LabelDesign.Connection Is Nothing Then
                    ' The design carries no connection, so the user picks one in the wizard;
                    ' Cancel abandons the open.
                    Dim ConnxDialog As New frmWorkspaceWizard
                    Dim rslt As DialogResult = ConnxDialog.UpdateConnection
                    If rslt = DialogResult.Cancel Then Exit Sub
                    Definition.LabelDesign.Connection = ConnxDialog.Connection
                Else
                    ' When no match triggers Exit For, the loop variable keeps the last connection
                    ' in the list, or Nothing if the list is empty. That is why isSame is tested
                    ' again below rather than only checking for Nothing.
                    Dim FoundCxn As Connection = Nothing
                    For Each FoundCxn In AnalysisBase.Connections
                        If FoundCxn.isSame(Definition.LabelDesign.Connection) Then
                            Exit For
                        End If
                    Next

                    If FoundCxn IsNot Nothing AndAlso FoundCxn.isSame(Definition.LabelDesign.Connection) Then
                        ' A matching connection reuses the instance already registered in
                        ' AnalysisBase.Connections instead of the copy read from the design.
                        Definition.LabelDesign.Connection = FoundCxn
                    Else
                        ' An unknown connection is registered, and ConnectionsModified is flagged
                        ' so the change to the list can be acted on elsewhere.
                        FoundCxn = Definition.LabelDesign.Connection
                        AnalysisBase.Connections.Add(FoundCxn)
                        AnalysisBase.ConnectionsModified = True
                    End If
                End If
            Else
                ' Outside standalone mode, a missing connection falls back to the shared current
                ' connection. An ExternalFile connection passes without a prompt. Any other type
                ' asks the user, and only Yes continues.
                If Definition.LabelDesign.Connection Is Nothing Then
                    Definition.LabelDesign.Connection = ConnectorSharedData.curConnection
                ElseIf Definition.LabelDesign.Connection.ConnectionType <> Connection.ConnectionTypeEnum.ExternalFile Then
                    Dim rslt As DialogResult = CoreFunctions.Prompt("These Labels cannot be produced using data from the current database - Would you like to open them anyway?",
                                                                    "Validate Connection", MessageBoxButtons.YesNoCancel)

                    If rslt = DialogResult.Yes Then
                    Else
                        Exit Sub
                    End If


                End If
            End If

            ' ExternalFile and Label designs open with the design's SQL and enable the SQL toggle
            ' showing "Hide SQL". Excel and text files open with empty SQL and disable the toggle.
            ' Any other connection type returns without opening.
            Select Case Definition.LabelDesign.Connection.ConnectionType
                Case Connection.ConnectionTypeEnum.ExternalFile, Connection.ConnectionTypeEnum.Label
                    Dim ws As AnalysisWorkspace = AddWorkspace("Data", Definition.LabelDesign.Connection, Definition.LabelDesign.SQL)
                    If ws IsNot Nothing Then
                        tcAnalysis.Style = UltraTabControlStyle.Default
                        tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("Data")
                        tbManager.Tools("ShowHideSQL").SharedProps.Caption = "Hide SQL"
                        tbManager.Tools("ShowHideSQL").SharedProps.Enabled = True

                        loaded = True
                    Else
                        ' Clearing the connection sends the next standalone pass to the wizard at
                        ' the top of the loop.
                        Definition.LabelDesign.Connection = Nothing
                        If AnalysisBase.StandAloneMode = False Then Exit Sub
                    End If

                Case Connection.ConnectionTypeEnum.ExcelFile, Connection.ConnectionTypeEnum.TextFile
                    Dim ws As AnalysisWorkspace = AddWorkspace("Data", Definition.LabelDesign.Connection, "")
                    If ws IsNot Nothing Then
                        tcAnalysis.Style = UltraTabControlStyle.Default
                        tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("Data")
                        tbManager.Tools("ShowHideSQL").SharedProps.Enabled = False

                        loaded = True
                    Else
                        Definition.LabelDesign.Connection = Nothing
                        If AnalysisBase.StandAloneMode = False Then Exit Sub
                    End If

                Case Else
                    Exit Sub
            End Select
        End While

        ' AddWorkspace selected the tab it created, so SelectedTab here is the new workspace. Its
        ' selected inner tab holds the data collection that will host the label document.
        tcAnalysis.Style = UltraTabControlStyle.Default
        tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("Data")
        Dim newWorkspace As AnalysisWorkspace = CType(tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisWorkspace)

        Dim ADC As AnalysisDataCollection = CType(newWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)
        ' The designer, data-read, printing, paging and click events of this data collection are
        ' forwarded to the form's handlers.
        AddHandler ADC.DefinitionDesignModified, AddressOf AnalysisDataCollection_DefinitionDesignModified
        AddHandler ADC.DefinitionDesignSelectedObjectsChanged, AddressOf AnalysisDataCollection_DefinitionDesignSelectedObjectsChanged
        AddHandler ADC.DefinitionDesignFieldExplorerSelected, AddressOf AnalysisDataCollection_DefinitionDesignUIToolBoxItemSelected
        AddHandler ADC.DefinitionDesignUIElementMouseOver, AddressOf AnalysisDataCollection_DefinitionDesignUIElementMouseOver

        AddHandler ADC.DataRead, AddressOf AnalysisDataCollection_DataRead
        AddHandler ADC.PrintProgress, AddressOf AnalysisDataCollection_PrintProgress
        AddHandler ADC.CurrentPageChanged, AddressOf AnalysisDataCollection_CurrentPageChanged
        AddHandler ADC.MouseClicked, AddressOf Workspace_MouseClicked

        ' AttachDocument can return Nothing. A returned document is marked RefreshRequired, and
        ' the Document branch of AnalysisDataCollection_TabTypeChanged calls Display on it when
        ' that tab is shown with data available.
        Dim rsp As AnalysisDocument = ADC.AttachDocument(Definition)
        If rsp IsNot Nothing Then
            rsp.RefreshRequired = True
            SetReportMenuTools()
            rsp.ShowNavigation = False
        End If

        ' The save-definition tool stays disabled after opening a definition.
        tbManager.Tools("SaveDocumentDefinition").SharedProps.Enabled = False

    End Sub

    ''' <summary>
    ''' Walks the nested tabs to reach the visible AnalysisDocument. For a workspace page it goes
    ''' through the selected data collection's selected tab. For a template page it takes the
    ''' template's first control. Any exception, including a failed cast when the selected control
    ''' is not a document, is swallowed, and the method returns Nothing.
    ''' </summary>
    Private Function GetCurrentAnalysisDocument() As AnalysisDocument
        GetCurrentAnalysisDocument = Nothing
        Try
            ' Returns Nothing when no tab is selected or the selected page is empty.
            If tcAnalysis.SelectedTab Is Nothing OrElse tcAnalysis.SelectedTab.TabPage.Controls.Count = 0 Then Exit Function

            If TypeOf tcAnalysis.SelectedTab.TabPage.Controls(0) Is AnalysisWorkspace Then
                Dim Workspace As AnalysisWorkspace = CType(tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisWorkspace)
                Dim ADC As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)
                Return CType(ADC.tcDataCollection.SelectedTab.TabPage.Controls(0), AnalysisDocument)

            ElseIf TypeOf tcAnalysis.SelectedTab.TabPage.Controls(0) Is AnalysisTemplate Then
                Dim Template As AnalysisTemplate = CType(tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisTemplate)
                Return CType(Template.Controls(0), AnalysisDocument)
            End If

        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Depth-first removal of every data collection whose source is the given one, followed by its
    ''' own dependants through recursion. Each match has its reads aborted and its tab removed and
    ''' disposed. Its key is added to DeleteList because removing it from AnalysisDataCollections
    ''' during this For Each would invalidate the enumeration; removing the collected keys is left
    ''' to the caller.
    ''' </summary>
    Private Sub RemoveDerivedDataCollections(ByVal Workspace As AnalysisWorkspace, ByVal AnalysisDataCollection As AnalysisDataCollection, ByRef DeleteList As List(Of Guid))

        For Each ADC As AnalysisDataCollection In Workspace.AnalysisDataCollections.Values
            If ADC.SourceAnalysisDataCollection Is AnalysisDataCollection Then

                DeleteList.Add(ADC.Key)
                ADC.AbortDataReads()
                For Each tDerived As UltraTab In Workspace.tcWorkspace.Tabs
                    If tDerived.TabPage.Controls(0) Is ADC Then
                        ' Exit For is required because Tabs has just been changed while it is
                        ' being enumerated.
                        Workspace.tcWorkspace.Tabs.Remove(tDerived) : tDerived.Dispose()
                        Exit For
                    End If
                Next
                RemoveDerivedDataCollections(Workspace, ADC, DeleteList)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds a workspace from an in-memory DataSet and its schema. The tab is titled with the
    ''' first table's name, so a DataSet with no tables throws inside the Try. The catch then
    ''' removes the tab and reports the error. This overload wires TabTypeChanged but not
    ''' MouseClicked.
    ''' </summary>
    Private Function AddWorkspace(ByVal Title As String, ByVal DataSource As DataSet, ByVal dsSchemaInfo As DataSet, ByVal Connection As Connection, Optional ByVal Sql As String = "") As AnalysisWorkspace

        Dim NewWorkspace As New AnalysisWorkspace(Connection)
        ' If Open returns Nothing, no tab is created and the caller gets Nothing.
        If NewWorkspace.Open(Nothing, Title, DataSource, dsSchemaInfo, Sql) Is Nothing Then Return Nothing

        Dim newTab As New UltraTab
        Dim pctx As New UltraTabPageControl

        ' Layout is suspended while the page, tab and workspace are wired together. The Finally
        ' restores layout on the Return paths and on the error path alike.
        tcAnalysis.BeginInit()
        tcAnalysis.SuspendLayout()
        Try
            tcAnalysis.Controls.Add(pctx)
            newTab.TabPage = pctx
            newTab.Text = DataSource.Tables(0).TableName
            NewWorkspace.Dock = DockStyle.Fill
            pctx.Controls.Add(NewWorkspace)
            newTab.Tag = NewWorkspace
            tcAnalysis.Tabs.AddRange(New UltraTab() {newTab})
            newTab.Selected = True

            ' The new workspace is expected to have an AnalysisDataCollection as the first control
            ' of its selected inner tab; TabTypeChanged from both levels goes to one shared
            ' handler.
            Dim ADC As AnalysisDataCollection = CType(NewWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)
            AddHandler ADC.TabTypeChanged, AddressOf AnalysisDataCollection_TabTypeChanged
            AddHandler NewWorkspace.TabTypeChanged, AddressOf AnalysisDataCollection_TabTypeChanged

            Return NewWorkspace
        Catch ex As Exception
            tcAnalysis.Tabs.Remove(newTab) : newTab.Dispose()
            CoreFunctions.ShowErrorMessage(ex.Message & " - " & If(ex.InnerException Is Nothing, "", ex.InnerException.Message), "Read data")
            Return Nothing
        Finally
            tcAnalysis.ResumeLayout()
            tcAnalysis.EndInit()
        End Try
    End Function

    ''' <summary>
    ''' Opens a workspace from a connection and SQL text and uses Title as the tab caption.
    ''' OpenLabelDefinition calls this overload. Unlike the DataSet overload, it also routes
    ''' MouseClicked from the workspace and its data collection to Workspace_MouseClicked.
    ''' </summary>
    Private Function AddWorkspace(ByVal Title As String, ByVal Connection As Connection, ByVal SQL As String) As AnalysisWorkspace

        Dim NewWorkspace As New AnalysisWorkspace(Connection)
        If NewWorkspace.Open(Title, SQL) Is Nothing Then Return Nothing


        Dim newTab As New UltraTab
        Dim pctx As New UltraTabPageControl

        tcAnalysis.BeginInit()
        Try
            tcAnalysis.SuspendLayout()
            tcAnalysis.Controls.Add(pctx)
            newTab.TabPage = pctx
            newTab.Text = Title
            tcAnalysis.Tabs.AddRange(New UltraTab() {newTab})
            newTab.Selected = True
            NewWorkspace.Dock = DockStyle.Fill
            pctx.Controls.Add(NewWorkspace)
            newTab.Tag = NewWorkspace
            Dim ADC As AnalysisDataCollection = CType(NewWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)
            AddHandler ADC.TabTypeChanged, AddressOf AnalysisDataCollection_TabTypeChanged
            AddHandler ADC.MouseClicked, AddressOf Workspace_MouseClicked

            AddHandler NewWorkspace.TabTypeChanged, AddressOf AnalysisDataCollection_TabTypeChanged
            AddHandler NewWorkspace.MouseClicked, AddressOf Workspace_MouseClicked

            Return NewWorkspace
        Catch ex As Exception
            tcAnalysis.Tabs.Remove(newTab) : newTab.Dispose()
            CoreFunctions.ShowErrorMessage("Cannot open Datasource - " & ex.Message & " - " & If(ex.InnerException Is Nothing, "", ex.InnerException.Message), "Read data")
            Return Nothing
        Finally
            tcAnalysis.ResumeLayout()
            tcAnalysis.EndInit()
        End Try

    End Function

    ''' <summary>
    ''' Opens a saved workspace from a file. The workspace is created without a connection, and the
    ''' tab caption comes from the Name that Open gives the workspace.
    ''' </summary>
    Private Function AddWorkspace(ByVal Filename As String) As AnalysisWorkspace

        Dim NewWorkspace As New AnalysisWorkspace(Nothing)
        If NewWorkspace.Open(Filename) Is Nothing Then Return Nothing


        Dim newTab As New UltraTab
        Dim pctx As New UltraTabPageControl

        tcAnalysis.BeginInit()
        Try
            tcAnalysis.SuspendLayout()
            tcAnalysis.Controls.Add(pctx)
            newTab.TabPage = pctx
            newTab.Text = NewWorkspace.Name
            tcAnalysis.Tabs.AddRange(New UltraTab() {newTab})
            newTab.Selected = True
            NewWorkspace.Dock = DockStyle.Fill
            pctx.Controls.Add(NewWorkspace)
            newTab.Tag = NewWorkspace
            Dim ADC As AnalysisDataCollection = CType(NewWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)
            AddHandler ADC.TabTypeChanged, AddressOf AnalysisDataCollection_TabTypeChanged
            AddHandler ADC.MouseClicked, AddressOf Workspace_MouseClicked

            AddHandler NewWorkspace.TabTypeChanged, AddressOf AnalysisDataCollection_TabTypeChanged
            AddHandler NewWorkspace.MouseClicked, AddressOf Workspace_MouseClicked

            Return NewWorkspace
        Catch ex As Exception
            tcAnalysis.Tabs.Remove(newTab) : newTab.Dispose()
            CoreFunctions.ShowErrorMessage("Cannot open Datasource - " & ex.Message & " - " & If(ex.InnerException Is Nothing, "", ex.InnerException.Message), "Read data")
            Return Nothing
        Finally
            tcAnalysis.ResumeLayout()
            tcAnalysis.EndInit()
        End Try

    End Function

    ''' <summary>
    ''' Creates an empty workspace on a new Insight-type connection. The result of Open("", "") is
    ''' not checked, unlike the other overloads, so the tab is always built afterwards.
    ''' </summary>
    Private Function AddWorkspace() As AnalysisWorkspace
        Dim cx As New Connection With {.ConnectionType = Connection.ConnectionTypeEnum.Insight}
        Dim NewWorkspace As New AnalysisWorkspace(cx)
        NewWorkspace.Open("", "")

        Dim newTab As New UltraTab
        Dim pctx As New UltraTabPageControl

        tcAnalysis.BeginInit()
        Try
            tcAnalysis.SuspendLayout()
            tcAnalysis.Controls.Add(pctx)
            newTab.TabPage = pctx
            newTab.Text = NewWorkspace.Name
            tcAnalysis.Tabs.AddRange(New UltraTab() {newTab})
            newTab.Selected = True
            NewWorkspace.Dock = DockStyle.Fill
            pctx.Controls.Add(NewWorkspace)
            newTab.Tag = NewWorkspace
            Dim ADC As AnalysisDataCollection = CType(NewWorkspace.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)
            AddHandler ADC.TabTypeChanged, AddressOf AnalysisDataCollection_TabTypeChanged
            AddHandler ADC.MouseClicked, AddressOf Workspace_MouseClicked

            AddHandler NewWorkspace.TabTypeChanged, AddressOf AnalysisDataCollection_TabTypeChanged
            AddHandler NewWorkspace.MouseClicked, AddressOf Workspace_MouseClicked

            Return NewWorkspace
        Catch ex As Exception
            tcAnalysis.Tabs.Remove(newTab) : newTab.Dispose()
            CoreFunctions.ShowErrorMessage("Cannot Create Workspece - " & ex.Message & " - " & If(ex.InnerException Is Nothing, "", ex.InnerException.Message), "Read data")
            Return Nothing
        Finally
            tcAnalysis.ResumeLayout()
            tcAnalysis.EndInit()
        End Try
    End Function

    ''' <summary>
    ''' Shared handler for TabTypeChanged from workspaces and data collections. It shows the ribbon
    ''' tabs that match the new tab type and selects the first one shown. The Welcome tab hides all
    ''' four ribbon tabs, whatever type was reported.
    ''' </summary>
    Private Sub AnalysisDataCollection_TabTypeChanged(ByVal NewTabType As AnalysisBase.TabType)

        Dim CurrentTabName As String = tcAnalysis.SelectedTab.Key

        If CurrentTabName = "Welcome" Then
            tbManager.Ribbon.Tabs("Data").Visible = False
            tbManager.Ribbon.Tabs("Document").Visible = False
            tbManager.Ribbon.Tabs("ReportDesign").Visible = False
            tbManager.Ribbon.Tabs("Chart").Visible = False
            Exit Sub
        End If

        Select Case NewTabType
            Case AnalysisBase.TabType.DataGrid
                tbManager.Ribbon.Tabs("Data").Visible = True
                tbManager.Ribbon.Tabs("Document").Visible = False
                tbManager.Ribbon.Tabs("ReportDesign").Visible = False
                tbManager.Ribbon.Tabs("Chart").Visible = False
                tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("Data")

                Dim Workspace As AnalysisWorkspace = CType(tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisWorkspace)
                Dim ADC As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)

                ' The Group tool caption reports the grid's current state: OutlookGroupBy view
                ' shows "Hide Grouping", and any other view shows "Show Grouping".
                If ADC.dgAnalysis.DisplayLayout.ViewStyleBand = Infragistics.Win.UltraWinGrid.ViewStyleBand.OutlookGroupBy Then
                    tbManager.Tools("Group").SharedProps.Caption = "Hide Grouping"
                Else
                    tbManager.Tools("Group").SharedProps.Caption = "Show Grouping"
                End If

                ' The Datasource group and the SQL toggle apply only when the first inner tab
                ' (index 0) is selected. Any other inner tab hides the group and disables the
                ' toggle.
                If Workspace.tcWorkspace.SelectedTab.Index = 0 Then
                    tbManager.Ribbon.Tabs("Data").Groups("Datasource").Visible = True

                    ' A workspace with empty SQL forces EnableSQL off and disables the toggle.
                    ' Otherwise the caption mirrors EnableSQL: with EnableSQL True it reads "Hide
                    ' SQL", and with it False it reads "Show SQL".
                    If Workspace.SQL = "" Then
                        ADC.EnableSQL = False
                        AnalysisBase.Console.tbManager.Tools("ShowHideSQL").SharedProps.Caption = "Show SQL"
                        AnalysisBase.Console.tbManager.Tools("ShowHideSQL").SharedProps.Enabled = False
                    Else
                        AnalysisBase.Console.tbManager.Tools("ShowHideSQL").SharedProps.Enabled = True

                        If ADC.EnableSQL Then
                            AnalysisBase.Console.tbManager.Tools("ShowHideSQL").SharedProps.Caption = "Hide SQL"
                        Else
                            AnalysisBase.Console.tbManager.Tools("ShowHideSQL").SharedProps.Caption = "Show SQL"
                        End If
                    End If
                Else
                    tbManager.Ribbon.Tabs("Data").Groups("Datasource").Visible = False

                    AnalysisBase.Console.tbManager.Tools("ShowHideSQL").SharedProps.Caption = "Show SQL"
                    AnalysisBase.Console.tbManager.Tools("ShowHideSQL").SharedProps.Enabled = False
                End If

            ' Chart tabs show only the Chart ribbon tab.
            Case AnalysisBase.TabType.Chart
                tbManager.Ribbon.Tabs("Data").Visible = False
                tbManager.Ribbon.Tabs("Document").Visible = False
                tbManager.Ribbon.Tabs("ReportDesign").Visible = False
                tbManager.Ribbon.Tabs("Chart").Visible = True
                tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("Chart")

            ' Document tabs show the Document and ReportDesign ribbon tabs and refresh the report
            ' menu tools.
            Case AnalysisBase.TabType.Document
                tbManager.Ribbon.Tabs("Data").Visible = False
                tbManager.Ribbon.Tabs("Document").Visible = True
                tbManager.Ribbon.Tabs("ReportDesign").Visible = True
                tbManager.Ribbon.Tabs("Chart").Visible = False
                tbManager.Ribbon.SelectedTab = tbManager.Ribbon.Tabs("Document")
                SetReportMenuTools()

                '''' Refresh Document on activation

                Dim Workspace As AnalysisWorkspace = CType(tcAnalysis.SelectedTab.TabPage.Controls(0), AnalysisWorkspace)
                Dim ADC As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls(0), AnalysisDataCollection)

                ' Display runs only when the collection has data, the selected inner control is an
                ' AnalysisDocument, and that document has RefreshRequired set, as
                ' OpenLabelDefinition sets it.
                If ADC.DataAvailable Then
                    If TypeOf ADC.tcDataCollection.SelectedTab.TabPage.Controls(0) Is AnalysisDocument Then
                        Dim ADoc As AnalysisDocument = CType(ADC.tcDataCollection.SelectedTab.TabPage.Controls(0), AnalysisDocument)
                        If ADoc.RefreshRequired Then
                            ADoc.Display()
                        End If
                    End If
                End If

        End Select


    End Sub

    ''' <summary>
    ''' Converts a record count into a percentage for the status-bar progress bar. The division is
    ''' floating point and CInt rounds half to even: 1 of 3 gives 33.33 and becomes 33, and 1 of 8
    ''' gives 12.5 and becomes 12. A TotalRecords of zero produces Infinity or NaN, which CInt
    ''' rejects with an exception. The empty Catch swallows it, and the bar keeps its previous
    ''' value.
    ''' </summary>
    Private Sub AnalysisDataCollection_Progress(ByVal RecordNo As Integer, ByVal TotalRecords As Integer)
        Try
            StatusBar.Panels("ProgressBar").ProgressBarInfo.Value = CInt(RecordNo / TotalRecords * 100)
            ' DoEvents processes pending window messages so the bar can repaint while records are
            ' still being read.
            Application.DoEvents()
        Catch ex As Exception
        End Try
    End Sub

End Class
