' Routes ribbon tool keys to the frmAnalysis actions for data workspaces, report sections and
' document editing. Each Tools_ function takes a tool key and runs the matching action on whatever
' is on the selected tcAnalysis tab. It returns True when it recognises the key, even if the user
' cancels, and False when the key matches none of its cases. Most cases find the AnalysisWorkspace
' as the first control of the selected tab page, then the AnalysisDataCollection as the first
' control of the workspace's selected inner tab, so both must sit at index 0. Some tool captions
' and tags also serve as toggle state.
Imports System.Xml

Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinMaskedEdit
Imports Infragistics.Win.UltraWinStatusBar
Imports Infragistics.Win.UltraWinToolbars
Imports Infragistics.Win.UltraWinListView
Imports Infragistics.Win.UltraWinTabControl
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinDock
Imports Infragistics.Win.UltraWinPrintPreviewDialog
Imports Infragistics.Documents.Excel
Imports Infragistics.Win.UltraWinExplorerBar

Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Tortenix.Connector

Imports System.Printing
Imports System.Drawing.Printing

Partial Public Class frmAnalysis
    Inherits frmBase

#Region " Private Enums "
#End Region

#Region " Private Functions for Tools "

#Region " Data Workspace Tools "
    ''' <summary>
    ''' Handles workspace-level tools: creating, opening and saving workspaces, switching the data
    ''' source, grid layout, export and messaging, and derived datasets. It returns False only for
    ''' keys that none of these cases match.
    ''' </summary>
    Private Function Tools_Data(ByVal ToolKey As String) As Boolean
        Select Case ToolKey
            Case "ChangeDatasource"                 'Replace the datasource for the current page
                ' The cast throws if the selected tab holds some other control, such as the
                ' AnalysisTemplate that EditDesign allows for, so this tool assumes a workspace
                ' tab is active.
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0), AnalysisDataCollection)

                'Start a new instance to the wizrad
                Dim DataWizard As New frmWorkspaceWizard
                ' The wizard is pre-filled with the workspace's current SQL, so the user edits the
                ' existing query rather than starting from blank.
                DataWizard.txtSQL.Text = Workspace.SQL

                'Get the connection details
                Dim DLGResults As System.Windows.Forms.DialogResult = DataWizard.Display
                ' VB reads this as (DLGResults = OK) = False, so any result other than OK leaves
                ' without changing anything. True is still returned because the key was handled.
                If DLGResults = Windows.Forms.DialogResult.OK = False Then Return True

                'Set the connection details
                Workspace.Connection = DataWizard.Connection
                ' SQL-capable sources show the SQL pane and copy the wizard's query into the grid.
                ' MkViewer and Description sources hide it and clear the query. Any other type,
                ' including MicrosoftEmbedded, falls to the empty Case Else: the connection is
                ' replaced but the grid is not reloaded.
                Select Case Workspace.Connection.ConnectionType
                    Case Connection.ConnectionTypeEnum.TortenixEnterprise, Connection.ConnectionTypeEnum.ODBC
                        DataGrid.EnableSQL = True
                        Me.tbManager.Tools.Item("ShowHideSQL").SharedProps.Caption = "Hide SQL"
                        Me.tbManager.Tools.Item("ShowHideSQL").SharedProps.Enabled = True

                        'Start the loading workspace process
                        DataGrid.dgAnalysis.Text = Workspace.Connection.ConnectionName
                        DataGrid.txtSQL.Text = DataWizard.txtSQL.Text

                        'Start Fetching
                        Application.DoEvents()
                        Me.StatusBar.Panels.Item("Process").Visible = True
                        Me.StatusBar.Panels.Item("Process").Text = "Reading Data"
                        ' The loading indicator is switched on here but not switched off anywhere
                        ' in this function.
                        Me.LoadingCircle.Active = True
                        DataGrid.Getdata()
                    Case Connection.ConnectionTypeEnum.MkViewer, Connection.ConnectionTypeEnum.Description
                        DataGrid.EnableSQL = False
                        Me.tbManager.Tools.Item("ShowHideSQL").SharedProps.Enabled = False
                        DataGrid.dgAnalysis.Text = Workspace.Connection.ConnectionName
                        ' Drops any schema information tied to the previous source, since these
                        ' source types carry no SQL.
                        DataGrid.dsSchemaInfo = Nothing

                        'Start the loading workspace process
                        DataGrid.txtSQL.Text = ""

                        'Start Fetching
                        Application.DoEvents()
                        Me.StatusBar.Panels.Item("Process").Visible = True
                        Me.StatusBar.Panels.Item("Process").Text = "Reading Data"
                        Me.LoadingCircle.Active = True
                        DataGrid.Getdata()
                    Case Else
                End Select

                Return True
            ' Unlike ChangeDatasource, this accepts MicrosoftEmbedded as an SQL source.
            ' AddWorkspace returns Nothing when no workspace was created, and then the ribbon and
            ' tab style are left unchanged.
            Case "NewWorkspace"                     'Perform the functions for new mkviewer dataset
                Dim DataWizard As New frmWorkspaceWizard
                Dim DLGResults As System.Windows.Forms.DialogResult
                DLGResults = DataWizard.Display
                If DLGResults = Windows.Forms.DialogResult.OK = False Then Return True

                'Create a new page check for the connection type
                Select Case DataWizard.Connection.ConnectionType
                    Case Connection.ConnectionTypeEnum.TortenixEnterprise, Connection.ConnectionTypeEnum.MicrosoftEmbedded, Connection.ConnectionTypeEnum.ODBC
                        If AddWorkspace(DataWizard.Connection.ConnectionName, DataWizard.Connection, DataWizard.txtSQL.Text) IsNot Nothing Then

                            'We added a Workspace
                            Me.tcAnalysis.Style = UltraTabControlStyle.Normal
                            ' Moves the ribbon to the Data tab so the workspace tools apply to the
                            ' new page right away.
                            Me.tbManager.Ribbon.SelectedTab = Me.tbManager.Ribbon.Tabs.Item("Data")
                            Me.tbManager.Tools.Item("ShowHideSQL").SharedProps.Caption = "Hide SQL"
                            Me.tbManager.Tools.Item("ShowHideSQL").SharedProps.Enabled = True
                        End If

                    Case Connection.ConnectionTypeEnum.Description, Connection.ConnectionTypeEnum.MkViewer
                        ' Non-SQL sources get an empty query string and the SQL toggle is disabled
                        ' instead of captioned.
                        If AddWorkspace(DataWizard.Connection.ConnectionName, DataWizard.Connection, "") IsNot Nothing Then

                            'We added a Workspace
                            Me.tcAnalysis.Style = UltraTabControlStyle.Normal
                            Me.tbManager.Ribbon.SelectedTab = Me.tbManager.Ribbon.Tabs.Item("Data")
                            Me.tbManager.Tools.Item("ShowHideSQL").SharedProps.Enabled = False
                        End If

                End Select

                Return True
            ' Saves to the workspace's existing definition. SaveWorkspaceAs below asks the
            ' workspace for a new target instead.
            Case "SaveWorkspace"                    'Save the current workspace wspx file
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Workspace.SaveWorkspace()
                Return True
            Case "SaveWorkspaceAs"
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Workspace.SaveWorkspaceAs()
                Return True
            Case "OpenWorkspace"                    'Open an exisitng workspace
                ' Only .wspx definitions are offered. The chosen path goes to the single-argument
                ' AddWorkspace overload, which builds the workspace from the file.
                Dim OpenDialog As New OpenFileDialog
                OpenDialog.Title = "Open Workspace"
                OpenDialog.Filter = "Workspace Definitions|*.wspx"
                Dim DLGResults As System.Windows.Forms.DialogResult = OpenDialog.ShowDialog

                'Determine if Open was clicked
                If DLGResults = Windows.Forms.DialogResult.OK = False Then Return True
                Application.DoEvents()

                'Start the loading workspace process
                Me.StatusBar.Panels.Item(0).Visible = True
                Me.StatusBar.Panels.Item("Process").Visible = True
                Me.StatusBar.Panels.Item("Process").Text = "Loading Workspace Definition"
                Me.LoadingCircle.Active = True
                ' "Is Nothing = False" means the load produced a workspace.
                If AddWorkspace(OpenDialog.FileName) Is Nothing = False Then

                    'We added a Workspace
                    Me.tcAnalysis.Style = UltraTabControlStyle.Normal
                    Me.tbManager.Ribbon.SelectedTab = Me.tbManager.Ribbon.Tabs.Item("Data")

                    ' The SQL toggle is enabled whatever connection type the file holds, unlike
                    ' NewWorkspace, which disables it for MkViewer and Description.
                    Me.tbManager.Tools.Item("ShowHideSQL").SharedProps.Caption = "Hide SQL"
                    Me.tbManager.Tools.Item("ShowHideSQL").SharedProps.Enabled = True
                End If

                Return True
            Case "Refresh"                          'Refresh the workspace, the same way as refreshing single document
                ' InsightPerformingAction is set around the fetch so other form code can tell an
                ' action is in progress.
                Me.InsightPerformingAction = True

                'Get the current workspace
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                ' Uses the workspace's first inner tab, not the selected one, so Refresh always
                ' reloads the first data collection.
                Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.Tabs.Item(0).TabPage.Controls.Item(0), AnalysisDataCollection)

                'Refresh Data Windows
                DataGrid.Getdata()

                Me.InsightPerformingAction = False
                Return True
            Case "ShowHideSQL"
                'Get the current workspace
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0), AnalysisDataCollection)

                ' The caption is the toggle state. Only the exact text "Show SQL" means the pane
                ' is hidden, so any other caption, including the initial "Hide SQL", makes this
                ' click hide it.
                If tbManager.Tools.Item(ToolKey).SharedProps.Caption = "Show SQL" Then
                    'Show SQL
                    tbManager.Tools.Item(ToolKey).SharedProps.Caption = "Hide SQL"
                    DataGrid.EnableSQL = True
                Else
                    'Hide the SQL
                    tbManager.Tools.Item(ToolKey).SharedProps.Caption = "Show SQL"
                    DataGrid.EnableSQL = False
                End If

                Return True
            Case "Group"                            'Show or Hhides the grouping section
                'Get the current workspace
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0), AnalysisDataCollection)
                ' Only the caption is updated here, based on the grid's current GroupDataList
                ' style. OutlookGroupBy gives "Hide Grouping" and any other style gives "Show
                ' Grouping".
                If DataGrid.GroupDataList = ViewStyleBand.OutlookGroupBy Then
                    tbManager.Tools.Item(ToolKey).SharedProps.Caption = "Hide Grouping"
                Else
                    tbManager.Tools.Item(ToolKey).SharedProps.Caption = "Show Grouping"
                End If

                Return True
            Case "ClearGroup"
                'Get the current workspace
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0), AnalysisDataCollection)
                ' In UltraGrid, group-by columns are kept in SortedColumns, so clearing this
                ' collection removes both grouping and sorting from the top band.
                DataGrid.dgAnalysis.DisplayLayout.Bands.Item(0).SortedColumns.Clear()

                Return True
            Case "ResetDataset"
                'Get the current workspace
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0), AnalysisDataCollection)

                'Lets reset everything
                DataGrid.dgAnalysis.DisplayLayout.Bands.Item(0).SortedColumns.Clear()
                DataGrid.dgAnalysis.DisplayLayout.Bands.Item(0).Summaries.Clear()
                DataGrid.dgAnalysis.DisplayLayout.Bands.Item(0).ColumnFilters.ClearAllFilters()

                Return True
            Case "Filter"
                'Get the current workspace
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0), AnalysisDataCollection)
                ' The cases from here to SMS only delegate to the data collection on the selected
                ' inner tab, which does the real work.
                DataGrid.FilterDataList()

                Return True
            Case "SelectColumns"
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0), AnalysisDataCollection)
                DataGrid.SelectColumns()

                Return True
            Case "Excel"                            'Start exporting to excel
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0), AnalysisDataCollection)
                DataGrid.ExportToExcel()

                Return True
            Case "OpenWithExcel"                    'Open with Excel
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0), AnalysisDataCollection)
                DataGrid.OpenWithExcel()

                Return True
            Case "SaveAsXML"                        'Start exporting to XML
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0), AnalysisDataCollection)
                DataGrid.ExportToXML()

                Return True
            Case "Quit"                 'Quit the application
                ' Closes the form through the base class.
                MyBase.Close()

                Return True
            Case "Email"
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0), AnalysisDataCollection)
                DataGrid.NewEmails()

                Return True
            Case "SMS"
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0), AnalysisDataCollection)
                DataGrid.NewSMS()

                Return True
            'Analysis Stuff
            Case "CreateSummaryDataset"             'Create a summary dataset for the analyst
                ' Each dataset builder receives Nothing as its first argument and the active data
                ' collection as its source.
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0), AnalysisDataCollection)
                Workspace.CreateSummaryDataset(Nothing, DataGrid)

                Return True
            Case "CreateNewDataset"                 'Uses the filter tool as a base to create a brand new dataset
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0), AnalysisDataCollection)
                Workspace.CreateNewDataset(Nothing, DataGrid)

                Return True
            Case "CrossReferenceDataset"            'Create a cross reference dataset based on controls, header fields and formats
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0), AnalysisDataCollection)
                Workspace.CrossReferenceDataset(Nothing, DataGrid)
                Return True
            Case "PivotDataset"
                Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0), AnalysisDataCollection)
                Workspace.CrossPivotDataset(Nothing, DataGrid)
                Return True
            ' Unknown keys are reported as not handled.
            Case Else
                Return False
        End Select
    End Function
#End Region

#Region " Analysis Section "
    ''' <summary>
    ''' Handles section navigation and saving on the document returned by
    ''' GetCurrentAnalysisDocument.
    ''' </summary>
    Private Function Tools_Sections(ByVal ToolKey As String) As Boolean
        Select Case ToolKey
            Case "PreviousSection"
                'Select the previous document
                GetCurrentAnalysisDocument.PreviousSection()
                ' After each move, SetReportMenuTools refreshes the report tools so their state
                ' matches the section now shown.
                SetReportMenuTools()

                Return True
            Case "NextSection"
                'Select the next document
                GetCurrentAnalysisDocument.NextSection()
                SetReportMenuTools()

                Return True
            Case "FirstSection"
                'Select the first document
                GetCurrentAnalysisDocument.FirstSection()
                SetReportMenuTools()

                Return True
            Case "LastSection"
                'Select the last document
                GetCurrentAnalysisDocument.LastSection()
                SetReportMenuTools()

                Return True
            Case "ShowNavigationBar"
                ' The tag holds the state: "H" means the bar is shown. An untagged tool fails this
                ' test and goes to the Else branch. For example, the first click on a fresh tool
                ' sets "H", captions it "Hide Navigation Bar" and shows the bar.
                If tbManager.Tools.Item(ToolKey).Tag = "H" Then
                    tbManager.Tools.Item(ToolKey).Tag = "S"
                    tbManager.Tools.Item(ToolKey).SharedProps.Caption = "Show Navigation Bar"

                    GetCurrentAnalysisDocument().ShowNavigation = False
                Else
                    tbManager.Tools.Item(ToolKey).Tag = "H"
                    tbManager.Tools.Item(ToolKey).SharedProps.Caption = "Hide Navigation Bar"

                    GetCurrentAnalysisDocument().ShowNavigation = True
                End If

                Return True
            Case "SaveSection"
                ' Saving is bracketed by InsightPerformingAction, the same way Refresh is.
                Me.InsightPerformingAction = True
                GetCurrentAnalysisDocument.SaveSection()
                Me.InsightPerformingAction = False

                Return True
            Case "SaveAllSections"
                Me.InsightPerformingAction = True
                ' Saves every section of the current document rather than only the one shown.
                GetCurrentAnalysisDocument.SaveAllSections()
                Me.InsightPerformingAction = False

                Return True
            Case Else
                Return False
        End Select
    End Function
#End Region

#Region " Edit Document "
    ''' <summary>
    ''' Switches the current document between viewing and design editing, and moves the ribbon and
    ''' status bar to match.
    ''' </summary>
    Private Function Tools_EditDocuments(ByVal ToolKey As String) As Boolean
        Select Case ToolKey
            Case "ViewDocument"
                'View Document
                GetCurrentAnalysisDocument.DocumentViewType = AnalysisDocument.DocumentViewTypeEnum.View
                SetReportMenuTools()

                Me.StatusBar.Panels.Item("Process").Visible = True
                Me.StatusBar.Panels.Item("ProgressBar").Visible = True
                Me.StatusBar.Panels.Item("Info").Visible = False

                'Make design tab active
                Me.tbManager.Ribbon.SelectedTab = Me.tbManager.Ribbon.Tabs.Item("Document")

                Return True
            Case "EditDesign"

                ' A workspace tab nests its document three levels deep: workspace, selected data
                ' collection, then that collection's selected tab. Any other tab is treated as an
                ' AnalysisTemplate whose first control is the document.
                If TypeOf Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0) Is AnalysisWorkspace Then
                    Dim Workspace As AnalysisWorkspace = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisWorkspace)
                    Dim DataGrid As AnalysisDataCollection = CType(Workspace.tcWorkspace.SelectedTab.TabPage.Controls.Item(0), AnalysisDataCollection)
                    Dim CurrentDoc As AnalysisDocument = CType(DataGrid.tcDataCollection.SelectedTab.TabPage.Controls.Item(0), AnalysisDocument)
                    ' Reports switch into in-place design mode. Labels are edited through the data
                    ' collection, and the document is then redisplayed. Other document types
                    ' change nothing here but still switch the ribbon below.
                    Select Case CurrentDoc.TortenixDocument.TortenixDocumentType
                        Case ITortenixDocument.TortenixDocumentTypeEnum.Report
                            CurrentDoc.DocumentViewType = AnalysisDocument.DocumentViewTypeEnum.EditDesign
                            SetReportMenuTools()
                        Case ITortenixDocument.TortenixDocumentTypeEnum.Label
                            DataGrid.EditLabels(CurrentDoc)
                            SetReportMenuTools()
                            CurrentDoc.Display()
                    End Select
                Else
                    Dim tmplt As AnalysisTemplate = CType(Me.tcAnalysis.SelectedTab.TabPage.Controls.Item(0), AnalysisTemplate)
                    Dim CurrentDoc As AnalysisDocument = CType(tmplt.Controls.Item(0), AnalysisDocument)
                    CurrentDoc.DocumentViewType = AnalysisDocument.DocumentViewTypeEnum.EditDesign
                    SetReportMenuTools()
                End If
                ' Runs for every document type, so the ReportDesign ribbon tab becomes active even
                ' when no editing mode was entered.
                Me.tbManager.Ribbon.SelectedTab = Me.tbManager.Ribbon.Tabs.Item("ReportDesign")

                ' Hides the progress panels and shows Info while designing, the inverse of
                ' ViewDocument.
                Me.StatusBar.Panels.Item("Process").Visible = False
                Me.StatusBar.Panels.Item("ProgressBar").Visible = False
                Me.StatusBar.Panels.Item("Info").Visible = True

                Return True
            Case Else
                Return False
        End Select
    End Function
#End Region

#End Region

End Class
