' Keeps one link table between auditions and exam boards in step between a local SQLite store and
' a remote API. UseMasterDatabase picks the table, either tblAuditionExamBoard or
' tblAuditionExamBoardMaster, for every local method, so it must be set through a constructor
' before any call. ValidateLocalTable is meant to run first, because it rebuilds the table
' whenever its stored version or its existence is wrong. The sync writers then upsert or delete
' rows inside a transaction. The lookup methods read rows that are not soft-deleted through
' LookupSQL and ReadLookup, and the HTTP methods pass route names and query strings to the
' inherited model helpers.
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' Relies on the base proxy for the UseMasterDatabase, APIKey and UseUnauthorisedAPIService
''' settings and for the generic HTTP model calls used below.
''' </summary>
Public Class AuditionExamBoardProxy
    Inherits TortenixBaseProxy

#Region "Constructors"

    ''' <summary>
    ''' Default constructor for proxy Model
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Constructor for proxy Model
    ''' </summary>
    ''' <param name="APIKey"></param>
    ''' <param name="UseMaster"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        ' This overload defaults UseUnauthorisedAPIService to True, while the Boolean-only
        ' overload defaults it to False. Callers that switch between them change that setting
        ' unless they pass it explicitly.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Constructor for proxy Model
    ''' </summary>
    ''' <param name="UseMaster"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        ' Sets no APIKey, so only the master-table choice and the service flag are fixed here.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "LocalDB"

    ''' <summary>
    ''' Method to validate the local DB table
    ''' This should be called before any local DB interaction
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts True, meaning the table is already current. It is switched to False
        ' only when the table had to be created or recreated, so callers can tell a fresh build
        ' from an existing table.
        Dim rc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The expected schema version is compared with the version stored for the table. Raising
        ' this number forces every local copy to be dropped and rebuilt on the next validation.
        Dim LocalDBVersionNo As Integer = 1
        Dim TableName As String = "tblAuditionExamBoard"

        ' For example, with UseMasterDatabase set, the name becomes tblAuditionExamBoardMaster,
        ' and all later SQL in this method targets that table.
        If Me.UseMasterDatabase Then TableName &= "Master"

        Using db As New DatabaseConnection
            Dim LocalDBTableVersion = LocalDatabase.GetLocalObjectVersionNo(TableName, db.Connection)

            If Not LocalDBTableVersion.Success Then
                ' A failed version lookup stops validation before any table change, with
                ' ReplyObject False in the returned context.
                rc = LocalDBTableVersion.AsServerObjectReplyContext(False)
                Return rc
            End If

            Dim LocalTableExists = LocalDatabase.TableExists(TableName, db.Connection)

            If Not LocalTableExists.Success Then
                ' The existence reply is returned as it is, so its error context reaches the
                ' caller unchanged.
                Return LocalTableExists
            End If

            ' A rebuild happens on either condition. For example, a stored version of 0 against
            ' the expected 1 with the table present means drop then create, while a missing table
            ' means create only, with no drop attempted.
            If LocalDBTableVersion.ReplyObject <> LocalDBVersionNo OrElse LocalTableExists.ReplyObject = False Then

                Dim CreateScript As List(Of String)

                If LocalTableExists.ReplyObject Then
                    ' Dropping removes every local row in the table, so anything not yet synced is
                    ' lost when the version changes.
                    Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", db.Connection)
                    If Not DropReply.Success Then
                        rc.Success = False
                        rc.ErrorContext = DropReply.ErrorContext
                        Return rc
                    End If
                End If

                ' The model supplies the create statements for the chosen table variant. They run
                ' in order, and the first failure stops the loop and returns its error.
                CreateScript = AuditionExamBoardModel.GetCreateSQLite(Me.UseMasterDatabase)

                For Each sql In CreateScript
                    Dim CreateReply = LocalDatabase.ExecuteLocalSQL(sql, db.Connection)
                    If Not CreateReply.Success Then
                        rc.Success = False
                        rc.ErrorContext = CreateReply.ErrorContext
                        Return rc
                    End If
                Next

                ' Reports that the table was rebuilt, not that validation failed. Success stays as
                ' set by the default context.
                rc.ReplyObject = False

            End If

        End Using

        Return rc

    End Function

#End Region

#Region "CRUD"

    ''' <summary>
    ''' Common function to return the read Lookup list structure
    ''' </summary>
    ''' <param name="sdr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKAuditionExamBoardModel
        ' Each column is stored as GUID text and parsed back here. A NULL or malformed value makes
        ' Guid.Parse throw, which the lookup caller's Try turns into an error reply.
        Return New LKAuditionExamBoardModel With {
                .AuditionExamBoard = Guid.Parse(sdr("AuditionExamBoard")),
                .Audition = Guid.Parse(sdr("Audition")),
                .ExamBoard = Guid.Parse(sdr("ExamBoard"))
                }
    End Function

    ''' <summary>
    ''' Common function to return the Lookup list SQL
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function LookupSQL() As String
        Dim TableName As String = "tblAuditionExamBoard"

        If Me.UseMasterDatabase Then TableName &= "Master"

        ' No where clause or ordering is added here. AuditionExamBoardLookupAsync appends both, so
        ' this must stay a bare select.
        Dim SQLStatement As String = "Select * from " & TableName & ""

        Return SQLStatement

    End Function

#End Region

#Region "Write From Sync"

    ''' <summary>
    ''' Wraps the single model in a one-item list so that single and batch writes share the same
    ''' transaction and timestamp rules.
    ''' </summary>
    Public Async Function UpdateAuditionExamBoardToSyncAsync(RecordInSync As Boolean, AuditionExamBoardModel As AuditionExamBoardModel) As Task(Of ServerReplyContext)
        Return Await UpdateAuditionExamBoardListToSyncAsync(RecordInSync, New List(Of AuditionExamBoardModel) From {AuditionExamBoardModel})
    End Function

    ''' <summary>
    ''' For each model, checks whether its key exists, then updates or inserts. Everything runs in
    ''' one transaction that is committed only after every item succeeds. RecordInSync True writes a
    ''' NULL ModifiedDateTime and stamps LastSyncDateTime with now. False stamps ModifiedDateTime
    ''' with now and keeps the model's own LastSyncDateTime.
    ''' </summary>
    Public Async Function UpdateAuditionExamBoardListToSyncAsync(RecordInSync As Boolean, AuditionExamBoardModels As List(Of AuditionExamBoardModel)) As Task(Of ServerReplyContext)

        Dim rc As New ServerReplyContext

        Dim TableName As String = "tblAuditionExamBoard"
        If Me.UseMasterDatabase Then TableName &= "Master"

        Using db As New DatabaseConnection
            Using tn = db.Connection.BeginTransaction(True)

                ' The three commands are built once and reused for every item. Each pass clears
                ' and re-adds the parameters so values from the previous model cannot leak in.
                Dim cmdExists As New Microsoft.Data.Sqlite.SqliteCommand("Select [AuditionExamBoard] from " & TableName & " where AuditionExamBoard = @AuditionExamBoard", db.Connection, tn)
                cmdExists.CommandType = CommandType.Text
                Dim ItemExists As Boolean

                Dim cmdUpdate As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set [AuditionExamBoard] = @AuditionExamBoard,[Audition] = @Audition,[ExamBoard] = @ExamBoard,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AuditionExamBoard]= @AuditionExamBoard", db.Connection, tn)
                cmdUpdate.CommandType = CommandType.Text

                ' Inserts always write RecordDeleted as 0. The update statement never touches
                ' RecordDeleted, so a row already soft-deleted stays hidden from lookups after a
                ' sync update.
                Dim cmdInsert As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & TableName & "([AuditionExamBoard],[Audition],[ExamBoard],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AuditionExamBoard,@Audition,@ExamBoard,@ModifiedDateTime,@LastSyncDateTime,0)", db.Connection, tn)
                cmdInsert.CommandType = CommandType.Text

                Try
                    For Each _AuditionExamBoard In AuditionExamBoardModels
                        ' Reset on each pass, otherwise a match on an earlier model would turn a
                        ' later insert into an update.
                        ItemExists = False
                        cmdExists.Parameters.Clear()
                        cmdExists.Parameters.AddWithValue("@AuditionExamBoard", _AuditionExamBoard.AuditionExamBoard.ToString)
                        Try
                            Using sdr = Await cmdExists.ExecuteReaderAsync
                                ' Any returned row marks the key as present. The reader is drained
                                ' fully before it is disposed.
                                While sdr.Read
                                    ItemExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdExists)
                            Return rc
                        End Try
                        If ItemExists Then
                            cmdUpdate.Parameters.Clear()
                            Try
                                cmdUpdate.Parameters.AddWithValue("@AuditionExamBoard", _AuditionExamBoard.AuditionExamBoard.ToString)
                                cmdUpdate.Parameters.AddWithValue("@Audition", _AuditionExamBoard.Audition.ToString)
                                cmdUpdate.Parameters.AddWithValue("@ExamBoard", _AuditionExamBoard.ExamBoard.ToString)

                                If RecordInSync Then
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Timestamps are local time written as text in yyyy-MM-dd
                                    ' HH:mm:ss.fff form, with milliseconds, so they sort as
                                    ' strings.
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    ' The model's own LastSyncDateTime is kept, so a local edit
                                    ' does not move the last-sync point forward.
                                    cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", _AuditionExamBoard.LastSyncDateTime))
                                End If

                                Await cmdUpdate.ExecuteNonQueryAsync
                            Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                                Return rc
                            End Try

                        Else

                            Try
                                cmdInsert.Parameters.Clear()
                                cmdInsert.Parameters.AddWithValue("@AuditionExamBoard", _AuditionExamBoard.AuditionExamBoard.ToString)
                                cmdInsert.Parameters.AddWithValue("@Audition", _AuditionExamBoard.Audition.ToString)
                                cmdInsert.Parameters.AddWithValue("@ExamBoard", _AuditionExamBoard.ExamBoard.ToString)

                                If RecordInSync Then
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", _AuditionExamBoard.LastSyncDateTime))
                                End If

                                Await cmdInsert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                rc.Success = False
                                rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                                ' As with the update, returning here discards earlier writes in
                                ' this call.
                                Return rc
                            End Try

                        End If
                    Next
                Catch ex As Exception
                    ' Catches failures outside the per-command handlers, such as while setting up
                    ' the existence check. It records the connection string, since no single
                    ' command is known to be at fault.
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = "Connection String : " & db.Connection.ConnectionString
                    Return rc
                End Try
                ' Reached only when every item was written. An empty list commits an empty
                ' transaction and returns rc untouched.
                tn.Commit()
            End Using
        End Using

        Return rc

    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False only sets RecordDeleted to 1, which hides
    ''' the row from every lookup here, because they all filter on RecordDeleted = 0.
    ''' </summary>
    Public Async Function DeleteAuditionExamBoardToSyncAsync(RecordInSync As Boolean, AuditionExamBoard As Guid) As Task(Of ServerReplyContext)

        Dim rc As New ServerReplyContext

        Dim TableName As String = "tblAuditionExamBoard"
        If Me.UseMasterDatabase Then TableName &= "Master"

        Using db As New DatabaseConnection
            Using tn = db.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using cmdDelete As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [AuditionExamBoard] = @AuditionExamBoard", db.Connection, tn)
                        cmdDelete.CommandType = CommandType.Text
                        Try
                            ' The key is bound as GUID text, in the same ToString form the sync
                            ' writes store, so the text comparison matches.
                            cmdDelete.Parameters.AddWithValue("@AuditionExamBoard", AuditionExamBoard.ToString)
                            Await cmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                        End Try
                    End Using
                Else
                    Using cmdUpdate As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [AuditionExamBoard] = @AuditionExamBoard", db.Connection, tn)
                        cmdUpdate.CommandType = CommandType.Text
                        Try
                            cmdUpdate.Parameters.AddWithValue("@AuditionExamBoard", AuditionExamBoard.ToString)
                            Await cmdUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                        End Try
                    End Using
                End If
                ' Commit runs after both the success and the caught-error paths. The outcome is
                ' reported only through rc.
                tn.Commit()
            End Using
        End Using

        Return rc

    End Function

    ''' <summary>
    ''' Same hard-or-soft delete rule as the single-key method, applied to many keys in one
    ''' statement through an IN list.
    ''' </summary>
    Public Async Function DeleteAuditionExamBoardListToSyncAsync(RecordInSync As Boolean, syncAuditionExamBoardGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim rc As New ServerReplyContext

        Dim TableName As String = "tblAuditionExamBoard"
        If Me.UseMasterDatabase Then TableName &= "Master"

        Dim syncAuditionExamBoardGuidString As String = ""
        For Each x In syncAuditionExamBoardGuids
            If syncAuditionExamBoardGuidString <> "" Then
                syncAuditionExamBoardGuidString &= ","
            End If
            ' Builds a quoted, comma-separated list. For example, two GUIDs a and b give 'a','b',
            ' and the GUID text form matches what the sync writes store.
            syncAuditionExamBoardGuidString &= "'" & x.ToString & "'"
        Next

        Using db As New DatabaseConnection
            Using tn = db.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmdDelete As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [AuditionExamBoard] In (" & syncAuditionExamBoardGuidString & ")", db.Connection, tn)
                        cmdDelete.CommandType = CommandType.Text
                        Try
                            Await cmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                        End Try
                    End Using
                Else
                    Using cmdUpdate As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [AuditionExamBoard] In (" & syncAuditionExamBoardGuidString & ")", db.Connection, tn)
                        cmdUpdate.CommandType = CommandType.Text
                        Try
                            Await cmdUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            rc.Success = False
                            rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                        End Try
                    End Using
                End If
                tn.Commit()

            End Using
        End Using

        Return rc

    End Function

#End Region

#Region "LookupList"

    ''' <summary>
    ''' Common Method to return a list of Lookup items from SQLite
    ''' </summary>
    ''' <param name="Predicate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function AuditionExamBoardLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKAuditionExamBoardModel))

        ' Reads lookup rows that are not soft-deleted. Any caller predicate is combined with the
        ' RecordDeleted filter, and an order clause is appended.
        Dim rc As New ServerLKModelListReplyContext(Of LKAuditionExamBoardModel)
        Dim res As New List(Of LKAuditionExamBoardModel)
        Dim SQL As String = ""

        Dim TableName As String = "tblAuditionExamBoard"
        If Me.UseMasterDatabase Then TableName &= "Master"
        SQL = ""

        ' The inherited sort order wins when it is non-empty. Otherwise rows are ordered by the
        ' Audition column of the current table.
        Dim ListOrder As String = GetLookupListSortOrder()
        If ListOrder = "" Then
            ListOrder = "order by " & TableName & ".Audition"
        End If

        SQL = LookupSQL()
        If Predicate = "" Then
            ' Gives, for example, Select * from tblAuditionExamBoard where
            ' tblAuditionExamBoard.RecordDeleted = 0 order by tblAuditionExamBoard.Audition.
            SQL &= " where " & TableName & ".RecordDeleted = 0 " & ListOrder
        Else
            ' The parentheses keep an OR inside the predicate from bypassing the deleted filter.
            ' For example, predicate x becomes where (x) and tblAuditionExamBoard.RecordDeleted =
            ' 0 followed by the order clause.
            SQL &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & ListOrder
        End If

        Using db As New DatabaseConnection

            ' A read-only query, so no transaction is opened.
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(SQL, db.Connection)

                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            res.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' The list is assigned only after the whole reader has been consumed. If any
                    ' row fails to parse, the rows read so far are discarded and an error reply is
                    ' returned.
                    rc.ModelList = res
                    Return rc
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return rc
                End Try

            End Using
        End Using

    End Function

    Public Async Function AuditionExamBoardLookupItemAsync(AuditionExamBoard As Guid) As Task(Of ServerLKModelReplyContext(Of LKAuditionExamBoardModel))

        Dim rc As New ServerLKModelReplyContext(Of LKAuditionExamBoardModel)
        ' Must name the same table that LookupSQL selects from, because the predicate qualifies
        ' the column with it.
        Dim TableName As String = If(Me.UseMasterDatabase, "tblAuditionExamBoardMaster", "tblAuditionExamBoard")

        ' The GUID is formatted into the predicate as quoted text, so it compares against the
        ' stored GUID strings.
        Dim res = Await AuditionExamBoardLookupAsync(String.Format(TableName & ".AuditionExamBoard = '{0}'", AuditionExamBoard))
        If res.Success Then
            ' FirstOrDefault yields Nothing when no row matches, and the reply still counts as
            ' successful.
            rc.Model = res.ModelList.FirstOrDefault
        Else
            rc.SetError(res.ErrorContext)
        End If

        Return rc

    End Function




    ''' <param name="Audition"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function AuditionExamBoardLookupByAuditionAsync(Audition As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionExamBoardModel))

        Dim TableName As String = If(Me.UseMasterDatabase, "tblAuditionExamBoardMaster", "tblAuditionExamBoard")

        ' Returns every non-deleted link for one audition, in the same order and error shape as
        ' the general lookup.
        Dim rc = Await AuditionExamBoardLookupAsync(String.Format("{0}.Audition = '{1}'", TableName, Audition))

        Return rc

    End Function

    ''' <param name="ExamBoard"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function AuditionExamBoardLookupByExamBoardAsync(ExamBoard As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAuditionExamBoardModel))

        Dim TableName As String = If(Me.UseMasterDatabase, "tblAuditionExamBoardMaster", "tblAuditionExamBoard")

        ' Filters on the ExamBoard column instead. Otherwise it matches the audition lookup.
        Dim rc = Await AuditionExamBoardLookupAsync(String.Format("{0}.ExamBoard = '{1}'", TableName, ExamBoard))

        Return rc

    End Function


#End Region

#Region "HTTP Methods"

#Region "Read Methods"

    ''' <summary>
    ''' Returns a simple list of AuditionExamBoards
    ''' </summary>
    ''' <param name="IncludeArchive">Whether or not to scope the query across the live database or the archive database</param>
    ''' <param name="Offset">The record row to start returning records</param>
    ''' <param name="Take">The number of records to return</param>
    ''' <returns></returns>
    ''' <remarks>The server API Service will return the results depending on the CustomerID parameter supplied or the database scope
    ''' This method is intended only for service level access. Session based users should use the Search Method</remarks>
    Public Async Function GetAuditionExamBoardModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of AuditionExamBoardModel))
        ' For the defaults, this gives IncludeArchive=False&Offset=0&Take=10000, with the Boolean
        ' written as True or False.
        Dim QueryParams As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        ' ConfigureAwait(False) lets the continuation run without returning to the caller's
        ' synchronization context, and the same holds for the other HTTP calls.
        Return Await GetModelListAsync(Of AuditionExamBoardModel)("AuditionExamBoard/GetAuditionExamBoardModelList", QueryParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns a single AuditionExamBoard
    ''' </summary>
    ''' <param name="AuditionExamBoard">The record to query</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetAuditionExamBoardModelAsync(AuditionExamBoard As Guid) As Task(Of ServerModelReplyContext(Of AuditionExamBoardModel))
        Dim QueryParams As String = $"AuditionExamBoard={AuditionExamBoard}"
        ' Uses the bare resource route with the key as a query parameter, unlike the list calls,
        ' which add a method segment to the route.
        Return Await GetModelAsync(Of AuditionExamBoardModel)("AuditionExamBoard", QueryParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns a simple list of AuditionExamBoards
    ''' </summary>
    ''' <param name="Audition"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetAuditionExamBoardModelListByAuditionAsync(Audition As Guid) As Task(Of ServerModelListReplyContext(Of AuditionExamBoardModel))
        Dim QueryParams As String = $"Audition={Audition}"
        Return Await GetModelListAsync(Of AuditionExamBoardModel)("AuditionExamBoard/GetAuditionExamBoardModelListByAudition", QueryParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Returns a simple list of AuditionExamBoards
    ''' </summary>
    ''' <param name="ExamBoard"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Async Function GetAuditionExamBoardModelListByExamBoardAsync(ExamBoard As Guid) As Task(Of ServerModelListReplyContext(Of AuditionExamBoardModel))
        Dim QueryParams As String = $"ExamBoard={ExamBoard}"
        Return Await GetModelListAsync(Of AuditionExamBoardModel)("AuditionExamBoard/GetAuditionExamBoardModelListByExamBoard", QueryParams).ConfigureAwait(False)
    End Function


#Region "Sync"

    Public Async Function GetAuditionExamBoardToSyncAsync(LastSyncDateTime As DateTime,
                                                      Offset As Integer,
                                                      Take As Integer,
                                                      CustomerID As Guid,
                                                      Owner As Guid,
                                                      SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of AuditionExamBoardModel))
        ' Passes the resource name and paging, customer, owner and split-mode arguments straight
        ' to the inherited sync fetch. Its reply uses the lookup list context type.
        Dim rc = Await GetToSyncAsync(Of AuditionExamBoardModel)("AuditionExamBoard", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
        Return rc
    End Function
#End Region

#End Region

#Region "Update Methods"

    Public Async Function UpdateAuditionExamBoardModelAsync(AuditionExamBoardModel As AuditionExamBoardModel) As Task(Of ServerReplyContext)
        Dim rc = Await UpdateModelAsync(Of AuditionExamBoardModel)("AuditionExamBoard", AuditionExamBoardModel).ConfigureAwait(False)
        If rc.Success Then
            ' Change tracking is cleared only after the server accepts the update, so a failed
            ' model still reports itself as changed for a later retry.
            AuditionExamBoardModel.AcceptAllChanges()
        End If
        Return rc
    End Function

    Public Async Function UpdateAuditionExamBoardModelListAsync(AuditionExamBoardModels As List(Of AuditionExamBoardModel)) As Task(Of ServerReplyContext)

        ' An empty input returns a fresh reply without any HTTP call.
        If AuditionExamBoardModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. A non-empty input with no changes
            ' still calls UpdateModelListAsync with an empty list.
            Dim modified = (From m As AuditionExamBoardModel In AuditionExamBoardModels
                                Where m.IsAddedOrModified Or m.IsDeleted).ToList

            Dim rc = Await UpdateModelListAsync(Of AuditionExamBoardModel)("AuditionExamBoard", modified).ConfigureAwait(False)

            If rc.Success Then
                ' Only the models that were actually sent have their change state accepted.
                For Each m In modified
                    m.AcceptAllChanges()
                Next
            End If

            Return rc

        Else
            Return New ServerReplyContext
        End If

    End Function

#End Region

#End Region

End Class
