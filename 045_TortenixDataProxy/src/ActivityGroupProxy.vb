' Bridges activity group records between a remote service and a local SQLite copy. Remote reads
' and updates go through generic helpers that take an endpoint name and a query string or model.
' Every local method first calls ValidateLocalTable, which creates or rebuilds the table when its
' recorded schema version differs from 3, and then reads, upserts, hard-deletes or soft-deletes
' rows. The UseMaster/UseMasterDatabase flag switches every local statement to the table name with
' "Master" appended. A table that passes validation is remembered in
' LocalDatabase.ValidatedObjectList, so the schema check runs once per table name while that list
' holds the name.
Imports System.Reflection
Imports System.Text
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Public Class ActivityGroupProxy : Inherits TortenixBaseProxy

    Public Sub New()

    End Sub
    ''' <summary>
    ''' Stores the key on the APIKey property inherited from TortenixBaseProxy.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub
    ''' <summary>
    ''' Returns ReplyObject True when the table was already current and False when it was just
    ''' created or rebuilt, so sync callers can tell that the local copy is empty. Success is False,
    ''' with the failing step's error, if any database step fails. For example, a stored version of
    ''' 2 with the table present leads to a drop, create and index, then tblSyncTables is set to 3
    ''' and ReplyObject is False.
    ''' </summary>
    Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim src As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblActivityGroup"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        ' Once a name is in the list, every later call skips all database work. The name is added
        ' only at the end of a successful path, so a failed check is retried on the next call.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' Any stored version other than this one causes the table to be dropped and recreated
            ' empty, so raising it discards every cached row on the next validation.
            Dim tableVersionNo As Integer = 3
            Dim srLocalVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If srLocalVersionNo.Success = False Then
                ' Converts the version lookup failure into a Boolean reply. The table is not
                ' marked validated.
                src = srLocalVersionNo.asServerObjectReplyContext(Of Boolean)(Nothing)
            Else
                Dim srTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
                ' Already the same reply type, so the existence check's error is passed back
                ' unchanged.
                If Not srTableExists.Success Then Return srTableExists
                ' Version and table both match, so nothing is rebuilt. Execution continues to the
                ' point where the name is marked validated.
                If srLocalVersionNo.ReplyObject = tableVersionNo AndAlso srTableExists.ReplyObject Then

                Else


                    ' Rows are not copied before the drop, so a version mismatch on an existing
                    ' table loses its contents.
                    If srTableExists.ReplyObject Then
                        Dim sr As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName)
                        If Not sr.Success Then
                            src.Success = False
                            src.ErrorContext = sr.ErrorContext
                            Return src
                        End If
                    End If
                    Dim TableCreateSQL As New StringBuilder
                    ' ActivityGroup holds the Guid as text, which matches the Guid.ToString values
                    ' bound by inserts and lookups. RecordDeleted marks soft deletes.
                    ' ModifiedDateTime is set for local edits and cleared for rows written as in
                    ' sync.
                    TableCreateSQL.AppendLine("CREATE TABLE " & TableName & "(")
                    TableCreateSQL.AppendLine("  [ActivityGroup] [text]  Not NULL Primary Key, ")
                    TableCreateSQL.AppendLine("  [ActivityGroupDsc] [nvarchar]  Not NULL, ")
                    TableCreateSQL.AppendLine("  [Archive] [bit]  Not NULL, ")
                    TableCreateSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                    TableCreateSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                    TableCreateSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                    Dim cr As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(TableCreateSQL.ToString)
                    If Not cr.Success Then
                        src.Success = False
                        src.ErrorContext = cr.ErrorContext
                        Return src
                    End If
                    TableCreateSQL = New StringBuilder
                    ' Indexes the key column, which the existence check, the deletes and the
                    ' lookups all filter on.
                    TableCreateSQL.AppendLine("CREATE INDEX " & TableName & "_ActivityGroup On " & TableName & " (ActivityGroup)")
                    cr = LocalDatabase.ExecuteLocalSQL(TableCreateSQL.ToString)
                    If Not cr.Success Then
                        src.Success = False
                        src.ErrorContext = cr.ErrorContext
                        Return src
                    End If
                    ' A version of -1 is handled as having no tblSyncTables row, so one is
                    ' inserted. Any other value updates the existing row.
                    If srLocalVersionNo.ReplyObject = -1 Then
                        cr = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & tableVersionNo & ")")
                        If Not cr.Success Then
                            src.Success = False
                            src.ErrorContext = cr.ErrorContext
                            Return src
                        End If
                    Else
                        cr = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & tableVersionNo & " where TableName = '" & TableName & "'")
                        If Not cr.Success Then
                            src.Success = False
                            src.ErrorContext = cr.ErrorContext
                            Return src
                        End If
                    End If
                    ' Tells callers the table was rebuilt rather than already current.
                    src.ReplyObject = False
                End If
                LocalDatabase.ValidatedObjectList.Add(TableName)
            End If
        End If

        Return src
    End Function
    ''' <summary>
    ''' Maps the reader's current row to a lookup model using only three columns. Guid.Parse throws
    ''' if the stored text is not a Guid, and the caller's Catch turns that into a failed reply.
    ''' </summary>
    Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKActivityGroupModel
        Dim Item As New LKActivityGroupModel With
           {
           .ActivityGroup = Guid.Parse(sdr("ActivityGroup")),
        .ActivityGroupDsc = sdr("ActivityGroupDsc"),
        .Archive = sdr("Archive")
        }
        Return Item
    End Function
    ''' <summary>
    ''' Returns an unfiltered select; callers append their own where and order clauses to it.
    ''' </summary>
    Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblActivityGroup"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function
    Public Async Function GetActivityGroupListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityGroupModel))
        ' For example, IncludeArchive True, Offset 0 and Take 50 give
        ' "IncludeArchive=True&Offset=0&Take=50".
        Dim Q As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ActivityGroupModel)("ActivityGroup/GetActivityGroupListAsync", Q, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetActivityGroupAsync(ActivityGroup As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ActivityGroupModel))
        Dim Q As String = String.Format("ActivityGroup={0}", ActivityGroup)
        ' Uses the bare "ActivityGroup" endpoint for a single model. The Guid is formatted in its
        ' default hyphenated form.
        Return Await GetAsync(Of ActivityGroupModel)("ActivityGroup", Q, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetActivityGroupByActivityGroupAsync(ActivityGroup As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityGroupModel))
        Dim Q As String = String.Format("ActivityGroup={0}", ActivityGroup)
        ' Sends the same query as the single fetch but to a list endpoint, so the reply is a model
        ' list.
        Return Await GetListAsync(Of ActivityGroupModel)("ActivityGroup/GetActivityGroupByActivityGroupAsync", Q, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function UpdateActivityGroupAsync(ByVal ActivityGroupModel As ActivityGroupModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim sr As ServerReplyContext = Await UpdateAsync(Of ActivityGroupModel)("ActivityGroup", ActivityGroupModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only after a successful update, so a failed call leaves the model's
        ' pending changes in place for a retry.
        If sr.Success Then ActivityGroupModel.AcceptAllChanges()
        Return sr
    End Function
    Public Async Function GetActivityGroupToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncActivityGroupModel))
        ' Validation runs first so the table exists. Its ReplyObject, False after a rebuild, is
        ' passed on to GetToSyncAsync with the last sync time and paging values.
        Dim srLocal As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If srLocal.Success Then
            Return Await GetToSyncAsync(Of syncActivityGroupModel)("ActivityGroup", srLocal.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' On validation failure, an error reply with an empty model list is returned and no
            ' remote call is made.
            Dim response As New ServerLKModelListReplyContext(Of syncActivityGroupModel)
            response.SetError(srLocal.ErrorContext, "")
            Return response
        End If
    End Function
    Public Async Function UpdateActivityGroupToSyncAsync(RecordInSync As Boolean, syncActivityGroupModel As syncActivityGroupModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list, so inserts and updates follow exactly the
        ' list path.
        Return Await UpdateActivityGroupListToSyncAsync(RecordInSync, New List(Of syncActivityGroupModel) From {syncActivityGroupModel}, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts each item: an existence check picks an update or an insert. With RecordInSync True,
    ''' the row is stamped as received from sync (ModifiedDateTime null, LastSyncDateTime now).
    ''' Otherwise it is stamped as a local edit (ModifiedDateTime now, LastSyncDateTime taken from
    ''' the item). Processing stops at the first failing item, and items written before it stay
    ''' written because no transaction wraps the loop.
    ''' </summary>
    Public Async Function UpdateActivityGroupListToSyncAsync(RecordInSync As Boolean, syncActivityGroupModels As List(Of syncActivityGroupModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim srLocal As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not srLocal.Success Then Return srLocal.ToServerReplyContext
        Dim TableName As String = "tblActivityGroup"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        ' The three commands are built once and reused for every item by clearing their
        ' parameters. The Finally block disposes all of them on every exit.
        Dim SelectExists As New SqliteCommand("Select [ActivityGroup] from " & TableName & " where ActivityGroup = @ActivityGroup", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        Dim UpdateCommand As New SqliteCommand("Update " & TableName & " Set [ActivityGroup] = @ActivityGroup,[ActivityGroupDsc] = @ActivityGroupDsc,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ActivityGroup]= @ActivityGroup", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        ' New rows start with RecordDeleted 0. The update statement never sets RecordDeleted, so a
        ' soft-deleted row stays deleted when it is updated.
        Dim InsertCommand As New SqliteCommand("Insert into " & TableName & "([ActivityGroup],[ActivityGroupDsc],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ActivityGroup,@ActivityGroupDsc,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        Dim sr As New ServerReplyContext
        Try
            For Each item As syncActivityGroupModel In syncActivityGroupModels
                Dim ModelExists As Boolean = False
                ' For a new database the existence query is skipped and every item is inserted. A
                ' key that already exists would then make the insert fail and return an error.
                If LocalDatabase.IsNewDatabase Then
                    ModelExists = False
                Else
                    SelectExists.Parameters.Clear()
                    SelectExists.Parameters.AddWithValue("@ActivityGroup", item.ActivityGroup.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await SelectExists.ExecuteReaderAsync
                            ' Any returned row means the key exists. The loop only drains the
                            ' reader.
                            While sdr.Read
                                ModelExists = True
                            End While
                        End Using
                    Catch ex As Exception
                        sr.Success = False
                        ' The Catch records the exception together with a description of the
                        ' failing command, then returns at once, leaving later items unprocessed.
                        sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SelectExists)
                        Return sr
                    End Try
                End If

                If ModelExists Then
                    UpdateCommand.Parameters.Clear()
                    Try
                        UpdateCommand.Parameters.AddWithValue("@ActivityGroup", item.ActivityGroup.ToString)
                        UpdateCommand.Parameters.AddWithValue("@ActivityGroupDsc", item.ActivityGroupDsc)
                        UpdateCommand.Parameters.AddWithValue("@Archive", item.Archive)
                        If RecordInSync Then
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Times are stored as "yyyy-MM-dd HH:mm" text, so seconds are dropped
                            ' and two writes within one minute store identical values.
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            UpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            UpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", item.LastSyncDateTime))
                        End If
                        ' Every item's row is keyed by its Guid text, so the Where clause matches
                        ' the single row that the existence check found.
                        Await UpdateCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        sr.Success = False
                        sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateCommand)
                        Return sr
                    End Try
                Else

                    Try
                        InsertCommand.Parameters.Clear()
                        InsertCommand.Parameters.AddWithValue("@ActivityGroup", item.ActivityGroup.ToString)
                        InsertCommand.Parameters.AddWithValue("@ActivityGroupDsc", item.ActivityGroupDsc)
                        InsertCommand.Parameters.AddWithValue("@Archive", item.Archive)
                        If RecordInSync Then
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            InsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            ' For a local edit, the item's own LastSyncDateTime is kept, so the
                            ' time of the last sync is not overwritten by the edit.
                            InsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", item.LastSyncDateTime))
                        End If
                        Await InsertCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        sr.Success = False
                        sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                        sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertCommand)
                        Return sr
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches errors raised outside the per-command handlers and records the connection
            ' string in place of a command description.
            sr.Success = False
            sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
            sr.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            SelectExists.Dispose()
            UpdateCommand.Dispose()
            InsertCommand.Dispose()
        End Try
        Return sr
    End Function
    ''' <summary>
    ''' With RecordInSync True the row is physically deleted. Otherwise RecordDeleted is set to 1,
    ''' so the row stays in the table but lookups exclude it. An id that matches nothing affects no
    ''' rows and still returns success.
    ''' </summary>
    Public Async Function DeleteActivityGroupToSyncAsync(RecordInSync As Boolean, ActivityGroup As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim srLocal As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not srLocal.Success Then Return srLocal.ToServerReplyContext
        Dim TableName As String = "tblActivityGroup"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If

        Dim sr As New ServerReplyContext
        If RecordInSync Then
            ' The Using block disposes the command whether the execute succeeds or throws.
            Using DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [ActivityGroup] = @ActivityGroup", LocalDatabase.LocalDatabaseConnection)
                DeleteCommand.CommandType = CommandType.Text
                Try
                    DeleteCommand.Parameters.AddWithValue("@ActivityGroup", ActivityGroup.ToString)
                    Await DeleteCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    sr.Success = False
                    sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        Else
            Using DeleteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivityGroup] = @ActivityGroup", LocalDatabase.LocalDatabaseConnection)
                DeleteCommand.CommandType = CommandType.Text
                Try
                    DeleteCommand.Parameters.AddWithValue("@ActivityGroup", ActivityGroup.ToString)
                    Await DeleteCommand.ExecuteNonQueryAsync
                Catch ex As Exception
                    sr.Success = False
                    sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                End Try
            End Using
        End If
        Return sr
    End Function
    ''' <summary>
    ''' Applies the same hard or soft delete as the single delete, but to every listed Guid in one
    ''' statement.
    ''' </summary>
    Public Async Function DeleteActivityGroupListToSyncAsync(RecordInSync As Boolean, syncActivityGroupGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim srLocal As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not srLocal.Success Then Return srLocal.ToServerReplyContext
        Dim TableName As String = "tblActivityGroup"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        ' Builds a comma-separated list of quoted Guid strings. For example, two ids give
        ' "'id1','id2'", which fills the In clause.
        Dim i As String = ""
        For Each Id As Guid In syncActivityGroupGuids
            If i <> "" Then
                i &= ","
            End If
            i &= "'" & Id.ToString & "'"
        Next

        Dim sr As New ServerReplyContext
        If RecordInSync Then
            ' No Using block here, so the Finally below is what disposes the command.
            Dim DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [ActivityGroup] In (" & i & ")", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}

            Try
                Await DeleteCommand.ExecuteNonQueryAsync
            Catch ex As Exception
                sr.Success = False
                sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
            Finally
                DeleteCommand.Dispose()
            End Try
        Else
            Dim DeleteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivityGroup] In (" & i & ")", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}

            Try
                Await DeleteCommand.ExecuteNonQueryAsync
            Catch ex As Exception
                sr.Success = False
                sr.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
            Finally
                DeleteCommand.Dispose()
            End Try
        End If
        Return sr
    End Function
    ''' <summary>
    ''' Reads non-deleted rows, optionally filtered by a caller-supplied SQL fragment. The sort
    ''' comes from GetLookupListSortOrder and falls back to the description. The table name is
    ''' computed before the validation result is checked, but it is only used on success.
    ''' </summary>
    Public Async Function ActivityGroupLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKActivityGroupModel))
        Dim response As New ServerLKModelListReplyContext(Of LKActivityGroupModel)
        Dim srLocal As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblActivityGroup"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        If srLocal.Success Then
            Dim WCString As String = ""
            Dim spo As String = GetLookupListSortOrder()
            ' The fallback order is qualified with the table name, so it matches whichever of the
            ' two tables is in use.
            If spo = "" Then spo = "order by " & TableName & ".ActivityGroupDsc"
            WCString = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                WCString &= " where " & TableName & ".RecordDeleted = 0 " & spo
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
                ' RecordDeleted filter. For example, "Archive = 0" gives "... where (Archive = 0)
                ' and tblActivityGroup.RecordDeleted = 0 order by
                ' tblActivityGroup.ActivityGroupDsc".
                WCString &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & spo

            End If
            Using cmd As New SqliteCommand(WCString, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            ' If reading fails partway, the rows already added stay in ModelList
                            ' while Success is set to False.
                            response.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    response.Success = False
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
            Return response
        Else
            response.Success = False
            ' The validation error is copied into the reply, and ModelList stays empty.
            response.ErrorContext = srLocal.ErrorContext
            Return response
        End If

    End Function
    ''' <summary>
    ''' Returns the lookup model for one id, excluding soft-deleted rows. When no row matches, Model
    ''' is not assigned. When several rows match, the last one read wins.
    ''' </summary>
    Public Async Function ActivityGroupLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKActivityGroupModel))

        Dim srLocal As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblActivityGroup"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        If srLocal.Success Then
            Dim response As New ServerLKModelReplyContext(Of LKActivityGroupModel)

            ' ID.ToString gives the same hyphenated text that the inserts store, so the string
            ' comparison matches.
            Dim WCString As String = String.Format(LookupSQL(UseMasterDatabase) & " where ActivityGroup = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString)
            Using cmd As New SqliteCommand(WCString, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            response.Model = ReadLookup(sdr)
                        End While
                    End Using
                Catch ex As Exception
                    response.Success = False
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
            Return response
        Else
            ' The reply is built inline here with Success False and the validation error.
            Return New ServerLKModelReplyContext(Of LKActivityGroupModel) With {.Success = False, .ErrorContext = srLocal.ErrorContext}
        End If

    End Function
    ''' <summary>
    ''' Returns the matching non-deleted rows as a sorted list rather than a single model. The
    ''' default sort is unqualified here, unlike in ActivityGroupLookupAsync.
    ''' </summary>
    Public Async Function ActivityGroupLookupByActivityGroupAsync(ActivityGroup As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKActivityGroupModel))
        Dim response As New ServerModelListReplyContext(Of LKActivityGroupModel)
        Dim srLocal As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblActivityGroup"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        If srLocal.Success Then
            Dim WCString As String = ""
            Dim spo As String = GetLookupListSortOrder()
            If spo = "" Then spo = "order by ActivityGroupDsc"
            WCString = LookupSQL(UseMasterDatabase)
            ' The {0} placeholder is filled on the next line with the Guid in its default
            ' hyphenated form.
            WCString = WCString & " where ActivityGroup = '{0}' and " & TableName & ".RecordDeleted=0 " & spo
            Using cmd As New SqliteCommand(String.Format(WCString, ActivityGroup), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            response.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    ' On a failed read, rows read before the error remain in the list and Success
                    ' is False.
                    response.Success = False
                    response.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    response.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
            Return response
        Else
            response.Success = False
            response.ErrorContext = srLocal.ErrorContext
            Return response
        End If

    End Function
End Class
