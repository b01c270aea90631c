' Keeps a local SQLite copy of language records in step with a remote service and answers lookups
' from that copy. Server calls (list, get, update, fetch for sync) go through generic helpers
' inherited from TortenixBaseProxy, while local writes, deletes and lookups run SQL on
' LocalDatabase's shared connection. Each method that runs SQL on the local table first calls
' ValidateLocalTable, which creates or rebuilds tblLanguage (or tblLanguageMaster when the master
' flag is set) at version 2 and records that version in tblSyncTables. After a successful check
' the table name is cached in LocalDatabase.ValidatedObjectList, so later calls skip the schema
' work. Failures are reported through reply contexts carrying Success and ErrorContext.
Imports System.Runtime.CompilerServices
Imports Tortenix.Core
Imports Tortenix.Models

Public Class LanguageProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The parameterless base constructor still runs implicitly before the key is stored, so both
    ''' constructors leave the base in the same state apart from APIKey.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' ReplyObject is True when the table already existed at the current version, and False when it
    ''' had to be created or rebuilt, meaning the local table is empty. GetLanguageToSyncAsync
    ''' forwards this flag to the sync fetch.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim cReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblLanguage"
        If (UseMasterDatabase) Then
            TableName = TableName & "Master"
        End If
        ' A name only reaches the cache after every step below has succeeded, so a failed check is
        ' retried on the next call instead of being remembered.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then

            ' Raising this number makes every client drop and recreate its local table on the next
            ' validation, which discards any rows not yet synced.
            Dim TableVesion As Integer = 2
            Dim cVer = LocalDatabase.GetLocalObjectVersionNo(TableName)
            ' The version reply is converted to a Boolean reply with False as its value, so
            ' callers see the failure and its error context.
            If Not (cVer.Success) Then
                cReply = cVer.asServerObjectReplyContext(Of Boolean)(False)
                Return cReply
            End If

            Dim tExist = LocalDatabase.TableExists(TableName)
            If Not (tExist.Success) Then
                Return tExist
            End If

            ' Rebuild when the recorded version differs or the table is missing. Example: stored
            ' version 1 with the table present leads to a drop, a create, an update of the version
            ' row to 2, and a reply of False.
            If (cVer.ReplyObject <> TableVesion OrElse tExist.ReplyObject = False) Then
                ' Only drop a table that exists, because dropping a missing table would fail and
                ' abort validation.
                If (tExist.ReplyObject) Then
                    Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If Not (DropReply.Success) Then
                        cReply.Success = False
                        cReply.ErrorContext = DropReply.ErrorContext
                        Return cReply
                    End If
                End If

                Dim cSQL As New System.Text.StringBuilder

                ' Language is stored as text and holds the Guid string. ReadLookup parses it back,
                ' and every write below binds it through Guid.ToString.
                cSQL.AppendLine("CREATE TABLE " & TableName & "(")
                cSQL.AppendLine("  [Language] [text]  Not NULL Primary Key, ")
                cSQL.AppendLine("  [LanguageCode] [nvarchar]  Not NULL, ")
                cSQL.AppendLine("  [LanguageDsc] [nvarchar]  Not NULL, ")
                cSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                cSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                cSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                cSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                Dim CreateReply = LocalDatabase.ExecuteLocalSQL(cSQL.ToString)
                If Not (CreateReply.Success) Then
                    cReply.Success = False
                    cReply.ErrorContext = CreateReply.ErrorContext
                    Return cReply
                End If

                ' A version of -1 is treated as having no row in tblSyncTables yet, so one is
                ' inserted. Any other value means a row exists and only its VersionNo is updated.
                If (cVer.ReplyObject = -1) Then
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & TableVesion.ToString & ")")
                    If Not (CreateReply.Success) Then
                        cReply.Success = False
                        cReply.ErrorContext = CreateReply.ErrorContext
                        Return cReply
                    End If
                Else
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & TableVesion.ToString & " where TableName = '" & TableName & "'")
                    If Not (CreateReply.Success) Then
                        cReply.Success = False
                        cReply.ErrorContext = CreateReply.ErrorContext
                        Return cReply
                    End If
                End If
                ' The table was just created empty, so report False even though validation
                ' succeeded.
                cReply.ReplyObject = False

            End If

            LocalDatabase.ValidatedObjectList.Add(TableName & "")

        End If
        Return cReply
    End Function

    ''' <summary>
    ''' Converts the current reader row into a lookup model. Guid.Parse throws if the stored
    ''' Language text is not a valid Guid. In the lookup methods below, that exception is caught and
    ''' turned into an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As Microsoft.Data.Sqlite.SqliteDataReader) As LKLanguageModel
        Dim cModel As New LKLanguageModel With {
                .Language = Guid.Parse(sdr("Language")),
                .LanguageCode = sdr("LanguageCode"),
                .LanguageDsc = sdr("LanguageDsc"),
                .Archive = sdr("Archive")}
        Return cModel
    End Function

    ''' <summary>
    ''' Returns only the base SELECT with no WHERE or ORDER BY. Both lookup methods append the
    ''' RecordDeleted filter and any other clauses themselves.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblLanguage"
        If (UseMasterDatabase) Then
            TableName = TableName & "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function

    Public Async Function GetLanguageListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = Nothing) As Threading.Tasks.Task(Of ServerModelListReplyContext(Of LanguageModel))
        ' Paging and the archive filter are sent to the server as a query string. For example,
        ' False, 20 and 10 become "IncludeArchive=False&Offset=20&Take=10".
        Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of LanguageModel)("Language/GetLanguageListAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetLanguageAsync(ByVal Language As Guid, Optional ByVal UseMaster As Boolean = Nothing) As Threading.Tasks.Task(Of ServerModelReplyContext(Of LanguageModel))
        Dim Parameters As String = $"Language={Language}"
        Return Await GetAsync(Of LanguageModel)("Language", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdateLanguageAsync(ByVal LanguageModel As LanguageModel, Optional ByVal UseMaster As Boolean = Nothing) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim cReply = Await UpdateAsync(Of LanguageModel)("Language", LanguageModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only after the server confirms the update, so a failed save leaves
        ' the model's pending changes in place and the save can be retried.
        If (cReply.Success) Then LanguageModel.AcceptAllChanges()
        Return cReply
    End Function

    Public Async Function GetLanguageToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of syncLanguageModel))
        ' Validation runs first, both to ensure the table exists and to learn whether it was just
        ' recreated. That flag goes to GetToSyncAsync as the second argument.
        Dim ValRep = ValidateLocalTable(UseMasterDatabase)
        If (ValRep.Success) Then
            Return Await GetToSyncAsync(Of syncLanguageModel)("Language", ValRep.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim cReply As New ServerLKModelListReplyContext(Of syncLanguageModel)
            ' A failed validation is returned as an empty list reply carrying the validation
            ' error.
            cReply.SetError(ValRep.ErrorContext, "")
            Return cReply
        End If
    End Function

    ''' <summary>
    ''' Wraps the single record in a one-item list so that it follows the same upsert path as a
    ''' batch.
    ''' </summary>
    Public Async Function UpdateLanguageToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncLanguageModel As syncLanguageModel, Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        Return Await UpdateLanguageListToSyncAsync(RecordInSync, New List(Of syncLanguageModel) From {
            syncLanguageModel
        }, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each record into the local table. RecordInSync True means the values came from the
    ''' server, so the row is stamped as synced. False means a local edit that still has to be sent,
    ''' so ModifiedDateTime is set.
    ''' </summary>
    Public Async Function UpdateLanguageListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncLanguageModels As List(Of syncLanguageModel), Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)
        Dim cReply As New ServerReplyContext
        Dim ValRep = ValidateLocalTable(UseMasterDatabase)
        If Not (ValRep.Success) Then Return ValRep.ToServerReplyContext
        Dim TableName As String = "tblLanguage"
        If (UseMasterDatabase) Then
            TableName = TableName & "Master"
        End If

        ' The three commands are built once and reused for every record; each iteration clears and
        ' rebinds their parameters. The Finally block disposes all three whichever way the loop
        ' ends.
        Dim CheckCommand As New Microsoft.Data.Sqlite.SqliteCommand("Select [Language] from " & TableName & " where Language = @Language", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        Dim UpdateCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set [Language] = @Language,[LanguageCode] = @LanguageCode,[LanguageDsc] = @LanguageDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Language]= @Language", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        Dim InsertCommand As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & TableName & "([Language],[LanguageCode],[LanguageDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Language,@LanguageCode,@LanguageDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        Try
            For Each syncLanguageModel As syncLanguageModel In syncLanguageModels
                Dim RowExists As Boolean = False

                ' A brand-new database cannot hold the row yet, so the existence query is skipped
                ' and the record goes straight to INSERT.
                If (LocalDatabase.IsNewDatabase) Then
                    RowExists = False
                Else

                    CheckCommand.Parameters.Clear()
                    CheckCommand.Parameters.AddWithValue("@Language", syncLanguageModel.Language.ToString)

                    Try
                        Using dr As Microsoft.Data.Sqlite.SqliteDataReader = Await CheckCommand.ExecuteReaderAsync()
                            ' Language is the primary key, so the query returns at most one row.
                            ' Reading any row is enough to choose UPDATE.
                            Do While dr.Read()
                                RowExists = True
                            Loop
                        End Using
                    Catch ex As Exception
                        cReply.Success = False
                        cReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        cReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckCommand)
                        ' A failed existence check returns at once. Rows written earlier in the
                        ' batch stay written, because no transaction wraps the loop.
                        Return cReply
                    End Try

                End If

                If (RowExists) Then

                    ' The UPDATE never touches RecordDeleted, so a row already flagged as deleted
                    ' keeps that flag when it is overwritten.
                    UpdateCommand.Parameters.Clear()
                    UpdateCommand.Parameters.AddWithValue("@Language", syncLanguageModel.Language.ToString)
                    UpdateCommand.Parameters.AddWithValue("@LanguageCode", syncLanguageModel.LanguageCode)
                    UpdateCommand.Parameters.AddWithValue("@LanguageDsc", syncLanguageModel.LanguageDsc)
                    UpdateCommand.Parameters.AddWithValue("@Archive", syncLanguageModel.Archive)

                    ' A synced row has a null ModifiedDateTime and a LastSyncDateTime of now. A
                    ' local edit has a ModifiedDateTime of now and keeps the model's own
                    ' LastSyncDateTime. Both are written as "yyyy-MM-dd HH:mm" text, so seconds
                    ' are dropped (14:05:59 is stored as 14:05).
                    If (RecordInSync) Then
                        UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                    Else
                        UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{syncLanguageModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                    End If

                    Try
                        Await UpdateCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        cReply.Success = False
                        cReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        cReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                        Return cReply
                    End Try

                Else

                    ' New rows are always inserted with RecordDeleted set to 0 by the SQL itself,
                    ' so they are visible to the lookup queries.
                    InsertCommand.Parameters.Clear()
                    InsertCommand.Parameters.AddWithValue("@Language", syncLanguageModel.Language.ToString)
                    InsertCommand.Parameters.AddWithValue("@LanguageCode", syncLanguageModel.LanguageCode)
                    InsertCommand.Parameters.AddWithValue("@LanguageDsc", syncLanguageModel.LanguageDsc)
                    InsertCommand.Parameters.AddWithValue("@Archive", syncLanguageModel.Archive)

                    If (RecordInSync) Then
                        InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                    Else
                        InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", $"{Date.Now:yyyy-MM-dd HH:mm}")
                        InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", $"{syncLanguageModel.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                    End If

                    Try
                        Await InsertCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        cReply.Success = False
                        cReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        cReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                        ' Unlike the check and update failures, an insert failure leaves the loop
                        ' and falls through to the common return, after the Finally block has
                        ' disposed the commands.
                        Exit For
                    End Try

                End If

            Next
        Catch ex As Exception
            ' Errors outside the per-command handlers, such as a failure while enumerating the
            ' list, are recorded together with the local connection string.
            cReply.Success = False
            cReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            cReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            CheckCommand.Dispose()
            UpdateCommand.Dispose()
            InsertCommand.Dispose()
        End Try

        Return cReply
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False only sets RecordDeleted to 1, which hides
    ''' the row from both lookup queries but keeps it in the table. A Language with no matching row
    ''' affects nothing and still returns success.
    ''' </summary>
    Public Async Function DeleteLanguageToSyncAsync(ByVal RecordInSync As Boolean, ByVal Language As Guid, Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)

        Dim ValRep = ValidateLocalTable(UseMasterDatabase)
        If Not (ValRep.Success) Then Return ValRep.ToServerReplyContext
        Dim TableName As String = "tblLanguage"
        If (UseMasterDatabase) Then
            TableName = TableName & "Master"
        End If

        Dim cReply As New ServerReplyContext

        If (RecordInSync) Then
            Dim cCommand As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [Language] = @Language", LocalDatabase.LocalDatabaseConnection)
            Using (cCommand)
                cCommand.CommandType = CommandType.Text

                cCommand.Parameters.AddWithValue("@Language", Language.ToString)

                Try
                    Await cCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    cReply.Success = False
                    cReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    cReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cCommand)
                End Try

            End Using
        Else
            Dim cCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Language] = @Language", LocalDatabase.LocalDatabaseConnection)
            Using (cCommand)
                cCommand.CommandType = CommandType.Text

                cCommand.Parameters.AddWithValue("@Language", Language.ToString)

                Try
                    Await cCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    cReply.Success = False
                    cReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    cReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cCommand)
                End Try

            End Using
        End If

        Return cReply
    End Function

    ''' <summary>
    ''' Builds one statement for the whole list. Each Guid is quoted and joined with commas, so two
    ''' ids become "'id1','id2'" inside IN (...). Hard delete versus soft delete follows
    ''' RecordInSync, as in DeleteLanguageToSyncAsync.
    ''' </summary>
    Public Async Function DeleteLanguageListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncLanguageGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerReplyContext)

        Dim ValRep = ValidateLocalTable(UseMasterDatabase)
        If Not (ValRep.Success) Then Return ValRep.ToServerReplyContext
        Dim TableName As String = "tblLanguage"
        If (UseMasterDatabase) Then
            TableName = TableName & "Master"
        End If

        Dim InClause As String = ""
        For Each _Language In syncLanguageGuids
            ' A comma is added only once the clause already holds an entry, which avoids a leading
            ' comma.
            If Not (InClause = "") Then InClause = InClause & ","
            InClause = InClause & $"'{_Language.ToString}'"
        Next

        Dim cReply As New ServerReplyContext

        If (RecordInSync) Then
            Dim cCommand As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & TableName & " where [Language] In (" & InClause & ")", LocalDatabase.LocalDatabaseConnection)
            Using (cCommand)
                cCommand.CommandType = CommandType.Text

                Try
                    Await cCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    cReply.Success = False
                    cReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    cReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cCommand)
                End Try

            End Using
        Else
            Dim cCommand As New Microsoft.Data.Sqlite.SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Language] In (" & InClause & ")", LocalDatabase.LocalDatabaseConnection)
            Using (cCommand)
                cCommand.CommandType = CommandType.Text

                Try
                    Await cCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    cReply.Success = False
                    cReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    cReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cCommand)
                End Try

            End Using
        End If

        Return cReply
    End Function

    ''' <summary>
    ''' Returns all rows not flagged as deleted, optionally narrowed by Predicate. Predicate is raw
    ''' SQL and is inserted into the statement as written.
    ''' </summary>
    Public Async Function LanguageLookupAsync(ByVal Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerLKModelListReplyContext(Of LKLanguageModel))
        Dim cReply As New ServerLKModelListReplyContext(Of LKLanguageModel)
        Dim ValRep = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblLanguage"
        If (UseMasterDatabase) Then
            TableName = TableName & "Master"
        End If
        If (ValRep.Success) Then

            Dim cSQL As String = ""
            ' The sort comes from the base class's GetLookupListSortOrder. When that returns an
            ' empty string, results are ordered by LanguageCode.
            Dim OrderBy As String = GetLookupListSortOrder()
            If (OrderBy = "") Then OrderBy = "order by " & TableName & ".LanguageCode"

            cSQL = LookupSQL(UseMasterDatabase)
            If (Predicate = "") Then
                ' Example: with no predicate the statement becomes "Select * from tblLanguage
                ' where tblLanguage.RecordDeleted = 0 order by tblLanguage.LanguageCode".
                cSQL = cSQL & " where " & TableName & ".RecordDeleted = 0 " & OrderBy
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass
                ' the RecordDeleted filter.
                cSQL = cSQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
            End If

            Dim cCommand As New Microsoft.Data.Sqlite.SqliteCommand(cSQL, LocalDatabase.LocalDatabaseConnection)
            Using (cCommand)
                cCommand.CommandType = CommandType.Text
                Try
                    Using dr As Microsoft.Data.Sqlite.SqliteDataReader = Await cCommand.ExecuteReaderAsync
                        Do While dr.Read
                            cReply.ModelList.Add(ReadLookup(dr))
                        Loop
                    End Using
                    ' On success the reply keeps its initial Success state, with ModelList holding
                    ' the rows in query order.
                    Return cReply
                Catch ex As Exception
                    cReply.Success = False
                    cReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    cReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cCommand)
                    Return cReply
                End Try
            End Using

        Else
            cReply.Success = False
            cReply.ErrorContext = ValRep.ErrorContext
        End If

        Return cReply

    End Function

    ''' <summary>
    ''' Looks up one visible row by Guid. If nothing matches, or the row is soft-deleted, Model is
    ''' left unassigned and the reply is still returned without an error.
    ''' </summary>
    Public Async Function LanguageLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Threading.Tasks.Task(Of ServerLKModelReplyContext(Of LKLanguageModel))
        Dim ValRep = ValidateLocalTable(UseMasterDatabase)
        If Not (ValRep.Success) Then Return New ServerLKModelReplyContext(Of LKLanguageModel) With {.Success = False, .ErrorContext = ValRep.ErrorContext}
        Dim TableName As String = "tblLanguage"
        If (UseMasterDatabase) Then
            TableName = TableName & "Master"
        End If
        Dim cReply As New ServerLKModelReplyContext(Of LKLanguageModel)
        ' The id is placed into the SQL as a quoted Guid string, which matches how the write
        ' methods store Language through Guid.ToString.
        Dim cCommand As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where Language = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)

        Using cCommand
            cCommand.CommandType = CommandType.Text

            Try
                Using dr As Microsoft.Data.Sqlite.SqliteDataReader = Await cCommand.ExecuteReaderAsync
                    ' Language is the primary key, so at most one row is read. If there were more,
                    ' the last one read would win.
                    Do While dr.Read
                        cReply.Model = ReadLookup(dr)
                    Loop
                End Using
                Return cReply
            Catch ex As Exception
                cReply.Success = False
                cReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                cReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cCommand)
                Return cReply
            End Try

        End Using

    End Function

End Class
