' PersonaProxy keeps a local SQLite copy of persona records and passes remote list, item,
' description and update calls through to base-class helpers, using the persona GUID as the key.
' Every method that touches the local table first calls ValidateLocalTable. That call creates or
' rebuilds the table when needed and caches the table name in LocalDatabase.ValidatedObjectList,
' so later calls skip the checks. Each method picks tblPersona or tblPersonaMaster from the same
' master flag. Sync writes either insert or update rows, deletes either remove rows or flag
' RecordDeleted, and lookups read only rows whose RecordDeleted is 0.
Imports System.Text
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite
Imports Tortenix.Models
Imports Tortenix

Public Class PersonaProxy
    Inherits TortenixBaseProxy


    ''' <summary>
    ''' Leaves APIKey at whatever the base class gives it; the key can be set later through the
    ''' inherited property.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Stores the key on the base class, where the remote helpers called below can read it.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)

        MyBase.APIKey = APIKey
    End Sub



    ''' <summary>
    ''' Checks the local database to ensure the table exists and is the correct version
    ''' </summary>
    ''' <param name="UseMasterDatabase">When set to true will check the master table MR Database</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' ReplyObject starts True, meaning the table was already valid; it becomes False only
        ' after the table is created or rebuilt, and GetPersonaToSyncAsync passes that flag on.
        Dim ReplyContext As New ServerObjectReplyContext(Of Boolean)
        ReplyContext.ReplyObject = True

        Dim TableName = "tblPersona"
        ' The master flag only adds a suffix, so tblPersona and tblPersonaMaster are validated and
        ' cached separately.
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        ' A name already in the shared list returns True without any database access; the name is
        ' added only at the end of a fully successful run, so a failed run is retried on the next
        ' call.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            Return ReplyContext
        End If
        ' Schema version expected by the CREATE statement below; if the stored version differs,
        ' the table is dropped and recreated.
        Dim CurrentVersionNo = 1
        ' A stored version of -1 is treated below as having no tblSyncTables row for this table,
        ' which selects an insert rather than an update.
        Dim ExistingVersionNoReply = LocalDatabase.GetLocalObjectVersionNo(TableName)
        If ExistingVersionNoReply.Success = False Then
            Return ExistingVersionNoReply.AsServerObjectReplyContext(False)
        End If

        ' This reply already has the Boolean reply type, so on failure it is returned unchanged.
        Dim TableExistsReply = LocalDatabase.TableExists(TableName)
        If TableExistsReply.Success = False Then
            Return TableExistsReply
        End If

        'Check if we need to create the table
        If ExistingVersionNoReply.ReplyObject <> CurrentVersionNo OrElse TableExistsReply.ReplyObject = False Then
            'Table does not exist.
            'First see if it exists
            If TableExistsReply.ReplyObject = True Then
                ' Dropping discards every local persona row, so a version change empties the
                ' table; the False ReplyObject set below is what reports the fresh table to
                ' callers.
                Dim DropResult = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")

                If DropResult.Success = False Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = DropResult.ErrorContext
                    Return ReplyContext
                End If
            End If

            ' Persona holds GUIDs as text, which is why writes use Guid.ToString and ReadLookup
            ' uses Guid.Parse; RecordDeleted is the soft-delete flag, and ModifiedDateTime is left
            ' null when a row is in sync.
            Dim Builder As New StringBuilder
            Builder.AppendLine("CREATE TABLE " & TableName & "(")
            Builder.AppendLine("  [Persona] [text]  Not NULL Primary Key, ")
            Builder.AppendLine("  [PersonaDsc] [nvarchar]  Not NULL, ")
            Builder.AppendLine("  [PersonaFullDsc] [nvarchar]  Not NULL, ")
            Builder.AppendLine("  [Archive] [bit]  Not NULL, ")
            Builder.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            Builder.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            Builder.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

            Dim CreateResult = LocalDatabase.ExecuteLocalSQL(Builder.ToString)
            If CreateResult.Success = False Then
                ReplyContext.Success = False
                ReplyContext.ErrorContext = CreateResult.ErrorContext
                Return ReplyContext
            End If

            ' For example, stored -1 with no table creates the table and inserts the version row;
            ' stored 0 with an existing table drops it, recreates it and updates the row to 1.
            If ExistingVersionNoReply.ReplyObject = -1 Then
                CreateResult = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',1)")
                If CreateResult.Success = False Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = CreateResult.ErrorContext
                    Return ReplyContext
                End If
            Else
                CreateResult = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
                If CreateResult.Success = False Then
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = CreateResult.ErrorContext
                    Return ReplyContext
                End If
            End If
            ' Reached only after a create, so callers can tell a freshly built, empty table from
            ' one that was already valid.
            ReplyContext.ReplyObject = False
        End If
        ' Added only when every step above succeeded, so later calls for this table return at the
        ' cache check.
        LocalDatabase.ValidatedObjectList.Add(TableName)
        Return ReplyContext
    End Function


    ''' <summary>
    ''' Maps the current reader row to a lookup model; the dates and RecordDeleted are not read.
    ''' Guid.Parse throws on malformed Persona text, and the callers' catch blocks turn that into an
    ''' error reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKPersonaModel
        Dim ReturnModel = New LKPersonaModel With {.Persona = System.Guid.Parse(sdr.Item("Persona")), _
                                    .PersonaDsc = sdr.Item("PersonaDsc"), _
                                    .PersonaFullDsc = sdr.Item("PersonaFullDsc"), _
                                    .Archive = sdr.Item("Archive")}
        Return ReturnModel
    End Function


    ''' <summary>
    ''' Returns an unfiltered select of all columns; callers append their own where and order
    ''' clauses.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim TableName = "tblPersona"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function

    ''' <summary>
    ''' Boolean values format as True or False, so the call with no archive, offset 0 and take 50
    ''' sends IncludeArchive=False&amp;Offset=0&amp;Take=50 to the Persona/GetPersonaListAsync
    ''' route.
    ''' </summary>
    Public Shadows Async Function GetPersonaListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Int32, ByVal Take As Int32 _
                                               , Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PersonaModel))
        Dim Parameters = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Dim ReplyContext = Await MyBase.GetListAsync(Of PersonaModel)("Persona/GetPersonaListAsync", Parameters, UseMaster).ConfigureAwait(False)
        Return ReplyContext
    End Function

    Public Shadows Async Function GetPersonaAsync(ByVal Persona As System.Guid _
                                                     , Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of PersonaModel))
        ' Guid formatting gives the hyphenated 36-character form, the same form used for the local
        ' Persona column.
        Dim Parameters = String.Format("Persona={0}", Persona)
        Dim ReplyContext = Await MyBase.GetAsync(Of PersonaModel)("Persona", Parameters, UseMaster).ConfigureAwait(False)
        Return ReplyContext
    End Function

    Public Shadows Async Function GetPersonaPersonaFullDscAsync(ByVal Persona As System.Guid _
                                                , Optional ByVal UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of String))
        Dim Parameters As String = "Persona=" & Persona.ToString
        ' Returns only the full-description string for one persona from the remote side.
        Dim ReplyContext = Await MyBase.GetObjectAsync(Of String)("Persona/GetPersonaPersonaFullDscAsync", Parameters, UseMaster).ConfigureAwait(False)
        Return ReplyContext
    End Function

    Public Shadows Async Function UpdatePersonaAsync(ByVal PersonaModel As PersonaModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim ReplyCtx = Await MyBase.UpdateAsync(Of PersonaModel)("Persona", PersonaModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only on success, so after a failed update the model still carries
        ' its pending changes and can be sent again.
        If ReplyCtx.Success Then
            PersonaModel.AcceptAllChanges()
        End If
        Return ReplyCtx
    End Function

    Public Shadows Async Function GetPersonaToSyncAsync(ByVal LastSyncDateTime As DateTime, ByVal Offset As Int32, ByVal Take As Int32 _
                                                        , Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncPersonaModel))
        ' The local table must be valid first; its ReplyObject (False when just created) is passed
        ' to GetToSyncAsync together with the paging values.
        Dim Reply = ValidateLocalTable(UseMasterDatabase)
        If Reply.Success Then
            Dim ReplyCtx = Await MyBase.GetToSyncAsync(Of syncPersonaModel)("Persona", Reply.ReplyObject _
                                                                     , LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
            Return ReplyCtx
        Else
            ' A validation failure is returned in the list reply type with the validation error
            ' copied into it.
            Dim DatabaseErrorList = New ServerLKModelListReplyContext(Of syncPersonaModel)
            DatabaseErrorList.SetError(Reply.ErrorContext, "")
            Return DatabaseErrorList
        End If

    End Function

    Public Shadows Async Function UpdatePersonaToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncPersonaModel As syncPersonaModel _
                                                    , Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list, so single and batch writes share the same
        ' insert-or-update logic.
        Dim ReplyCtx = Await UpdatePersonaListToSyncAsync(RecordInSync, New List(Of syncPersonaModel) From {syncPersonaModel}, UseMasterDatabase)
        Return ReplyCtx
    End Function

    Public Shadows Async Function UpdatePersonaListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncPersonaModels As List(Of syncPersonaModel) _
                                                        , Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Validation runs before the commands are built, so the table exists with the expected
        ' columns when they execute.
        Dim PreExistReplyContext = ValidateLocalTable(UseMasterDatabase)
        If Not PreExistReplyContext.Success Then
            Return PreExistReplyContext.ToServerReplyContext
        End If
        Dim TableName = "tblPersona"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If

        ' The three commands are built once and reused for every model; only their parameters
        ' change on each pass.
        Dim SQLExists = "Select [Persona] from " & TableName & " where Persona = @Persona"
        Dim SqlExistsCmd As New SqliteCommand(SQLExists, LocalDatabase.LocalDatabaseConnection)
        SqlExistsCmd.CommandType = CommandType.Text

        Dim SQLUpdateCommand = "Update " & TableName & " Set [Persona] = @Persona,[PersonaDsc] = @PersonaDsc,[PersonaFullDsc] = @PersonaFullDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [Persona]= @Persona"
        Dim SqlUpdateCmd As New SqliteCommand(SQLUpdateCommand, LocalDatabase.LocalDatabaseConnection)
        SqlUpdateCmd.CommandType = CommandType.Text

        Dim SQLInsert = "Insert into " & TableName & "([Persona],[PersonaDsc],[PersonaFullDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@Persona,@PersonaDsc,@PersonaFullDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)"
        Dim SqlInsertCmd As New SqliteCommand(SQLInsert, LocalDatabase.LocalDatabaseConnection)
        SqlInsertCmd.CommandType = CommandType.Text

        Dim ReplyContext As New Tortenix.Xperios.Core.ServerReplyContext

        Try

            For Each syncPersonaModel In syncPersonaModels
                Dim RecordExists = False

                ' When the database was just created, the existence query is skipped and every
                ' model goes straight to the insert path.
                If LocalDatabase.IsNewDatabase Then
                    'If we are creating the database for the first time there is no need to check if the record exists.
                    RecordExists = False
                Else
                    ' AddWithValue appends, so parameters must be cleared on every reuse or the
                    ' command would carry duplicate names.
                    SqlExistsCmd.Parameters.Clear()
                    SqlExistsCmd.Parameters.AddWithValue("@Persona", syncPersonaModel.Persona.ToString)
                    Try
                        ' Any returned row marks the record as existing; the primary key allows at
                        ' most one.
                        Using Sdr = Await SqlExistsCmd.ExecuteReaderAsync
                            While Sdr.Read
                                RecordExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        ' Returning here stops the loop, and models written before the failure
                        ' stay written because no transaction surrounds the loop.
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlExistsCmd)
                        Return ReplyContext
                    End Try
                End If

                If RecordExists Then
                    SqlUpdateCmd.Parameters.Clear()
                    Try
                        SqlUpdateCmd.Parameters.AddWithValue("@Persona", syncPersonaModel.Persona.ToString)
                        SqlUpdateCmd.Parameters.AddWithValue("@PersonaDsc", syncPersonaModel.PersonaDsc)
                        SqlUpdateCmd.Parameters.AddWithValue("@PersonaFullDsc", syncPersonaModel.PersonaFullDsc)
                        SqlUpdateCmd.Parameters.AddWithValue("@Archive", syncPersonaModel.Archive)
                        ' In sync means ModifiedDateTime is cleared and LastSyncDateTime is set to
                        ' now; otherwise ModifiedDateTime is set to now to mark a local change,
                        ' and the model's own LastSyncDateTime is kept.
                        If RecordInSync Then
                            SqlUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' The yyyy-MM-dd HH:mm format drops seconds, so a local time of
                            ' 14:05:59 is stored as 14:05.
                            SqlUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            SqlUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            SqlUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncPersonaModel.LastSyncDateTime))
                        End If

                        ' The update does not touch RecordDeleted, so a row already flagged as
                        ' deleted stays hidden from the lookups after it is updated.
                        Await SqlUpdateCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlUpdateCmd)
                        Return ReplyContext
                    End Try
                Else
                    Try
                        ' New rows are always inserted with RecordDeleted 0, as fixed in the SQL
                        ' text above.
                        SqlInsertCmd.Parameters.Clear()
                        SqlInsertCmd.Parameters.AddWithValue("@Persona", syncPersonaModel.Persona.ToString)
                        SqlInsertCmd.Parameters.AddWithValue("@PersonaDsc", syncPersonaModel.PersonaDsc)
                        SqlInsertCmd.Parameters.AddWithValue("@PersonaFullDsc", syncPersonaModel.PersonaFullDsc)
                        SqlInsertCmd.Parameters.AddWithValue("@Archive", syncPersonaModel.Archive)
                        If RecordInSync Then
                            SqlInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            SqlInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            SqlInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            SqlInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncPersonaModel.LastSyncDateTime))
                        End If

                        Await SqlInsertCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ReplyContext.Success = False
                        ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlInsertCmd)
                        Return ReplyContext
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches failures outside the per-command handlers, such as a null model list, and
            ' records the connection string instead of a command dump.
            ReplyContext.Success = False
            ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ReplyContext.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Finally runs on every exit, including the early returns inside the loop, so all
            ' three commands are disposed exactly once.
            SqlExistsCmd.Dispose()
            SqlUpdateCmd.Dispose()
            SqlInsertCmd.Dispose()
        End Try

        Return ReplyContext
    End Function
    ''' <summary>
    ''' RecordInSync chooses a physical delete; otherwise the row is only flagged with RecordDeleted
    ''' 1, so it stays in the table but the lookups no longer return it.
    ''' </summary>
    Public Shadows Async Function DeletePersonaToSyncAsync(ByVal RecordInSync As Boolean, ByVal Persona As System.Guid _
                                                    , Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim PreExistReplyContext = ValidateLocalTable(UseMasterDatabase)
        If Not PreExistReplyContext.Success Then
            Return PreExistReplyContext.ToServerReplyContext
        End If
        Dim TableName = "tblPersona"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        Dim ReplyContext As New Tortenix.Xperios.Core.ServerReplyContext
        If RecordInSync Then
            Using SqlDeleteCmd As New SqliteCommand("Delete from " & TableName & " where [Persona] = @Persona", LocalDatabase.LocalDatabaseConnection)
                SqlDeleteCmd.CommandType = CommandType.Text

                Try
                    SqlDeleteCmd.Parameters.AddWithValue("@Persona", Persona.ToString)
                    ' A GUID with no matching row affects nothing and still returns a successful
                    ' reply.
                    Await SqlDeleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlDeleteCmd)
                End Try
            End Using
        Else
            Using SqlDeleteCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Persona] = @Persona", LocalDatabase.LocalDatabaseConnection)
                SqlDeleteCmd.CommandType = CommandType.Text

                Try
                    SqlDeleteCmd.Parameters.AddWithValue("@Persona", Persona.ToString)
                    Await SqlDeleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlDeleteCmd)
                End Try
            End Using
        End If
        Return ReplyContext
    End Function


    ''' <summary>
    ''' Same choice between physical delete and soft delete as the single-item method, applied to
    ''' every listed GUID in one statement.
    ''' </summary>
    Public Shadows Async Function DeletePersonaListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncPersonaGuids As List(Of System.Guid) _
                                                        , Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim PreExistReplyContext = ValidateLocalTable(UseMasterDatabase)
        If Not PreExistReplyContext.Success Then
            Return PreExistReplyContext.ToServerReplyContext
        End If
        Dim TableName = "tblPersona"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        ' Builds a quoted, comma-separated IN list; two GUIDs give 'guid1','guid2' with no
        ' trailing comma, because the separator is added only when the string is already
        ' non-empty.
        Dim Guids = ""
        For Each syncPersonaGuid In syncPersonaGuids
            If Guids <> "" Then
                Guids = Guids & ","
            End If
            Guids = Guids & "'" & syncPersonaGuid.ToString & "'"
        Next
        Dim ReplyContext As New Tortenix.Xperios.Core.ServerReplyContext
        If RecordInSync Then
            Using SqlDeleteCmd As New SqliteCommand("Delete from " & TableName & " where [Persona] In (" & Guids & ")", LocalDatabase.LocalDatabaseConnection)
                SqlDeleteCmd.CommandType = CommandType.Text

                Try
                    ' A failure is recorded but not returned at once; control falls through to the
                    ' same final return.
                    Await SqlDeleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlDeleteCmd)
                End Try
            End Using
        Else
            Using SqlDeleteCmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [Persona] In (" & Guids & ")", LocalDatabase.LocalDatabaseConnection)
                SqlDeleteCmd.CommandType = CommandType.Text

                Try
                    Await SqlDeleteCmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    ReplyContext.Success = False
                    ReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlDeleteCmd)
                End Try
            End Using
        End If

        Return ReplyContext
    End Function

    Public Shadows Async Function PersonaLookupAsync(Optional ByVal Predicate As String = "" _
                                                        , Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKPersonaModel))
        Dim ReturnReplyContext = New ServerLKModelListReplyContext(Of LKPersonaModel)
        ' Validation failure is checked after the table name is built; in that case no SQL runs
        ' and the validation error is copied into the reply.
        Dim ResultContext = ValidateLocalTable(UseMasterDatabase)
        Dim TableName = "tblPersona"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        If ResultContext.Success Then
            Dim SQL As String = ""
            ' A configured sort order replaces the default ordering by PersonaDsc.
            Dim SortOrder = GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by " & TableName & ".PersonaDsc"
            End If
            SQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SQL = SQL & " where " & TableName & ".RecordDeleted = 0 " & SortOrder
            Else
                ' The caller's predicate is wrapped in parentheses, so an OR inside it cannot
                ' bypass the RecordDeleted filter; for example, Archive=0 gives where (Archive=0)
                ' and tblPersona.RecordDeleted = 0 order by tblPersona.PersonaDsc.
                SQL = SQL & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
            End If

            Using SqlCmd As New SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    SqlCmd.CommandType = CommandType.Text
                    Using sdr = Await SqlCmd.ExecuteReaderAsync
                        While sdr.Read
                            ' Rows are added in query order; no matching row leaves an empty list
                            ' with Success unchanged.
                            ReturnReplyContext.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    ReturnReplyContext.Success = False
                    ReturnReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlCmd)
                End Try
            End Using
        Else
            ReturnReplyContext.Success = False
            ReturnReplyContext.ErrorContext = ResultContext.ErrorContext
        End If

        Return ReturnReplyContext

    End Function

    Public Shadows Async Function PersonaLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKPersonaModel))
        Dim ReturnReplyContext As New ServerLKModelReplyContext(Of LKPersonaModel)
        Dim ResultContext = ValidateLocalTable(UseMasterDatabase)
        Dim TableName = "tblPersona"
        If UseMasterDatabase = True Then
            TableName = TableName & "Master"
        End If
        If ResultContext.Success Then
            ' Looks up one non-deleted row by GUID text; a missing or soft-deleted persona leaves
            ' Model as the new reply set it, with Success unchanged.
            Using SqlCmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where Persona = '{0}' " & "and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    SqlCmd.CommandType = CommandType.Text
                    Using sdr = Await SqlCmd.ExecuteReaderAsync
                        While sdr.Read
                            ' Because Persona is the primary key, this loop assigns at most once.
                            ReturnReplyContext.Model = ReadLookup(sdr)
                        End While
                    End Using
                Catch ex As Exception
                    ReturnReplyContext.Success = False
                    ReturnReplyContext.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    ReturnReplyContext.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(SqlCmd)
                End Try
            End Using
        Else
            ' A failed validation returns a new reply that carries only the error, never a model.
            Return New ServerLKModelReplyContext(Of LKPersonaModel) With {.Success = False, .ErrorContext = ResultContext.ErrorContext}
        End If

        Return ReturnReplyContext

    End Function

End Class
