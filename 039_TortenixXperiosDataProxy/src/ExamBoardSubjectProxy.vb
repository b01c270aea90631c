' Keeps a local SQLite copy of exam-board/subject links in step with a remote service, and offers
' lookups over that copy. ValidateLocalTable must run first: it builds or rebuilds the table,
' either the plain one or its Master variant, so the sync writers and lookups have a table to use.
' The sync writers upsert or delete rows inside one deferred transaction. They stamp
' ModifiedDateTime or LastSyncDateTime depending on RecordInSync. The lookups read only rows whose
' RecordDeleted is 0. The server calls hand endpoint names and query strings to inherited
' base-class helpers.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class ExamBoardSubjectProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves every base-class setting at its default.
    ''' </summary>
    Sub New()
    End Sub
    ''' <summary>
    ''' Defaults UseUnauthorisedAPIService to True when an API key is given, unlike the key-less
    ''' overload below, which defaults it to False.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#Region "Local Data Handling"
    ''' <summary>
    ''' Returns True when the table already existed at the expected version and was left alone.
    ''' Returns False when the table was dropped and/or created. A failed check or SQL step also
    ''' returns False, with Success cleared.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim mySR As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        ' Every method derives the table name the same way: UseMasterDatabase adds the "Master"
        ' suffix, so the two databases never share rows.
        Dim myTable As String = "tblExamBoardSubject"
        If Me.UseMasterDatabase Then myTable &= "Master"

        'Connect to SQLite
        Using mySQLite As New DatabaseConnection

            ' The schema version this code expects. If the stored version is 1 and the table
            ' exists, nothing changes; a stored 0, or a missing table, forces a rebuild.
            Dim currentObjectVersionNumber As Integer = 1


            'Check the version of the local database
            Dim myVSR As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(myTable, mySQLite.Connection)
            If Not myVSR.Success Then
                ' Converts the failed Integer reply into the Boolean reply type this method
                ' returns, with False as its value.
                mySR = myVSR.AsServerObjectReplyContext(Of Boolean)(False)
                Return mySR
            End If


            'Check to see if the table exists
            Dim myTSR As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(myTable, mySQLite.Connection)
            ' Returns the table-exists reply itself, so its own ReplyObject travels back with the
            ' failure.
            If Not myTSR.Success Then Return myTSR
            ' Worked case: stored version 0 with the table present takes this branch, drops the
            ' table, recreates it and reports False. Stored version 1 with the table present skips
            ' the branch and reports True.
            If myVSR.ReplyObject <> currentObjectVersionNumber OrElse myTSR.ReplyObject = False Then

                'If the table exists then drop it
                If myTSR.ReplyObject = True Then

                    ' The table name is built only from the fixed prefix and suffix above, so
                    ' interpolating it into the SQL never takes outside text.
                    Dim mySSR As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {myTable}", mySQLite.Connection)
                    If Not mySSR.Success Then
                        mySR.Success = False : mySR.ErrorContext = mySSR.ErrorContext
                        Return mySR
                    End If


                End If

                'Create The table
                Dim myCreateTableSQL As List(Of String) = ExamBoardSubjectModel.GetCreateSQLite(Me.UseMasterDatabase)
                ' Runs the model's create statements in order and stops at the first failure, so a
                ' partly built schema can be left behind with Success False.
                For Each mySQL In myCreateTableSQL
                    Dim myCSR As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(mySQL, mySQLite.Connection)
                    If Not myCSR.Success Then mySR.Success = False : mySR.ErrorContext = myCSR.ErrorContext : Return mySR
                Next
                mySR.ReplyObject = False
            End If

            Return mySR

        End Using


    End Function
    ''' <summary>
    ''' Guid.Parse throws on a value that is not a GUID. Nothing catches that here, so it reaches
    ''' the Catch in ExamBoardSubjectLookupAsync.
    ''' </summary>
    Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKExamBoardSubjectModel

        Return New LKExamBoardSubjectModel With {.ExamBoardSubject = Guid.Parse(sdr("ExamBoardSubject")),
                                 .ExamBoard = Guid.Parse(sdr("ExamBoard")),
                                 .Subject = Guid.Parse(sdr("Subject"))}
    End Function
    ''' <summary>
    ''' Returns an unfiltered select of all columns; callers append their own where clause and
    ''' ordering.
    ''' </summary>
    Function LookupSQL() As String

        Dim myTable As String = "tblExamBoardSubject"
        If Me.UseMasterDatabase Then myTable &= "Master"

        Return $"Select * from {myTable}"

    End Function
    ''' <summary>
    ''' Wraps the single model in a one-item list so both entry points share the same upsert and
    ''' transaction logic.
    ''' </summary>
    Public Async Function UpdateExamBoardSubjectToSyncAsync(RecordInSync As Boolean, ExamBoardSubjectModel As ExamBoardSubjectModel) As Task(Of ServerReplyContext)
        Return Await UpdateExamBoardSubjectListToSyncAsync(RecordInSync, New List(Of ExamBoardSubjectModel) From {ExamBoardSubjectModel})
    End Function
    ''' <summary>
    ''' Upserts each model by checking for its key and then updating or inserting, all in one
    ''' transaction. Either every item commits or, on an early return, none do. An empty list
    ''' commits an empty transaction and returns the reply untouched.
    ''' </summary>
    Public Async Function UpdateExamBoardSubjectListToSyncAsync(RecordInSync As Boolean, ExamBoardSubjectModels As List(Of ExamBoardSubjectModel)) As Task(Of ServerReplyContext)

        Dim myFSR As New ServerReplyContext

        Dim myTable As String = "tblExamBoardSubject"
        If Me.UseMasterDatabase Then myTable &= "Master"

        ' BeginTransaction(True) asks Microsoft.Data.Sqlite for a deferred transaction, so the
        ' database lock is taken at the first statement rather than at once.
        Using mySQLite As New DatabaseConnection

            'Setup the sqlite Transaction
            Using mySQLiteTR As SqliteTransaction = mySQLite.Connection.BeginTransaction(True)

                ' This select in SqlUpdate only tests whether the key exists. The three commands
                ' are built once and reused for every item by clearing and re-adding parameters.
                Dim SqlUpdate As New Microsoft.Data.Sqlite.SqliteCommand($"Select [ExamBoardSubject] from {myTable} where ExamBoardSubject = @ExamBoardSubject", mySQLite.Connection, mySQLiteTR)
                SqlUpdate.CommandType = Data.CommandType.Text

                ' The update leaves RecordDeleted untouched, so a row already flagged deleted
                ' stays flagged after being updated.
                Dim SqlInsert As New Microsoft.Data.Sqlite.SqliteCommand($"Update {myTable} Set [ExamBoardSubject] = @ExamBoardSubject,[ExamBoard] = @ExamBoard,[Subject] = @Subject,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ExamBoardSubject]= @ExamBoardSubject", mySQLite.Connection, mySQLiteTR)
                SqlInsert.CommandType = Data.CommandType.Text

                ' New rows always start with RecordDeleted = 0, so the lookups see them at once.
                Dim SqlInsertIgnore As New Microsoft.Data.Sqlite.SqliteCommand($"Insert into {myTable}([ExamBoardSubject],[ExamBoard],[Subject],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ExamBoardSubject,@ExamBoard,@Subject,@ModifiedDateTime,@LastSyncDateTime,0)", mySQLite.Connection, mySQLiteTR)
                SqlInsertIgnore.CommandType = Data.CommandType.Text

                Try

                    For Each myItem In ExamBoardSubjectModels

                        Dim RecordExists As Boolean = False

                        ' Parameters must be cleared each pass, or a second AddWithValue with the
                        ' same name would add a duplicate parameter.
                        SqlUpdate.Parameters.Clear()
                        ' Keys are stored as Guid.ToString text (hyphenated, lower-case). Every
                        ' writer and lookup in this class formats them the same way, so
                        ' comparisons match.
                        SqlUpdate.Parameters.AddWithValue("@ExamBoardSubject", myItem.ExamBoardSubject.ToString)

                        Try

                            Using sdr As SqliteDataReader = Await SqlUpdate.ExecuteReaderAsync
                                ' Any row read marks the key as present; reading to the end also
                                ' frees the reader before the next command runs on the connection.
                                While sdr.Read 'should only loop once
                                    RecordExists = True
                                End While
                            End Using

                        Catch ex As Exception
                            ' Clears Success, captures the exception with the method name, and
                            ' attaches the failing command's details for diagnosis.
                            myFSR.Success = False : myFSR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            myFSR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlUpdate)
                            Return myFSR
                        End Try

                        'Record Exists
                        If RecordExists Then

                            SqlInsert.Parameters.Clear()

                            Try
                                SqlInsert.Parameters.AddWithValue("@ExamBoardSubject", myItem.ExamBoardSubject.ToString)
                                SqlInsert.Parameters.AddWithValue("@ExamBoard", myItem.ExamBoard.ToString)
                                SqlInsert.Parameters.AddWithValue("@Subject", myItem.Subject.ToString)
                                ' RecordInSync True means the row now matches the server:
                                ' ModifiedDateTime is cleared and LastSyncDateTime becomes the
                                ' current local time. False marks a local change: ModifiedDateTime
                                ' gets the current time and the item's own LastSyncDateTime is
                                ' kept.
                                If RecordInSync Then
                                    SqlInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' The fixed "yyyy-MM-dd HH:mm:ss.fff" text format sorts in
                                    ' time order when compared as strings.
                                    SqlInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    SqlInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    SqlInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{myItem.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If


                                ' Any error here, including a bad parameter value, is caught
                                ' below; the return leaves the transaction uncommitted.
                                Await SqlInsert.ExecuteNonQueryAsync

                            Catch ex As Exception
                                myFSR.Success = False : myFSR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                myFSR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlInsert)
                                Return myFSR
                            End Try
                        Else

                            Try
                                SqlInsertIgnore.Parameters.Clear()
                                ' Same parameter set and RecordInSync rules as the update branch,
                                ' so a row looks the same whether it was inserted or updated.
                                SqlInsertIgnore.Parameters.AddWithValue("@ExamBoardSubject", myItem.ExamBoardSubject.ToString)
                                SqlInsertIgnore.Parameters.AddWithValue("@ExamBoard", myItem.ExamBoard.ToString)
                                SqlInsertIgnore.Parameters.AddWithValue("@Subject", myItem.Subject.ToString)
                                If RecordInSync Then
                                    SqlInsertIgnore.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    SqlInsertIgnore.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    SqlInsertIgnore.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    SqlInsertIgnore.Parameters.AddWithValue("@LastSyncDateTime", $"{myItem.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If

                                Await SqlInsertIgnore.ExecuteNonQueryAsync

                            Catch ex As Exception
                                myFSR.Success = False : myFSR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                myFSR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlInsertIgnore)
                                ' As with the check, returning leaves the transaction
                                ' uncommitted, so items written before this one roll back.
                                Return myFSR
                            End Try


                        End If

                    Next

                Catch ex As Exception
                    ' Catches failures outside the per-command handlers, such as a Nothing list
                    ' raising on enumeration, and records the connection string instead of a
                    ' command.
                    myFSR.Success = False : myFSR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    myFSR.ErrorContext.AdditionalInformation = $"Connection String : {mySQLite.Connection.ConnectionString}"
                    Return myFSR
                End Try

                ' Reached only after the loop completes.
                mySQLiteTR.Commit()
            End Using
        End Using


        Return myFSR

    End Function
    ''' <summary>
    ''' RecordInSync True removes the row outright. False only sets RecordDeleted = 1, which the
    ''' lookups' RecordDeleted = 0 filter then hides.
    ''' </summary>
    Public Async Function DeleteExamBoardSubjectToSyncAsync(RecordInSync As Boolean, ExamBoardSubject As Guid) As Task(Of ServerReplyContext)

        Dim myFSR As New ServerReplyContext

        Dim myTable As String = "tblExamBoardSubject"
        If Me.UseMasterDatabase Then myTable &= "Master"

        Using mySQLite As New DatabaseConnection

            'Setup the sqlite Transaction
            Using mySQLiteTR As SqliteTransaction = mySQLite.Connection.BeginTransaction(True)

                ' Each branch creates and disposes its own command, so only one of the two
                ' statements is ever built.
                If RecordInSync Then
                    Using SqlDelete As New Microsoft.Data.Sqlite.SqliteCommand($"Delete from {myTable} where [ExamBoardSubject] = @ExamBoardSubject", mySQLite.Connection, mySQLiteTR)
                        SqlDelete.CommandType = Data.CommandType.Text

                        Try
                            SqlDelete.Parameters.AddWithValue("@ExamBoardSubject", ExamBoardSubject.ToString)

                            Await SqlDelete.ExecuteNonQueryAsync

                        Catch ex As Exception
                            ' The failure goes only into the reply; execution continues, and the
                            ' Commit below still runs.
                            myFSR.Success = False : myFSR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            myFSR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlDelete)
                        End Try
                    End Using
                Else
                    Using SqlUpdate As New Microsoft.Data.Sqlite.SqliteCommand($"Update {myTable} Set RecordDeleted = 1 where [ExamBoardSubject] = @ExamBoardSubject", mySQLite.Connection, mySQLiteTR)
                        SqlUpdate.CommandType = Data.CommandType.Text

                        Try
                            SqlUpdate.Parameters.AddWithValue("@ExamBoardSubject", ExamBoardSubject.ToString)

                            Await SqlUpdate.ExecuteNonQueryAsync

                        Catch ex As Exception
                            myFSR.Success = False : myFSR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            myFSR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlUpdate)
                        End Try
                    End Using
                End If

                ' Commit runs whether or not the command failed; callers must check Success on the
                ' reply.
                mySQLiteTR.Commit()
            End Using
        End Using

        Return myFSR

    End Function
    ''' <summary>
    ''' Applies the same hard or soft delete as the single-item method, but to a whole list of keys
    ''' in one statement.
    ''' </summary>
    Public Async Function DeleteExamBoardSubjectListToSyncAsync(RecordInSync As Boolean, syncExamBoardSubjectGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim myFSR As New ServerReplyContext


        Dim myTable As String = "tblExamBoardSubject"
        If Me.UseMasterDatabase Then myTable &= "Master"

        ' Builds a quoted, comma-separated list for the In clause. For keys g1 and g2, the comma
        ' is added before every item but the first, giving 'g1','g2'. Guid.ToString only yields
        ' hex digits and hyphens, so the quoting holds.
        Dim idList As String = ""
        For Each myGuid In syncExamBoardSubjectGuids
            If idList <> "" Then idList &= ","
            idList &= $"'{myGuid.ToString}'"
        Next

        Using mySQLite As New DatabaseConnection

            'Setup the sqlite Transaction
            Using mySQLiteTR As SqliteTransaction = mySQLite.Connection.BeginTransaction(True)

                ' Without parameters, the list text is placed straight into the SQL. Each key is
                ' text in the same form the writers store.
                If RecordInSync Then
                    Using SqlDelete As New Microsoft.Data.Sqlite.SqliteCommand($"Delete from {myTable} where [ExamBoardSubject] In ({idList})", mySQLite.Connection, mySQLiteTR)
                        SqlDelete.CommandType = Data.CommandType.Text


                        Try

                            Await SqlDelete.ExecuteNonQueryAsync

                        Catch ex As Exception
                            myFSR.Success = False : myFSR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            myFSR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlDelete)
                        End Try

                    End Using
                Else
                    Using SqlUpdate As New Microsoft.Data.Sqlite.SqliteCommand($"Update {myTable} Set RecordDeleted = 1 where [ExamBoardSubject] In ({idList})", mySQLite.Connection, mySQLiteTR)
                        SqlUpdate.CommandType = Data.CommandType.Text

                        Try

                            Await SqlUpdate.ExecuteNonQueryAsync

                        Catch ex As Exception
                            myFSR.Success = False : myFSR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            myFSR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlUpdate)
                        End Try

                    End Using
                End If
                ' As in the single-item delete, Commit runs even after a caught failure.
                mySQLiteTR.Commit()
            End Using
        End Using


        Return myFSR

    End Function
#End Region
#Region "Lookup Calls"
    ''' <summary>
    ''' Returns the visible rows of the current table that match an optional SQL predicate. The base
    ''' class's sort order is used if it has one; otherwise rows come back ordered by ExamBoard.
    ''' </summary>
    Public Async Function ExamBoardSubjectLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKExamBoardSubjectModel))

        Dim myFSR As New ServerLKModelListReplyContext(Of LKExamBoardSubjectModel)
        Dim myList As New List(Of LKExamBoardSubjectModel)

        Dim myTable As String = "tblExamBoardSubject"
        If Me.UseMasterDatabase Then myTable &= "Master"

        Dim mySQL As String = ""
        Dim mySortOrder = Me.GetLookupListSortOrder
        ' A non-empty sort order from the base class replaces this default, so it must hold a
        ' complete "order by ..." clause.
        If mySortOrder = "" Then mySortOrder = $"order by {myTable}.ExamBoard"

        mySQL = LookupSQL()
        If Predicate = "" Then
            mySQL &= $" where {myTable}.RecordDeleted = 0 {mySortOrder}"
        Else
            ' The predicate is wrapped in parentheses so an OR inside it cannot slip past the
            ' deleted filter. For example, "a = 1 or b = 2" becomes "where (a = 1 or b = 2) and
            ' tbl.RecordDeleted = 0".
            mySQL &= $" where ({Predicate}) and {myTable}.RecordDeleted = 0 {mySortOrder}"
        End If

        Using mySQLite As New DatabaseConnection
            Using SqlCMD As New Microsoft.Data.Sqlite.SqliteCommand(mySQL, mySQLite.Connection)
                Try
                    SqlCMD.CommandType = Data.CommandType.Text
                    Using sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await SqlCMD.ExecuteReaderAsync
                        While sdr.Read
                            ' Every row goes through ReadLookup; a bad GUID in any row aborts the
                            ' read into the Catch below.
                            myList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' ModelList is assigned only after every row has been read, so a failure part
                    ' way leaves it unset rather than partly filled.
                    myFSR.ModelList = myList
                Catch ex As Exception
                    ' The reply for a failed query carries the command's SQL text so the composed
                    ' predicate can be inspected.
                    myFSR.Success = False : myFSR.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    myFSR.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlCMD)
                End Try
            End Using
        End Using

        Return myFSR

    End Function
    ''' <summary>
    ''' Reuses the list lookup with a key-equality predicate. The result is the first match, or
    ''' Nothing if the key is absent or flagged deleted.
    ''' </summary>
    Public Async Function ExamBoardSubjectLookupItemAsync(ExamBoardSubject As Guid) As Task(Of ServerLKModelReplyContext(Of LKExamBoardSubjectModel))

        Dim myFSR As New ServerLKModelReplyContext(Of LKExamBoardSubjectModel)

        Dim myTable As String = If(Me.UseMasterDatabase, "tblExamBoardSubjectMaster", "tblExamBoardSubject")
        ' Interpolating the Guid gives the same hyphenated lower-case text the writers store, so
        ' the string comparison matches.
        Dim myLKSR As ServerLKModelListReplyContext(Of LKExamBoardSubjectModel) = Await ExamBoardSubjectLookupAsync($"{myTable}.ExamBoardSubject = '{ExamBoardSubject}'")
        If myLKSR.Success Then
            myFSR.Model = myLKSR.ModelList.FirstOrDefault
        Else
            ' Copies the list lookup's error into the single-model reply so callers check one
            ' reply type.
            myFSR.SetError(myLKSR.ErrorContext)
        End If


        Return myFSR

    End Function
    ''' <summary>
    ''' Returns every visible link for one exam board, in the lookup's sort order.
    ''' </summary>
    Public Async Function ExamBoardSubjectLookupByExamBoardAsync(ExamBoard As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamBoardSubjectModel))
        Dim myTable As String = If(Me.UseMasterDatabase, "tblExamBoardSubjectMaster", "tblExamBoardSubject")
        Return Await ExamBoardSubjectLookupAsync($"{myTable}.ExamBoard = '{ExamBoard}'")
    End Function
    ''' <summary>
    ''' Returns every visible link for one subject, in the lookup's sort order.
    ''' </summary>
    Public Async Function ExamBoardSubjectLookupBySubjectAsync(Subject As Guid) As Task(Of ServerLKModelListReplyContext(Of LKExamBoardSubjectModel))
        Dim myTable As String = If(Me.UseMasterDatabase, "tblExamBoardSubjectMaster", "tblExamBoardSubject")
        Return Await ExamBoardSubjectLookupAsync($"{myTable}.Subject = '{Subject}'")
    End Function
#End Region
#Region "Server Calls"
#Region "Get Data"
    ''' <summary>
    ''' Pages through the server list with Offset and Take. With the defaults, the query string is
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000, since a Boolean interpolates as True or
    ''' False.
    ''' </summary>
    Public Async Function GetExamBoardSubjectModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of ExamBoardSubjectModel))

        Dim myArgs As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) lets the continuation resume on any thread, because nothing after
        ' the await needs the caller's context.
        Return Await GetModelListAsync(Of ExamBoardSubjectModel)("ExamBoardSubject/GetExamBoardSubjectModelList",
                                      myArgs).ConfigureAwait(False)
    End Function
    Public Async Function GetExamBoardSubjectModelAsync(ExamBoardSubject As Guid) As Task(Of ServerModelReplyContext(Of ExamBoardSubjectModel))
        Dim myArgs As String = $"ExamBoardSubject={ExamBoardSubject}"
        ' Unlike the list calls, this passes only the resource name; the base helper builds the
        ' full route.
        Return Await GetModelAsync(Of ExamBoardSubjectModel)("ExamBoardSubject",
                                      myArgs).ConfigureAwait(False)
    End Function
    Public Async Function GetExamBoardSubjectModelListByExamBoardAsync(ExamBoard As Guid) As Task(Of ServerModelListReplyContext(Of ExamBoardSubjectModel))
        Dim myArgs As String = $"ExamBoard={ExamBoard}"
        Return Await GetModelListAsync(Of ExamBoardSubjectModel)("ExamBoardSubject/GetExamBoardSubjectModelListByExamBoard",
                                      myArgs).ConfigureAwait(False)
    End Function
    Public Async Function GetExamBoardSubjectModelListBySubjectAsync(Subject As Guid) As Task(Of ServerModelListReplyContext(Of ExamBoardSubjectModel))
        Dim myArgs As String = $"Subject={Subject}"
        Return Await GetModelListAsync(Of ExamBoardSubjectModel)("ExamBoardSubject/GetExamBoardSubjectModelListBySubject",
                                      myArgs).ConfigureAwait(False)
    End Function
#End Region
#Region "Update Data"
    Public Async Function UpdateExamBoardSubjectModelAsync(ExamBoardSubjectModel As ExamBoardSubjectModel) As Task(Of ServerReplyContext)
        ' AcceptAllChanges runs only on success, so a failed send leaves the model's change state
        ' in place for another attempt.
        Dim myFSR As ServerReplyContext = Await UpdateModelAsync("ExamBoardSubject", ExamBoardSubjectModel).ConfigureAwait(False)
        If myFSR.Success Then
            ExamBoardSubjectModel.AcceptAllChanges()
        End If
        Return myFSR
    End Function
    ''' <summary>
    ''' Sends only models that are added, modified or deleted. An empty input returns a fresh reply
    ''' without calling the server.
    ''' </summary>
    Public Async Function UpdateExamBoardSubjectModelListAsync(ExamBoardSubjectModels As List(Of ExamBoardSubjectModel)) As Task(Of ServerReplyContext)
        If ExamBoardSubjectModels.Count > 0 Then
            ' A non-empty list with no changed items still reaches the server call, with an empty
            ' SyncList.
            Dim SyncList As List(Of ExamBoardSubjectModel) = ExamBoardSubjectModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim myFSR As ServerReplyContext = Await UpdateModelListAsync("ExamBoardSubject", SyncList).ConfigureAwait(False)
            If myFSR.Success Then
                For Each myItem In SyncList
                    ' Only the items actually sent have their change state reset; unchanged items
                    ' were never part of SyncList.
                    myItem.AcceptAllChanges()
                Next
            End If
            Return myFSR
        End If
        Return New ServerReplyContext

    End Function
#End Region
#End Region
    ''' <summary>
    ''' Passes the sync window, paging, customer, owner and split mode straight to the base helper
    ''' under the "ExamBoardSubject" resource name.
    ''' </summary>
    Public Async Function GetExamBoardSubjectToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of ExamBoardSubjectModel))
        Return Await GetToSyncAsync(Of ExamBoardSubjectModel)("ExamBoardSubject", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function
End Class
