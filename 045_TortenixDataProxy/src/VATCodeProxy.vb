' Keeps a local SQLite copy of VAT codes in step with a server and serves lookups from that copy.
' Server calls for list, get, update and fetch-to-sync go through generic helpers using a
' "VATCode" route. Local work goes through LocalDatabase against tblVATCode, or tblVATCodeMaster
' when the master flag is set. Every local operation first calls ValidateLocalTable, which creates
' or rebuilds the table to the expected schema version and remembers each table name once it
' succeeds. The sync writers upsert or delete rows and stamp ModifiedDateTime or LastSyncDateTime,
' and the lookup readers skip rows flagged RecordDeleted and map each row through ReadLookup.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json


''' <summary>
''' The table name "tblVATCode", with its optional "Master" suffix, is rebuilt separately in each
''' method and in LookupSQL, so a rename has to be made in every one of them.
''' </summary>
Public Class VATCodeProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Parameterless constructor that sets no APIKey here.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub

    ''' <summary>
    ''' Visual Basic inserts an implicit call to the base parameterless constructor before the key
    ''' is stored, because no MyBase.New call is written.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' ReplyObject is True when the table was already current and False when it had to be created
    ''' or rebuilt, so callers can tell a fresh empty table from one that may hold data. Any failing
    ''' step returns Success False with that step's ErrorContext.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As Xperios.Core.ServerObjectReplyContext(Of Boolean)
        Dim vReply As Xperios.Core.ServerObjectReplyContext(Of Boolean) = New Xperios.Core.ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim vTableName As String = "tblVATCode"
        If UseMasterDatabase = True Then
            vTableName = vTableName & "Master"
        End If
        ' Once a name is in ValidatedObjectList, later calls return the initial True without
        ' touching the database. A failed validation returns before the name is added, so the next
        ' call retries it.
        If LocalDatabase.ValidatedObjectList.Contains(vTableName) = False Then
            ' Proceed!
            Dim vTargetVersionNo As Integer = 2
            ' Get the current version from the database if it exists
            Dim vObjectVersionReply As Xperios.Core.ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(vTableName)
            If vObjectVersionReply.Success = False Then
                ' Turns the failed integer reply into a Boolean reply that carries False and the
                ' original error.
                vReply = vObjectVersionReply.AsServerObjectReplyContext(Of Boolean)(False)
                Return vReply
            End If

            Dim vObjectExistsReply As Xperios.Core.ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(vTableName)
            If vObjectExistsReply.Success = False Then
                Return vObjectExistsReply
            End If

            ' A rebuild happens when the stored version differs or the table is missing. For
            ' example, version 1 with the table present is dropped and recreated, while version 2
            ' with the table missing is only created.
            If vObjectVersionReply.ReplyObject <> vTargetVersionNo OrElse vObjectExistsReply.ReplyObject = False Then
                ' We don't have the right version of the object!
                If vObjectExistsReply.ReplyObject = True Then
                    ' Get rid of the old version
                    Dim vReply2 As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & vTableName)
                    If vReply2.Success = False Then
                        vReply.Success = False
                        vReply.ErrorContext = vReply2.ErrorContext
                        Return vReply
                    End If
                End If
                Dim vSQL As New System.Text.StringBuilder
                ' These column names must match the ones read in ReadLookup and written by the
                ' sync commands. SQLite accepts the bracketed type names and maps them by
                ' affinity, so [nvarchar] stores text while [bit], [boolean] and [datetime] get
                ' numeric affinity.
                vSQL.AppendLine("CREATE TABLE " & vTableName & "(")
                vSQL.AppendLine("  [VATCode] [text]  Not NULL Primary Key, ")
                vSQL.AppendLine("  [VATCodeDsc] [nvarchar]  Not NULL, ")
                vSQL.AppendLine("  [VATRate] [real]  Not NULL, ")
                vSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                vSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                vSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                vSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim vReply3 = LocalDatabase.ExecuteLocalSQL(vSQL.ToString)
                If vReply3.Success = False Then
                    vReply.Success = False
                    vReply.ErrorContext = vReply3.ErrorContext
                    Return vReply
                End If
                ' A version of -1 is treated as no registration for this table, so a new
                ' tblSyncTables row is inserted. Any other value, including an outdated one, is
                ' overwritten in place.
                If vObjectVersionReply.ReplyObject() = -1 Then
                    vReply3 = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & vTableName & "'," & vTargetVersionNo & ")")
                    If vReply3.Success = False Then
                        vReply.Success = False
                        vReply.ErrorContext = vReply3.ErrorContext
                        Return vReply
                    End If
                Else
                    vReply3 = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & vTargetVersionNo & " where TableName = '" & vTableName & "'")
                    If vReply3.Success = False Then
                        vReply.Success = False
                        vReply.ErrorContext = vReply3.ErrorContext
                        Return vReply
                    End If
                End If
                ' Tells callers that the table has just been created and is empty.
                vReply.ReplyObject = False
            End If
            ' Reached only when every step above succeeded.
            LocalDatabase.ValidatedObjectList.Add(vTableName)
        End If
        Return vReply
    End Function

    ''' <summary>
    ''' VATCode is stored as text and parsed back into a Guid, so a key that is not a Guid string
    ''' makes Guid.Parse throw, and the lookup callers turn that into a failed reply. RecordDeleted
    ''' and the two timestamp columns are not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKVATCodeModel
        Dim vModel As New LKVATCodeModel
        vModel.VATCode = Guid.Parse(CType(sdr("VATCode"), String))
        vModel.VATCodeDsc = CType(sdr("VATCodeDsc"), String)
        vModel.VATRate = CType(sdr("VATRate"), Single)
        vModel.Archive = CType(sdr("Archive"), Boolean)
        Return vModel
    End Function


    ''' <summary>
    ''' Gives the unfiltered select that both lookup methods extend with their own where clause, for
    ''' example "Select * from tblVATCodeMaster" when the master flag is set.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim RetVal As String = "tblVATCode"
        If UseMasterDatabase = True Then
            RetVal = RetVal & "Master"
        End If
        Return "Select * from " & RetVal & ""
    End Function

    Public Async Function GetVATCodeListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of VATCodeModel))
        ' Builds a query string such as "IncludeArchive=True&Offset=0&Take=50". The Boolean
        ' interpolates as True or False, and Offset and Take page the server's list.
        Dim vParameterList As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of VATCodeModel)("VATCode/GetVATCodeListAsync", vParameterList, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetVATCodeAsync(VATCode As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of VATCodeModel))
        ' The Guid interpolates in its default hyphenated form.
        Dim vParameterList As String = $"VATCode={VATCode}"
        Return Await GetAsync(Of VATCodeModel)("VATCode", vParameterList, UseMaster).ConfigureAwait(False)
    End Function


    Public Async Function UpdateVATCodeAsync(VATCodeModel As VATCodeModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim vReply As ServerReplyContext = Await UpdateAsync(Of VATCodeModel)("VATCode", VATCodeModel, UseMaster).ConfigureAwait(False)
        ' AcceptAllChanges is called on the caller's model only after the server reports success.
        If vReply.Success = True Then
            VATCodeModel.AcceptAllChanges()
        End If
        Return vReply
    End Function

    Public Async Function GetVATCodeToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncVATCodeModel))
        ' Validation runs first so the local table exists before rows are fetched. Its
        ' ReplyObject, which is False right after a rebuild, is passed on to GetToSyncAsync.
        Dim vValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vValidateReply.Success = True Then
            Return Await GetToSyncAsync(Of syncVATCodeModel)("VATCode", vValidateReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' When validation fails, no server call is made and the validation error is copied
            ' into an empty list reply.
            Dim vReply As New ServerLKModelListReplyContext(Of syncVATCodeModel)
            vReply.SetError(vValidateReply.ErrorContext, "")
            Return vReply
        End If
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so single and batch updates share one upsert path
    ''' and its error handling.
    ''' </summary>
    Public Async Function UpdateVATCodeToSyncAsync(RecordInSync As Boolean, syncVATCodeModel As syncVATCodeModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vModelList As List(Of syncVATCodeModel) = New List(Of syncVATCodeModel)
        vModelList.Add(syncVATCodeModel)
        Return Await UpdateVATCodeListToSyncAsync(RecordInSync, vModelList, UseMasterDatabase)
    End Function


    ''' <summary>
    ''' Upserts each model using three reusable parameterised commands: an existence check, an
    ''' UPDATE for keys found and an INSERT for new keys. With RecordInSync True, ModifiedDateTime
    ''' is cleared and LastSyncDateTime is stamped with now. With False, ModifiedDateTime gets now
    ''' and the model's own LastSyncDateTime is kept. No transaction surrounds the loop, so a
    ''' failure part way leaves earlier models written.
    ''' </summary>
    Public Async Function UpdateVATCodeListToSyncAsync(RecordInSync As Boolean, syncVATCodeModels As List(Of syncVATCodeModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vValidateReply As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vValidateReply.Success = False Then
            Return vValidateReply.ToServerReplyContext()
        End If

        Dim vTableName As String = "tblVATCode"
        If UseMasterDatabase = True Then
            vTableName = vTableName & "Master"
        End If

        Dim sdr As SqliteDataReader

        ' Check if the record exists
        Dim vCheckCommand As SqliteCommand = New SqliteCommand("Select [VATCode] from " & vTableName & " where VATCode = @VATCode", LocalDatabase.LocalDatabaseConnection)
        vCheckCommand.CommandType = System.Data.CommandType.Text

        ' Update Sql Command if the record is there
        Dim vInsertCommand As SqliteCommand = New SqliteCommand("Update " & vTableName & " Set [VATCode] = @VATCode,[VATCodeDsc] = @VATCodeDsc,[VATRate] = @VATRate,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VATCode]= @VATCode", LocalDatabase.LocalDatabaseConnection)
        vInsertCommand.CommandType = CommandType.Text

        ' Insert Sql Command if the record isn't there
        Dim vUpdateCommand As SqliteCommand = New SqliteCommand("Insert into " & vTableName & "([VATCode],[VATCodeDsc],[VATRate],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VATCode,@VATCodeDsc,@VATRate,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        vUpdateCommand.CommandType = CommandType.Text

        ' Catch any errors
        Dim vReply As ServerReplyContext = New ServerReplyContext()
        Try
            For Each syncVATCodeModel In syncVATCodeModels
                ' Check if the record exists
                Dim vRecordExists As Boolean = False
                ' A brand-new database has no rows, so the existence query is skipped and every
                ' model goes to the INSERT.
                If LocalDatabase.IsNewDatabase Then
                    vRecordExists = False
                Else
                    ' Parameters are cleared on each pass because the same command objects are
                    ' reused for every model in the loop.
                    vCheckCommand.Parameters.Clear()

                    vCheckCommand.Parameters.AddWithValue("@VATCode", syncVATCodeModel.VATCode.ToString)

                    Try
                        sdr = Await vCheckCommand.ExecuteReaderAsync()
                        Using (sdr)
                            ' Reading any row means the key exists, and with VATCode as primary
                            ' key there is at most one such row.
                            Do While sdr.Read()
                                vRecordExists = True
                            Loop
                        End Using
                    Catch ex As Exception
                        vReply.Success = False
                        vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        vReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vCheckCommand)
                        ' Returning from here still runs the outer Finally, so all three commands
                        ' are disposed.
                        Return vReply
                    End Try
                End If

                If vRecordExists = True Then
                    vInsertCommand.Parameters.Clear()
                    Try
                        vInsertCommand.Parameters.AddWithValue("@VATCode", syncVATCodeModel.VATCode.ToString)
                        vInsertCommand.Parameters.AddWithValue("@VATCodeDsc", syncVATCodeModel.VATCodeDsc)
                        vInsertCommand.Parameters.AddWithValue("@VATRate", syncVATCodeModel.VATRate)
                        vInsertCommand.Parameters.AddWithValue("@Archive", syncVATCodeModel.Archive)
                        If RecordInSync = True Then
                            vInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Times are written as text to the minute in the form "yyyy-MM-dd
                            ' HH:mm", so seconds are dropped and two writes within the same minute
                            ' get equal stamps.
                            vInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            vInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            ' The model's LastSyncDateTime is reformatted the same way, so it also
                            ' loses its seconds.
                            vInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncVATCodeModel.LastSyncDateTime))
                        End If
                        Await vInsertCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        vReply.Success = False
                        vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        vReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vInsertCommand)
                        Return vReply
                    End Try
                Else
                Try
                    vUpdateCommand.Parameters.Clear()
                    vUpdateCommand.Parameters.AddWithValue("@VATCode", syncVATCodeModel.VATCode.ToString)
                        vUpdateCommand.Parameters.AddWithValue("@VATCodeDsc", syncVATCodeModel.VATCodeDsc)
                        vUpdateCommand.Parameters.AddWithValue("@VATRate", syncVATCodeModel.VATRate)
                        vUpdateCommand.Parameters.AddWithValue("@Archive", syncVATCodeModel.Archive)
                    If RecordInSync = True Then
                        vUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        vUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                    Else
                        vUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        vUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncVATCodeModel.LastSyncDateTime))
                    End If

                    Await vUpdateCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        vReply.Success = False
                        vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        vReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vUpdateCommand)
                        ' An INSERT error leaves the loop with Exit For rather than returning.
                        ' Later models are still skipped, and Finally disposes the commands before
                        ' the error reply is returned.
                        Exit For
                    End Try
                End If

            Next
        Catch ex As Exception
            ' Catches anything outside the per-command handlers and records the connection string
            ' as extra information instead of a command dump.
            vReply.Success = False
            vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
            vReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            vCheckCommand.Dispose()
            vInsertCommand.Dispose()
            vUpdateCommand.Dispose()
        End Try
        Return vReply
    End Function

    ''' <summary>
    ''' Errors do not return early: the reply falls through with Success False. A key that matches
    ''' no row changes nothing and still reports success.
    ''' </summary>
    Public Async Function DeleteVATCodeToSyncAsync(RecordInSync As Boolean, VATCode As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Check if the local table exists
        Dim vValidateReply As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vValidateReply.Success = False Then
            Return vValidateReply.ToServerReplyContext
        End If

        ' determine the local table name
        Dim vTableName As String = "tblVATCode"
        If UseMasterDatabase = True Then
            vTableName = vTableName & "Master"
        End If


        Dim vReply As ServerReplyContext = New ServerReplyContext()


        ' Two options here.  If the record is in sync, we can just delete it.
        ' if not, we set the RecordDeleted flag in it's place.
        If RecordInSync = True Then
            Using vInsertCommand As SqliteCommand = New SqliteCommand("Delete from " & vTableName & " where [VATCode] = @VATCode", LocalDatabase.LocalDatabaseConnection)
                vInsertCommand.CommandType = CommandType.Text
                Try
                    ' The key is bound as text in the same hyphenated form the sync writers store,
                    ' so the comparison matches stored VATCode values.
                    vInsertCommand.Parameters.AddWithValue("@VATCode", VATCode.ToString)
                    Await vInsertCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    vReply.Success = False
                    vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    vReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vInsertCommand)
                End Try
            End Using
        Else
            Using vUpdateCommand As SqliteCommand = New SqliteCommand("Update " & vTableName & " Set RecordDeleted = 1 where [VATCode] = @VATCode", LocalDatabase.LocalDatabaseConnection)
                vUpdateCommand.CommandType = CommandType.Text
                Try
                    vUpdateCommand.Parameters.AddWithValue("@VATCode", VATCode.ToString)
                    Await vUpdateCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    vReply.Success = False
                    vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    vReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vUpdateCommand)
                End Try
            End Using
        End If
        Return vReply
    End Function

    ''' <summary>
    ''' Batch form of DeleteVATCodeToSyncAsync that applies one DELETE, or one soft-delete UPDATE,
    ''' to all keys at once through an IN list.
    ''' </summary>
    Public Async Function DeleteVATCodeListToSyncAsync(RecordInSync As Boolean, syncVATCodeGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Check if the local table exists
        Dim vValidateReply As Xperios.Core.ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vValidateReply.Success = False Then
            Return vValidateReply.ToServerReplyContext
        End If

        ' determine the local table name
        Dim vTableName As String = "tblVATCode"
        If UseMasterDatabase = True Then
            vTableName = vTableName & "Master"
        End If

        Dim vInList As String = ""
        ' Each Guid is quoted and the results are comma-joined, so two codes give
        ' "'guid1','guid2'", and the text goes into the SQL itself rather than being bound. An
        ' empty list produces "In ()".
        For Each Code In syncVATCodeGuids
            If vInList <> "" Then
                vInList = vInList & ","
            End If
            vInList = vInList & "'" & Code.ToString & "'"
        Next

        Dim vReply As ServerReplyContext = New ServerReplyContext()

        ' Two options here.  If the record is in sync, we can just delete it.
        ' if not, we set the RecordDeleted flag in it's place.
        If RecordInSync = True Then
            Using vInsertCommand As SqliteCommand = New SqliteCommand("Delete from " & vTableName & " where [VATCode] In (" & vInList & ")", LocalDatabase.LocalDatabaseConnection)
                vInsertCommand.CommandType = CommandType.Text
                Try
                    Await vInsertCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    vReply.Success = False
                    vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    vReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vInsertCommand)
                End Try
            End Using
        Else
            Using vUpdateCommand As SqliteCommand = New SqliteCommand("Update " & vTableName & " Set RecordDeleted = 1 where [VATCode] In (" & vInList & ")", LocalDatabase.LocalDatabaseConnection)
                vUpdateCommand.CommandType = CommandType.Text
                Try
                    Await vUpdateCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    vReply.Success = False
                    vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    vReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vUpdateCommand)
                End Try
            End Using
        End If
        Return vReply
    End Function

    ''' <summary>
    ''' Returns all non-deleted rows as lookup models. Predicate is raw SQL that is wrapped in
    ''' parentheses and ANDed with the RecordDeleted filter. The table name is built before the
    ''' validation result is checked.
    ''' </summary>
    Public Async Function VATCodeLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKVATCodeModel))
        Dim vReply As New ServerLKModelListReplyContext(Of LKVATCodeModel)
        Dim vValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim vTableName As String = "tblVATCode"
        If UseMasterDatabase = True Then
            vTableName = vTableName & "Master"
        End If
        If vValidateReply.Success = True Then
            Dim vPredicate As String = ""
            ' When GetLookupListSortOrder returns an empty string, rows fall back to being ordered
            ' by description.
            Dim vSortOrder As String = GetLookupListSortOrder()
            If vSortOrder = "" Then
                vSortOrder = "order by " & vTableName & ".VATCodeDsc"
            End If
            vPredicate = LookupSQL(UseMasterDatabase)

            If Predicate = "" Then
                vPredicate = vPredicate & " where " & vTableName & ".RecordDeleted = 0 " & vSortOrder
            Else
                ' For example, Predicate "Archive = 0" on the main table gives "Select * from
                ' tblVATCode where (Archive = 0) and tblVATCode.RecordDeleted = 0 order by
                ' tblVATCode.VATCodeDsc". The parentheses keep an OR inside Predicate from
                ' bypassing the deleted-row filter.
                vPredicate = vPredicate & " where (" & Predicate & ") and " & vTableName & ".RecordDeleted = 0 " & vSortOrder
            End If
            Dim sdr As SqliteDataReader

            ' Define the retrieval command
            Using vRetrieveCommand As SqliteCommand = New SqliteCommand(vPredicate, LocalDatabase.LocalDatabaseConnection)
                Try
                    vRetrieveCommand.CommandType = CommandType.Text
                    sdr = Await vRetrieveCommand.ExecuteReaderAsync()
                    Using (sdr)
                        Do While sdr.Read()
                            ' A mapping error from ReadLookup, such as a non-Guid key, lands in
                            ' the Catch. The rows added before it stay in ModelList, and the reply
                            ' is returned with Success False.
                            vReply.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                Catch ex As Exception
                    vReply.Success = False
                    vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    vReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vRetrieveCommand)
                    Return vReply
                End Try
            End Using
        Else
            ' When validation fails, no query runs and the validation error is passed on.
            vReply.Success = False
            vReply.ErrorContext = vValidateReply.ErrorContext
            Return vReply
        End If

        Return vReply
    End Function

    ''' <summary>
    ''' Fetches one non-deleted row by key. If no row matches, Model is never assigned and Success
    ''' is left unchanged, so callers have to check Model as well as Success.
    ''' </summary>
    Public Async Function VATCodeLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKVATCodeModel))
        Dim vValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If vValidateReply.Success = False Then
            Return New ServerLKModelReplyContext(Of LKVATCodeModel) With {.Success = False, .ErrorContext = vValidateReply.ErrorContext}
        End If

        Dim vTableName As String = "tblVATCode"
        If UseMasterDatabase = True Then
            vTableName = vTableName & "Master"
        End If

        Dim vReply As New ServerLKModelReplyContext(Of LKVATCodeModel)
        Dim sdr As SqliteDataReader

        ' Retrieve the item
        Dim vRetrievesql As String = LookupSQL(UseMasterDatabase) & String.Format(" where VATCode = '{0}' and " & vTableName & ".RecordDeleted=0 ", ID.ToString())
        Using vRetrieveCommand As SqliteCommand = New SqliteCommand(vRetrievesql, LocalDatabase.LocalDatabaseConnection)
            Try
                vRetrieveCommand.CommandType = CommandType.Text
                sdr = Await vRetrieveCommand.ExecuteReaderAsync()
                Using (sdr)
                    ' With VATCode as primary key at most one row comes back; if several did, the
                    ' last one read would be kept.
                    Do While sdr.Read()
                        vReply.Model = ReadLookup(sdr)
                    Loop
                End Using
            Catch ex As Exception
                vReply.Success = False
                vReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                vReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(vRetrieveCommand)
            End Try
        End Using
        Return vReply
    End Function

End Class
