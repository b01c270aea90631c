' Keeps a local SQLite copy of resource categories in step with a server, and reads lookup lists
' from that copy. The server-facing methods build query strings or pass models to inherited
' helpers (GetListAsync, GetAsync, UpdateAsync, GetToSyncAsync). Before touching the local copy,
' each local method calls ValidateLocalTable, which creates or rebuilds tblResourceCategory (or
' its Master variant) and records its schema version in tblSyncTables. Every local method derives
' the same table name from UseMasterDatabase, so the two tables are kept and validated separately.
' Sync writes upsert by the GUID key, deletes either remove rows or flag RecordDeleted, and the
' lookups skip flagged rows and map each result through ReadLookup.
Imports Tortenix.Models
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite

Public Class ResourceCategoryProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves APIKey unset; the property is settable, so it can be assigned later.
    ''' </summary>
    Sub New()

    End Sub
    ''' <summary>
    ''' Stores the key on the inherited APIKey member.
    ''' </summary>
    Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Shadows hides the base ValidateLocalTable, so calls made through a TortenixBaseProxy
    ''' reference run the base version instead. ReplyObject is True when the table was already
    ''' present at the current version, and False when it had to be created or rebuilt. A success is
    ''' cached in LocalDatabase.ValidatedObjectList, so later calls for the same table name return
    ''' True at once.
    ''' </summary>
    Public Shadows Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        'Checks if the table exists yet, if not create it.
        Dim ContextRet As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' Raising this number makes the next validation drop and recreate the table, discarding
        ' its local rows. Example: stored version 2 with the table present leads to a drop, a
        ' create, VersionNo updated to 3, and a reply of False.
        Dim CurrentTableVersion As Integer = 3
        Dim TableName As String = "tblResourceCategory"
        ' The suffix changes the cache key and the tblSyncTables row, so the master and non-master
        ' tables are versioned and cached independently.
        If (UseMasterDatabase = True) Then
            TableName += "Master"
        End If

        'Ok lets see if we already evaluated this table
        If (LocalDatabase.ValidatedObjectList.Contains(TableName) = True) Then
            'well we already valdiates, lets skip our checks
            Return ContextRet
        End If

        ' A ReplyObject of -1 means tblSyncTables has no row for this table, which later chooses
        ' insert over update.
        Dim VersionRet As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
        If (VersionRet.Success = False) Then
            'something is amiss, report localobjectversion is not working
            Return VersionRet.asServerObjectReplyContext(False)
        End If

        'If we made it this far firstone has passed, No next check if we have the correct table
        Dim TableExistsRet As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
        ' The table is rebuilt if the version differs or the table is missing. A table dropped
        ' elsewhere is therefore recreated even when tblSyncTables still holds version 3.
        If (TableExistsRet.Success = False) Then
            Return TableExistsRet
        End If

        'ok so were ok with the table does not exist
        If (VersionRet.ReplyObject <> CurrentTableVersion) OrElse (TableExistsRet.ReplyObject = False) Then
            'Remove the current table since it probably got upgraded.
            If (TableExistsRet.ReplyObject = True) Then
                ' Dropping discards every local row, so the data has to be fetched again; the
                ' False reply tells callers the table is new.
                Dim drp As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                If drp.Success = False Then
                    ContextRet.Success = False
                    ContextRet.ErrorContext = drp.ErrorContext
                    Return ContextRet
                End If
            End If

            ' ResourceCategory holds the GUID's text form, matching the Guid.ToString() values the
            ' sync methods bind and the Guid.Parse in ReadLookup. As primary key it allows at most
            ' one row per category.
            Dim sql As New Text.StringBuilder
            sql.AppendLine("CREATE TABLE " & TableName & "(")
            sql.AppendLine("  [ResourceCategory] [text]  Not NULL Primary Key, ")
            sql.AppendLine("  [ResourceCategoryDsc] [nvarchar]  Not NULL, ")
            sql.AppendLine("  [ResourceCategoryType] [nvarchar]  Not NULL, ")
            sql.AppendLine("  [Archive] [bit]  Not NULL, ")
            ' RecordDeleted is the flag that both lookups filter on; a null ModifiedDateTime is
            ' what the sync writes store for a record in step with the server.
            sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

            'Create the new table.
            Dim crt = LocalDatabase.ExecuteLocalSQL(sql.ToString)
            If crt.Success = False Then
                ContextRet.Success = False
                ContextRet.ErrorContext = crt.ErrorContext
                Return ContextRet
            End If


            ' -1 means no version row exists yet, so one is inserted. Any other value is an older
            ' version whose row is updated in place.
            If VersionRet.ReplyObject = -1 Then
                'The object did not exist, insert into the database
                crt = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & CurrentTableVersion & ")")
                If crt.Success = False Then
                    ContextRet.Success = False
                    ContextRet.ErrorContext = crt.ErrorContext
                    Return ContextRet
                End If
            Else
                'The object was an older version, just update the version number
                crt = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CurrentTableVersion & " where TableName = '" & TableName & "'")
                If crt.Success = False Then
                    ContextRet.Success = False
                    ContextRet.ErrorContext = crt.ErrorContext
                    Return ContextRet
                End If
            End If

            'Return False because the table got created
            ContextRet.ReplyObject = False
        End If

        'The current table is evaluated so lets add it to the list so it does not get evalutated again.
        LocalDatabase.ValidatedObjectList.Add(TableName & "")
        ' Reached both when the table was already fine and after a successful rebuild. Every
        ' failure returns earlier, so a failed table is never cached and is checked again on the
        ' next call.
        Return ContextRet
    End Function

    ''' <summary>
    ''' Reads columns by name, so the column order of Select * does not matter. Guid.Parse throws on
    ''' malformed key text, and the callers' catch blocks turn that into a failed reply.
    ''' RecordDeleted and the two date columns are not mapped.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKResourceCategoryModel
        Dim Model As New LKResourceCategoryModel With {
            .ResourceCategory = Guid.Parse(CStr(sdr("ResourceCategory"))),
            .ResourceCategoryDsc = CType(sdr("ResourceCategoryDsc"), String),
            .ResourceCategoryType = CType(sdr("ResourceCategoryType"), String),
            .Archive = CType(sdr("Archive"), Boolean)
            }
        Return Model
    End Function

    ''' <summary>
    ''' Returns an unfiltered select. The lookup methods append their own where and order clauses,
    ''' so this string must stay free of trailing clauses.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblResourceCategory"
        If (UseMasterDatabase = True) Then
            TableName += "Master"
        End If
        Return "Select * from " & TableName & ""

    End Function


    Public Async Function GetResourceCategoryListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ResourceCategoryModel))
        ' String.Format writes the Boolean as True or False and the integers plainly, e.g.
        ' IncludeArchive=False&Offset=20&Take=10.
        Dim Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ResourceCategoryModel)("ResourceCategory/GetResourceCategoryListAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetResourceCategoryAsync(ByVal ResourceCategory As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ResourceCategoryModel))
        ' The Guid is written in its default hyphenated form.
        Dim Params As String = String.Format("ResourceCategory={0}", ResourceCategory)
        Return Await GetAsync(Of ResourceCategoryModel)("ResourceCategory", Params, UseMaster).ConfigureAwait(False)
    End Function


    Public Async Function UpdateResourceCategoryAsync(ByVal ResourceCategoryModel As ResourceCategoryModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' AcceptAllChanges runs only after a successful update, so a failed update leaves the
        ' model as it was for a retry.
        Dim retVal As ServerReplyContext = Await UpdateAsync("ResourceCategory", ResourceCategoryModel, UseMaster).ConfigureAwait(False)
        If (retVal.Success = True) Then
            ResourceCategoryModel.AcceptAllChanges()
        End If
        Return retVal
    End Function

    Public Async Function GetResourceCategoryToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncResourceCategoryModel))
        ' Validation runs first so the local table exists. Its ReplyObject, False when the table
        ' was just created, is passed on to GetToSyncAsync.
        Dim CheckRet As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If (CheckRet.Success = True) Then
            Return Await GetToSyncAsync(Of syncResourceCategoryModel)("ResourceCategory", CheckRet.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' Copies the validation error into a new list reply, so callers get the same reply
            ' type on both paths.
            Dim retval As New ServerLKModelListReplyContext(Of syncResourceCategoryModel)
            retval.SetError(CheckRet.ErrorContext, "")
            Return retval
        End If
    End Function

    Public Async Function UpdateResourceCategoryToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncResourceCategoryModel As syncResourceCategoryModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so both entry points share the same upsert
        ' logic.
        Return Await UpdateResourceCategoryListToSyncAsync(RecordInSync, New List(Of syncResourceCategoryModel) From {syncResourceCategoryModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table. With RecordInSync True the row is stored as
    ''' matching the server (ModifiedDateTime null, LastSyncDateTime now); with False it is stamped
    ''' as changed locally (ModifiedDateTime now, LastSyncDateTime taken from the model). The loop
    ''' stops at the first failing record, and each statement runs on its own, so records written
    ''' before it stay written.
    ''' </summary>
    Public Async Function UpdateResourceCategoryListToSyncAsync(RecordInSync As Boolean, syncResourceCategoryModels As List(Of syncResourceCategoryModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        'Lets test if the table exist.
        Dim ValidRet As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If (ValidRet.Success = False) Then
            Return ValidRet.ToServerReplyContext
        End If

        Dim TableName As String = "tblResourceCategory"
        If (UseMasterDatabase = True) Then
            TableName += "Master"
        End If

        ' All three commands are created once and reused for every model, with their parameters
        ' cleared before each bind. The Finally block disposes them on every exit, including the
        ' early Returns.
        Dim CheckCommand As New SqliteCommand("Select [ResourceCategory] from " & TableName & " where ResourceCategory = @ResourceCategory", LocalDatabase.LocalDatabaseConnection)
        CheckCommand.CommandType = CommandType.Text

        ' The update leaves RecordDeleted untouched, so a row already flagged as deleted stays
        ' hidden from lookups after being re-synced; only the insert sets the flag to 0.
        Dim UpdateCommand As New SqliteCommand("Update " & TableName & " Set [ResourceCategory] = @ResourceCategory,[ResourceCategoryDsc] = @ResourceCategoryDsc,[ResourceCategoryType] = @ResourceCategoryType,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ResourceCategory]= @ResourceCategory", LocalDatabase.LocalDatabaseConnection)
        UpdateCommand.CommandType = CommandType.Text

        Dim InsertCommand As New SqliteCommand("Insert into " & TableName & "([ResourceCategory],[ResourceCategoryDsc],[ResourceCategoryType],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ResourceCategory,@ResourceCategoryDsc,@ResourceCategoryType,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        InsertCommand.CommandType = CommandType.Text

        Dim ContextRet As New ServerReplyContext
        Try
            For Each Model In syncResourceCategoryModels
                Dim ModelExists As Boolean = False
                ' On a new database every model is assumed absent and inserted directly, which
                ' skips one select per model. A key repeated in the input list then fails on the
                ' primary key.
                If (LocalDatabase.IsNewDatabase = True) Then
                    ModelExists = False
                Else
                    CheckCommand.Parameters.Clear()
                    ' Bound as GUID text so it matches the text key that the insert writes.
                    CheckCommand.Parameters.AddWithValue("@ResourceCategory", Model.ResourceCategory.ToString())

                    Try
                        Using rdr As SqliteDataReader = Await CheckCommand.ExecuteReaderAsync()
                            ' Reading any row means the key exists; the primary key allows at most
                            ' one.
                            Do While (rdr.Read())
                                ModelExists = True
                            Loop
                        End Using
                    Catch ex As Exception
                        ContextRet.Success = False
                        ContextRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ContextRet.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(CheckCommand)
                        Return ContextRet
                    End Try
                End If
                'ok now we should know if the object is there or not so lets perform the appropriate action
                If (ModelExists = True) Then
                    UpdateCommand.Parameters.Clear()
                    Try
                        UpdateCommand.Parameters.AddWithValue("@ResourceCategory", Model.ResourceCategory.ToString())
                        UpdateCommand.Parameters.AddWithValue("@ResourceCategoryDsc", Model.ResourceCategoryDsc)
                        UpdateCommand.Parameters.AddWithValue("@ResourceCategoryType", Model.ResourceCategoryType)
                        UpdateCommand.Parameters.AddWithValue("@Archive", Model.Archive)
                        If (RecordInSync = True) Then
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Timestamps are stored as text to the minute, so a time of 14:05:59
                            ' is written as 14:05.
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            ' Keeps the model's own last sync time while recording the local
                            ' change time.
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Model.LastSyncDateTime))
                        End If

                        Await UpdateCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ContextRet.Success = False
                        ContextRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ContextRet.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                        Return ContextRet
                    End Try
                Else
                    Try
                        InsertCommand.Parameters.Clear()
                        InsertCommand.Parameters.AddWithValue("@ResourceCategory", Model.ResourceCategory.ToString())
                        InsertCommand.Parameters.AddWithValue("@ResourceCategoryDsc", Model.ResourceCategoryDsc)
                        InsertCommand.Parameters.AddWithValue("@ResourceCategoryType", Model.ResourceCategoryType)
                        InsertCommand.Parameters.AddWithValue("@Archive", Model.Archive)
                        If (RecordInSync = True) Then
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Model.LastSyncDateTime))
                        End If

                        Await InsertCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ContextRet.Success = False
                        ContextRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        ContextRet.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                        ' Unlike the check and update handlers, this leaves the loop with Exit For
                        ' rather than Return. Both give the same failed reply once the Finally
                        ' block has disposed the commands.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches anything thrown outside the per-statement handlers, such as while
            ' enumerating the list. It records the connection string instead of a command text.
            ContextRet.Success = False
            ContextRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString())
            ContextRet.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            CheckCommand.Dispose()
            UpdateCommand.Dispose()
            InsertCommand.Dispose()
        End Try

        Return ContextRet

    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright; False only sets RecordDeleted, so both lookups
    ''' stop returning it. A key with no matching row changes nothing and is not reported as an
    ''' error.
    ''' </summary>
    Public Async Function DeleteResourceCategoryToSyncAsync(ByVal RecordInSync As Boolean, ByVal ResourceCategory As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        'Lets test if the table exist.
        Dim ValidRet As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If (ValidRet.Success = False) Then
            Return ValidRet.ToServerReplyContext
        End If

        Dim TableName As String = "tblResourceCategory"
        If (UseMasterDatabase = True) Then
            TableName += "Master"
        End If

        Dim ContextRet As New ServerReplyContext

        If (RecordInSync = True) Then
            'remove the record from the local table.
            Dim DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [ResourceCategory] = @ResourceCategory", LocalDatabase.LocalDatabaseConnection)
            Try
                DeleteCommand.CommandType = CommandType.Text
                DeleteCommand.Parameters.AddWithValue("@ResourceCategory", ResourceCategory.ToString())
                Await DeleteCommand.ExecuteNonQueryAsync
            Catch ex As Exception
                ContextRet.Success = False
                ContextRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ContextRet.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
            Finally
                DeleteCommand.Dispose()
            End Try

        Else
            'Instead flag the record as deleted
            Dim DeleteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ResourceCategory] = @ResourceCategory", LocalDatabase.LocalDatabaseConnection)
            Try
                DeleteCommand.CommandType = CommandType.Text
                DeleteCommand.Parameters.AddWithValue("@ResourceCategory", ResourceCategory.ToString())
                Await DeleteCommand.ExecuteNonQueryAsync
            Catch ex As Exception
                ContextRet.Success = False
                ContextRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ContextRet.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
            Finally
                DeleteCommand.Dispose()
            End Try
        End If

        Return ContextRet

    End Function

    ''' <summary>
    ''' Makes the same choice between removing and flagging as DeleteResourceCategoryToSyncAsync,
    ''' but for many keys in a single statement.
    ''' </summary>
    Public Async Function DeleteResourceCategoryListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncResourceCategoryGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        'Lets test if the table exist.
        Dim ValidRet As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        If (ValidRet.Success = False) Then
            Return ValidRet.ToServerReplyContext
        End If

        Dim TableName As String = "tblResourceCategory"
        If (UseMasterDatabase = True) Then
            TableName += "Master"
        End If

        'Lets create our inlist.
        Dim InList As String = ""
        ' Each GUID is quoted and the values are comma-joined. Two keys g1 and g2 give 'g1','g2',
        ' so the statement ends In ('g1','g2') and matches the text keys.
        For Each CategoryGuid In syncResourceCategoryGuids
            If (InList <> "") Then
                InList += ","
            End If
            InList &= "'" & CategoryGuid.ToString & "'"
        Next

        Dim ContextRet As New ServerReplyContext

        If (RecordInSync = True) Then
            'remove the record from the local table.
            Dim DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [ResourceCategory] In (" & InList & ")", LocalDatabase.LocalDatabaseConnection)
            Try
                DeleteCommand.CommandType = CommandType.Text
                Await DeleteCommand.ExecuteNonQueryAsync
            Catch ex As Exception
                ContextRet.Success = False
                ContextRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ContextRet.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
            Finally
                DeleteCommand.Dispose()
            End Try

        Else
            'Instead flag the record as deleted
            Dim DeleteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ResourceCategory] In (" & InList & ")", LocalDatabase.LocalDatabaseConnection)
            Try
                DeleteCommand.CommandType = CommandType.Text
                Await DeleteCommand.ExecuteNonQueryAsync
            Catch ex As Exception
                ContextRet.Success = False
                ContextRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ContextRet.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
            Finally
                DeleteCommand.Dispose()
            End Try
        End If

        Return ContextRet

    End Function

    ''' <summary>
    ''' Returns rows not flagged as deleted, optionally narrowed by Predicate. Predicate is SQL text
    ''' placed into the where clause and may name columns through the table name.
    ''' </summary>
    Public Async Function ResourceCategoryLookupAsync(Optional ByVal Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKResourceCategoryModel))
        Dim ContextRet As New ServerLKModelListReplyContext(Of LKResourceCategoryModel)
        Dim TableValidRet As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblResourceCategory"
        If (UseMasterDatabase = True) Then
            TableName += "Master"
        End If
        If (TableValidRet.Success = True) Then
            Dim comm As String = ""
            ' An empty sort order from the base class falls back to ordering by description. A
            ' non-empty one is appended as it stands, so it must carry its own order by keyword.
            Dim OrderBy As String = Me.GetLookupListSortOrder()
            If (OrderBy = "") Then OrderBy = "order by " & TableName & ".ResourceCategoryDsc"
            comm = LookupSQL(UseMasterDatabase)
            ' The predicate is wrapped in parentheses so an OR inside it cannot escape the
            ' deletion filter. For example, A or B becomes where (A or B) and
            ' tblResourceCategory.RecordDeleted = 0 order by ...
            If (Predicate = "") Then
                comm += " where " & TableName & ".RecordDeleted = 0 " & OrderBy
            Else
                'Custom query
                comm += " where (" + Predicate + ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
            End If

            Dim cmd As New SqliteCommand(comm, LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                    Do While sdr.Read
                        ContextRet.ModelList.Add(ResourceCategoryProxy.ReadLookup(sdr))
                    Loop

                End Using
                ' Returning inside the Try still runs the Finally, so the command is disposed
                ' before the caller sees the list.
                Return ContextRet
            Catch ex As Exception
                ContextRet.Success = False
                ContextRet.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ContextRet.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return ContextRet
            Finally
                cmd.Dispose()
            End Try
        Else
            ' Passes on the validation error with an empty model list.
            ContextRet.Success = False
            ContextRet.ErrorContext = TableValidRet.ErrorContext
        End If
        Return ContextRet
    End Function

    ''' <summary>
    ''' At most one row can match because ResourceCategory is the primary key, and the loop keeps
    ''' the last row read. With no match, or only a flagged row, the reply comes back without an
    ''' error and with Model left unset.
    ''' </summary>
    Public Async Function ResourceCategoryLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKResourceCategoryModel))

        Dim TableValidRet As ServerObjectReplyContext(Of Boolean) = Me.ValidateLocalTable(UseMasterDatabase)

        If (TableValidRet.Success = True) Then
            Dim TableName As String = "tblResourceCategory"
            If (UseMasterDatabase = True) Then
                TableName += "Master"
            End If
            Dim ModelList As New ServerLKModelReplyContext(Of LKResourceCategoryModel)
            ' LookupSQL's text becomes part of the format string, so it must contain no braces.
            ' The GUID's text form is placed between quotes to match the text key.
            Dim cmd As New SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) & " where ResourceCategory = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync()
                    Do While sdr.Read
                        ModelList.Model = ResourceCategoryProxy.ReadLookup(sdr)
                    Loop

                End Using
                Return ModelList

            Catch ex As Exception
                ModelList.Success = False
                ModelList.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                ModelList.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return ModelList
            Finally
                cmd.Dispose()
            End Try
        Else
            ' A failed validation returns a new reply that carries the validation's ErrorContext.
            Return New ServerLKModelReplyContext(Of LKResourceCategoryModel) With {.Success = False, .ErrorContext = TableValidRet.ErrorContext}
        End If

    End Function

End Class
