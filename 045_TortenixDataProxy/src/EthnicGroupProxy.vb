' Keeps a local SQLite table of ethnic group records in step with a remote service, and reads
' lookup lists and single items from it. Every method here that reads or writes the local table
' calls ValidateLocalTable first, which rebuilds the table when its recorded version is not 1 and
' caches the table name once it is valid. Sync writes upsert by key: a row that already exists is
' updated, otherwise one is inserted. Deletes either remove rows or set RecordDeleted, depending
' on RecordInSync, and lookups hide rows with RecordDeleted set. The remote calls only build query
' strings and pass them to inherited helpers.
Imports System.Reflection
Imports System.Threading.Tasks
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models
Public Class EthnicGroupProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Parameterless constructor that defers entirely to the base class setup.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stores the key on the inherited APIKey property; VB inserts an implicit call to the base
    ''' parameterless constructor here, so both constructors get the base setup.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Returns ReplyObject True when the table was already valid and False when this call created
    ''' or recreated it; callers such as GetEthnicGroupToSyncAsync pass that flag on. Success False
    ''' means a version read, existence check, drop, create or version write failed.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim ReplyContext = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim LocalTableName As String = "tblEthnicGroup"
        ' The master database keeps a separate table, so tblEthnicGroup becomes
        ' tblEthnicGroupMaster; the same suffix rule is repeated in every method below and must
        ' stay identical.
        If UseMasterDatabase = True Then
            LocalTableName &= "Master"
        End If

        ' The cached list of validated names means the version and schema checks run only until a
        ' table passes once; later calls return True at once.
        If LocalDatabase.ValidatedObjectList.Contains(LocalTableName) = False Then
            Dim ExpectedVersionNo As Integer = 1
            ' A result of -1 means tblSyncTables has no row for this table, which decides between
            ' an insert and an update of the version further down.
            Dim VersionResponse = LocalDatabase.GetLocalObjectVersionNo(LocalTableName)

            If VersionResponse.Success = False Then
                ' Converts the failed version reply to this method's reply type with False as its
                ' object, keeping the error.
                ReplyContext = VersionResponse.asServerObjectReplyContext(False)
                Return ReplyContext
            End If

            Dim TableExists = LocalDatabase.TableExists(LocalTableName)

            If TableExists.Success = False Then
                Return TableExists
            End If

            ' Rebuilds when the stored version differs or the table is missing; for example stored
            ' version 0 with the table present leads to a drop, a create, a version update to 1
            ' and ReplyObject False.
            If VersionResponse.ReplyObject <> ExpectedVersionNo OrElse TableExists.ReplyObject = False Then

                If TableExists.ReplyObject = True Then
                    ' Dropping discards all local rows, so any unsynced local edits in the old
                    ' table are lost when the version changes.
                    Dim dropResponse = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "")

                    If dropResponse.Success = False Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = dropResponse.ErrorContext
                        Return ReplyContext
                    End If

                End If
                ' EthnicGroup is stored as text holding the Guid string; every write and lookup
                ' converts Guids with ToString to match this column.
                Dim sbCreateTable = New System.Text.StringBuilder
                sbCreateTable.AppendLine("CREATE TABLE " & LocalTableName & "(")
                sbCreateTable.AppendLine("  [EthnicGroup] [text]  Not NULL Primary Key, ")
                sbCreateTable.AppendLine("  [EthnicGroupDsc] [nvarchar]  Not NULL, ")
                sbCreateTable.AppendLine("  [Archive] [bit]  Not NULL, ")
                sbCreateTable.AppendLine("  [Position] [smallint]  Not NULL, ")
                sbCreateTable.AppendLine("  [CentralCodes] [nvarchar]  Not NULL, ")
                sbCreateTable.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sbCreateTable.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sbCreateTable.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim createResponse = LocalDatabase.ExecuteLocalSQL(sbCreateTable.ToString)
                If createResponse.Success = False Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = createResponse.ErrorContext
                    Return ReplyContext
                End If

                ' The new version is always written as 1, matching ExpectedVersionNo above;
                ' changing the schema means raising both together.
                If VersionResponse.ReplyObject = -1 Then
                    createResponse = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & LocalTableName & "',1)")
                    If createResponse.Success = False Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = createResponse.ErrorContext
                        Return ReplyContext
                    End If
                Else
                    createResponse = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & LocalTableName & "'")
                    If createResponse.Success = False Then
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = createResponse.ErrorContext
                        Return ReplyContext
                    End If
                End If
                ReplyContext.ReplyObject = False
            End If
            ' Reached only when every step succeeded, because each failure returns earlier; a
            ' failed validation is therefore retried on the next call.
            LocalDatabase.ValidatedObjectList.Add(LocalTableName)
        End If

        Return ReplyContext
    End Function

    ''' <summary>
    ''' Maps one reader row to a lookup model; Guid.Parse throws if the stored key text is not a
    ''' Guid, and the sync and date columns are not read.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKEthnicGroupModel
        Dim m = New LKEthnicGroupModel With{
            .EthnicGroup = System.Guid.Parse(CType(sdr("EthnicGroup"),String)),
            .EthnicGroupDsc = CType(sdr("EthnicGroupDsc"),String),
            .Archive = CType(sdr("Archive"),Boolean),
            .Position = CType(sdr("Position"),Int32),
            .CentralCodes = CType(sdr("CentralCodes"),String)
        }

        Return m
    End Function

    ''' <summary>
    ''' Returns only the select over the chosen table; callers append their own where clause and
    ''' ordering.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim LocalTableName As String = "tblEthnicGroup"
        If UseMasterDatabase = True Then
            LocalTableName &= "Master"
        End If

        Return "Select * from " & LocalTableName & ""
    End Function


    ''' <summary>
    ''' Booleans format as True or False and the numbers as plain integers, so a call with False, 0,
    ''' 50 sends IncludeArchive=False&amp;Offset=0&amp;Take=50.
    ''' </summary>
    Public Async Function GetEthnicGroupListAsync(IncludeArchive As Boolean, Offset As Int32, Take As Int32, Optional UseMaster As Boolean = False) as Task(Of ServerModelListReplyContext(Of EthnicGroupModel))
        Dim UrlParams = String.Format("IncludeArchive={0}&Offset={1}&Take={2}",IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of EthnicGroupModel)("EthnicGroup/GetEthnicGroupListAsync", UrlParams, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' The Guid is written in its default hyphenated form.
    ''' </summary>
    Public Async Function GetEthnicGroupAsync(EthnicGroup As System.Guid, Optional UseMaster As Boolean = False) as Task(Of ServerModelReplyContext(Of EthnicGroupModel))
        Dim UrlParams = String.Format("EthnicGroup={0}",EthnicGroup)
        Return Await GetAsync(Of EthnicGroupModel)("EthnicGroup", UrlParams, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function UpdateEthnicGroupAsync(EthnicGroupModel As EthnicGroupModel, Optional UseMaster As Boolean = False) as Task(Of ServerReplyContext)
        Dim Cmd = Await UpdateAsync(Of EthnicGroupModel)("EthnicGroup", EthnicGroupModel, UseMaster).ConfigureAwait(False)

        ' Change tracking is cleared only after a successful server update, so a failed call
        ' leaves the model's pending changes in place for a retry.
        If Cmd.Success = True Then
            EthnicGroupModel.AcceptAllChanges
        End If
        Return Cmd
    End Function

    Public Async Function GetEthnicGroupToSyncAsync(LastSyncDateTime As DateTime, Offset As Int32, Take As Int32, Optional UseMasterDatabase As Boolean = False) as Task(Of ServerLKModelListReplyContext(Of syncEthnicGroupModel))
        ' The local table must be valid before asking for changes, and its ReplyObject tells the
        ' inherited helper whether the table was just rebuilt.
        Dim VCTResponse = ValidateLocalTable(UseMasterDatabase)
        If VCTResponse.Success = True Then
            Return Await GetToSyncAsync(Of syncEthnicGroupModel)("EthnicGroup", VCTResponse.ReplyObject, LastSyncDateTime, Offset, Take,UseMasterDatabase).ConfigureAwait(false)
        Else
            Dim response =  new ServerLKModelListReplyContext(Of syncEthnicGroupModel)
            ' Validation errors come back in the list reply type with no models.
            response.SetError(VCTResponse.ErrorContext,"")
            Return response
        End If
    End Function


    Public Async Function UpdateEthnicGroupToSyncAsync(RecordInSync As Boolean, syncEthnicGroupModel As syncEthnicGroupModel, Optional UseMasterDatabase As Boolean = False) as Task(Of ServerReplyContext)
        ' Wraps the single model in a one-element list so single and bulk syncs share one code
        ' path.
        Return Await UpdateEthnicGroupListToSyncAsync(RecordInSync, New List(Of syncEthnicGroupModel) From {syncEthnicGroupModel}, UseMasterDatabase)
    End Function

    Public Async Function UpdateEthnicGroupListToSyncAsync(RecordInSync As Boolean, syncEthnicGroupModels As List(Of syncEthnicGroupModel), Optional UseMasterDatabase As Boolean = False) as Task(Of ServerReplyContext)
        Dim VCTResponse = ValidateLocalTable(UseMasterDatabase)
        If VCTResponse.Success = False Then
            return VCTResponse.ToServerReplyContext
        End If
        Dim LocalTableName As String = "tblEthnicGroup"
        If UseMasterDatabase = True Then
            LocalTableName &= "Master"
        End If
        ' The three commands are built once and reused for every model, with parameters cleared
        ' before each use; the Finally block disposes them on every exit, including early returns.
        Dim selectCmd = New SqliteCommand("Select [EthnicGroup] from " & LocalTableName & " where EthnicGroup = @EthnicGroup", LocalDatabase.LocalDatabaseConnection)
        selectCmd.CommandType = CommandType.Text
        Dim updateCmd = New SqliteCommand("Update " & LocalTableName & " Set [EthnicGroup] = @EthnicGroup,[EthnicGroupDsc] = @EthnicGroupDsc,[Archive] = @Archive,[Position] = @Position,[CentralCodes] = @CentralCodes,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [EthnicGroup]= @EthnicGroup", LocalDatabase.LocalDatabaseConnection)
        updateCmd.CommandType = CommandType.Text
        ' New rows always start with RecordDeleted set to 0; the update statement never touches
        ' RecordDeleted, so a row already marked deleted stays marked after an update.
        Dim insertCmd = New SqliteCommand("Insert into " & LocalTableName & "([EthnicGroup],[EthnicGroupDsc],[Archive],[Position],[CentralCodes],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@EthnicGroup,@EthnicGroupDsc,@Archive,@Position,@CentralCodes,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        insertCmd.CommandType = CommandType.Text
        Dim res =  new ServerReplyContext
        Try
            For Each syncEthnicGroupModel In syncEthnicGroupModels
                Dim firstTimeSync = False
                ' On a new database the existence check is skipped and every model goes to the
                ' insert path.
                If LocalDatabase.IsNewDatabase = True Then
                    firstTimeSync = false
                Else

                    selectCmd.Parameters.Clear()
                    selectCmd.Parameters.AddWithValue("@EthnicGroup",syncEthnicGroupModel.EthnicGroup.ToString)

                    Try
                        Using sdr = Await selectCmd.ExecuteReaderAsync
                            ' Any returned row means the key already exists, which routes this
                            ' model to the update; no row routes it to the insert.
                            While sdr.Read
                                firstTimeSync = True
                            End While
                        End Using
                    Catch ex  As Exception
                        res.Success = False
                        res.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCmd)
                        ' A failed existence check returns at once, leaving models already written
                        ' earlier in the list in the table.
                        Return res
                    End Try
                End If

                If firstTimeSync = True Then
                    updateCmd.Parameters.Clear()
                    Try
                        updateCmd.Parameters.AddWithValue("@EthnicGroup",syncEthnicGroupModel.EthnicGroup.ToString)
                        updateCmd.Parameters.AddWithValue("@EthnicGroupDsc",syncEthnicGroupModel.EthnicGroupDsc)
                        updateCmd.Parameters.AddWithValue("@Archive",syncEthnicGroupModel.Archive)
                        updateCmd.Parameters.AddWithValue("@Position",syncEthnicGroupModel.Position)
                        updateCmd.Parameters.AddWithValue("@CentralCodes",syncEthnicGroupModel.CentralCodes)


                        ' RecordInSync True stamps LastSyncDateTime with now and clears
                        ' ModifiedDateTime; False stamps ModifiedDateTime with now and keeps the
                        ' model's own LastSyncDateTime. Both use the yyyy-MM-dd HH:mm pattern, so
                        ' seconds are dropped.
                        If RecordInSync = True Then
                            updateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}",DateTime.Now))
                        Else
                            updateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            updateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncEthnicGroupModel.LastSyncDateTime))
                        End If

                        ' The key is both the set value and the where value, so the update never
                        ' changes a row's key.
                        Await updateCmd.ExecuteNonQueryAsync
                    Catch ex  As Exception
                        res.Success = False
                        res.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)
                        Return res
                    End try
                Else
                    Try
                        insertCmd.Parameters.Clear()
                        insertCmd.Parameters.AddWithValue("@EthnicGroup",syncEthnicGroupModel.EthnicGroup.ToString)
                        insertCmd.Parameters.AddWithValue("@EthnicGroupDsc",syncEthnicGroupModel.EthnicGroupDsc)
                        insertCmd.Parameters.AddWithValue("@Archive",syncEthnicGroupModel.Archive)
                        insertCmd.Parameters.AddWithValue("@Position",syncEthnicGroupModel.Position)
                        insertCmd.Parameters.AddWithValue("@CentralCodes",syncEthnicGroupModel.CentralCodes)

                        ' Same timestamp rule as the update path, so inserted and updated rows
                        ' carry identical sync markers.
                        If RecordInSync = True Then
                            insertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insertCmd.Parameters.AddWithValue("@LastSyncDateTime",String.Format("{0:yyyy-MM-dd HH:mm}",DateTime.Now))
                        Else
                            insertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            insertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}",syncEthnicGroupModel.LastSyncDateTime))
                        End If

                        Await insertCmd.ExecuteNonQueryAsync
                    Catch ex  As Exception
                        res.Success = False
                        res.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        res.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCmd)
                        ' Unlike the select and update failures, an insert failure leaves the loop
                        ' instead of returning; the Finally still disposes the commands and the
                        ' failed reply is returned below.
                        Exit For
                    End try
                End If

            next
        Catch ex As Exception
            ' Catches failures outside the per-statement handlers and records the connection
            ' string instead of a command.
            res.Success = False
            res.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            res.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            selectCmd.Dispose()
            updateCmd.Dispose()
            insertCmd.Dispose()
        End Try

        Return res
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright; False sets RecordDeleted to 1, which hides the
    ''' row from both lookup methods while keeping it in the table.
    ''' </summary>
    Public Async Function DeleteEthnicGroupToSyncAsync(RecordInSync As Boolean, EthnicGroup As System.Guid, Optional UseMasterDatabase As Boolean = False) as Task(Of ServerReplyContext)
        Dim VCTResponse = ValidateLocalTable(UseMasterDatabase)
        If VCTResponse.Success = False Then
            return VCTResponse.ToServerReplyContext
        End If

        Dim LocalTableName As String = "tblEthnicGroup"
        If UseMasterDatabase = True Then
            LocalTableName &= "Master"
        End If
        Dim response =  new ServerReplyContext

        If RecordInSync = True Then
            Using deleteCmd = New SqliteCommand("Delete from " & LocalTableName & " where [EthnicGroup] = @EthnicGroup", LocalDatabase.LocalDatabaseConnection)
                deleteCmd.CommandType = CommandType.Text
                Try
                    ' The key goes in as a parameter in the same Guid text form the table stores.
                    deleteCmd.Parameters.AddWithValue("@EthnicGroup",EthnicGroup.ToString)
                    await deleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    response.Success = False
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)

                End Try
            End Using
        Else
            Using updateCmd = New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [EthnicGroup] = @EthnicGroup", LocalDatabase.LocalDatabaseConnection)
                updateCmd.CommandType = CommandType.Text
                Try

                    updateCmd.Parameters.AddWithValue("@EthnicGroup",EthnicGroup.ToString)
                    await updateCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    response.Success = False
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)

                End Try
            End Using
        End If

        ' A key with no matching row is not an error; the statement simply affects nothing.
        Return response
    End Function

    ''' <summary>
    ''' Bulk form of the single delete with the same RecordInSync rule, applied to every listed key
    ''' in one statement.
    ''' </summary>
    Public Async Function DeleteEthnicGroupListToSyncAsync(RecordInSync As Boolean, syncEthnicGroupGuids As List(Of System.Guid), Optional UseMasterDatabase As Boolean = False) as Task(Of ServerReplyContext)
        Dim VCTResponse = ValidateLocalTable(UseMasterDatabase)
        If VCTResponse.Success = False Then
            Return VCTResponse.ToServerReplyContext
        End If

        Dim LocalTableName As String = "tblEthnicGroup"
        If UseMasterDatabase = True Then
            LocalTableName &= "Master"
        End If

        Dim syncIDs as String = ""
        ' Builds a quoted, comma-separated list for the In clause; two Guids a and b give 'a','b'.
        For each syncID in syncEthnicGroupGuids
            If syncIDs <> "" Then
                syncIDs &= ","
            End If
            syncIDs &=  "'" & syncID.ToString & "'"
        Next

        Dim response =  new ServerReplyContext

        If RecordInSync = True Then
            ' The keys are placed in the SQL text rather than bound as parameters, since the In
            ' list is built from the string above.
            Using deleteCmd = New SqliteCommand("Delete from " & LocalTableName & " where [EthnicGroup] In (" & syncIDs & ")", LocalDatabase.LocalDatabaseConnection)
                deleteCmd.CommandType = CommandType.Text
                Try
                    await deleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    response.Success = False
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCmd)

                End Try
            End Using
        Else
            Using updateCmd = New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [EthnicGroup] In (" & syncIDs & ")", LocalDatabase.LocalDatabaseConnection)
                updateCmd.CommandType = CommandType.Text
                Try
                    await updateCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    response.Success = False
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCmd)

                End Try
            End Using
        End If

        Return response
    End Function

    ''' <summary>
    ''' Predicate is inserted verbatim in parentheses and combined with the RecordDeleted filter;
    ''' with an empty predicate and no custom ordering the query is Select * from tblEthnicGroup
    ''' where tblEthnicGroup.RecordDeleted = 0 order by tblEthnicGroup.EthnicGroupDsc.
    ''' </summary>
    Public Async Function EthnicGroupLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKEthnicGroupModel))
        Dim rdrReplyContext As New ServerLKModelListReplyContext(Of LKEthnicGroupModel)
        Dim VCTResponse = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName As String = "tblEthnicGroup"
        If UseMasterDatabase = True Then
            LocalTableName &= "Master"
        End If
        If VCTResponse.Success = True Then
            Dim Sql As String = ""
            ' An empty string from the inherited sort setting falls back to ordering by
            ' description; a non-empty value is appended as given, so it must include its own
            ' order by.
            Dim lkSortOrder = GetLookupListSortOrder()
            If lkSortOrder = "" Then
                lkSortOrder = "order by " & LocalTableName & ".EthnicGroupDsc"
            End If
            Sql = Me.LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                Sql &= " where " & LocalTableName & ".RecordDeleted = 0 " & lkSortOrder
            Else
                Sql &= " where (" & Predicate & ") and " & LocalTableName & ".RecordDeleted = 0 " & lkSortOrder
            End If
            Using cmd = New SqliteCommand(Sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr as SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            ' Each row is mapped through ReadLookup, so a malformed key in any row
                            ' raises an exception and fails the whole lookup through the catch
                            ' below.
                            rdrReplyContext.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex  As Exception
                    rdrReplyContext.Success = False
                    rdrReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    rdrReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

                End Try
            End Using
        Else
            ' When validation fails no query runs and the reply carries the validation error with
            ' an empty model list.
            rdrReplyContext.Success = False
            rdrReplyContext.ErrorContext = VCTResponse.ErrorContext
        End If

        Return rdrReplyContext
    End Function


    ''' <summary>
    ''' Fetches one non-deleted lookup item by key; the reply's Model stays at its initial value
    ''' when no row matches.
    ''' </summary>
    Public Async Function EthnicGroupLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKEthnicGroupModel))
        Dim VCTResponse = ValidateLocalTable(UseMasterDatabase)

        If VCTResponse.Success = False Then
            return New ServerLKModelReplyContext(Of LKEthnicGroupModel) With {.Success = False, .ErrorContext = VCTResponse.ErrorContext}
        End If

        Dim LocalTableName As String = "tblEthnicGroup"
        If UseMasterDatabase = True Then
            LocalTableName &= "Master"
        End If

        Dim rdrReplyContext As New ServerLKModelReplyContext(Of LKEthnicGroupModel)

        ' The Guid's text form is formatted straight into the SQL, matching the stored text key.
        Using cmd = New SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) & " where EthnicGroup = '{0}' and " & LocalTableName & ".RecordDeleted=0 ",ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using sdr as SqliteDataReader = Await cmd.ExecuteReaderAsync
                    ' EthnicGroup is the primary key, so at most one row can come back and the
                    ' loop assigns Model once or not at all.
                    While sdr.Read
                        rdrReplyContext.Model = ReadLookup(sdr)
                    End While
                End Using
            Catch ex  As Exception
                rdrReplyContext.Success = False
                rdrReplyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                rdrReplyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

            End Try
        End Using

        ' Errors from the query are reported through Success and ErrorContext rather than thrown,
        ' as in the other local methods.
        Return rdrReplyContext
    End Function


End Class
