' Keeps a local SQLite table of disability lookup records in step with a remote "Disability"
' service, and reads that table back for lookups. Every local method picks its table the same way,
' "tblDisability" plus "Master" when UseMasterDatabase is set, so the flags given to the
' constructor decide which table all later calls touch. ValidateLocalTable is the setup step that
' builds or rebuilds the table, the sync methods insert, update or delete rows inside one
' transaction per call, and the lookup methods read rows not flagged as deleted into
' LKDisabilityModel objects. The remaining methods pass straight through to inherited remote calls
' and accept model changes only after a successful reply.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' UseMasterDatabase, APIKey, UseUnauthorisedAPIService and the remote
''' GetModel/UpdateModel/GetToSync helpers used below are not declared here, so they come from
''' TortenixBaseProxy.
''' </summary>
Public Class DisabilityProxy
    Inherits TortenixBaseProxy

#Region "Constructor"

    Public Sub New()
        'useful for bindings
    End Sub

    ''' <summary>
    ''' With this overload UseUnauthorisedAPIService defaults to True, while the overload below
    ''' defaults it to False, so callers that rely on defaults get different settings depending on
    ''' which constructor they use.
    ''' </summary>
    Public Sub New(ByVal APIKey As String,
                   Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

#End Region

#Region "Local Object Creation"

    ''' <summary>
    ''' ReplyObject comes back True when the table already existed at the expected version and False
    ''' when it was dropped and/or created by this call; Success is False if any step failed, and
    ''' ErrorContext then holds that step's error.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim sro As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim strTableName As String = "tblDisability"
        If Me.UseMasterDatabase Then
            strTableName = strTableName & "Master"
        End If

        Using dbc As New Tortenix.Xperios.Shared.DataProxy.DatabaseConnection


            ' Schema version this code expects; if the version recorded locally for the table
            ' differs, the table is dropped and recreated, which discards its existing rows.
            Dim intVersion As Integer = 1
            Dim objVersion = LocalDatabase.GetLocalObjectVersionNo(strTableName, dbc.Connection)

            If Not objVersion.Success Then
                ' A failed version read ends the call with ReplyObject False and carries the
                ' failure's details into the reply.
                Return objVersion.AsServerObjectReplyContext(Of Boolean)(False)
            End If

            Dim objTableExists = LocalDatabase.TableExists(strTableName, dbc.Connection)

            If Not objTableExists.Success Then
                Return objTableExists
            End If

            ' Worked cases: recorded version 1 with the table present skips the whole block and
            ' returns True; recorded version 0 with the table present drops and recreates it; any
            ' version with the table missing only runs the create statements.
            If Not objVersion.ReplyObject = intVersion OrElse Not objTableExists.ReplyObject Then

                If objTableExists.ReplyObject Then
                    ' The table is dropped before the create statements run so that they do not
                    ' collide with the old table.
                    Dim objReply = LocalDatabase.ExecuteLocalSQL("Drop table " & strTableName & "", dbc.Connection)

                    If Not objReply.Success Then
                        sro.Success = False
                        sro.ErrorContext = objReply.ErrorContext
                        Return sro
                    End If
                End If

                'This code change will verify if the table exists and create it if it does not.

                Dim lstTableUpgrade = Xperios.Models.DisabilityModel.GetCreateSQLite(UseMasterDatabase)

                ' Statements run in the order the model returns them, and the loop stops at the
                ' first failure and returns its error context.
                For Each strsql In lstTableUpgrade
                    Dim toReply = LocalDatabase.ExecuteLocalSQL(strsql, dbc.Connection)
                    If Not toReply.Success Then
                        sro.Success = False
                        sro.ErrorContext = toReply.ErrorContext
                        Return sro
                    End If
                Next
                ' False tells the caller the table was rebuilt during this call rather than found
                ' current.
                sro.ReplyObject = False

            End If

        End Using

        Return sro

    End Function

#End Region

#Region "Lookup Functions"

    ''' <summary>
    ''' Shared, so any reader over this table's columns can use it. Disability is stored as text and
    ''' parsed back with Guid.Parse, and the other two columns are assigned through late-bound
    ''' conversion from the reader's Object values.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKDisabilityModel

        Return New LKDisabilityModel With {.Disability = Guid.Parse(sdr("Disability")),
                                             .DisabilityDsc = sdr("DisabilityDsc"),
                                             .Archive = sdr("Archive")
                                            }

    End Function

    ''' <summary>
    ''' Returns only the bare select with no where or order clause; DisabilityLookupAsync appends
    ''' the filter and sort to it.
    ''' </summary>
    Public Function LookupSQL() As String

        'Select Clause
        Dim strTableName As String = "tblDisability"
        If Me.UseMasterDatabase Then
            strTableName = strTableName & "Master"
        End If

        Return "Select * from " & strTableName & ""

    End Function

#End Region

#Region "Disability Update"

    ''' <summary>
    ''' Upserts each model by its Disability key. When RecordInSync is True, ModifiedDateTime is set
    ''' to null and LastSyncDateTime to now, recording the row as matching the server. When it is
    ''' False, ModifiedDateTime is set to now and the model's own LastSyncDateTime is kept. All rows
    ''' are written in one transaction that is committed only if every item succeeds.
    ''' </summary>
    Public Async Function UpdateDisabilityListToSyncAsync(RecordInSync As Boolean, DisabilityModels As List(Of DisabilityModel)) As Task(Of ServerReplyContext)

        Dim sro As New ServerReplyContext

        Dim strTableName As String = "tblDisability"
        If UseMasterDatabase Then
            strTableName = strTableName & "Master"
        End If

        Using dbc As New DatabaseConnection

            ' Microsoft.Data.Sqlite's deferred transaction: SQLite takes its locks at the first
            ' read or write rather than when the transaction starts.
            Using sqlTrans As SqliteTransaction = dbc.Connection.BeginTransaction(True)

                ' The select, update and insert commands are built once and reused for every item;
                ' their parameters are cleared and re-added on each pass.
                Using sqlcmd As New SqliteCommand("Select [Disability] from " & strTableName & " where Disability = @Disability" _
                        , dbc.Connection, sqlTrans)
                sqlcmd.CommandType = CommandType.Text

                Using sqlcmdUpdate As New SqliteCommand("Update " & strTableName & " Set " _
                    & "[Disability] = @Disability," _
                    & "[DisabilityDsc] = @DisabilityDsc," _
                    & "[Archive] = @Archive," _
                    & "[ModifiedDateTime] = @ModifiedDateTime, " _
                    & "[LastSyncDateTime] = @LastSyncDateTime " _
                    & "Where  [Disability]= @Disability" _
                    , dbc.Connection, sqlTrans)
                sqlcmdUpdate.CommandType = CommandType.Text

                Using sqlcmdInsert As New SqliteCommand("Insert into " & strTableName & "([Disability],[DisabilityDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted])" _
                    & " values (@Disability,@DisabilityDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)" _
                    , dbc.Connection, sqlTrans)
                sqlcmdInsert.CommandType = CommandType.Text

                Try

                    For Each obj In DisabilityModels
                        Dim blnFound As Boolean = False

                        ' Check request type, Update or Insert
                        sqlcmd.Parameters.Clear()
                        sqlcmd.Parameters.AddWithValue("@Disability", obj.Disability.ToString)
                        Try
                            ' Any returned row is enough to mark the key as present; the loop only
                            ' drains the reader.
                            Using sdr = Await sqlcmd.ExecuteReaderAsync
                                While sdr.Read
                                    blnFound = True
                                End While
                            End Using
                        Catch ex As Exception
                            sro.Success = False
                            sro.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sro.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                            ' Returning here leaves the Using blocks with the transaction
                            ' uncommitted, and disposing an uncommitted SqliteTransaction rolls
                            ' back rows already written in this batch.
                            Return sro
                        End Try

                        If blnFound Then
                            sqlcmdUpdate.Parameters.Clear()
                            Try
                                sqlcmdUpdate.Parameters.AddWithValue("@Disability", obj.Disability.ToString)
                                sqlcmdUpdate.Parameters.AddWithValue("@DisabilityDsc", obj.DisabilityDsc)
                                sqlcmdUpdate.Parameters.AddWithValue("@Archive", obj.Archive)
                                If RecordInSync Then
                                    sqlcmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    ' Timestamps are stored as text in the fixed "yyyy-MM-dd
                                    ' HH:mm:ss.fff" local-time form, so they sort as text in time
                                    ' order.
                                    sqlcmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    sqlcmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    ' Keeps the sync time the model already carries, so a locally
                                    ' edited row still reports when it last matched the server.
                                    sqlcmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{obj.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                Await sqlcmdUpdate.ExecuteNonQueryAsync
                            Catch ex As Exception
                                sro.Success = False
                                sro.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                sro.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmdUpdate)
                                Return sro
                            End Try
                        Else

                            ' Insert "Inserts" new record in table
                            Try
                                sqlcmdInsert.Parameters.Clear()
                                sqlcmdInsert.Parameters.AddWithValue("@Disability", obj.Disability.ToString)
                                sqlcmdInsert.Parameters.AddWithValue("@DisabilityDsc", obj.DisabilityDsc)
                                sqlcmdInsert.Parameters.AddWithValue("@Archive", obj.Archive)
                                If RecordInSync Then
                                    sqlcmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqlcmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                Else
                                    sqlcmdInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm:ss.fff}")
                                    sqlcmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{obj.LastSyncDateTime:yyyy-MM-dd HH:mm:ss.fff}")
                                End If
                                ' New rows always start with RecordDeleted 0, so the lookup
                                ' queries return them.
                                Await sqlcmdInsert.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                sro.Success = False
                                sro.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                sro.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmdInsert)
                                ' Leaves the loop with Success False rather than returning; the
                                ' commit check after the Using blocks is then skipped and the
                                ' transaction rolls back on disposal.
                                Exit For
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    sro.Success = False
                    sro.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ' This outer handler records the connection string, not a command text,
                    ' because the failure may not belong to a single command.
                    sro.ErrorContext.AdditionalInformation = "Connection String : " & dbc.Connection.ConnectionString
                End Try
                End Using
                End Using
                End Using
                ' Commit happens only when every item in the list succeeded; otherwise disposal of
                ' the transaction undoes the whole batch.
                If sro.Success Then sqlTrans.Commit()

            End Using

        End Using

        Return sro

    End Function

#End Region

#Region "Disability Delete"

    ''' <summary>
    ''' With RecordInSync True the row is removed outright. With False it is only flagged
    ''' RecordDeleted = 1, so it stays in the table but the lookup queries filter it out.
    ''' </summary>
    Public Async Function DeleteDisabilityToSyncAsync(RecordInSync As Boolean, Disability As Guid) As Task(Of ServerReplyContext)

        Dim sro As New ServerReplyContext

        Dim strTableName As String = "tblDisability"
        If UseMasterDatabase Then
            strTableName = strTableName & "Master"
        End If

        Using dbc As New DatabaseConnection

            Using sqlTrans As SqliteTransaction = dbc.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using sqlcmdDelete As New SqliteCommand("Delete from " & strTableName & " where [Disability] = @Disability", dbc.Connection, sqlTrans)
                        sqlcmdDelete.CommandType = CommandType.Text
                        Try
                            sqlcmdDelete.Parameters.AddWithValue("@Disability", Disability.ToString)
                            Await sqlcmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sro.Success = False
                            sro.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sro.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmdDelete)
                        End Try
                    End Using
                Else
                    Using sqlcmdSetDelete As New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [Disability] = @Disability", dbc.Connection, sqlTrans)
                        sqlcmdSetDelete.CommandType = CommandType.Text
                        Try
                            sqlcmdSetDelete.Parameters.AddWithValue("@Disability", Disability.ToString)
                            Await sqlcmdSetDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sro.Success = False
                            sro.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sro.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmdSetDelete)
                        End Try
                    End Using
                End If

                ' Commit runs on both the success and the failure path; the outcome is reported to
                ' the caller only through sro.Success and ErrorContext.
                sqlTrans.Commit()

            End Using

        End Using

        Return sro

    End Function

    ''' <summary>
    ''' List form of the delete: the GUIDs are joined into one quoted IN list, so a single statement
    ''' handles every key, again as a hard delete when RecordInSync is True and as a RecordDeleted
    ''' flag when it is False.
    ''' </summary>
    Public Async Function DeleteDisabilityListToSyncAsync(RecordInSync As Boolean, syncDisabilityGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim sro As New ServerReplyContext

        Dim strTableName As String = "tblDisability"
        If UseMasterDatabase Then
            strTableName = strTableName & "Master"
        End If

        Dim whereClause As String = ""
        ' Example: two GUIDs give "'<guid1>','<guid2>'". An empty list leaves the clause as "In
        ' ()", which SQLite accepts as matching no rows.
        For Each tmpGuid As Guid In syncDisabilityGuids
            If whereClause <> "" Then
                whereClause &= ","
            End If
            ' Guid.ToString uses the hyphenated "D" form, the same form the other methods store
            ' and compare through Disability.ToString.
            whereClause &= String.Concat("'", tmpGuid.ToString, "'")
        Next

        Using dbc As New DatabaseConnection

            Using sqlTrans As SqliteTransaction = dbc.Connection.BeginTransaction(True)

                If RecordInSync Then
                    Using sqlcmdDelete As New SqliteCommand("Delete from " & strTableName & " where [Disability] In (" & whereClause & ")", dbc.Connection, sqlTrans)
                        sqlcmdDelete.CommandType = CommandType.Text
                        Try
                            Await sqlcmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sro.Success = False
                            sro.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sro.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmdDelete)
                        End Try
                    End Using
                Else
                    Using sqlcmdSetDelete As New SqliteCommand("Update " & strTableName & " Set RecordDeleted = 1 where [Disability] In (" & whereClause & ")", dbc.Connection, sqlTrans)
                        sqlcmdSetDelete.CommandType = CommandType.Text
                        Try
                            Await sqlcmdSetDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sro.Success = False
                            sro.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sro.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmdSetDelete)
                        End Try
                    End Using
                End If

                ' As in the single-key delete, commit runs whether or not the statement failed,
                ' and the result is reported through sro.
                sqlTrans.Commit()

            End Using

        End Using

        Return sro

    End Function


#End Region

#Region "Disability Lookup Retrieval"
    ''' <summary>
    ''' Predicate is raw SQL placed inside the where clause. It is combined with RecordDeleted = 0,
    ''' so soft-deleted rows never appear. Example with no predicate against the non-master table:
    ''' "Select * from tblDisability where tblDisability.RecordDeleted = 0 order by
    ''' tblDisability.DisabilityDsc".
    ''' </summary>
    Public Async Function DisabilityLookupAsync(Optional Predicate As String = "") As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKDisabilityModel))

        Dim ssro As New ServerLKModelListReplyContext(Of LKDisabilityModel)
        Dim lstModel As New List(Of LKDisabilityModel)

        Dim strTableName As String = "tblDisability"
        If UseMasterDatabase Then
            strTableName = strTableName & "Master"
        End If

        Dim strWhere As String = ""

        'Order By Clause - Defaults
        Dim strOrderBy As String = GetLookupListSortOrder()

        ' GetLookupListSortOrder's result is appended as is, so it must be a complete "order by
        ' ..." clause; an empty result falls back to ordering by description.
        If strOrderBy = "" Then strOrderBy = "order by " & strTableName & ".DisabilityDsc"

        'Full SQL Statement
        strWhere = LookupSQL()

        If Predicate = "" Then
            strWhere &= " where " & strTableName & ".RecordDeleted = 0 " & strOrderBy
        Else
            ' The parentheses keep an OR inside the caller's predicate from escaping the
            ' RecordDeleted filter.
            strWhere &= " where (" & Predicate & ") and " & strTableName & ".RecordDeleted = 0 " & strOrderBy
        End If

        Using dbc As New DatabaseConnection

            Using sqlcmd As New SqliteCommand(strWhere, dbc.Connection)
                Try
                    sqlcmd.CommandType = CommandType.Text

                    Using sdr = Await sqlcmd.ExecuteReaderAsync
                        Do While sdr.Read
                            lstModel.Add(ReadLookup(sdr))
                        Loop
                    End Using

                    ' ModelList is assigned only after every row has been read; on error the reply
                    ' carries Success False and the failing command text instead.
                    ssro.ModelList = lstModel

                Catch ex As Exception
                    ssro.Success = False
                    ssro.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ssro.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                    Return ssro
                End Try

            End Using

        End Using

        Return ssro

    End Function
    ''' <summary>
    ''' Builds a table-qualified key predicate for DisabilityLookupAsync, so the same deleted-row
    ''' filter applies. Model is Nothing when no row matches or the row is flagged deleted.
    ''' </summary>
    Public Async Function DisabilityLookupItemAsync(ByVal Disability As Guid) As Threading.Tasks.Task(Of ServerLKModelReplyContext(Of LKDisabilityModel))

        Dim ssro As New ServerLKModelReplyContext(Of LKDisabilityModel)

        Dim strTableName As String = If(UseMasterDatabase, "tblDisabilityMaster", "tblDisability")

        Dim objServerReply = Await DisabilityLookupAsync(String.Format(strTableName & ".Disability = '{0}'", Disability))
        If objServerReply.Success Then
            ssro.Model = objServerReply.ModelList.FirstOrDefault
        Else
            ' A failed lookup passes its error context through with an empty extra message.
            ssro.SetError(objServerReply.ErrorContext, "")
        End If

        Return ssro

    End Function
#End Region

#Region "Disability Retrieval"

    Public Async Function GetDisabilityModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of DisabilityModel))

        ' Example with the defaults: "IncludeArchive=False&Offset=0&Take=10000"; a Boolean is
        ' written as "True" or "False".
        Dim strQuery = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await Me.GetModelListAsync(Of DisabilityModel)("Disability/GetDisabilityModelList", strQuery).ConfigureAwait(False)


    End Function

    Public Async Function GetDisabilityModelAsync(Disability As Guid) As Task(Of ServerModelReplyContext(Of DisabilityModel))

        ' The interpolated Guid is written in the hyphenated "D" form.
        Dim strQuery = $"Disability={Disability}"
        Return Await Me.GetModelAsync(Of DisabilityModel)("Disability", strQuery).ConfigureAwait(False)

    End Function

#End Region

#Region "Disability Send"

    Public Async Function UpdateDisabilityModelAsync(DisabilityModel As DisabilityModel) As Task(Of ServerReplyContext)

        Dim reply = Await Me.UpdateModelAsync("Disability", DisabilityModel).ConfigureAwait(False)

        ' Changes are accepted only after the server confirms the update, so a failed send leaves
        ' the model still marked as changed and it can be sent again.
        If reply.Success Then
            'Can be issued by other functions which allows control of committing the accept changes.
            DisabilityModel.AcceptAllChanges()
        End If

        Return reply

    End Function

    Public Async Function UpdateDisabilityModelListAsync(DisabilityModels As List(Of DisabilityModel)) As Task(Of ServerReplyContext)

        If DisabilityModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. Or (not OrElse) evaluates both
            ' checks, and if no model has changes an empty list is still passed to
            ' UpdateModelListAsync.
            Dim lstChanged = (From m In DisabilityModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim reply = Await Me.UpdateModelListAsync("Disability", lstChanged).ConfigureAwait(False)

            If reply.Success Then
                For Each l In lstChanged
                    'Can be issued by other functions which allows control of committing the accept changes.
                    l.AcceptAllChanges()
                Next
            End If

            Return reply
        Else
            ' An empty input list skips the remote call and returns a fresh reply.
            Return New ServerReplyContext
        End If

    End Function

#End Region

#Region "Sync Data"

    Public Async Function GetDisabilityToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid,
                                                    SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of DisabilityModel))

        ' Paging, owner, customer and split mode are handed unchanged to the inherited sync fetch
        ' for the "Disability" endpoint.
        Return Await Me.GetToSyncAsync(Of DisabilityModel)("Disability",
                    LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

    Public Async Function UpdateDisabilityToSyncAsync(RecordInSync As Boolean, DisabilityModel As DisabilityModel) As Task(Of ServerReplyContext)

        ' Wraps the single model in a one-item list, so it follows the same upsert path and
        ' transaction rules as the list method.
        Return Await Me.UpdateDisabilityListToSyncAsync(RecordInSync, New List(Of DisabilityModel) From {DisabilityModel})

    End Function

#End Region

End Class
