' Runs a data read for the analysis grid on a BackgroundWorker and shows the result. The DoWork
' handler picks a route from the connection type passed in. SQL Server and DMO commands read data
' and column schema through SqlClient or SQLManager. Access commands go through OleDb, and text
' files go through TextParser. Each route hands back a two-element array of a success flag and
' either the data or an error message, which RunWorkerCompleted turns into grid binding, status
' text and the DataRead event. The schema DataSet kept in dsSchemaInfo is shared with
' FindRTFFields, which fills rtfColumnList so grid columns holding RTF text get an rtfDataFilter
' that the sort handler later toggles when rows are grouped.
Imports Tortenix.CoreV4
Imports Tortenix.DataObject
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports System.Text
Imports Tortenix.Connector

Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.SqlServer.Management.Smo
Imports Tortenix.CoreV4.Const_Enums
Partial Public Class AnalysisDataCollection
    Inherits System.Windows.Forms.UserControl

#Region "Members"

#End Region

#Region "Events"
#End Region

#Region "Presentation"
    ''' <summary>
    ''' Worker-thread entry. e.Argument must be an array whose element 0 is a ConnectionTypeEnum and
    ''' whose element 1 is the command to run: a SqlCommand for SQL Server or DMO, an OleDbCommand
    ''' for Access, unused for Text. Every branch leaves e.Result as {Boolean success, payload}. A
    ''' connection type matched by no Case leaves e.Result as Nothing, and the completed handler's
    ''' Catch then reports the failure.
    ''' </summary>
    Private Sub ReadDataBGW_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles _
        ReadDataBGW.DoWork

        Select Case CType(e.Argument(0), Connection.ConnectionTypeEnum)
            Case Connection.ConnectionTypeEnum.DMO, Connection.ConnectionTypeEnum.SQLServer
                'Does the work of reading data
                'Any inforamtion we want to send back to the worker thread must be stored as a property of "e"
                'Reference - http://www.developerguide.net/background-thread-worker-process-patterns/cancelling-worker-process.html

                Dim sqlCmd As SqlClient.SqlCommand = CType(e.Argument(1), SqlClient.SqlCommand)
                ' Receives either a success text or the error message from whichever read route
                ' runs; only a failed result carries it back to the UI.
                Dim errorDetail As String = ""


                ' A cancellation requested before any work starts returns {False, ""}, so the
                ' completed handler shows an empty failure message.
                If ReadDataBGW.CancellationPending Then
                    e.Result = New Object() {False, ""}
                Else
                    Try


                        Dim dsData As New DataSet
                        ' StandAloneMode forces the SqlClient route even when the workspace
                        ' connection is DMO; the same condition picks the schema route further
                        ' down, so data and schema always come from the same route.
                        If (AnalysisBase.StandAloneMode = True) Or (ParentWorkspace.Connection.ConnectionType = Connection.ConnectionTypeEnum.SQLServer) Then
                            Using sqlCon As New SqlClient.SqlConnection(ParentWorkspace.Connection.ConnectionString)
                                ' The adapter builds its own SelectCommand from the command text
                                ' and the new connection, so the command type and timeout are
                                ' copied across from sqlCmd on the next lines.
                                Dim daData As New SqlClient.SqlDataAdapter(sqlCmd.CommandText, sqlCon)

                                daData.SelectCommand.CommandType = sqlCmd.CommandType
                                daData.SelectCommand.CommandTimeout = sqlCmd.CommandTimeout
                                Try
                                    ' Fill opens and closes sqlCon itself. A statement that
                                    ' returns no result set adds no tables, so Tables(0) on the
                                    ' next line throws and is handled like any other failure,
                                    ' leaving dsData as Nothing while the schema read below still
                                    ' runs.
                                    daData.Fill(dsData)
                                    errorDetail = "Successfull (" & dsData.Tables(0).Rows.Count & " row(s) affected)"
                                Catch ex As Exception
                                    errorDetail = ex.Message
                                    dsData = Nothing
                                End Try
                            End Using
                        Else
                            'DMO - need to use SMO to get the dataset
                            Dim sqlQry As New CoreV4.SQLManager(CoreV4.Common.ConnectionKey)

                            dsData = sqlQry.ExecuteSelectQuery(sqlCmd, errorDetail)

                        End If

                        'Read the schema information, Used to work out if fields are RTF
                        If (AnalysisBase.StandAloneMode = True) Or (ParentWorkspace.Connection.ConnectionType = Connection.ConnectionTypeEnum.SQLServer) Then
                            ' dsSchemaInfo is a class field written here on the worker thread and
                            ' read later on the UI thread by FindRTFFields and the rtfDataFilter
                            ' instances. The command now runs a second time, on its own
                            ' connection, in schema-only mode.
                            dsSchemaInfo = New DataSet()
                            Using sqlCon As New SqlClient.SqlConnection(ParentWorkspace.Connection.ConnectionString)
                                sqlCmd.Connection = sqlCon
                                sqlCon.Open()
                                ' SchemaOnly with KeyInfo returns column metadata without rows.
                                ' GetSchemaTable gives one row per result column, including the
                                ' ColumnOrdinal and DataType values FindRTFFields reads. The added
                                ' isRTF column starts as DBNull and is set to False there.
                                Using rdr As SqlDataReader = sqlCmd.ExecuteReader(CommandBehavior.SchemaOnly Or CommandBehavior.KeyInfo)

                                    Dim dr As DataTable = rdr.GetSchemaTable

                                    'Add the RTF Column
                                    dr.Columns.Add(New DataColumn("isRTF", GetType(Boolean)))

                                    dsSchemaInfo.Tables.Add(dr)

                                    'Loop through the recordsets
                                    Do While rdr.NextResult
                                        ' A DataSet rejects two tables with the same name, so each
                                        ' further schema table gets the current table count
                                        ' appended. The second result set's table gets suffix 1,
                                        ' the third suffix 2, and the first keeps its name
                                        ' unchanged.
                                        dr = rdr.GetSchemaTable

                                        'Add the RTF Column
                                        dr.Columns.Add(New DataColumn("isRTF", GetType(Boolean)))

                                        'Mark the table namd and add it to the collection
                                        dr.TableName = dr.TableName & dsSchemaInfo.Tables.Count
                                        dsSchemaInfo.Tables.Add(dr)
                                    Loop

                                    rdr.Close()
                                End Using
                            End Using
                        Else
                            'Need to use SMO to get the dataset
                            Dim tblCount As System.Nullable(Of Integer)
                            ' tblCount stays Nothing when the data read failed; otherwise it is
                            ' the number of tables read, and it is passed to GetQuerySchemaInfo.
                            If Not dsData Is Nothing Then tblCount = dsData.Tables.Count
                            Dim sqlQry As New CoreV4.SQLManager(CoreV4.Common.ConnectionKey)
                            dsSchemaInfo = sqlQry.GetQuerySchemaInfo(sqlCmd, tblCount, errorDetail)



                        End If


                        ' dsData is Nothing when the read failed: the SMO path returns Nothing, and a
                        ' failed SqlClient fill clears the DataSet created above.
                        If dsData Is Nothing Then
                            'Couldn't read the data
                            e.Result = New Object() {False, errorDetail}
                        Else
                            'Work out relationships between datasets
                            BuildDefaultRelationShips(dsData)

                            'Check for cancellation
                            If ReadDataBGW.CancellationPending Then
                                ' A cancellation noticed after the data is ready discards the data
                                ' and returns {False, ""} instead.
                                e.Result = New Object() {False, ""}
                            Else
                                'notify teh main form
                                If ReadDataBGW.CancellationPending Then
                                    e.Result = New Object() {False, ""}
                                Else
                                    'Send the dataset to the main form
                                    e.Result = New Object() {True, dsData}
                                End If


                            End If
                        End If

                    Catch ex As Exception
                        ' An exception raised while a cancellation is pending is reported as an
                        ' empty failure rather than as error text.
                        If ReadDataBGW.CancellationPending Then
                            e.Result = New Object() {False, ""}
                        Else
                            e.Result = New Object() {False, CoreV4.CoreFunctions.GetCompleteErrorText(ex)}
                        End If
                    End Try
                End If
            ' EnableSQL is set on the UI thread through Invoke when this runs on the worker, so
            ' the SQL controls are available for an Access source.
            Case Connection.ConnectionTypeEnum.MSAccess

                'Always us SQL get data for an Access datasource
                If Me.InvokeRequired Then Me.Invoke(New System.Windows.Forms.MethodInvoker(Sub() EnableSQL = True)) Else EnableSQL = True

                'Does the work of reading data
                'Any inforamtion we want to send back to the worker thread must be stored as a property of "e"
                'Reference - http://www.developerguide.net/background-thread-worker-process-patterns/cancelling-worker-process.html

                Dim sqlCmd As System.Data.OleDb.OleDbCommand = CType(e.Argument(1), System.Data.OleDb.OleDbCommand)
                ' One OleDb connection serves both the schema read and the data read. It is closed
                ' on every exit path: a schema failure, a cancellation, and the Finally after the
                ' data read.
                Dim dbConnection As New System.Data.OleDb.OleDbConnection(ParentWorkspace.Connection.ConnectionString)

                sqlCmd.Connection = dbConnection

                'Read the schema information, Used to work out if fields are RTF
                Try
                    dsSchemaInfo = New DataSet()
                    dbConnection.Open()
                    ' If the schema read throws, the error becomes the result and the method exits
                    ' before any data is read. dsSchemaInfo may then be left empty or only partly
                    ' filled.
                    Using rdr As OleDbDataReader = sqlCmd.ExecuteReader(CommandBehavior.SchemaOnly Or CommandBehavior.KeyInfo)

                        Dim dr As DataTable = rdr.GetSchemaTable

                        'Add the RTF Column
                        dr.Columns.Add(New DataColumn("isRTF", GetType(Boolean)))

                        dsSchemaInfo.Tables.Add(dr)

                        'Loop through the recordsets
                        Do While rdr.NextResult
                            ' Further schema tables get the current table count appended to their
                            ' name, as in the SQL route, to keep names unique within the DataSet.
                            dr = rdr.GetSchemaTable

                            'Add the RTF Column
                            dr.Columns.Add(New DataColumn("isRTF", GetType(Boolean)))

                            'Mark the table namd and add it to the collection
                            dr.TableName = dr.TableName & dsSchemaInfo.Tables.Count
                            dsSchemaInfo.Tables.Add(dr)
                        Loop

                        rdr.Close()
                    End Using
                Catch ex As Exception
                    e.Result = New Object() {False, CoreV4.CoreFunctions.GetCompleteErrorText(ex)}
                    dbConnection.Close()
                    Exit Sub
                End Try

                'Check for cancellation
                If ReadDataBGW.CancellationPending Then
                    e.Result = New Object() {False, ""}
                    dbConnection.Close()
                Else
                    Try
                        Dim dsData As New DataSet
                        'Using read data into the dataset
                        Dim da As New System.Data.OleDb.OleDbDataAdapter(sqlCmd)
                        ' The connection is already open from the schema read, so Fill leaves it
                        ' open and the Finally below closes it.
                        da.Fill(dsData)

                        If ReadDataBGW.CancellationPending Then
                            e.Result = New Object() {False, ""}
                        Else
                            ' The grid must be changed on the UI thread, so binding the first
                            ' table and setting up the RTF filters run through Invoke. The
                            ' completed handler later binds the whole DataSet again.
                            Dim BindGrid As New System.Windows.Forms.MethodInvoker(Sub()
                                                                                 'Bind the data to the grid
                                                                                 dgAnalysis.DataSource = dsData.Tables(0)

                                                                                 dgAnalysis.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.True

                                                                                 'Identify RTF fields and reasign the datafilter
                                                                                 FindRTFFields(dsData)
                                                                                 ' rtfColumnList holds the ordinals found by
                                                                                 ' FindRTFFields. Each ordinal is applied to band 0
                                                                                 ' with a filter built from the first schema table.
                                                                                 For Each intIndex As Integer In rtfColumnList
                                                                                     dgAnalysis.DisplayLayout.Bands(0).Columns(intIndex).Editor.DataFilter = New rtfDataFilter(dsSchemaInfo.Tables(0))
                                                                                 Next
                                                                             End Sub)
                            If Me.InvokeRequired Then Me.Invoke(BindGrid) Else BindGrid()


                            If ReadDataBGW.CancellationPending Then
                                e.Result = New Object() {False, ""}
                            Else
                                e.Result = New Object() {True, dsData}

                            End If



                        End If
                    Catch ex As Exception
                        If ReadDataBGW.CancellationPending Then
                            e.Result = New Object() {False, ""}
                        Else
                            e.Result = New Object() {False, CoreV4.CoreFunctions.GetCompleteErrorText(ex)}
                        End If

                    Finally
                        dbConnection.Close()
                    End Try
                End If
            ' The text route needs no command object. TextParser reads the workspace file using
            ' its header flag and delimiter, its return value becomes the payload as is, and its
            ' progress events drive the status bar through TextParser_Progress.
            Case Connection.ConnectionTypeEnum.Text
                Dim txtParser As New TextParser
                AddHandler txtParser.Progress, AddressOf TextParser_Progress
                Try
                    e.Result = New Object() {True, txtParser.Convert(ParentWorkspace.Connection.FileName, ParentWorkspace.Connection.FirstRowContainsColumnNames, ParentWorkspace.Connection.Delimiter)}
                Catch ex As Exception
                    e.Result = New Object() {False, CoreV4.CoreFunctions.GetCompleteErrorText(ex)}
                End Try
        End Select
    End Sub

    Private Sub ReadDataBGW_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles _
        ReadDataBGW.ProgressChanged


    End Sub

    ''' <summary>
    ''' Runs on the thread that started the worker once DoWork ends; if DoWork itself threw, reading
    ''' e.Result throws and the Catch reports it. All three failure routes end the same way: SQL is
    ''' re-enabled, the loading circle stops, the grid is cleared and DataRead is raised with False
    ''' and the message. Only a success sets m_DataAvailable.
    ''' </summary>
    Private Sub ReadDataBGW_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles _
        ReadDataBGW.RunWorkerCompleted
        'Add the referenced data to the grid
        Try

            If CBool(e.Result(0)) Then
                Dim ds As DataSet
                ' The SQL and Access routes return a DataSet. Any other payload, such as the text
                ' parser's, is taken as a DataTable and wrapped in a new DataSet so the code below
                ' can always use Tables(0).
                If TypeOf (e.Result(1)) Is DataSet Then
                    ds = e.Result(1)
                Else
                    ds = New DataSet
                    ds.Tables.Add(e.Result(1))
                End If

                ' A first table named tblError carries a failure inside a successful result; the
                ' ErrorDsc column of its first row is the message shown and passed to DataRead.
                If ds.Tables(0).TableName = "tblError" Then

                    'ExecuteSQL was disabled, however as an error has occured with the generation of the column list, SQL execution needs to be enabled so the uses can see why the generation of the column list failed.
                    EnableSQL = True

                    txtSQLMessage.Text = ds.Tables(0).Rows(0)("ErrorDsc")
                    AnalysisBase.Console.LoadingCircle.Active = False
                    UpdateStatusPanel("Process", "Data Read Failed - " & ds.Tables(0).Rows(0)("ErrorDsc"))
                    dgAnalysis.DataSource = Nothing

                    RaiseEvent DataRead(Me, New ReadReportData_EventArgs(False, ds.Tables(0).Rows(0)("ErrorDsc")))
                Else
                    txtSQLMessage.Text = "Successfull (" & ds.Tables(0).Rows.Count & " row(s) returned)"
                    UpdateStatusPanel("Process", "Data Read Complete (" & ds.Tables(0).Rows.Count & " row(s) returned)")
                    AnalysisBase.Console.LoadingCircle.Active = False
                    dgAnalysis.DataSource = ds

                    ' RTF detection needs the schema tables, so it runs only when a schema DataSet
                    ' is held.
                    If Not dsSchemaInfo Is Nothing Then
                        FindRTFFields(ds)
                        For Each intIndex As Integer In rtfColumnList
                            dgAnalysis.DisplayLayout.Bands(0).Columns(intIndex).Editor.DataFilter = New rtfDataFilter(dsSchemaInfo.Tables(0))
                        Next
                    End If

                    dgAnalysis.DisplayLayout.Override.AllowRowSummaries = Infragistics.Win.UltraWinGrid.AllowRowSummaries.True

                    ' m_DataAvailable is set only here, after the grid has been bound.
                    m_DataAvailable = True

                    RaiseEvent DataRead(Me, New ReadReportData_EventArgs(True, ""))
                End If
            Else

                'ExecuteSQL was disabled, however as an error has occured with the generation of the column list, SQL execution needs to be enabled so the uses can see why the generation of the column list failed.
                EnableSQL = True

                txtSQLMessage.Text = e.Result(1)
                AnalysisBase.Console.LoadingCircle.Active = False
                UpdateStatusPanel("Process", "Data Read Failed - " & e.Result(1))
                dgAnalysis.DataSource = Nothing

                RaiseEvent DataRead(Me, New ReadReportData_EventArgs(False, e.Result(1)))
            End If
        Catch ex As Exception
            EnableSQL = True
            txtSQLMessage.Text = CoreV4.CoreFunctions.GetCompleteErrorText(ex)
            AnalysisBase.Console.LoadingCircle.Active = False
            UpdateStatusPanel("Process", "Data Read Failed - " & txtSQLMessage.Text)
            dgAnalysis.DataSource = Nothing

            RaiseEvent DataRead(Me, New ReadReportData_EventArgs(False, txtSQLMessage.Text))
        End Try

    End Sub

    ''' <summary>
    ''' Counts the band-0 sorted columns that are group-by columns and notes whether any of them has
    ''' filter conditions. With no grouping the RTF filters are put back, with exactly one they are
    ''' removed, and with two or more they are left as they are.
    ''' </summary>
    Private Sub dgAnalysis_AfterSortChange(sender As Object, e As BandEventArgs) Handles dgAnalysis.AfterSortChange
        'Check If we have a gouping
        Dim intGroupingColumns As Integer = 0
        Dim bolGroupedColumnHasFilter As Boolean = False


        For Each col As UltraGridColumn In dgAnalysis.DisplayLayout.Bands(0).SortedColumns
            If col.IsGroupByColumn Then
                intGroupingColumns += 1
                ' The Exit For below leaves only this filter loop; counting of grouping columns
                ' carries on.
                For Each cf As ColumnFilter In e.Band.ColumnFilters
                    If cf.Column Is col Then
                        If cf.FilterConditions.Count <> 0 Then
                            bolGroupedColumnHasFilter = True
                            Exit For
                        End If
                    End If
                Next
            End If
        Next

        ' rtfColumnList is Nothing until FindRTFFields has run, so before any RTF scan the filters
        ' are left alone.
        If Not rtfColumnList Is Nothing Then
            Select Case intGroupingColumns
                Case 0 'Disbale RTF grouping
                    For Each intIndex As Integer In rtfColumnList
                        dgAnalysis.DisplayLayout.Bands(0).Columns(intIndex).Editor.DataFilter = New rtfDataFilter(dsSchemaInfo.Tables(0))
                    Next
                Case 1 'Enabled RTF Grouping


                    For Each intIndex As Integer In rtfColumnList
                        dgAnalysis.DisplayLayout.Bands(0).Columns(intIndex).Editor.DataFilter = Nothing
                    Next
            End Select
        End If


        'Check for summaries 
        If bolGroupedColumnHasFilter Then
            ' The warning appears only when a grouped column is filtered and the band also has
            ' summaries defined.
            If e.Band.Summaries.Count <> 0 Then
                CoreV4.CoreFunctions.ShowMessage("Please be aware you have a filter applied to one or more of the Grouping Columns and also have summeries defined.  The summary values for each group will relate to the filtered dataset", "Apply Grouping")
            End If
        End If
        'Auto scroll the rows
        If dgAnalysis.Rows.Count > 0 Then
            ' After any sort change that leaves at least one grouping column, the last top-level
            ' row is scrolled into view.
            If intGroupingColumns <> 0 Then
                dgAnalysis.ActiveColScrollRegion.ScrollRowIntoView(dgAnalysis.Rows(dgAnalysis.Rows.Count - 1), dgAnalysis.ActiveRowScrollRegion)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Acts only when summaries were changed and the column is in band 0. If any summary now has
    ''' this column as its source, the last visible row is scrolled into view; if the column has no
    ''' summary left, nothing moves.
    ''' </summary>
    Private Sub dgAnalysis_AfterSummaryDialog(sender As Object, e As Infragistics.Win.UltraWinGrid.AfterSummaryDialogEventArgs) Handles _
        dgAnalysis.AfterSummaryDialog

        If e.SummariesChanged And e.Column.Band.Index = 0 Then  'just insure that summaries were actually modified, just for the band

            Dim bolNewSummary As Boolean = True
            For Each smrs As SummarySettings In e.Column.Band.Summaries
                If smrs.SourceColumn Is e.Column Then
                    bolNewSummary = False
                    Exit For

                End If

            Next
            If Not bolNewSummary Then
                Dim r As UltraGridRow = dgAnalysis.Rows.GetRowAtVisibleIndex(dgAnalysis.Rows.VisibleRowCount - 1)
                dgAnalysis.ActiveRowScrollRegion.ScrollRowIntoView(r)

            End If


        End If
    End Sub

    ''' <summary>
    ''' Hides every Guid column of band 0 each time the grid layout is initialised.
    ''' </summary>
    Private Sub dgAnalysis_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles dgAnalysis.InitializeLayout
        For Each colColumn As UltraGridColumn In dgAnalysis.DisplayLayout.Bands(0).Columns
            If colColumn.DataType Is GetType(Guid) Then
                colColumn.Hidden = True
            End If
        Next
    End Sub
#End Region

#Region "Methods"

    ''' <summary>
    ''' Rebuilds rtfColumnList from scratch by sampling data rows. Data table n is checked against
    ''' schema table n, and a String column counts as RTF once any sampled cell starts with the RTF
    ''' header. Matching columns are marked isRTF in the schema and their ordinals are added to the
    ''' list.
    ''' </summary>
    Private Sub FindRTFFields(ByVal ds As DataSet)
        rtfColumnList = New List(Of Integer)


        'Reset the RTF Field list

        For Each dt As DataTable In dsSchemaInfo.Tables
            ' Every isRTF flag is reset to False, which also replaces the initial DBNull so the
            ' comparison below sees a Boolean.
            For i As Integer = 0 To dt.Rows.Count - 1
                Dim dr As DataRow = dt.Rows(i)
                dr.Item("isRTF") = False
            Next
        Next

        ' Tables are paired with schema tables by position; a data table without a matching schema
        ' table is skipped.
        For intTableIndex = 0 To ds.Tables.Count - 1
            Dim dt As DataTable = ds.Tables(intTableIndex)

            ' shtIndex has no initializer, so it keeps its value from one table to the next. If
            ' the first table has 10 rows, the second is sampled for at most 41, and once 51 rows
            ' have been counted each later table gets only its first row checked.
            Dim shtIndex As Int16
            For Each dr As DataRow In dt.Rows
                If dsSchemaInfo.Tables.Count > intTableIndex Then
                    For intColIndex As Integer = 0 To dsSchemaInfo.Tables(intTableIndex).Rows.Count - 1
                        Dim drColinfo As DataRow = dsSchemaInfo.Tables(intTableIndex).Rows(intColIndex)
                        ' A failure on one cell, such as an ordinal beyond the data row's columns,
                        ' is ignored and the scan moves on.
                        Try
                            ' A column already marked is not checked again, so its ordinal is
                            ' added at most once per table.
                            If drColinfo.Item("isRTF") = False Then
                                Dim colIndex As Integer = CInt(drColinfo.Item("ColumnOrdinal"))
                                If drColinfo.Item("DataType") Is GetType(String) Then
                                    If Not dr.Item(colIndex) Is DBNull.Value Then
                                        ' A String cell counts as RTF when its first five
                                        ' characters are {\rtf; one such cell among the sampled
                                        ' rows is enough to mark the whole column.
                                        If Mid(dr.Item(colIndex), 1, 5) = "{\rtf" Then
                                            drColinfo.Item("isRTF") = True
                                            rtfColumnList.Add(colIndex)
                                        End If
                                    End If
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                End If

                ' Counts sampled rows. After the 51st row it reaches 51, passes 50, and the loop
                ' stops.
                shtIndex += 1S
                If shtIndex > 50 Then Exit For 'No point sampling the entire data set, as the processing speed of this really affects performance
            Next
        Next
    End Sub
#Region "Textparser"
    ''' <summary>
    ''' Progress events arrive on the worker thread, so the handler re-invokes itself on the UI
    ''' thread and returns at once.
    ''' </summary>
    Private Sub TextParser_Progress(ByVal sender As Object, ByVal EventArgs As TextParserProgressEventArgs)
        If Me.InvokeRequired Then
            Me.Invoke(New System.Windows.Forms.MethodInvoker(Sub() TextParser_Progress(sender, EventArgs)))
            Return
        End If
        ' The bar advances by one per event and wraps to 0 at its maximum. With a Maximum of 100,
        ' the event after it reaches 100 sets 0, so the bar cycles rather than showing a real
        ' percentage.
        If AnalysisBase.Console.StatusBar.Panels("ProgressBar").ProgressBarInfo.Value = AnalysisBase.Console.StatusBar.Panels("ProgressBar").ProgressBarInfo.Maximum Then
            AnalysisBase.Console.StatusBar.Panels("ProgressBar").ProgressBarInfo.Value = 0
        Else
            AnalysisBase.Console.StatusBar.Panels("ProgressBar").ProgressBarInfo.Value += 1
        End If


        ' DoEvents lets the status bar repaint between progress events.
        System.Windows.Forms.Application.DoEvents()
    End Sub

#End Region
#End Region

End Class
