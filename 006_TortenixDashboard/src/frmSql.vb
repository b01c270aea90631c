' Hosts an SQL editor form. The user types or opens a script, and StartProcess splits it on GO
' lines, classifies a single statement by its first four characters and runs it through SQLManager
' on the connection named by Common.ConnectionKey. Results are bound to the grid dgSQL, and status
' or error text goes to txtInfo. dsTables and dsSchemaInfo keep the last result set and its
' schema, which Analysis passes to frmAnalysis. SQLChanged, set on every edit, decides whether
' StartProcess and Analysis run the text again, and ExecuteCommand and ExecuteMultipleCommands
' serve callers that supply the data or commands themselves.
Imports System.Text
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports System.IO
Imports Tortenix.Manager.DataObject
Imports System.Data.SqlClient
Imports Infragistics.Win
Imports Tortenix.Insight
Imports Tortenix.Models


Public Class frmSql

#Region " Variables "
    Inherits frmFileBase

    ''' <summary>
    ''' Set true by each edit of txtSQL and read by StartProcess and Analysis to decide whether the
    ''' text must be run again.
    ''' </summary>
    Private SQLChanged As Boolean

    ''' <summary>
    ''' Holds the last result set. ExecuteCommand, the SELECT path and the EXEC path replace it, and
    ''' Analysis reads its first table.
    ''' </summary>
    Private dsTables As DataSet = New DataSet

    ''' <summary>
    ''' Column schema captured only by the SELECT path and passed to frmAnalysis alongside dsTables;
    ''' it stays Nothing until a SELECT has run.
    ''' </summary>
    Private dsSchemaInfo As DataSet

    Private ConnectionThread As Threading.Thread

#End Region

#Region " Constructor "

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        ' In open-only mode scripts can be loaded and run but not created, saved or edited, so the
        ' file tools are hidden and the editor is locked.
        If TortenixSecurity.SecurityOptions.SQLInterfaceOpenOnly Then
            Me.ShowSaveAsFileTool = False
            Me.ShowSaveFileTool = False
            Me.ShowNewTool = False
            txtSQL.ReadOnly = True
        End If
    End Sub

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Shows caller-supplied data modally in result-only mode: the editor, info box and splitters
    ''' are hidden and only the first table is bound, so ds must hold at least one table.
    ''' </summary>
    Public Sub ExecuteCommand(ByVal ds As DataSet)
        ' Stored so that Analysis works on the same data that is shown.
        dsTables = ds

        txtSQL.Visible = False
        txtInfo.Visible = False
        Splitter1.Visible = False
        Splitter2.Visible = False

        dgSQL.DataSource = ds.Tables(0)
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Runs each string as its own command with no timeout through ExecuteMultipleNonQuery, then
    ''' shows either the returned message or the exception text in txtInfo.
    ''' </summary>
    Public Sub ExecuteMultipleCommands(ByVal SQLcmds As List(Of String))

        Dim SQL As New SQLManager(Common.ConnectionKey)
        Dim SQLcmdList As New List(Of SqlCommand)
        For Each SQLcmd As String In SQLcmds
            Dim cmd As New SqlCommand(SQLcmd)
            cmd.CommandTimeout = 0
            SQLcmdList.Add(cmd)
        Next
        Dim errMsg As String = ""
        Try
            errMsg = SQL.ExecuteMultipleNonQuery(SQLcmdList.ToArray)
            ' Invoke marshals the text update to the thread that owns the form, so this method can
            ' run on a worker thread; the form's handle must already exist.
            Invoke(New dSetResult(AddressOf setResult), New Object() {errMsg})
        Catch ex As Exception
            Invoke(New dSetResult(AddressOf setResult), New Object() {ex.Message.ToString})

        End Try
    End Sub

    Private Sub setResult(ByVal result As String)
        txtInfo.Text = result
    End Sub


    ''' <summary>
    ''' Loads a statement into the editor and shows the form modelessly; the TextChanged handler
    ''' marks it changed, so the next StartProcess runs it.
    ''' </summary>
    Public Sub Display(ByVal SQLcmd As String)
        txtSQL.Text = SQLcmd
        Me.Show()
    End Sub

    Private Sub txtSQL_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSQL.TextChanged
        SQLChanged = True
    End Sub


    Protected Overrides Sub SetFunctionKey()
        m_FunctionKey = "SQLInterface"
    End Sub

#End Region

#Region " File Management "

    ''' <summary>
    ''' Returns True without running anything when the text is unchanged. Otherwise it splits the
    ''' script into batches and runs it only when exactly one batch remains, returning False for
    ''' several batches, a refused password, a cancelled confirmation or an exception.
    ''' </summary>
    Public Overrides Function StartProcess() As Boolean

        If Not SQLChanged Then
            'Approve the process since there is no change
            Return True
        Else
            txtInfo.Text = "Preparing..."
            Dim SQLcmds As New List(Of String)
            ' Splitting on CR leaves each later piece starting with its LF, so pieces are appended
            ' without CR but keep LF line breaks. Example: "SELECT 1" CR LF "GO" CR LF "SELECT 2"
            ' gives "SELECT 1", LF "GO" and LF "SELECT 2"; the middle piece strips to GO and
            ' closes the first batch, so two commands result.
            Dim strings() As String = txtSQL.Text.Split(Chr(13))
            Dim cmd As New StringBuilder
            For intLine As Int32 = 0 To strings.GetUpperBound(0)
                ' A line separates batches only if it is exactly GO in capitals once CR and LF are
                ' removed; "go", "GO;" or GO with surrounding spaces stays in the batch text.
                If strings(intLine).Replace(Chr(10), "").Replace(Chr(13), "") = "GO" Then
                    'Save the current command into the Array
                    If cmd.ToString.Replace(Chr(10), "").Replace(Chr(13), "").Length > 0 Then
                        SQLcmds.Add(cmd.ToString)
                    End If

                    'Start new command
                    cmd = New StringBuilder
                Else
                    cmd.Append(strings(intLine))
                End If

            Next
            ' Flushes the last batch, which has no GO after it; a batch made only of line breaks
            ' is dropped.
            If cmd.ToString.Replace(Chr(10), "").Replace(Chr(13), "").Length > 0 Then
                SQLcmds.Add(cmd.ToString)
            End If

            ' The statement run below is the whole text box content, not SQLcmds(0). Its type
            ' comes from the first four characters uppercased, so leading spaces or a leading
            ' comment send it to Case Else.
            If SQLcmds.Count = 1 Then
                'Single command, execute it immediately
                Dim SQLCmd As String = UCase(Mid(txtSQL.Text, 1, 4))
                Dim flgValid As Boolean = False
                ' Case Else always assigns one of the four handled keys and every other case
                ' returns, so the loop makes at most two passes.
                While Not flgValid
                    Select Case SQLCmd
                        Case "SELE"
                            flgValid = True
                            'Execute SELECT command
                            Try
                                dsTables = New DataSet
                                Dim SQL As New SQLManager(Common.ConnectionKey)
                                dsSchemaInfo = New DataSet

                                Dim command As New SqlCommand
                                command.CommandText = txtSQL.Text
                                command.CommandType = CommandType.Text
                                command.CommandTimeout = 180

                                Dim errMsg As String = ""

                                ' Schema is fetched with the same command as the data so that
                                ' Analysis gets column information matching the rows in dsTables.
                                dsSchemaInfo = SQL.GetQuerySchemaInfo(command, 1, errMsg)
                                dsTables = SQL.ExecuteSelectQuery(command, errMsg)

                                ' A first table named tblError is treated as an error report: its
                                ' first row's ErrorDsc is shown, the grid is left as it was, and
                                ' the method still returns True.
                                If dsTables.Tables(0).TableName = "tblError" Then
                                    txtInfo.Text = dsTables.Tables(0).Rows(0).Item("ErrorDsc")
                                Else
                                    dgSQL.DataSource = dsTables.Tables(0)
                                    txtInfo.Text = "Successfull" & " (" & dsTables.Tables(0).Rows.Count & " row(s) returned)"
                                End If
                                Return True

                            Catch ex As Exception
                                txtInfo.Text = ex.Message.ToString
                                Return False

                            End Try
                        Case "UPDA", "INSE"
                            flgValid = True
                            'Execute UPDATE or INSERT command
                            Dim password As String = InputBox("Please enter support password", "Option only available to Tortenix Support", 0, 32)

                            ' The statement runs only if the entered text matches the fixed
                            ' support password and the user then confirms; cancelling the InputBox
                            ' yields an empty string, which is refused.
                            If password <> "xxxxxx" Then
                                MessageBox.Show("Invalid Password - Access Denied")
                                Return False
                            Else
                                If MessageBox.Show("This command will permanently alter records in the database. Are you sure?", "Confirmation", MessageBoxButtons.OKCancel) = DialogResult.OK Then
                                    Try
                                        Dim SQL As New SQLManager(Common.ConnectionKey)
                                        Dim command As New SqlCommand
                                        With command
                                            .CommandText = txtSQL.Text
                                            .CommandType = CommandType.Text
                                        End With
                                        ' Whatever ExecuteNonQuery returns is shown as is in
                                        ' txtInfo.
                                        txtInfo.Text = SQL.ExecuteNonQuery(command)
                                        Return True

                                    Catch ex As Exception
                                        txtInfo.Text = ex.Message.ToString
                                        Return False

                                    End Try
                                Else
                                    Return False
                                End If
                            End If

                        ' Deletes need the confirmation only, without the password asked for
                        ' updates and inserts.
                        Case "DELE"
                            flgValid = True
                            'Execute DELETE command
                            If MessageBox.Show("This command will permanently delete records from the database. Are you sure?", "Confirmation", MessageBoxButtons.OKCancel) = DialogResult.OK Then
                                Try
                                    Dim SQL As New SQLManager(Common.ConnectionKey)
                                    Dim command As New SqlCommand
                                    With command
                                        .CommandText = txtSQL.Text
                                        .CommandType = CommandType.Text
                                    End With

                                    txtInfo.Text = SQL.ExecuteNonQuery(command)
                                    Return True

                                Catch ex As Exception
                                    txtInfo.Text = ex.Message.ToString
                                    Return False

                                End Try
                            Else
                                Return False
                            End If
                        Case "EXEC"
                            flgValid = True
                            'Execute Stored Procedure
                            Try
                                Dim SQL As New SQLManager(Common.ConnectionKey)
                                ' No timeout, and CommandType keeps its default of Text, so the
                                ' EXEC text is sent as an ordinary batch.
                                Dim command As New SqlCommand(txtSQL.Text)
                                command.CommandTimeout = 0

                                Dim errMsg As String = ""

                                dsTables = SQL.ExecuteSelectQuery(command, errMsg)
                                ' A procedure that returns no result set counts as success and
                                ' leaves the grid bound to its previous data.
                                If dsTables.Tables.Count = 0 Then
                                    txtInfo.Text = "Successfull"
                                    Return True
                                End If
                                If dsTables.Tables(0).TableName = "tblError" Then
                                    txtInfo.Text = dsTables.Tables(0).Rows(0).Item("ErrorDsc")
                                Else
                                    dgSQL.DataSource = dsTables.Tables(0)
                                    txtInfo.Text = "Successfull" & " (" & dsTables.Tables(0).Rows.Count & " row(s) returned)"
                                End If
                                Return True

                            Catch ex As Exception
                                txtInfo.Text = ex.Message.ToString
                                Return False

                            End Try
                        Case Else
                            'Invalid SQLcmd, need to interpret the statement and decide what to do with it 
                            Dim posSelect As Integer = InStr(1, txtSQL.Text.ToLower, "select ")
                            Dim posUpdate As Integer = InStr(1, txtSQL.Text.ToLower, "update ")
                            Dim posInsert As Integer = InStr(1, txtSQL.Text.ToLower, "insert ")
                            Dim posDelete As Integer = InStr(1, txtSQL.Text.ToLower, "delete ")
                            ' A statement that alters records takes that path, whatever select it holds.
                            If posSelect > 0 And posUpdate = 0 And posInsert = 0 And posDelete = 0 Then
                                SQLCmd = "SELE"
                            ElseIf posUpdate > 0 Or posInsert > 0 Then
                                SQLCmd = "UPDA"
                            ElseIf posDelete > 0 Then
                                SQLCmd = "DELE"
                            Else
                                ' Text with none of the four keywords goes through the EXEC path.
                                SQLCmd = "EXEC"
                            End If

                    End Select

                End While
            Else
                'More than one command is not processed here
                Return False
            End If

            Return False

        End If

    End Function

    ''' <summary>
    ''' Reads the chosen file line by line and rejoins the lines with CRLF, so every line ends with
    ''' a line break. It then restores the editor layout that ExecuteCommand hides, and returns True
    ''' even when the dialog is cancelled.
    ''' </summary>
    Public Overrides Function OpenFile() As Boolean
        Dim Stream As Stream
        Dim openFileDialog1 As New OpenFileDialog

        Me.StartPosition = FormStartPosition.CenterScreen
        openFileDialog1.InitialDirectory = "c:\"
        openFileDialog1.Filter = "Sql files(*.sql)|*.sql"
        openFileDialog1.FilterIndex = 2
        openFileDialog1.RestoreDirectory = True

        If openFileDialog1.ShowDialog() = DialogResult.OK Then
            Stream = openFileDialog1.OpenFile()
            Dim inbuf As String
            Dim strBuffer As New StringBuilder
            ' The text is read through a second reader opened on the file name; the stream from
            ' the dialog is only closed.
            Dim streamReader As StreamReader = System.IO.File.OpenText(openFileDialog1.FileName)

            While streamReader.Peek <> -1
                inbuf = streamReader.ReadLine
                strBuffer.Append(inbuf & vbCrLf)

            End While
            streamReader.Close()
            txtSQL.Text = strBuffer.ToString

            Stream.Close()

            If Stream IsNot Nothing Then
                Stream.Close()
            End If
        End If
        txtSQL.Visible = True
        txtInfo.Visible = True
        txtInfo.Text = ""
        Splitter1.Visible = True
        Splitter2.Visible = True
        ' Clear removes the rows of every table but keeps the tables, so a grid bound to them
        ' shows an empty result.
        dsTables.Clear()
        Return True

    End Function

    ''' <summary>
    ''' Writes the editor text verbatim to the chosen file, overwriting it if it exists; returns
    ''' True whether or not a file was chosen.
    ''' </summary>
    Public Overrides Function SaveFileAs() As Boolean
        Dim myStream As System.IO.StreamWriter
        Dim saveFileDialog1 As New SaveFileDialog
        Me.StartPosition = FormStartPosition.CenterScreen
        saveFileDialog1.InitialDirectory = "c:\"
        saveFileDialog1.Filter = "Sql files(*.sql)|*.sql"
        saveFileDialog1.FilterIndex = 2
        saveFileDialog1.RestoreDirectory = True

        If saveFileDialog1.ShowDialog() = DialogResult.OK Then
            myStream = New System.IO.StreamWriter(saveFileDialog1.FileName)

            'copy the contents of the query textbox to the file
            myStream.Write(txtSQL.Text)
            myStream.Close()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Overwrites FileName when that file exists; otherwise asks for a location through SaveFileAs.
    ''' </summary>
    Public Overrides Function SaveFile() As Boolean
        If System.IO.File.Exists(FileName) Then
            Dim myStream As New System.IO.StreamWriter(FileName)
            myStream.Write(txtSQL.Text)
            myStream.Close()
        Else
            SaveFileAs()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Resets to an empty script and shows the layout that ExecuteCommand hides; clearing text that
    ''' was present fires TextChanged, so SQLChanged is set.
    ''' </summary>
    Public Overrides Function NewCommand() As Boolean
        txtSQL.Focus()
        txtSQL.Visible = True
        txtSQL.Text = ""
        txtInfo.Text = ""
        txtInfo.Visible = True
        dsTables.Clear()
        Splitter1.Visible = True
        Splitter2.Visible = True
        Return True
    End Function

    ''' <summary>
    ''' Runs the query first when the text has changed and stops if that fails. It then opens
    ''' frmAnalysis on the first table of dsTables with the schema from the last SELECT run, so
    ''' dsTables must hold at least one table.
    ''' </summary>
    Public Overrides Function Analysis() As Boolean
        If SQLChanged Then
            If StartProcess() = False Then Return False
        End If
        Dim frm As New frmAnalysis
        frm.Display(dsTables, dsTables.Tables(0).TableName, dsSchemaInfo)
        Return True
    End Function

#End Region

End Class
