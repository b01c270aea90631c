' Keeps business type records in a local SQLite table and exchanges them with a remote service
' through the inherited proxy helpers. Every local method derives its table from
' UseMasterDatabase, using tblBusinessType or tblBusinessTypeMaster, so the constructor's choice
' decides which table all later calls touch. ValidateLocalTable is meant to run before the other
' local methods: it rebuilds the table when its stored version or its existence check fails. Sync
' writes go through a transaction and mark rows differently depending on RecordInSync. Lookups
' read only rows whose RecordDeleted is 0.
Imports System.Net.Http
Imports System.Transactions
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Public Class BusinessTypeProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves APIKey, UseMasterDatabase and UseUnauthorisedAPIService at whatever the base class
    ''' gives them.
    ''' </summary>
    Sub New()

    End Sub


    ''' <summary>
    ''' Unlike the other overload, this one sets an API key and turns UseUnauthorisedAPIService on
    ''' unless the caller says otherwise.
    ''' </summary>
    Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Does not touch APIKey, and it defaults UseUnauthorisedAPIService to False, the opposite of
    ''' the API key overload's default.
    ''' </summary>
    Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster

    End Sub

#Region "Sqlite handling"

    ''' <summary>
    ''' ReplyObject comes back True when the existing table already matched, and False only after
    ''' the table was dropped and/or created here. Any failed step returns at once with Success
    ''' False and the error context of that step.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)

        Dim replyContext = New ServerObjectReplyContext(Of Boolean)
        replyContext.ReplyObject = True

        Dim tableName As String = "tblBusinessType"
        If UseMasterDatabase Then
            tableName = tableName & "Master"
        End If

        Using db As DatabaseConnection = New DatabaseConnection
            ' Schema version this code expects. A stored version of 1 against this 2 forces a drop
            ' and recreate, which throws away every local row.
            Dim objectVersion As Integer = 2
            Dim version As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tableName, db.Connection)
            If Not version.Success Then
                replyContext = version.AsServerObjectReplyContext(Of Boolean)(False)
                Return replyContext
            End If

            Dim tableCheck = LocalDatabase.TableExists(tableName, db.Connection)
            If Not tableCheck.Success Then
                ' The reply from TableExists is passed straight back to the caller, so its own
                ' Success and error fields are what the caller sees.
                Return tableCheck
            End If

            ' Rebuild when either the version differs or the table is missing. With a missing
            ' table the drop is skipped and only the create commands run.
            If (Not version.ReplyObject = objectVersion) OrElse (Not tableCheck.ReplyObject) Then

                If tableCheck.ReplyObject Then
                    Dim response = LocalDatabase.ExecuteLocalSQL("Drop table " & tableName, db.Connection)
                    If Not response.Success Then
                        replyContext.Success = False
                        replyContext.ErrorContext = response.ErrorContext
                        Return replyContext
                    End If
                End If

                ' The create script is supplied by the model as a list of statements, chosen by
                ' the same master flag. They run in order, and the first failure stops the loop,
                ' so a partial schema can remain.
                Dim cmdList As List(Of String) = Models.BusinessTypeModel.GetCreateSQLite(UseMasterDatabase)
                For Each cmd As String In cmdList
                    Dim createResponse = LocalDatabase.ExecuteLocalSQL(cmd, db.Connection)
                    If Not createResponse.Success Then
                        replyContext.Success = False
                        replyContext.ErrorContext = createResponse.ErrorContext
                        Return replyContext
                    End If
                Next

                ' Signals to the caller that the table is new and empty, so any data it held
                ' before is gone.
                replyContext.ReplyObject = False
            End If
        End Using

        Return replyContext

    End Function


    ''' <summary>
    ''' Maps one row from the lookup query by column name. BusinessType is stored as text, so
    ''' Guid.Parse throws on a value that is not a valid Guid string. CStr, CInt and CBool throw on
    ''' a database null, so these columns must be populated.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKBusinessTypeModel
        Dim m As New LKBusinessTypeModel

        m.BusinessType = System.Guid.Parse(CStr(sdr("BusinessType")))
        m.BusinessTypeDsc = CStr(sdr("BusinessTypeDsc"))
        m.BusinessTypeCategory = CInt(sdr("BusinessTypeCategory"))
        m.Archive = CBool(sdr("Archive"))


        Return m

    End Function

    ''' <summary>
    ''' Base query with no filter or order. BusinessTypeLookupAsync appends the where clause and
    ''' sort order to this string, so it must end without a trailing clause.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim tableName As String = "tblBusinessType"
        If UseMasterDatabase Then
            tableName = tableName & "Master"
        End If

        Return "Select * from " & tableName

    End Function

    ''' <summary>
    ''' Upserts each model into the local table inside one transaction. It looks the key up with
    ''' cmdExists and then runs either the update or the insert. The three commands are built once
    ''' and reused, which is why each iteration clears its parameters first.
    ''' </summary>
    Public Async Function UpdateBusinessTypeListToSyncAsync(RecordInSync As Boolean, BusinessTypeModels As List(Of Models.BusinessTypeModel)) As Task(Of ServerReplyContext)

        Dim replyContext = New ServerReplyContext

        Dim tableName As String = "tblBusinessType"
        If UseMasterDatabase Then
            tableName = tableName & "Master"
        End If

        Using db As DatabaseConnection = New DatabaseConnection
            ' A deferred SQLite transaction, so locks are taken on first access. Every early
            ' Return below leaves the Using block without Commit, and disposing an uncommitted
            ' transaction rolls the whole batch back, so one bad model discards every row already
            ' written in this call.
            Using tx As Microsoft.Data.Sqlite.SqliteTransaction = db.Connection.BeginTransaction(True)
                Dim cmdExists As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Select [BusinessType] from " & tableName & " where BusinessType = @BusinessType", db.Connection, tx)
                cmdExists.CommandType = CommandType.Text
                Dim cmdUpdate As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Update " & tableName & " Set [BusinessType] = @BusinessType,[BusinessTypeDsc] = @BusinessTypeDsc,[BusinessTypeCategory] = @BusinessTypeCategory,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [BusinessType]= @BusinessType", db.Connection, tx)
                cmdUpdate.CommandType = CommandType.Text
                Dim cmdInsert As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & tableName & "([BusinessType],[BusinessTypeDsc],[BusinessTypeCategory],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@BusinessType,@BusinessTypeDsc,@BusinessTypeCategory,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", db.Connection, tx)
                cmdInsert.CommandType = CommandType.Text
                Try
                    For Each m As Models.BusinessTypeModel In BusinessTypeModels
                        Dim exists As Boolean = False
                        cmdExists.Parameters.Clear()
                        ' Keys are written and compared as Guid.ToString text, and every other
                        ' method here uses that same form, so the string form must stay identical
                        ' everywhere.
                        cmdExists.Parameters.AddWithValue("@BusinessType", m.BusinessType.ToString)

                        Try
                            Using Sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmdExists.ExecuteReaderAsync
                                ' Only the presence of a row matters, so the reader is drained
                                ' just to set the flag.
                                While Sdr.Read
                                    exists = True
                                End While
                            End Using

                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdExists)
                            Return replyContext
                        End Try

                        If exists Then
                            cmdUpdate.Parameters.Clear()
                            cmdUpdate.Parameters.AddWithValue("@BusinessType", m.BusinessType.ToString)
                            cmdUpdate.Parameters.AddWithValue("@BusinessTypeDsc", m.BusinessTypeDsc)
                            cmdUpdate.Parameters.AddWithValue("@BusinessTypeCategory", m.BusinessTypeCategory)
                            cmdUpdate.Parameters.AddWithValue("@Archive", m.Archive)
                            ' RecordInSync True means the row now matches the server:
                            ' ModifiedDateTime is cleared and LastSyncDateTime is stamped with the
                            ' local time now. False marks a local edit: ModifiedDateTime is
                            ' stamped now and the model's own LastSyncDateTime is kept.
                            If RecordInSync Then
                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                ' Times are stored as text in yyyy-MM-dd HH:mm:ss.fff local time,
                                ' for example 2024-01-05 09:03:07.125. The fixed width means these
                                ' strings sort in date order.
                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                            Else
                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                            End If

                            Try
                                Await cmdUpdate.ExecuteNonQueryAsync
                            Catch ex As Exception
                                replyContext.Success = False
                                replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                                Return replyContext
                            End Try

                        Else
                            ' New rows always start with RecordDeleted 0 because the insert text
                            ' hard codes it, so they show up in lookups straight away.
                            cmdInsert.Parameters.Clear()
                            cmdInsert.Parameters.AddWithValue("@BusinessType", m.BusinessType.ToString)
                            cmdInsert.Parameters.AddWithValue("@BusinessTypeDsc", m.BusinessTypeDsc)
                            cmdInsert.Parameters.AddWithValue("@BusinessTypeCategory", m.BusinessTypeCategory)
                            cmdInsert.Parameters.AddWithValue("@Archive", m.Archive)
                            If RecordInSync Then
                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                            Else
                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                            End If

                            Try
                                Await cmdInsert.ExecuteNonQueryAsync
                            Catch ex As Exception
                                replyContext.Success = False
                                replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                                Return replyContext
                            End Try

                        End If

                    Next
                Catch ex As Exception
                    ' Catches failures outside the per-command handlers, such as reading a model.
                    ' The connection string is reported instead of a command.
                    replyContext.Success = False
                    replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = "Connection String : " & db.Connection.ConnectionString
                    Return replyContext
                End Try

                ' Reached only when every model succeeded. With an empty list nothing is written
                ' and the new reply is returned as created.
                tx.Commit()
            End Using

        End Using

        Return replyContext

    End Function

    ''' <summary>
    ''' Removes one record locally. When the record is in sync with the server the row is deleted
    ''' outright. Otherwise it is only flagged RecordDeleted = 1, which keeps the row in the table
    ''' but hides it from BusinessTypeLookupAsync.
    ''' </summary>
    Public Async Function DeleteBusinessTypeToSyncAsync(RecordInSync As Boolean, BusinessType As System.Guid) As Task(Of ServerReplyContext)
        '------------------------------------------------------------------------
        'Delete the passed record
        '------------------------------------------------------------------------

        Dim replyContext As New ServerReplyContext
        Dim tableName As String = "tblBusinessType"
        If UseMasterDatabase Then
            tableName = tableName & "Master"
        End If

        Using db As DatabaseConnection = New DatabaseConnection
            Using tx As Microsoft.Data.Sqlite.SqliteTransaction = db.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using cmdDelete As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & tableName & " where [BusinessType] = @BusinessType", db.Connection, tx)
                        cmdDelete.CommandType = CommandType.Text
                        Try
                            cmdDelete.Parameters.AddWithValue("@BusinessType", BusinessType.ToString)
                            Await cmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            ' The exception is recorded in the reply rather than thrown, and
                            ' execution continues to the commit below.
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                        End Try
                    End Using
                Else
                    Using cmdSetDeleted As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [BusinessType] = @BusinessType", db.Connection, tx)
                        cmdSetDeleted.CommandType = CommandType.Text
                        Try
                            cmdSetDeleted.Parameters.AddWithValue("@BusinessType", BusinessType.ToString)
                            Await cmdSetDeleted.ExecuteNonQueryAsync
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSetDeleted)
                        End Try
                    End Using
                End If

                ' Runs whether or not the command above succeeded, so callers must check
                ' replyContext.Success to know the outcome.
                tx.Commit()

            End Using
        End Using

        Return replyContext

    End Function

    ''' <summary>
    ''' Same choice between a hard delete and a soft delete as the single record version, applied to
    ''' a set of keys in one statement.
    ''' </summary>
    Public Async Function DeleteBusinessTypeListToSyncAsync(RecordInSync As Boolean, syncBusinessTypeGuids As List(Of Guid)) As Task(Of ServerReplyContext)

        Dim replyContext As New ServerReplyContext
        Dim tableName As String = "tblBusinessType"
        If UseMasterDatabase Then
            tableName = tableName & "Master"
        End If

        ' Builds a quoted, comma separated list for the In clause. For two Guids a and b the loop
        ' yields 'a','b': the comma is added only once the list is non-empty, so there is no
        ' leading comma.
        Dim guidList As String = ""
        For Each g As Guid In syncBusinessTypeGuids
            If Not guidList = "" Then
                guidList = guidList & ","
            End If
            guidList = guidList & "'" & g.ToString & "'"
        Next

        Using db As DatabaseConnection = New DatabaseConnection
            Using tx As Microsoft.Data.Sqlite.SqliteTransaction = db.Connection.BeginTransaction(True)
                ' The key list is embedded in the SQL text rather than passed as parameters, so
                ' each key is matched in its Guid.ToString form.
                If RecordInSync Then
                    Using cmdDelete As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & tableName & " where [BusinessType] In (" & guidList & ")", db.Connection, tx)
                        cmdDelete.CommandType = CommandType.Text
                        Try
                            Await cmdDelete.ExecuteNonQueryAsync
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdDelete)
                        End Try
                    End Using
                Else
                    Using cmdSetDeleted As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [BusinessType] In (" & guidList & ")", db.Connection, tx)
                        cmdSetDeleted.CommandType = CommandType.Text
                        Try
                            Await cmdSetDeleted.ExecuteNonQueryAsync
                        Catch ex As Exception
                            replyContext.Success = False
                            replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdSetDeleted)
                        End Try
                    End Using
                End If

                ' Commits regardless of the outcome above, so any failure is visible only through
                ' the returned reply.
                tx.Commit()
            End Using
        End Using

        Return replyContext

    End Function

    ''' <summary>
    ''' Returns non-deleted rows as lookup models. Predicate is raw SQL placed in parentheses and
    ''' combined with AND, so it must be a valid boolean expression using the table name that
    ''' UseMasterDatabase selects.
    ''' </summary>
    Public Async Function BusinessTypeLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of Models.LKBusinessTypeModel))
        '------------------------------------------------------------------------
        'Fetch the Lookup list from local datastore
        '------------------------------------------------------------------------

        Dim replyContext = New ServerLKModelListReplyContext(Of Models.LKBusinessTypeModel)
        Dim ModelList As New List(Of Models.LKBusinessTypeModel)

        Dim tableName As String = "tblBusinessType"
        If UseMasterDatabase Then
            tableName = tableName & "Master"
        End If



        Dim sql As String = ""
        ' An empty sort order from the base class falls back to ordering by description.
        Dim strSortOrder As String = GetLookupListSortOrder()
        If strSortOrder = "" Then
            strSortOrder = "order by " & tableName & ".BusinessTypeDsc"
        End If

        sql = LookupSQL()
        If Predicate = "" Then
            ' With no predicate and the non-master table, the final text is Select * from
            ' tblBusinessType where tblBusinessType.RecordDeleted = 0 order by
            ' tblBusinessType.BusinessTypeDsc.
            sql = sql & " where " & tableName & ".RecordDeleted = 0 " & strSortOrder
        Else
            sql = sql & " where (" & Predicate & ") and " & tableName & ".RecordDeleted = 0 " & strSortOrder
        End If


        Using db As DatabaseConnection = New DatabaseConnection
            Using cmd As Microsoft.Data.Sqlite.SqliteCommand = New Microsoft.Data.Sqlite.SqliteCommand(sql, db.Connection)

                Try
                    cmd.CommandType = CommandType.Text
                    Using Sdr As Microsoft.Data.Sqlite.SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While Sdr.Read
                            ModelList.Add(ReadLookup(Sdr))
                        End While
                    End Using
                    ' A query that matches no rows still succeeds, with an empty list.
                    replyContext.ModelList = ModelList
                    Return replyContext

                Catch ex As Exception
                    replyContext.Success = False
                    replyContext.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    replyContext.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return replyContext
                End Try

            End Using
        End Using

    End Function

    ''' <summary>
    ''' Reuses the list lookup with a key predicate, so soft deleted rows are not found either. A
    ''' missing key gives Success with a Nothing model, not an error.
    ''' </summary>
    Public Async Function BusinessTypeLookupItemAsync(BusinessType As System.Guid) As Task(Of ServerLKModelReplyContext(Of Models.LKBusinessTypeModel))
        '------------------------------------------------------------------------
        'Fetch a single Lookup Item from local datastore
        '------------------------------------------------------------------------

        Dim replyContext = New ServerLKModelReplyContext(Of Models.LKBusinessTypeModel)

        Dim tableName As String = "tblBusinessType"
        If UseMasterDatabase Then
            tableName = "tblBusinessTypeMaster"
        End If

        ' Formatting the Guid with {0} gives the same hyphenated text as ToString. For example,
        ' tblBusinessType.BusinessType = 'xxxxxxxx-xxxx-…' matches the stored key text exactly.
        Dim serverResponse As ServerLKModelListReplyContext(Of Models.LKBusinessTypeModel) = Await BusinessTypeLookupAsync(String.Format(tableName & ".BusinessType = '{0}'", BusinessType))
        If serverResponse.Success Then
            replyContext.Model = serverResponse.ModelList.FirstOrDefault
        Else
            ' Only the error context is carried over. The empty string is passed as the second
            ' SetError argument.
            replyContext.SetError(serverResponse.ErrorContext, "")
        End If

        Return replyContext

    End Function

#End Region

#Region "API Calls"

    ''' <summary>
    ''' Paging and the archive flag travel as a query string. With the defaults this is
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000, because String.Format writes the Boolean
    ''' as True or False.
    ''' </summary>
    Public Async Function GetBusinessTypeModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of Models.BusinessTypeModel))

        Dim predicate As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetModelListAsync(Of Models.BusinessTypeModel)("BusinessType/GetBusinessTypeModelList", predicate).ConfigureAwait(False)

    End Function

    Public Async Function GetBusinessTypeModelAsync(BusinessType As System.Guid) As Task(Of ServerModelReplyContext(Of Models.BusinessTypeModel))
        '------------------------------------------------------------------------
        'Get Model from datastore
        '------------------------------------------------------------------------

        Dim predicate As String = String.Format("BusinessType={0}", BusinessType)
        ' ConfigureAwait(False) lets the call resume off the caller's synchronization context.
        ' Only the base call's awaited result is passed back.
        Return Await GetModelAsync(Of BusinessTypeModel)("BusinessType", predicate).ConfigureAwait(False)

    End Function

    Public Async Function UpdateBusinessTypeModelAsync(BusinessTypeModel As Models.BusinessTypeModel) As Task(Of ServerReplyContext)
        '------------------------------------------------------------------------
        'Updates Model in datastore
        '------------------------------------------------------------------------

        Dim replyContext As ServerReplyContext = Await UpdateModelAsync(Of BusinessTypeModel)("BusinessType", BusinessTypeModel).ConfigureAwait(False)

        ' Change tracking is cleared only after a successful save, so a model whose save failed
        ' still reports its changes.
        If replyContext.Success Then
            BusinessTypeModel.AcceptAllChanges()
        End If

        Return replyContext

    End Function

    ''' <summary>
    ''' Sends only the models that are added, modified or deleted. A non-empty input where none of
    ''' these apply still calls the service, with an empty list. An empty input skips the call and
    ''' returns a new reply.
    ''' </summary>
    Public Async Function UpdateBusinessTypeModelListAsync(BusinessTypeModels As List(Of Models.BusinessTypeModel)) As Task(Of ServerReplyContext)
        '------------------------------------------------------------------------
        'Updates Model in datastore
        '------------------------------------------------------------------------

        If BusinessTypeModels.Count > 0 Then
            '--------------------------------------
            'Post any models that need updating
            '--------------------------------------
            Dim changedModels As List(Of BusinessTypeModel) = (From m In BusinessTypeModels
                                                            Where m.IsAddedOrModified Or m.IsDeleted
                                                            Select m).ToList

            ' The filtered list is passed on, and the same list is used below, so only the models
            ' actually sent have their changes accepted.
            Dim replyContext As ServerReplyContext = Await UpdateModelListAsync(Of BusinessTypeModel)("BusinessType", changedModels).ConfigureAwait(False)
            If replyContext.Success Then
                For Each m As BusinessTypeModel In changedModels
                    m.AcceptAllChanges()
                Next
            End If

            Return replyContext

        Else
            Return New ServerReplyContext
        End If

    End Function

    Public Async Function GetBusinessTypeToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As Core.DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of Models.BusinessTypeModel))

        ' Fetches server records for the sync window, delegating paging, customer, owner and split
        ' mode handling to the base method under the BusinessType resource name.
        Return Await GetToSyncAsync(Of BusinessTypeModel)("BusinessType", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)

    End Function

    Public Async Function UpdateBusinessTypeToSyncAsync(RecordInSync As Boolean, BusinessTypeModel As Models.BusinessTypeModel) As Task(Of ServerReplyContext)

        ' Wraps the single model in a list so that it follows the same transactional upsert and
        ' timestamp rules as a batch of one.
        Dim replyContext As ServerReplyContext = Await UpdateBusinessTypeListToSyncAsync(RecordInSync, New List(Of Models.BusinessTypeModel) From {BusinessTypeModel})

        Return replyContext

    End Function

#End Region

End Class
