' Keeps a local SQLite copy of exam board grade records in step with a remote service, and reads
' from and writes to both. ValidateLocalTable should run before any local read or write, because
' it creates the table or rebuilds it when its stored version is out of date. The local write
' methods share one pattern: they open a DatabaseConnection, work inside a transaction and report
' errors in a reply context rather than throwing. The flag UseMasterDatabase picks the table,
' either "tblExamBoardGrade" or "tblExamBoardGradeMaster". The methods after the local regions
' hand requests to base class helpers that call remote "ExamBoardGrade" endpoints.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class ExamBoardGradeProxy
    Inherits TortenixBaseProxy
    ''' <summary>
    ''' Leaves every inherited setting at its base class default.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Unlike the other constructor, UseUnauthorisedAPIService defaults to True here, so remote
    ''' calls made through this instance use the unauthorised service unless the caller asks
    ''' otherwise.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' No API key is set here, and UseUnauthorisedAPIService defaults to False.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        UseMasterDatabase = UseMaster

    End Sub
#Region "Local Database Specific SQL"
#Region "Local Database Validation"
    ''' <summary>
    ''' Returns True in ReplyObject when the table already exists at the latest version, and False
    ''' when it had to be created or dropped and rebuilt, so callers can tell that the local data is
    ''' now empty. On failure, Success is False and the error from the failing step is carried over.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim tableReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tableName As String = "tblExamBoardGrade"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If
        Using sqlDB As New DatabaseConnection
            ' The schema version this code expects. Raising it makes every stored table with a
            ' lower number get dropped and recreated on the next call.
            Dim latestVersion As Integer = 1
            Dim replyContext As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName, sqlDB.Connection)
            If Not replyContext.Success Then
                ' Converts the failed Integer reply into a Boolean reply with ReplyObject False,
                ' keeping its error details.
                tableReply = replyContext.AsServerObjectReplyContext(False)
                Return tableReply
            End If
            Dim tableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tableName, sqlDB.Connection)
            If Not tableExists.Success Then
                Return tableExists
            End If
            ' Rebuilds when the version differs or the table is missing. For example, a stored
            ' version of 0 on an existing table leads to a drop, a recreate and a reply of False.
            ' A stored version of 1 on an existing table does nothing and returns True.
            If replyContext.ReplyObject <> latestVersion OrElse Not tableExists.ReplyObject Then
                Dim createSQL As List(Of String)

                ' The drop only runs for an existing table, so a missing table goes straight to
                ' the create statements.
                If tableExists.ReplyObject Then
                    Dim dropCommand As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName, sqlDB.Connection)
                    If Not dropCommand.Success Then
                        tableReply.Success = False
                        tableReply.ErrorContext = dropCommand.ErrorContext
                        Return tableReply
                    End If
                End If
                ' The model supplies a list of statements that run in order, and the first failure
                ' stops the loop and returns its error.
                createSQL = Models.ExamBoardGradeModel.GetCreateSQLite(UseMasterDatabase)
                For Each sql As String In createSQL
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql, sqlDB.Connection)
                    If Not createReply.Success Then
                        tableReply.Success = False
                        tableReply.ErrorContext = createReply.ErrorContext
                        Return tableReply
                    End If
                Next
                tableReply.ReplyObject = False
            End If
        End Using
        Return tableReply
    End Function

#End Region


#Region "Local Database Lookups"

    ''' <summary>
    ''' Shared, so it maps the current reader row without needing an instance. GUID columns are
    ''' stored as text and parsed back, so a row whose text is not a valid GUID throws here, and the
    ''' caller's catch reports it.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKExamBoardGradeModel
        Dim lookupModel As LKExamBoardGradeModel
        Dim model As New LKExamBoardGradeModel
        model.ExamBoardGrade = Guid.Parse(CType(sdr("ExamBoardGrade"), String))
        model.ExamBoardGradeDsc = CType(sdr("ExamBoardGradeDsc"), String)
        model.ExamBoard = Guid.Parse(CType(sdr("ExamBoard"), String))
        model.Archive = CType(sdr("Archive"), Boolean)
        lookupModel = model
        Return lookupModel
    End Function
    ''' <summary>
    ''' Returns the unfiltered select for the chosen table. ExamBoardGradeLookupAsync appends its
    ''' own where and order by clauses to it.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tableName As String = "tblExamBoardGrade"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If
        Return "Select * from " & tableName & ""
    End Function

#End Region
#Region "Local Database Update"
    ''' <summary>
    ''' Wraps the single model in a one-item list, so it gets the same upsert, timestamp rules and
    ''' transaction as the list version.
    ''' </summary>
    Public Async Function UpdateExamBoardGradeToSyncAsync(RecordInSync As Boolean, ExamBoardGradeModel As Models.ExamBoardGradeModel) As Task(Of ServerReplyContext)
        Return Await UpdateExamBoardGradeListToSyncAsync(RecordInSync, New List(Of ExamBoardGradeModel) From {ExamBoardGradeModel})
    End Function
    ''' <summary>
    ''' Upserts each model into the local table inside one transaction. For each row it looks up the
    ''' key, then runs the update when a row is found and the insert when none is. Success is only
    ''' set to False on error, so a returned context left at its default means every row was written
    ''' and committed.
    ''' </summary>
    Public Async Function UpdateExamBoardGradeListToSyncAsync(RecordInSync As Boolean, ExamBoardGradeModels As List(Of Models.ExamBoardGradeModel)) As Task(Of ServerReplyContext)
        Dim replyContext As New ServerReplyContext
        Dim tableName As String = "tblExamBoardGrade"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If

        Using sqlDB As New DatabaseConnection

            ' Passing True starts a deferred SQLite transaction. Every statement below joins it,
            ' so the whole batch commits together.
            Using sqlTransaction As Microsoft.Data.Sqlite.SqliteTransaction = sqlDB.Connection.BeginTransaction(True)

                Dim existsCommand As New Microsoft.Data.Sqlite.SqliteCommand("Select [ExamBoardGrade] from " & tableName & " where ExamBoardGrade = @ExamBoardGrade", sqlDB.Connection, sqlTransaction)
                existsCommand.CommandType = CommandType.Text
                ' The update leaves RecordDeleted unchanged, so a row already flagged as deleted
                ' keeps that flag when its fields are rewritten.
                Dim updateCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " & tableName & " Set [ExamBoardGrade] = @ExamBoardGrade,[ExamBoardGradeDsc] = @ExamBoardGradeDsc,[ExamBoard] = @ExamBoard,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ExamBoardGrade]= @ExamBoardGrade", sqlDB.Connection, sqlTransaction)
                updateCommand.CommandType = CommandType.Text
                ' New rows always start with RecordDeleted 0.
                Dim insertCommand As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & tableName & "([ExamBoardGrade],[ExamBoardGradeDsc],[ExamBoard],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ExamBoardGrade,@ExamBoardGradeDsc,@ExamBoard,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", sqlDB.Connection, sqlTransaction)
                insertCommand.CommandType = CommandType.Text
                Try
                    For Each ExamBoardGradeModel In ExamBoardGradeModels
                        Dim exists As Boolean = False
                        ' One command object serves every model, so its parameters are cleared
                        ' each time to stop values from the previous model carrying over.
                        existsCommand.Parameters.Clear()
                        existsCommand.Parameters.AddWithValue("@ExamBoardGrade", ExamBoardGradeModel.ExamBoardGrade.ToString)
                        Try
                            Using reader As Microsoft.Data.Sqlite.SqliteDataReader = Await existsCommand.ExecuteReaderAsync()
                                ' Reading even one row proves the key exists, and the loop just
                                ' drains the reader so it closes before the update or insert runs
                                ' on the same connection.
                                While (reader.Read)
                                    exists = True
                                End While
                            End Using
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(existsCommand)
                            ' Returning before Commit leaves the transaction uncommitted, so
                            ' disposing it rolls back any rows this call has already written.
                            Return replyContext
                        End Try

                        If exists Then
                            updateCommand.Parameters.Clear()
                            Try
                                updateCommand.Parameters.AddWithValue("@ExamBoardGrade", ExamBoardGradeModel.ExamBoardGrade.ToString)
                                updateCommand.Parameters.AddWithValue("@ExamBoardGradeDsc", ExamBoardGradeModel.ExamBoardGradeDsc)
                                updateCommand.Parameters.AddWithValue("@ExamBoard", ExamBoardGradeModel.ExamBoard.ToString)
                                updateCommand.Parameters.AddWithValue("@Archive", ExamBoardGradeModel.Archive)

                                ' True means the row now matches the server: ModifiedDateTime is
                                ' cleared and LastSyncDateTime is set to now. False marks a
                                ' pending local change: ModifiedDateTime is set to now and the
                                ' model's own LastSyncDateTime is kept.
                                If RecordInSync Then
                                    updateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Local time is written as text with milliseconds, so a time
                                    ' of 14:05:09.3 is stored as 14:05:09.300 after the date part.
                                    updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    updateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ExamBoardGradeModel.LastSyncDateTime))
                                End If
                                Await updateCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                replyContext.Success = False
                                replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCommand)
                                Return replyContext
                            End Try
                        Else
                            insertCommand.Parameters.Clear()
                            Try
                                insertCommand.Parameters.AddWithValue("@ExamBoardGrade", ExamBoardGradeModel.ExamBoardGrade.ToString)
                                insertCommand.Parameters.AddWithValue("@ExamBoardGradeDsc", ExamBoardGradeModel.ExamBoardGradeDsc)
                                insertCommand.Parameters.AddWithValue("@ExamBoard", ExamBoardGradeModel.ExamBoard.ToString)
                                insertCommand.Parameters.AddWithValue("@Archive", ExamBoardGradeModel.Archive)

                                ' Follows the same timestamp rule as the update branch, so
                                ' inserted and updated rows are marked the same way.
                                If RecordInSync Then
                                    insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    insertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", ExamBoardGradeModel.LastSyncDateTime))
                                End If
                                Await insertCommand.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                replyContext.Success = False
                                replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCommand)
                                Return replyContext
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' This outer catch covers failures outside the per-command handlers, and it
                    ' attaches the connection string in place of a command dump.
                    replyContext.ErrorContext.AdditionalInformation = "Connection String : " & sqlDB.Connection.ConnectionString
                    Return replyContext
                End Try
                ' Reached only when every model was written without error.
                sqlTransaction.Commit()

            End Using
        End Using
        Return replyContext

    End Function
#End Region

#Region "Local Database Delete"
    ''' <summary>
    ''' When RecordInSync is True, the row is removed outright. When it is False, the row is only
    ''' flagged RecordDeleted = 1, so it stays in the table while the lookups below skip it. A key
    ''' that matches no row changes nothing and is not reported as an error.
    ''' </summary>
    Public Async Function DeleteExamBoardGradeToSyncAsync(RecordInSync As Boolean, ExamBoardGrade As Guid) As Task(Of ServerReplyContext)
        Dim replyContext As New ServerReplyContext
        Dim tableName As String = "tblExamBoardGrade"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If

        Using sqlDB As New DatabaseConnection
            Using sqlTransaction As Microsoft.Data.Sqlite.SqliteTransaction = sqlDB.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using command As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & tableName & " where [ExamBoardGrade] = @ExamBoardGrade", sqlDB.Connection, sqlTransaction)
                        command.CommandType = CommandType.Text
                        Try
                            ' The key is bound as GUID text, which matches how the upsert stores
                            ' it.
                            command.Parameters.AddWithValue("@ExamBoardGrade", ExamBoardGrade.ToString)
                            Await command.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                        End Try
                    End Using
                Else
                    Using updateCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [ExamBoardGrade] = @ExamBoardGrade", sqlDB.Connection, sqlTransaction)
                        updateCommand.CommandType = CommandType.Text
                        Try
                            updateCommand.Parameters.AddWithValue("@ExamBoardGrade", ExamBoardGrade.ToString)
                            Await updateCommand.ExecuteNonQueryAsync()
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCommand)
                        End Try
                    End Using
                End If
                sqlTransaction.Commit()
            End Using
        End Using
        Return replyContext
    End Function
    ''' <summary>
    ''' Applies the same hard-delete or soft-delete choice as the single-item method, but to every
    ''' listed key with one statement.
    ''' </summary>
    Public Async Function DeleteExamBoardGradeListToSyncAsync(RecordInSync As Boolean,  syncExamBoardGradeGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim replyContext As New ServerReplyContext
        Dim tableName As String = "tblExamBoardGrade"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If
        Dim whereSQL As String = ""
        ' Builds a quoted, comma-separated key list. For example, two GUIDs a and b give 'a','b',
        ' which is placed inside In ( ).
        For Each ExamBoardGrade As Guid In syncExamBoardGradeGuids
            If whereSQL <> "" Then
                whereSQL &= ","
            End If
            whereSQL &= "'" & ExamBoardGrade.ToString & "'"
        Next
        Using sqlDB As New DatabaseConnection
            Using sqlTransaction As Microsoft.Data.Sqlite.SqliteTransaction = sqlDB.Connection.BeginTransaction(True)
                Dim command As Microsoft.Data.Sqlite.SqliteCommand
                If RecordInSync Then
                    command = New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & tableName & " where [ExamBoardGrade] In (" & whereSQL & ")", sqlDB.Connection, sqlTransaction)
                    command.CommandType = CommandType.Text
                    Try
                        Await command.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        replyContext.Success = False
                        replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                    End Try
                Else
                    Dim updateCommand As Microsoft.Data.Sqlite.SqliteCommand
                    updateCommand = New Microsoft.Data.Sqlite.SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [ExamBoardGrade] In (" & whereSQL & ")", sqlDB.Connection, sqlTransaction)
                    updateCommand.CommandType = CommandType.Text
                    Try
                        Await updateCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        replyContext.Success = False
                        replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCommand)
                    End Try
                End If
                sqlTransaction.Commit()
            End Using
        End Using
        Return replyContext
    End Function

#End Region

#Region "Local Database Load from SQLite"
    ''' <summary>
    ''' Reads lookup models from the local table, always excluding rows flagged RecordDeleted.
    ''' Predicate is raw SQL that gets inserted into the where clause, so column names in it should
    ''' be qualified with the table name, as the item and exam board methods do. On error, Success
    ''' is False and ModelList is not assigned.
    ''' </summary>
    Public Async Function ExamBoardGradeLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKExamBoardGradeModel))

        Dim replyContext As New ServerLKModelListReplyContext(Of LKExamBoardGradeModel)
        Dim lookups As New List(Of LKExamBoardGradeModel)
        Dim tableName As String = "tblExamBoardGrade"
        If UseMasterDatabase Then
            tableName &= "Master"
        End If
        Dim whereSQL As String = ""
        ' Takes the sort order from the base class, and falls back to sorting by description when
        ' that returns an empty string.
        Dim orderBy As String = GetLookupListSortOrder()
        If orderBy = "" Then
            orderBy = "order by " & tableName & ".ExamBoardGradeDsc"
        End If
        whereSQL = LookupSQL()
        If Predicate = "" Then
            whereSQL &= " where " & tableName & ".RecordDeleted = 0 " & orderBy
        Else
            ' The predicate is wrapped in parentheses so an Or inside it cannot get around the
            ' deleted-row filter. For example, "x = 1 or y = 2" becomes "where (x = 1 or y = 2)
            ' and tblExamBoardGrade.RecordDeleted = 0" followed by the order by clause.
            whereSQL &= " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & orderBy
        End If

        Using sqlDB As New DatabaseConnection
            Using command As New Microsoft.Data.Sqlite.SqliteCommand(whereSQL, sqlDB.Connection)
                Try
                    command.CommandType = CommandType.Text
                    Using reader As Microsoft.Data.Sqlite.SqliteDataReader = Await command.ExecuteReaderAsync()
                        While reader.Read
                            ' Each row goes through the shared ReadLookup, so the column mapping
                            ' is defined in one place.
                            lookups.Add(ExamBoardGradeProxy.ReadLookup(reader))
                        End While
                    End Using
                    replyContext.ModelList = lookups
                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(command)
                End Try
            End Using
        End Using
        Return replyContext
    End Function
    ''' <summary>
    ''' Uses the list lookup with a key filter. Model is Nothing when no row that is not deleted
    ''' matches, and that still counts as a success.
    ''' </summary>
    Public Async Function ExamBoardGradeLookupItemAsync(ExamBoardGrade As Guid) As Task(Of ServerLKModelReplyContext(Of LKExamBoardGradeModel))
        Dim replyContext As New ServerLKModelReplyContext(Of LKExamBoardGradeModel)
        ' Builds the same table name as the other methods, written inline, so the predicate's
        ' column qualifier matches the table that LookupSQL selects from.
        Dim tableName As String = If(UseMasterDatabase, "tblExamBoardGradeMaster", "tblExamBoardGrade")
        Dim lookupReply As ServerLKModelListReplyContext(Of LKExamBoardGradeModel) = Await ExamBoardGradeLookupAsync(tableName & $".ExamBoardGrade = '{ExamBoardGrade}'")
        If lookupReply.Success Then
            replyContext.Model = lookupReply.ModelList.FirstOrDefault
        Else
            replyContext.SetError(lookupReply.ErrorContext, "")
        End If
        Return replyContext
    End Function
    Public Async Function ExamBoardGradeLookupByExamBoardAsync(ExamBoard As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamBoardGradeModel))
        ' Returns all local grades for the exam board that are not deleted, sorted the same way as
        ' the general lookup.
        Return Await ExamBoardGradeLookupAsync($"{If(UseMasterDatabase, "tblExamBoardGradeMaster", "tblExamBoardGrade")}.ExamBoard = '{ExamBoard}'")
    End Function
#End Region


#End Region

    ''' <summary>
    ''' Sends the paging values as a query string. The defaults give
    ''' "IncludeArchive=False&amp;Offset=0&amp;Take=10000".
    ''' </summary>
    Public Async Function GetExamBoardGradeModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of Models.ExamBoardGradeModel))
        Dim Arguments As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of Models.ExamBoardGradeModel)("ExamBoardGrade/GetExamBoardGradeModelList", Arguments).ConfigureAwait(False)
    End Function
    Public Async Function GetExamBoardGradeModelAsync(ExamBoardGrade As Guid) As Task(Of ServerModelReplyContext(Of Models.ExamBoardGradeModel))
        Dim Arguments As String = $"ExamBoardGrade={ExamBoardGrade}"
        ' Fetches a single model by key from the remote "ExamBoardGrade" endpoint.
        Return Await GetModelAsync(Of Models.ExamBoardGradeModel)("ExamBoardGrade", Arguments).ConfigureAwait(False)
    End Function
    Public Async Function GetExamBoardGradeModelListByExamBoardAsync(ExamBoard As Guid) As Task(Of ServerModelListReplyContext(Of Models.ExamBoardGradeModel))
        Dim Arguments As String = $"ExamBoard={ExamBoard}"
        Return Await GetModelListAsync(Of Models.ExamBoardGradeModel)("ExamBoardGrade/GetExamBoardGradeModelListByExamBoard", Arguments).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Clears the model's change tracking only after the server accepts it, so a failed save leaves
    ''' the model marked as changed for a later attempt.
    ''' </summary>
    Public Async Function UpdateExamBoardGradeModelAsync(ExamBoardGradeModel As Models.ExamBoardGradeModel) As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext
        replyContext = Await UpdateModelAsync("ExamBoardGrade", ExamBoardGradeModel).ConfigureAwait(False)
        If replyContext.Success Then
            ExamBoardGradeModel.AcceptAllChanges()
        End If
        Return replyContext
    End Function
    ''' <summary>
    ''' Sends only models that are added, modified or deleted, and then accepts changes on just
    ''' those models once the server succeeds. An empty input list returns a new ServerReplyContext
    ''' without calling the server. A non-empty list with no changed models still makes the call,
    ''' with an empty list.
    ''' </summary>
    Public Async Function UpdateExamBoardGradeModelListAsync(ExamBoardGradeModels As List(Of Models.ExamBoardGradeModel)) As Task(Of ServerReplyContext)
        Dim replyContext As ServerReplyContext
        If ExamBoardGradeModels.Count > 0 Then
            Dim updateList As List(Of ExamBoardGradeModel) = ExamBoardGradeModels.Where(Function(m As ExamBoardGradeModel) m.IsAddedOrModified Or m.IsDeleted).ToList
            replyContext = Await UpdateModelListAsync("ExamBoardGrade", updateList).ConfigureAwait(False)
            If replyContext.Success Then
                For Each model As ExamBoardGradeModel In updateList
                    model.AcceptAllChanges()
                Next
            End If
            Return replyContext
        Else
            Return New ServerReplyContext
        End If
    End Function


    ''' <summary>
    ''' Hands the sync window, paging, customer, owner and split mode to the base class, which
    ''' fetches the remote records that have changed since LastSyncDateTime. Those records can then
    ''' be written locally through UpdateExamBoardGradeListToSyncAsync with RecordInSync set to
    ''' True.
    ''' </summary>
    Public Async Function GetExamBoardGradeToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of Models.ExamBoardGradeModel))
        Return Await GetToSyncAsync(Of Models.ExamBoardGradeModel)("ExamBoardGrade", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

End Class
