' Runs a modal, tabbed wizard for choosing or defining a data-source connection and entering the
' SQL for a new workspace. The ribbon's Next and Previous tools move through the tab control. They
' pass over the Connection tab when the shared current connection is in use. Otherwise they pass
' over the SQL tab for Excel, delimited-file or update-only runs. A settings panel creates, edits,
' deletes and tests entries in the shared AnalysisBase.Connections list, and ConnectionEditMode
' blocks navigation while one of those actions is open. SQL Server names and database lists are
' fetched on BackgroundWorker1, whose string argument picks the job, while a timer animates the
' status-bar progress bar.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Microsoft.SqlServer.Management.Smo
Imports System.IO
Imports System.Text
Imports Tortenix.CoreV4
Imports Tortenix.Connector
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars


Public Class frmWorkspaceWizard

    ''' <summary>
    ''' States of the connection settings panel; any value other than None stops Next from leaving
    ''' the Connection tab until the panel is confirmed or cancelled.
    ''' </summary>
    Private Enum ConnectionEditModeEnum
        None = 0
        Create = 1
        Edit = 2
    End Enum


    ''' <summary>
    ''' Set by the New and Edit buttons and reset to None by OK, Cancel and Delete; the worker's
    ''' completion handler also reads it to decide whether to preselect the first server and
    ''' database or keep the typed ones.
    ''' </summary>
    Private ConnectionEditMode As ConnectionEditModeEnum = ConnectionEditModeEnum.None
    ''' <summary>
    ''' Filled on the worker thread by the server enumeration and bound to the server combo only in
    ''' the completion handler, once the job has finished.
    ''' </summary>
    Private SQLServerTable As DataTable
    ''' <summary>
    ''' True only after UpdateConnection; it lets Create Workspace close without SQL text and makes
    ''' navigation pass over the SQL tab.
    ''' </summary>
    Private UpdateConnectionOnly As Boolean
    ''' <summary>
    ''' Compared with the server combo's text when focus leaves it, so a database lookup starts only
    ''' when the two differ.
    ''' </summary>
    Private CurSQLServer As String

    ''' <summary>
    ''' The connection the wizard is working on. Outside stand-alone mode with the
    ''' current-connection box ticked it is the shared current connection; otherwise it is the
    ''' object behind the selected combo row, or Nothing when no row is selected.
    ''' </summary>
    Public ReadOnly Property Connection() As Connection
        Get
            If AnalysisBase.StandAloneMode = False AndAlso chkUseCurrentConnection.Checked = True Then
                Return ConnectorSharedData.curConnection
            Else
                If IsNothing(cboConnection.SelectedRow) Then Return Nothing
                Return cboConnection.SelectedRow.ListObject
            End If
        End Get
    End Property

    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "InsightWorkspaceWizard"
    End Sub

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.tbManager.Ribbon.ApplicationMenuButtonImage = CoreV4.StyleManager.Logo32()
        ' The SQL group and the Create Workspace tool stay hidden until navigation reaches the SQL
        ' or Finish tab.
        Me.tbManager.Ribbon.Tabs("Home").Groups("SQL").Visible = False
        Me.tbManager.Tools("CreateWorkSpace").SharedProps.Visible = False

        'Load up the connections grid.
        Me.cboConnection.DataSource = AnalysisBase.Connections
        ' The combo's value is the connection ID, so selecting a connection in code means setting
        ' Value to an ID, as is done after creating or deleting one.
        Me.cboConnection.ValueMember = "ConnectionID"
        Me.cboConnection.DisplayMember = "ConnectionName"

        ' The first connection is preselected when any exist; with an empty list the combo and
        ' Edit button stay disabled until the first connection is confirmed.
        If Me.cboConnection.DataSource.Count > 0 Then
            Me.cboConnection.Value = CType(Me.cboConnection.DataSource(0), Connection).ConnectionID
        Else
            Me.cboConnection.Enabled = False
            Me.btnEditConnection.Enabled = False
        End If


        Me.cboConnection.DisplayLayout.Bands(0).ColHeadersVisible = False
        ' The connection grid shows one visible column; all the others are hidden so the drop-down
        ' reads as a plain list.
        For i As Integer = 0 To 16
            If (i = 4) Then
                'Widen the Connection Name column to fit the grid
                Me.cboConnection.DisplayLayout.Bands(0).Columns(i).Width = Me.cboConnection.Width
            Else
                'Hide all other Columns
                Me.cboConnection.DisplayLayout.Bands(0).Columns(i).Hidden = True
            End If
        Next

        ' The wizard opens on its first tab, so there is nothing to go back to.
        Me.tbManager.Tools("Previous").SharedProps.Enabled = False
        ' In stand-alone mode the Connection property ignores this box, so it is hidden.
        If AnalysisBase.StandAloneMode Then chkUseCurrentConnection.Visible = False

        ' Cancellation must be enabled, or the CancelAsync calls made before starting another
        ' lookup would throw InvalidOperationException.
        Me.BackgroundWorker1.WorkerSupportsCancellation = True

        ' The Edit button is wired here rather than with a Handles clause.
        AddHandler Me.btnEditConnection.Click, AddressOf btnEditConnection_Click
    End Sub

    ''' <summary>
    ''' Shows the full wizard modally and returns how it was closed: OK from Create Workspace,
    ''' Cancel from Quit.
    ''' </summary>
    Public Function Display() As DialogResult
        Me.ShowDialog()
        Return Me.DialogResult
    End Function

    ''' <summary>
    ''' Opens the wizard straight on the Connection tab to change only the connection. The flag set
    ''' here makes Next pass over the SQL tab and lets Create Workspace finish with no SQL.
    ''' </summary>
    Public Function UpdateConnection() As DialogResult
        Me.UpdateConnectionOnly = True
        Me.tbManager.Ribbon.Tabs("Home").Groups("SQL").Visible = False
        Me.tcWizard.Tabs("Connection").Selected = True
        Me.ShowDialog()
        Return Me.DialogResult
    End Function

    Private Sub tbManager_ToolClick(ByVal sender As Object, ByVal e As Infragistics.Win.UltraWinToolbars.ToolClickEventArgs) Handles tbManager.ToolClick
        'This function processes the insight standard ribbons
        If RibbonExtender.ProcessStandardmenu(e.Tool.Key) Then Exit Sub

        ' Tools not handled by the standard-menu processor above are dispatched here by key.
        Select Case e.Tool.Key
            Case "CreateWorkSpace"

                ' SQL text is required only for SQL Server and Access connections, and not in
                ' update-only mode. Because Or evaluates both sides, the Connection property is
                ' read twice here.
                If Connection.ConnectionType = Tortenix.Connector.Connection.ConnectionTypeEnum.SQLAccessServer Or Connection.ConnectionType = Tortenix.Connector.Connection.ConnectionTypeEnum.Access Then
                    If txtSQL.Text = "" AndAlso UpdateConnectionOnly = False Then
                        MessageBox.Show("Please enter some valid SQL", "Enter SQL")
                        Exit Sub
                    End If
                End If
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()

            Case "Quit"
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()

            ' Steps back one tab at a time and keeps stepping while the tab reached should be
            ' passed over, stopping at index 0. For example, with an Excel connection, landing on
            ' the SQL tab continues to the tab before it.
            Case "Previous"
                'Go Back to the previous Tab
                Dim bGoPrevious As Boolean = True
                'Iterate from here until we have a TabValid for this Project Type
                While bGoPrevious
                    If Me.tcWizard.SelectedTab.Index > 0 Then
                        Me.tcWizard.Tabs(Me.tcWizard.SelectedTab.Index - 1).Selected = True
                        Select Case Me.tcWizard.SelectedTab.Key
                            Case "Connection"
                                If AnalysisBase.StandAloneMode = False AndAlso chkUseCurrentConnection.Checked = True Then
                                    bGoPrevious = True
                                Else
                                    bGoPrevious = False
                                End If
                            Case "SQL"
                                If AnalysisBase.StandAloneMode = False AndAlso chkUseCurrentConnection.Checked = True Then
                                    bGoPrevious = False
                                Else
                                    If Connection.ConnectionType = Tortenix.Connector.Connection.ConnectionTypeEnum.Excel Then
                                        bGoPrevious = True
                                    ElseIf Connection.ConnectionType = Tortenix.Connector.Connection.ConnectionTypeEnum.FlatFile Then
                                        bGoPrevious = True
                                    ElseIf UpdateConnectionOnly Then
                                        bGoPrevious = True
                                    Else
                                        bGoPrevious = False
                                    End If
                                End If
                            Case Else
                                bGoPrevious = False
                        End Select
                    Else
                        bGoPrevious = False
                    End If
                End While
                ' The SQL ribbon group (open and save) is shown only while the SQL tab is current.
                If Me.tcWizard.SelectedTab.Key = "SQL" Then
                    Me.tbManager.Ribbon.Tabs("Home").Groups("SQL").Visible = True
                Else
                    Me.tbManager.Ribbon.Tabs("Home").Groups("SQL").Visible = False
                End If
                Me.tbManager.Tools("CreateWorkSpace").SharedProps.Visible = False
                Me.tbManager.Tools("Previous").SharedProps.Enabled = True
                Me.tbManager.Tools("Next").SharedProps.Enabled = True
                ' Previous is switched off only on the Start tab; Next is always re-enabled after
                ' going back.
                Select Case Me.tcWizard.SelectedTab.Key
                    Case "Start"
                        Me.tbManager.Tools("Previous").SharedProps.Enabled = False
                    Case Else
                        'do nothing
                End Select

            Case "Next"
                Dim bGoNext As Boolean

                ' Checks the current tab before leaving it. From the Connection tab a connection
                ' must exist and be selected, and no create or edit may be pending. The SQL tab
                ' needs non-empty text.
                Select Case Me.tcWizard.SelectedTab.Key
                    Case "Connection"
                        If Me.cboConnection.DataSource.Count = 0 Then
                            MessageBox.Show("Please create a Connection", "Select Connection")
                            Exit Sub
                        End If

                        If IsNothing(Me.cboConnection.SelectedRow) Then
                            MessageBox.Show("Please select a Connection", "Select Connection")
                            Exit Sub
                        End If

                        Select Case Me.ConnectionEditMode
                            Case ConnectionEditModeEnum.Create
                                MessageBox.Show("Please Confirm or Cancel the Connection Creation", "Connection Creation")
                                Exit Sub
                            Case ConnectionEditModeEnum.Edit
                                MessageBox.Show("Please Confirm or Cancel the Connection Amendment", "Connection Amendment")
                                Exit Sub
                        End Select

                    Case "SQL"
                        If txtSQL.Text = "" Then
                            MessageBox.Show("Please enter some valid SQL", "Enter SQL")
                            Exit Sub
                        Else
                            Me.tbManager.Tools("CreateWorkSpace").SharedProps.Visible = True
                        End If

                End Select

                'Go Next to the next Tab
                bGoNext = True
                'Iterate from here until we have a TabValid for this Project Type
                While bGoNext
                    If Me.tcWizard.SelectedTab.Index < Me.tcWizard.Tabs.Count - 1 Then
                        Me.tcWizard.Tabs(Me.tcWizard.SelectedTab.Index + 1).Selected = True
                        Select Case Me.tcWizard.SelectedTab.Key
                            Case "Connection"
                                If AnalysisBase.StandAloneMode = False AndAlso chkUseCurrentConnection.Checked = True Then
                                    bGoNext = True
                                Else
                                    bGoNext = False
                                End If
                            Case "SQL"
                                If AnalysisBase.StandAloneMode = False AndAlso chkUseCurrentConnection.Checked = True Then
                                    bGoNext = False
                                Else
                                    If Connection.ConnectionType = Tortenix.Connector.Connection.ConnectionTypeEnum.Excel Then
                                        bGoNext = True
                                    ElseIf Connection.ConnectionType = Tortenix.Connector.Connection.ConnectionTypeEnum.FlatFile Then
                                        bGoNext = True
                                    ElseIf UpdateConnectionOnly Then
                                        bGoNext = True
                                    Else
                                        bGoNext = False
                                    End If

                                End If
                            Case Else
                                bGoNext = False
                        End Select
                    Else
                        bGoNext = False
                    End If
                End While

                If Me.tcWizard.SelectedTab.Key = "SQL" Then
                    Me.tbManager.Ribbon.Tabs("Home").Groups("SQL").Visible = True
                Else
                    Me.tbManager.Ribbon.Tabs("Home").Groups("SQL").Visible = False
                End If

                ' Create Workspace is offered only on the Finish tab, where Next is also switched
                ' off.
                If Me.tcWizard.SelectedTab.Key = "Finish" Then
                    Me.tbManager.Tools("CreateWorkSpace").SharedProps.Visible = True
                Else
                    Me.tbManager.Tools("CreateWorkSpace").SharedProps.Visible = False
                End If

                Me.tbManager.Tools("Previous").SharedProps.Enabled = True
                Me.tbManager.Tools("Next").SharedProps.Enabled = True
                Select Case Me.tcWizard.SelectedTab.Key
                    Case "Finish"
                        Me.tbManager.Tools("Next").SharedProps.Enabled = False
                    Case Else
                        'do nothing
                End Select

            ' Loads a .sql file into the SQL box line by line, ending each line with CR LF. A
            ' three-line file therefore yields text that also ends with CR LF.
            Case "SQLOpen"
                Dim myStream As Stream = Nothing
                Dim openFileDialog1 As New OpenFileDialog()

                Me.StartPosition = FormStartPosition.CenterScreen

                openFileDialog1.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                openFileDialog1.Filter = "Sql files(*.sql)|*.sql"
                openFileDialog1.FilterIndex = 2
                openFileDialog1.RestoreDirectory = True

                If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    'Read the contents of the file into a stream
                    myStream = openFileDialog1.OpenFile()

                    Dim sb As New System.Text.StringBuilder
                    ' A separate reader is opened by file name for the actual reading; the stream
                    ' returned by OpenFile above is only closed afterwards.
                    Dim theStream As StreamReader = File.OpenText(openFileDialog1.FileName)
                    While theStream.Peek() <> -1
                        sb.Append(theStream.ReadLine() & vbCr & vbLf)
                    End While
                    theStream.Close()
                    ' Display the output.
                    txtSQL.Text = sb.ToString

                    myStream.Close()

                    If (myStream IsNot Nothing) Then
                        myStream.Close()
                    End If
                End If

            ' Writes the SQL box text as-is to the chosen file, replacing any existing content.
            Case "SQLSave"
                Dim sFileName As String

                Dim saveFile1 As New SaveFileDialog()

                Me.StartPosition = FormStartPosition.CenterScreen
                saveFile1.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                saveFile1.Filter = "SQL files(*.sql)|*.sql"
                saveFile1.FilterIndex = 2
                saveFile1.RestoreDirectory = True

                If saveFile1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    sFileName = saveFile1.FileName
                    File.WriteAllText(sFileName, txtSQL.Text)
                End If

        End Select
    End Sub

    ''' <summary>
    ''' When the server text has changed, the databases on that server are listed in the background.
    ''' The server value is passed as the worker argument, and any argument other than "GetServers"
    ''' is treated as a server name.
    ''' </summary>
    Private Sub cboSQLServer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboSQLServer.Leave
        'Get the databases for the selected SQL Server
        If CurSQLServer <> cboSQLServer.Text Then
            Me.StatusBar.Panels("Process").Text = "Finding Databases - Please Wait..... "
            Me.StatusBar.Panels("ProgressBar").ProgressBarInfo.Value = 1
            Me.TimerProgress.Enabled = True
            Me.TimerProgress.Start()
            ' CancelAsync only requests a stop, so IsBusy stays true until the running job
            ' completes; in that case the next line starts no new lookup.
            If Me.BackgroundWorker1.IsBusy Then Me.BackgroundWorker1.CancelAsync()
            If Not Me.BackgroundWorker1.IsBusy Then Me.BackgroundWorker1.RunWorkerAsync(Me.cboSQLServer.Value)
        End If
    End Sub

    ''' <summary>
    ''' Picks a workbook for an Excel connection; the chosen path is used by OK and Test.
    ''' </summary>
    Private Sub btnExcelFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExcelFile.Click
        Dim openFileDialog1 As New OpenFileDialog()

        Me.StartPosition = FormStartPosition.CenterScreen
        openFileDialog1.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        openFileDialog1.Filter = "Excel xls files(*.xls)|*.xls|Excel xlsx files(*.xlsx)|*.xlsx"
        ' Filter index 2 preselects the .xlsx filter.
        openFileDialog1.FilterIndex = 2
        openFileDialog1.RestoreDirectory = True

        If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.txtExcelFile.Text = openFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Picks the delimited text file for a flat-file connection.
    ''' </summary>
    Private Sub btnFlatFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnFlatFile.Click

        Dim openFileDialog1 As New OpenFileDialog()

        Me.StartPosition = FormStartPosition.CenterScreen
        openFileDialog1.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        openFileDialog1.Filter = "Text files(*.txt)|*.txt|All files(*.*)|*.*"
        openFileDialog1.FilterIndex = 1
        openFileDialog1.RestoreDirectory = True

        If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.txtFlatFileName.Text = openFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Picks the Access database file (.mdb or .accdb) for an Access connection.
    ''' </summary>
    Private Sub btnSQLAccessDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSQLAccessDatabase.Click

        Dim openFileDialog1 As New OpenFileDialog()

        Me.StartPosition = FormStartPosition.CenterScreen

        openFileDialog1.InitialDirectory = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
        openFileDialog1.Filter = "Access files(*.mdb)|*.mdb|Access 2007(*.accdb)|*.accdb|All files(*.*)|*.*"
        openFileDialog1.FilterIndex = 1
        openFileDialog1.RestoreDirectory = True

        If openFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Me.txtAccessDatabase.Text = openFileDialog1.FileName
        End If
    End Sub

    ''' <summary>
    ''' Opens the settings panel to create a connection. The type choice is shown and Delete is
    ''' hidden, since nothing exists yet to delete. A pending lookup is cancelled first so it does
    ''' not overwrite the new fields.
    ''' </summary>
    Private Sub btnNewConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewConnection.Click
        If Me.BackgroundWorker1.IsBusy Then Me.BackgroundWorker1.CancelAsync()
        Me.ConnectionEditMode = ConnectionEditModeEnum.Create
        Me.gbConnection.Visible = True
        ClearConnectionFields()
        btnConnectionDelete.Visible = False
        gbConnectTypes.Visible = True
        SetUpConnection()
    End Sub


    ''' <summary>
    ''' Resets only the name and the delimited-file fields (comma delimiter, header row on); SQL
    ''' Server, Access and Excel fields keep whatever they last held.
    ''' </summary>
    Private Sub ClearConnectionFields()
        Me.txtConnectionName.Text = "New Connection"
        Me.txtFlatFileName.Text = ""
        Me.txtDelimiter.Text = ","
        Me.chkFirstRowContainsColumnNames.Checked = True
    End Sub

    ''' <summary>
    ''' Changing the connection type cancels any running lookup and switches to that type's settings
    ''' tab.
    ''' </summary>
    Private Sub optConnectionType_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optConnectionType.ValueChanged
        If Me.BackgroundWorker1.IsBusy Then Me.BackgroundWorker1.CancelAsync()
        Try
            SetUpConnection()
        Catch ex As Exception
            'Code to handle the instance when the user clicks on the tab progrmatically. 
        End Try
    End Sub

    ''' <summary>
    ''' Maps the option value onto a settings tab by subtracting 3, so value 3 selects tab 0 and
    ''' value 6 selects tab 3. For value 3 it also starts enumerating SQL Servers, but only once,
    ''' while the server combo has no data source.
    ''' </summary>
    Private Sub SetUpConnection()
        If Not Me.tcConnectionTypes.Tabs.Count = 0 Then
            Me.tcConnectionTypes.Tabs(CInt(Me.optConnectionType.Value) - 3).Selected = True
        End If
        If CInt(Me.optConnectionType.Value) = 3 Then
            If IsNothing(Me.cboSQLServer.DataSource) Then
                Me.StatusBar.Panels("Process").Text = "Finding SQL Servers - Please Wait..... "
                Me.StatusBar.Panels("ProgressBar").ProgressBarInfo.Value = 1
                Me.TimerProgress.Enabled = True
                Me.TimerProgress.Start()
                ' Waits in one-second steps while a cancellation is pending, pumping UI messages
                ' so the form stays responsive.
                Do While Me.BackgroundWorker1.CancellationPending
                    Threading.Thread.Sleep(1000)
                    Application.DoEvents()
                Loop
                If Not Me.BackgroundWorker1.IsBusy Then Me.BackgroundWorker1.RunWorkerAsync("GetServers")
            End If
        End If
    End Sub


    ''' <summary>
    ''' Confirms the settings panel. In Create mode a new Connection of the chosen type is built,
    ''' added to the shared list and selected by its ID. In Edit mode the current connection is
    ''' changed in place. A missing file path exits early, which leaves the panel open and the edit
    ''' mode unchanged.
    ''' </summary>
    Private Sub btnConnectionOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnectionOK.Click
        Select Case ConnectionEditMode

            Case ConnectionEditModeEnum.Create
                Select Case CType(Me.optConnectionType.Value, Connection.ConnectionTypeEnum)
                    Case Connection.ConnectionTypeEnum.SQLAccessServer
                        ' SQL Server connections go through the positional constructor; the server
                        ' and database names are taken as typed in the combos.
                        Dim newconnection As New Connection(Me.txtConnectionName.Text, 0, "", Me.cboSQLServer.Text, Me.cboSQLDatabase.Text, Me.chkSQLIntegratedSecurity.Checked, Me.txtSQLUsername.Text, Me.txtSQLPassword.Text)
                        AnalysisBase.Connections.Add(newconnection)
                        Me.btnEditConnection.Enabled = True
                        Me.cboConnection.Enabled = True
                        Me.cboConnection.Value = newconnection.ConnectionID

                    Case Connection.ConnectionTypeEnum.Access
                        If Me.txtAccessDatabase.Text = "" Then
                            MessageBox.Show("Please select a database file", "Select Access Database")
                            Exit Sub
                        End If

                        Dim newconnection As New Connection
                        newconnection.ConnectionName = Me.txtConnectionName.Text
                        newconnection.ConnectionType = Connection.ConnectionTypeEnum.Access
                        newconnection.FileName = Me.txtAccessDatabase.Text
                        newconnection.SQLPassword = Me.txtAccessPassword.Text
                        AnalysisBase.Connections.Add(newconnection)
                        Me.btnEditConnection.Enabled = True
                        Me.cboConnection.Enabled = True
                        Me.cboConnection.Value = newconnection.ConnectionID

                    Case Connection.ConnectionTypeEnum.FlatFile
                        If Me.txtFlatFileName.Text = "" Then
                            MessageBox.Show("Please select a File", "Select File")
                            Exit Sub
                        End If

                        Dim newconnection As New Connection(Me.txtConnectionName.Text, Me.txtFlatFileName.Text, Me.chkFirstRowContainsColumnNames.Checked, Me.txtDelimiter.Text)
                        AnalysisBase.Connections.Add(newconnection)
                        Me.btnEditConnection.Enabled = True
                        Me.cboConnection.Enabled = True
                        Me.cboConnection.Value = newconnection.ConnectionID

                    Case Connection.ConnectionTypeEnum.Excel
                        If Me.txtExcelFile.Text = "" Then
                            MessageBox.Show("Please select an Excel Spreadsheet", "Select Excel")
                            Exit Sub
                        End If

                        ' The worksheet number is converted with CByte, so values outside 0 to 255
                        ' throw.
                        Dim newconnection As New Connection(Me.txtConnectionName.Text, Me.txtExcelFile.Text, Me.chkTitleRow.Checked, CByte(Me.txtWorkSheetNo.Value))
                        AnalysisBase.Connections.Add(newconnection)
                        Me.btnEditConnection.Enabled = True
                        Me.cboConnection.Enabled = True
                        Me.cboConnection.Value = newconnection.ConnectionID

                End Select

                ' The grid is rebound so the newly added connection appears in the drop-down.
                Me.cboConnection.DataBind()


            Case ConnectionEditModeEnum.Edit
                ' Me.Connection is resolved through the property, so with the current-connection
                ' box ticked outside stand-alone mode it is the shared current connection that
                ' changes.
                Me.Connection.ConnectionName = Me.txtConnectionName.Text
                Select Case CType(Me.optConnectionType.Value, Connection.ConnectionTypeEnum)
                    Case Connection.ConnectionTypeEnum.SQLAccessServer
                        Me.Connection.SQLServerName = Me.cboSQLServer.Text
                        Me.Connection.SQLDatabaseName = Me.cboSQLDatabase.Text
                        Me.Connection.SQLIntegratedSecurity = Me.chkSQLIntegratedSecurity.Checked
                        Me.Connection.SQLLogin = Me.txtSQLUsername.Text
                        Me.Connection.SQLPassword = Me.txtSQLPassword.Text

                    Case Connection.ConnectionTypeEnum.Access
                        If Me.txtAccessDatabase.Text = "" Then
                            MessageBox.Show("Please select a database file", "Select Access Database")
                            Exit Sub
                        End If
                        Me.Connection.FileName = Me.txtAccessDatabase.Text
                        Me.Connection.SQLPassword = Me.txtAccessPassword.Text

                    Case Connection.ConnectionTypeEnum.FlatFile
                        If Me.txtFlatFileName.Text = "" Then
                            MessageBox.Show("Please select a File", "Select File")
                            Exit Sub
                        End If
                        Me.Connection.FileName = Me.txtFlatFileName.Text
                        Me.Connection.FirstRowContainsColumnNames = Me.chkFirstRowContainsColumnNames.Checked
                        Me.Connection.Delimiter = Me.txtDelimiter.Text

                    Case Connection.ConnectionTypeEnum.Excel
                        If Me.txtExcelFile.Text = "" Then
                            MessageBox.Show("Please select an Excel Spreadsheet", "Select Excel")
                            Exit Sub
                        End If
                        Me.Connection.FileName = Me.txtExcelFile.Text
                        Me.Connection.FirstRowContainsColumnNames = Me.chkTitleRow.Checked
                        Me.Connection.ExcelSheet = CByte(Me.txtWorkSheetNo.Value)

                End Select
        End Select

        ' Flags the shared list as changed for every confirmed action; resetting the mode to None
        ' releases the Next button on the Connection tab.
        AnalysisBase.ConnectionsModified = True
        Me.gbConnection.Visible = False
        Me.cboConnection.Enabled = True
        Me.ConnectionEditMode = ConnectionEditModeEnum.None

    End Sub

    ''' <summary>
    ''' Opens the settings panel on the chosen connection, filled with its values. Its type stays
    ''' as it is, so the type choice is hidden.
    ''' </summary>
    Private Sub btnEditConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Does nothing when no connection is selected. Otherwise it cancels any running lookup so
        ' its results cannot overwrite the fields being loaded.
        If Me.Connection Is Nothing Then Exit Sub
        If Me.BackgroundWorker1.IsBusy Then Me.BackgroundWorker1.CancelAsync()
        Me.ConnectionEditMode = ConnectionEditModeEnum.Edit
        Me.txtConnectionName.Text = Me.Connection.ConnectionName
        Select Case Me.Connection.ConnectionType
            Case Connection.ConnectionTypeEnum.SQLServer
                Me.cboSQLServer.Text = Me.Connection.SQLServerName
                Me.cboSQLDatabase.Text = Me.Connection.SQLDatabaseName
                Me.chkSQLIntegratedSecurity.Checked = Me.Connection.SQLIntegratedSecurity
                Me.txtSQLUsername.Text = Me.Connection.SQLLogin
                Me.txtSQLPassword.Text = Me.Connection.SQLPassword
            Case Connection.ConnectionTypeEnum.AccessDatabase
                Me.txtAccessDatabase.Text = Me.Connection.FileName
                Me.txtAccessPassword.Text = Me.Connection.SQLPassword
            Case Connection.ConnectionTypeEnum.DelimitedFile
                Me.txtFlatFileName.Text = Me.Connection.FileName
                Me.chkFirstRowContainsColumnNames.Checked = Me.Connection.FirstRowContainsColumnNames
                Me.txtDelimiter.Text = Me.Connection.Delimiter
            Case Connection.ConnectionTypeEnum.Excel
                Me.txtExcelFile.Text = Me.Connection.FileName
                Me.chkTitleRow.Checked = Me.Connection.FirstRowContainsColumnNames
                Me.txtWorkSheetNo.Value = Me.Connection.ExcelSheet
        End Select
        ' Option values 3 to 6 are the four kinds of connection the panel can edit; choosing the
        ' value shows that kind's tab.
        If Me.Connection.ConnectionType >= Connection.ConnectionTypeEnum.SQLServer AndAlso Me.Connection.ConnectionType <= Connection.ConnectionTypeEnum.Excel Then
            Me.optConnectionType.Value = CInt(Me.Connection.ConnectionType)
        End If
        ' The type is fixed while editing, and the combo is locked so the selection cannot change
        ' under the open panel.
        gbConnectTypes.Visible = False
        btnConnectionDelete.Visible = True
        Me.cboConnection.Enabled = False
        Me.gbConnection.Visible = True
    End Sub

    ''' <summary>
    ''' Closes the panel without saving; nothing was added to the list in Create mode, so nothing
    ''' needs removing.
    ''' </summary>
    Private Sub btnConnectionCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnectionCancel.Click
        Me.gbConnection.Visible = False
        Me.ConnectionEditMode = ConnectionEditModeEnum.None
    End Sub

    ''' <summary>
    ''' Removes the selected connection from the shared list and then selects the first remaining
    ''' one, or blanks the combo when none are left. The mode is cleared even if the list was
    ''' already empty.
    ''' </summary>
    Private Sub btnConnectionDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnectionDelete.Click

        If Me.cboConnection.DataSource.Count Then
            AnalysisBase.Connections.Remove(Me.Connection)
            Me.cboConnection.DataBind()
            If Me.cboConnection.DataSource.Count > 0 Then
                Me.cboConnection.Value = CType(Me.cboConnection.DataSource(0), Connection).ConnectionID
            Else
                Me.cboConnection.Text = ""
            End If
            AnalysisBase.ConnectionsModified = True
            Me.gbConnection.Visible = False
        End If
        Me.ConnectionEditMode = ConnectionEditModeEnum.None
    End Sub

    ''' <summary>
    ''' Checks the panel's current values without saving them. SQL Server and Access build a
    ''' temporary Connection and open and close a real connection from its connection string. The
    ''' delimited and Excel types only check that the file can be opened for reading. Success or the
    ''' exception's message is shown to the user.
    ''' </summary>
    Private Sub btnTestConnection_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTestConnection.Click
        Select Case CType(Me.optConnectionType.Value, Connection.ConnectionTypeEnum)
            Case Connection.ConnectionTypeEnum.SQLAccessServer
                Try
                    Dim newconnection As New Connection(Me.txtConnectionName.Text, 0, "", Me.cboSQLServer.Text, Me.cboSQLDatabase.Text, Me.chkSQLIntegratedSecurity.Checked, Me.txtSQLUsername.Text, Me.txtSQLPassword.Text)
                    Dim con As New SqlConnection(newconnection.ConnectionString)
                    con.Open()
                    con.Close()
                    CoreFunctions.Prompt("Connection Sucessful", "Check Connection", MessageBoxButtons.OK)
                Catch ex As Exception
                    CoreFunctions.ShowErrorMessage("The database cannot be opened - " & ex.Message, "Open Sql Server Database")
                End Try

            Case Connection.ConnectionTypeEnum.Access
                Try
                    Dim newconnection As New Connection
                    newconnection.ConnectionType = Connection.ConnectionTypeEnum.Access
                    newconnection.FileName = Me.txtAccessDatabase.Text
                    newconnection.SQLPassword = Me.txtAccessPassword.Text
                    Dim con As New OleDbConnection(newconnection.ConnectionString)
                    con.Open()
                    con.Close()
                    CoreFunctions.Prompt("Connection Sucessful", "Check Connection", MessageBoxButtons.OK)
                Catch ex As Exception
                    CoreFunctions.ShowErrorMessage("The database cannot be opened - " & ex.Message, "Open Access Database Database")
                End Try

            Case Connection.ConnectionTypeEnum.FlatFile
                Try
                    Dim sr As System.IO.FileInfo = New System.IO.FileInfo(Me.txtFlatFileName.Text)
                    sr.OpenRead().Close()
                    sr = Nothing
                    CoreFunctions.Prompt("Connection Sucessful", "Check Connection", MessageBoxButtons.OK)
                Catch ex As Exception
                    CoreFunctions.ShowErrorMessage("The Delimited file cannot be openned - " & ex.Message, "Open Delimited File")
                End Try

            Case Connection.ConnectionTypeEnum.Excel
                Try
                    Dim sr As System.IO.FileInfo = New System.IO.FileInfo(Me.txtExcelFile.Text)
                    sr.OpenRead().Close()
                    sr = Nothing
                    CoreFunctions.Prompt("Connection Sucessful", "Check Connection", MessageBoxButtons.OK)
                Catch ex As Exception
                    CoreFunctions.ShowErrorMessage("The Excel Spreadsheet cannot be openned - " & ex.Message, "Open Delimited File")
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Integrated security uses the Windows login, so the user name and password boxes are disabled
    ''' while it is ticked.
    ''' </summary>
    Private Sub chkSQLIntegratedSecurity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSQLIntegratedSecurity.CheckedChanged
        If Me.chkSQLIntegratedSecurity.Checked = True Then
            Me.txtSQLUsername.Enabled = False
            Me.txtSQLPassword.Enabled = False
        Else
            Me.txtSQLUsername.Enabled = True
            Me.txtSQLPassword.Enabled = True
        End If
    End Sub


    ''' <summary>
    ''' Runs off the UI thread. The argument "GetServers" enumerates SQL Servers into SQLServerTable
    ''' and returns that same string as the result. Any other argument is a server name whose
    ''' databases come back as a List of String. The completion handler tells the two jobs apart by
    ''' the result's type.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        'Run as an Async worker

        Dim WorkerType As String = CType(e.Argument, String)

        Select Case WorkerType
            Case "GetServers"
                Try
                    Me.SQLServerTable = SmoApplication.EnumAvailableSqlServers(False)
                    e.Result = e.Argument
                Catch ex As Exception
                    e.Result = Nothing
                End Try
            Case Else
                'Args in this case is Server Name
                Dim dic As New List(Of String)
                Try

                    'populate the dataset with a list of databases
                    Dim sqlServer As New Microsoft.SqlServer.Management.Smo.Server(CType(e.Argument, String))
                    For Each db As Database In sqlServer.Databases
                        ' System databases are left out, compared in lower case, so "Master" is
                        ' skipped as well.
                        Select Case db.Name.ToLower
                            Case "model", "master", "msdb", "tempdb"
                            Case Else
                                dic.Add(db.Name)
                        End Select
                    Next

                Catch ex As Exception
                    ' Rethrowing passes the failure to the completion handler through e.Error.
                    Throw
                End Try

                'retrun the new dataset of databases as a result
                e.Result = dic
        End Select

    End Sub

    ''' <summary>
    ''' Runs on the UI thread once either job ends. It stops the progress animation and binds the
    ''' result to the matching combo. Reading e.Result when the job failed raises an exception, so
    ''' failures land in the Catch block, which reports e.Error.
    ''' </summary>
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        Const sDescriptionColumn As String = "Name"

        Try
            'Conclude the process
            TimerProgress.Stop()
            Me.StatusBar.Panels("Process").Text = "Completed "
            Me.StatusBar.Panels("ProgressBar").ProgressBarInfo.Value = 0

            'bind the grid
            If TypeOf e.Result Is String Then

                'We have found the SQL Servers
                Me.cboSQLServer.DataSource = Me.SQLServerTable
                Me.cboSQLServer.ValueMember = sDescriptionColumn
                Me.cboSQLServer.DisplayMember = sDescriptionColumn
                Me.cboSQLServer.DisplayLayout.Bands(0).ColHeadersVisible = False
                Me.cboSQLServer.DisplayLayout.Bands(0).Columns(0).Width = Me.cboSQLServer.Width
                Me.cboSQLServer.DisplayLayout.Bands(0).Columns(1).Hidden = True
                Me.cboSQLServer.DisplayLayout.Bands(0).Columns(2).Hidden = True
                Me.cboSQLServer.DisplayLayout.Bands(0).Columns(3).Hidden = True
                Me.cboSQLServer.DisplayLayout.Bands(0).Columns(4).Hidden = True
                Me.cboSQLServer.DisplayLayout.Bands(0).Columns(5).Hidden = True
                'And set the grid to the first record if there is one, we only to do this if we are in create mode.
                If Me.ConnectionEditMode = ConnectionEditModeEnum.Create Then
                    If Me.SQLServerTable.Rows.Count Then
                        Me.cboSQLServer.Value = Me.SQLServerTable.Rows(0).Item(sDescriptionColumn)
                    Else
                        Me.cboSQLServer.Value = Nothing
                    End If
                Else
                    Me.cboSQLServer.Value = cboSQLServer.Text
                    'And now get the databases
                    Me.StatusBar.Panels("Process").Text = "Finding Databases - Please Wait..... "
                    Me.StatusBar.Panels("ProgressBar").ProgressBarInfo.Value = 1
                    Me.TimerProgress.Enabled = True
                    Me.TimerProgress.Start()
                    ' Starting another job from here works because the worker is no longer busy by
                    ' the time its completion handler runs.
                    Me.BackgroundWorker1.RunWorkerAsync(Me.cboSQLServer.Value)
                End If
            Else
                'We have found the Databases
                Me.cboSQLDatabase.DataSource = e.Result
                Me.cboSQLDatabase.DisplayLayout.Bands(0).ColHeadersVisible = False
                ' The database column is sized to the server combo's width so both drop-downs line
                ' up.
                Me.cboSQLDatabase.DisplayLayout.Bands(0).Columns(0).Width = Me.cboSQLServer.Width
                ' As with servers, Create mode takes the first database or blanks the value, while
                ' Edit mode keeps the database name already typed.
                If Me.ConnectionEditMode = ConnectionEditModeEnum.Create Then
                    If e.Result.Count Then
                        Me.cboSQLDatabase.Value = e.Result(0)
                    Else
                        Me.cboSQLDatabase.Value = ""
                    End If
                Else
                    Me.cboSQLDatabase.Value = Me.cboSQLDatabase.Text

                End If
            End If


        Catch ex As Exception
            If e.Error IsNot Nothing Then
                CoreFunctions.ShowErrorMessage("The databases cannot be listed - " & e.Error.Message, "Find Databases")
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Animates the progress bar while a lookup runs, stepping by 1 and wrapping from 100 back to
    ''' 1; it is stopped when the job completes.
    ''' </summary>
    Private Sub TimerProgress_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerProgress.Tick
        If Me.StatusBar.Panels("ProgressBar").ProgressBarInfo.Value >= 100 Then
            Me.StatusBar.Panels("ProgressBar").ProgressBarInfo.Value = 1
        Else
            Me.StatusBar.Panels("ProgressBar").ProgressBarInfo.Value += 1
        End If
    End Sub

    ''' <summary>
    ''' Selecting a different connection closes any open settings panel.
    ''' </summary>
    Private Sub cboConnection_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboConnection.ValueChanged
        Me.gbConnection.Visible = False
    End Sub

End Class
