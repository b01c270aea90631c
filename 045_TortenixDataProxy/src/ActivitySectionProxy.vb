' Keeps a local SQLite copy of activity-section records in step with a server API and serves
' lookups from it. ValidateLocalTable runs first in every sync and lookup method. It creates or
' rebuilds the plain or "Master" table and records the name in LocalDatabase.ValidatedObjectList,
' so later calls skip the check. Its ReplyObject is False when the table was just built, and that
' flag is passed to the inherited sync fetch. Sync writes upsert rows by key and either delete
' rows or flag them RecordDeleted. Lookups hide flagged rows and map each row through ReadLookup.
Option Strict On
Option Explicit On

Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core

''' <summary>
''' Proxy for activity sections: the API methods delegate to inherited helpers, while the
''' local-database and sync methods work directly on LocalDatabase.LocalDatabaseConnection.
''' </summary>
Public Class ActivitySectionProxy
    Inherits TortenixBaseProxy
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Visual Basic still runs the parameterless base constructor implicitly before APIKey is
    ''' assigned here.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region " Local Database "
    ''' <summary>
    ''' ReplyObject True means the table was already valid at the current version, and False means
    ''' it was created or rebuilt during this call. Success False carries the error from the failing
    ''' step, and the table is then not marked validated.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        'Purpose     : Create the local SQLite table if it does not exist
        'Parameters  : UseMasterDatabase - Create in the master database
        'Returns     : Boolean - success

        Dim Reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblActivitySection"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        ' Once a table name is in the validated list, the call returns True at once without
        ' touching the database.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) = True Then Return Reply
        ' Schema version for this table. When it differs from the number recorded in
        ' tblSyncTables, the existing table is dropped and recreated, and any local rows in it are
        ' lost.
        Dim TableVersionNo As Integer = 4
        Dim LocalTableVersionNo As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
        ' A failed version read is returned as a failure with ReplyObject False, before any schema
        ' work is attempted.
        If LocalTableVersionNo.Success = False Then Return LocalTableVersionNo.asServerObjectReplyContext(False)
        Dim LocalTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
        If LocalTableExists.Success = False Then Return LocalTableExists
        ' Rebuilds when the version differs or the table is absent. For example, recorded version
        ' 3 with the table present leads to a drop, a create and tblSyncTables being updated to 4.
        If LocalTableVersionNo.ReplyObject <> TableVersionNo OrElse LocalTableExists.ReplyObject = False Then
            'Build Tables
            If LocalTableExists.ReplyObject = True Then
                ' The drop runs only when the table exists, so a missing table goes straight to
                ' creation.
                Dim DropReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                If DropReply.Success = False Then
                    Reply.Success = False
                    Reply.ErrorContext = DropReply.ErrorContext
                    Return Reply
                End If
            End If
            Dim Builder As New System.Text.StringBuilder
            Builder.AppendLine("CREATE TABLE " & TableName & "(")
            ' The key is stored as text: every writer and reader passes Guid.ToString values, and
            ' ReadLookup parses them back with Guid.Parse.
            Builder.AppendLine("  [ActivitySection] [text]  Not NULL Primary Key, ")
            Builder.AppendLine("  [ActivitySectionDsc] [nvarchar]  Not NULL, ")
            Builder.AppendLine("  [ActivitySectionNarrative] [nvarchar]  Not NULL, ")
            Builder.AppendLine("  [ImageExists] [bit]  Not NULL, ")
            Builder.AppendLine("  [Archive] [bit]  Not NULL, ")
            ' Soft-delete flag with no default, so every insert must supply it; the sync insert
            ' always writes 0.
            Builder.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            ' Both timestamps are nullable. A sync write in the in-sync state leaves
            ' ModifiedDateTime null, and an out-of-sync write fills it with the current time.
            Builder.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            Builder.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
            Dim CreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(Builder.ToString)
            If CreateReply.Success = False Then
                Reply.Success = False
                Reply.ErrorContext = CreateReply.ErrorContext
                Return Reply
            End If
            ' A recorded version of -1 is treated as "no row in tblSyncTables", so a row is
            ' inserted; any other value updates the existing row.
            If LocalTableVersionNo.ReplyObject = -1 Then
                CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & TableVersionNo.ToString & ")")
                If CreateReply.Success = False Then
                    Reply.Success = False
                    Reply.ErrorContext = CreateReply.ErrorContext
                    Return Reply
                End If
            Else
                CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & TableVersionNo.ToString & " where TableName = '" & TableName & "'")
                If CreateReply.Success = False Then
                    Reply.Success = False
                    Reply.ErrorContext = CreateReply.ErrorContext
                    Return Reply
                End If
            End If
            ' Signals to callers that the table is freshly built and therefore empty.
            Reply.ReplyObject = False
        End If
        ' Only reached when every step succeeded, so a failure leaves the name unlisted and the
        ' next call retries the whole check.
        LocalDatabase.ValidatedObjectList.Add(TableName & "")
        Return Reply
    End Function

    ''' <summary>
    ''' Maps the current reader row into a lookup model. It expects the column names produced by
    ''' LookupSQL, and Guid.Parse throws if the stored key text is not a GUID. RecordDeleted and the
    ''' timestamps are not read.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKActivitySectionModel
        Dim Model As New LKActivitySectionModel
        Model.ActivitySection = Guid.Parse(CType(sdr("ActivitySection"), String))
        Model.ActivitySectionDsc = CType(sdr("ActivitySectionDsc"), String)
        Model.ActivitySectionNarrative = CType(sdr("ActivitySectionNarrative"), String)
        Model.ImageExists = CType(sdr("ImageExists"), Boolean)
        Model.Archive = CType(sdr("Archive"), Boolean)
        Return Model
    End Function

    ''' <summary>
    ''' Returns an unfiltered select over the chosen table; both lookup methods append their own
    ''' where clause and ordering.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblActivitySection"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function

#End Region

#Region " API Calls "
    Public Async Function GetActivitySectionListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivitySectionModel))
        ' Booleans format as True or False and the integers in invariant digits, giving for
        ' example IncludeArchive=False&Offset=0&Take=50.
        Dim Parameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ActivitySectionModel)("ActivitySection/GetActivitySectionListAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetActivitySectionAsync(ByVal ActivitySection As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ActivitySectionModel))
        ' A Guid formatted this way uses the default hyphenated form, the same text used for local
        ' keys.
        Dim Parameters As String = String.Format("ActivitySection={0}", ActivitySection)
        Return Await GetAsync(Of ActivitySectionModel)("ActivitySection", Parameters, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function UpdateActivitySectionAsync(ByVal ActivitySectionModel As ActivitySectionModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Reply As ServerReplyContext = Await UpdateAsync(Of ActivitySectionModel)("ActivitySection", ActivitySectionModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only after a successful server update, so a failed call leaves the
        ' model's pending changes intact for a retry.
        If Reply.Success Then ActivitySectionModel.AcceptAllChanges()
        Return Reply
    End Function

#End Region

#Region " Syncronisation "
    Public Async Function GetActivitySectionToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncActivitySectionModel))
        ' The table must be validated before fetching, because the fetch is given the table's
        ' freshly-built flag.
        Dim LocalTableExists As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTableExists.Success Then
            Return Await GetToSyncAsync(Of syncActivitySectionModel)("ActivitySection", LocalTableExists.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' On validation failure no server call is made, and the reply carries the validation
            ' error with an empty extra message.
            Dim Reply As New ServerLKModelListReplyContext(Of syncActivitySectionModel)
            Reply.SetError(LocalTableExists.ErrorContext, "")
            Return Reply
        End If
    End Function
    Public Async Function UpdateActivitySectionToSyncAsync(RecordInSync As Boolean, syncActivitySectionModel As syncActivitySectionModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Single-record form that wraps the model in a one-item list and reuses the list logic.
        Return Await UpdateActivitySectionListToSyncAsync(RecordInSync, New List(Of syncActivitySectionModel) From {syncActivitySectionModel}, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts each model by key into the local table, processing items in list order. A failure
    ''' stops processing, and rows already written before it stay written.
    ''' </summary>
    Public Async Function UpdateActivitySectionListToSyncAsync(RecordInSync As Boolean, syncActivitySectionModels As List(Of syncActivitySectionModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim LocalTableExists As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTableExists.Success Then
            Dim TableName As String = "tblActivitySection"
            If UseMasterDatabase Then TableName = TableName & "Master"
            ' The three commands are built once and reused for every model; the parameters are
            ' cleared before each use so values do not carry over between items.
            Dim selectCommand As New SqliteCommand("Select [ActivitySection] from " & TableName & " where ActivitySection = @ActivitySection", LocalDatabase.LocalDatabaseConnection)
            selectCommand.CommandType = System.Data.CommandType.Text
            Dim updateCommand As New SqliteCommand("Update " & TableName & " Set [ActivitySection] = @ActivitySection,[ActivitySectionDsc] = @ActivitySectionDsc,[ActivitySectionNarrative] = @ActivitySectionNarrative,[ImageExists] = @ImageExists,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ActivitySection]= @ActivitySection", LocalDatabase.LocalDatabaseConnection)
            updateCommand.CommandType = System.Data.CommandType.Text
            Dim insertCommand As New SqliteCommand("Insert into " & TableName & "([ActivitySection],[ActivitySectionDsc],[ActivitySectionNarrative],[ImageExists],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ActivitySection,@ActivitySectionDsc,@ActivitySectionNarrative,@ImageExists,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
            insertCommand.CommandType = System.Data.CommandType.Text
            Dim Reply As New ServerReplyContext
            Try
                For Each syncActivitySectionModel In syncActivitySectionModels
                    Dim exists As Boolean = False
                    ' For a new database the existence check is skipped and every model takes the
                    ' insert path.
                    If LocalDatabase.IsNewDatabase = False Then
                        selectCommand.Parameters.Clear()
                        selectCommand.Parameters.AddWithValue("@ActivitySection", syncActivitySectionModel.ActivitySection.ToString)
                        Try
                            Using sdr = Await selectCommand.ExecuteReaderAsync
                                ' Any returned row marks the key as present; the primary key means
                                ' at most one row can match.
                                Do While sdr.Read
                                    exists = True
                                Loop
                            End Using
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCommand)
                            ' A failed existence check returns immediately. The Finally block
                            ' below still disposes the commands.
                            Return Reply
                        End Try
                    End If
                    If exists Then
                        updateCommand.Parameters.Clear()
                        Try
                            updateCommand.Parameters.AddWithValue("@ActivitySection", syncActivitySectionModel.ActivitySection.ToString)
                            updateCommand.Parameters.AddWithValue("@ActivitySectionDsc", syncActivitySectionModel.ActivitySectionDsc)
                            updateCommand.Parameters.AddWithValue("@ActivitySectionNarrative", syncActivitySectionModel.ActivitySectionNarrative)
                            updateCommand.Parameters.AddWithValue("@ImageExists", syncActivitySectionModel.ImageExists)
                            updateCommand.Parameters.AddWithValue("@Archive", syncActivitySectionModel.Archive)
                            ' An in-sync write clears ModifiedDateTime and stamps LastSyncDateTime
                            ' with now. An out-of-sync write stamps ModifiedDateTime with now and
                            ' keeps the model's own LastSyncDateTime. Times are stored to the
                            ' minute, so 14:05:59 is written as 14:05.
                            If RecordInSync Then
                                updateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            Else
                                updateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncActivitySectionModel.LastSyncDateTime))
                            End If
                            ' The update also sets ActivitySection to itself, because the key
                            ' parameter is shared between the Set list and the Where clause.
                            Await updateCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCommand)
                            ' Update failures return at once with the failing command's text and
                            ' parameters attached for diagnosis.
                            Return Reply
                        End Try
                    Else
                        Try
                            insertCommand.Parameters.Clear()
                            ' The insert mirrors the update's parameters and adds RecordDeleted as
                            ' 0, so a reinserted key is visible to lookups.
                            insertCommand.Parameters.AddWithValue("@ActivitySection", syncActivitySectionModel.ActivitySection.ToString)
                            insertCommand.Parameters.AddWithValue("@ActivitySectionDsc", syncActivitySectionModel.ActivitySectionDsc)
                            insertCommand.Parameters.AddWithValue("@ActivitySectionNarrative", syncActivitySectionModel.ActivitySectionNarrative)
                            insertCommand.Parameters.AddWithValue("@ImageExists", syncActivitySectionModel.ImageExists)
                            insertCommand.Parameters.AddWithValue("@Archive", syncActivitySectionModel.Archive)
                            If RecordInSync Then
                                insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            Else
                                insertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncActivitySectionModel.LastSyncDateTime))
                            End If
                            Await insertCommand.ExecuteNonQueryAsync
                        Catch ex As Exception
                            Reply.Success = False
                            Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                            Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCommand)
                            ' Leaving the loop here ends processing; the reply already holds the
                            ' error and is returned after the commands are disposed.
                            Exit For
                        End Try
                    End If
                Next
            Catch ex As Exception
                ' Catches anything outside the per-command handlers and attaches the connection
                ' string instead of a command description.
                Reply.Success = False
                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                Reply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
            Finally
                ' Runs on every exit from the Try, including the early returns inside the loop.
                selectCommand.Dispose()
                updateCommand.Dispose()
                insertCommand.Dispose()
            End Try
            Return Reply
        Else
            ' On validation failure nothing is written, and the validation error is converted to a
            ' plain reply.
            Return LocalTableExists.ToServerReplyContext
        End If

    End Function
    ''' <summary>
    ''' An in-sync delete removes the row outright, while an out-of-sync delete only sets
    ''' RecordDeleted so lookups hide it. A key with no matching row affects nothing and still
    ''' reports success.
    ''' </summary>
    Public Async Function DeleteActivitySectionToSyncAsync(RecordInSync As Boolean, ActivitySection As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim LocalTableExists As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTableExists.Success Then
            Dim TableName As String = "tblActivitySection"
            If UseMasterDatabase Then TableName = TableName & "Master"
            Dim Reply As New ServerReplyContext
            If RecordInSync Then
                Using deleteCommand As New SqliteCommand("Delete from " & TableName & " where [ActivitySection] = @ActivitySection", LocalDatabase.LocalDatabaseConnection)
                    deleteCommand.CommandType = System.Data.CommandType.Text
                    Try
                        deleteCommand.Parameters.AddWithValue("@ActivitySection", ActivitySection.ToString)
                        Await deleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        Reply.Success = False
                        Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)
                    End Try
                End Using
            Else
                ' Soft delete keeps the row in the table, with RecordDeleted = 1 excluding it from
                ' both lookup methods.
                Using deleteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivitySection] = @ActivitySection", LocalDatabase.LocalDatabaseConnection)
                    deleteCommand.CommandType = System.Data.CommandType.Text
                    Try
                        deleteCommand.Parameters.AddWithValue("@ActivitySection", ActivitySection.ToString)
                        Await deleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        Reply.Success = False
                        Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)
                    End Try
                End Using
            End If
            Return Reply
        Else
            Return LocalTableExists.ToServerReplyContext
        End If
    End Function
    ''' <summary>
    ''' Bulk form of the delete that applies one statement to all keys through an IN list instead of
    ''' issuing per-key commands.
    ''' </summary>
    Public Async Function DeleteActivitySectionListToSyncAsync(RecordInSync As Boolean, syncActivitySectionGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim LocalTableExists As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If LocalTableExists.Success Then
            Dim TableName As String = "tblActivitySection"
            If UseMasterDatabase Then TableName = TableName & "Master"
            Dim Guids As String = ""
            ' Builds a comma-separated list of quoted GUID strings. Two GUIDs give 'g1','g2',
            ' matching the text form stored in the key column.
            For Each NextGuid In syncActivitySectionGuids
                If Guids <> "" Then Guids = Guids & ","
                Guids = Guids & "'" & NextGuid.ToString & "'"
            Next
            Dim Reply As New ServerReplyContext
            ' The choice between hard and soft delete follows the same RecordInSync rule as the
            ' single-key delete.
            If RecordInSync Then
                Using deleteCommand As New SqliteCommand("Delete from " & TableName & " where [ActivitySection] In (" & Guids & ")", LocalDatabase.LocalDatabaseConnection)
                    deleteCommand.CommandType = System.Data.CommandType.Text
                    Try
                        Await deleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        Reply.Success = False
                        Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)
                    End Try
                End Using
            Else
                Using deleteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ActivitySection] In (" & Guids & ")", LocalDatabase.LocalDatabaseConnection)
                    deleteCommand.CommandType = System.Data.CommandType.Text
                    Try
                        Await deleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        Reply.Success = False
                        Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(deleteCommand)
                    End Try
                End Using
            End If
            ' Success stays at its default unless the statement threw.
            Return Reply
        Else
            Return LocalTableExists.ToServerReplyContext
        End If
    End Function
#End Region

#Region " Local LookUps "
    ''' <summary>
    ''' Lists the non-deleted rows. An optional raw SQL Predicate is wrapped in parentheses and
    ''' ANDed with the RecordDeleted filter, so it can use OR without widening past deleted rows.
    ''' Column references may need the table-name prefix used by the generated clauses.
    ''' </summary>
    Public Async Function ActivitySectionLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKActivitySectionModel))
        Dim Reply As New ServerLKModelListReplyContext(Of LKActivitySectionModel)
        ' Validation runs before the query, so a first lookup on a missing or outdated table
        ' creates it and returns an empty list.
        Dim LocalTableExists As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblActivitySection"
        If UseMasterDatabase Then
            TableName = TableName & "Master"
        End If
        If LocalTableExists.Success Then
            Dim sqlStr As String = ""
            ' A non-empty sort order from the base class must include its own "order by" keyword,
            ' since it is appended as-is; an empty one falls back to ordering by description.
            Dim sortOrder As String = GetLookupListSortOrder()
            If sortOrder = "" Then sortOrder = "order by " & TableName & ".ActivitySectionDsc"
            sqlStr = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                ' For example, with no predicate and the default order, the master table query
                ' ends in "where tblActivitySectionMaster.RecordDeleted = 0 order by
                ' tblActivitySectionMaster.ActivitySectionDsc".
                sqlStr = sqlStr & " where " & TableName & ".RecordDeleted = 0 " & sortOrder
            Else
                sqlStr = sqlStr & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sortOrder
            End If
            Using selectCommand As New SqliteCommand(sqlStr, LocalDatabase.LocalDatabaseConnection)
                Try
                    selectCommand.CommandType = System.Data.CommandType.Text
                    Using sdr = Await selectCommand.ExecuteReaderAsync
                        Do While sdr.Read
                            ' Rows are added in query order, so the list keeps the chosen sort.
                            Reply.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return Reply
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCommand)
                    ' Rows read before a failure remain in ModelList, but Success is set to False.
                    Return Reply
                End Try
            End Using
        Else
            ' A validation failure yields an empty list with the validation error.
            Reply.Success = False
            Reply.ErrorContext = LocalTableExists.ErrorContext
        End If
        Return Reply
    End Function
    ''' <summary>
    ''' Fetches one non-deleted row by key. When none matches, the reply still succeeds and Model
    ''' keeps whatever value the reply type gives it by default.
    ''' </summary>
    Public Async Function ActivitySectionLookupItemAsync(ByVal ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKActivitySectionModel))
        Dim LocalTableExists As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        ' Fails fast with the validation error and no query.
        If LocalTableExists.Success = False Then Return New ServerLKModelReplyContext(Of LKActivitySectionModel) With {.Success = False, .ErrorContext = LocalTableExists.ErrorContext}
        Dim TableName As String = "tblActivitySection"
        If UseMasterDatabase Then TableName = TableName & "Master"
        Dim Reply As New ServerLKModelReplyContext(Of LKActivitySectionModel)
        Using selectCommand As New SqliteCommand(LookupSQL(UseMasterDatabase) & " where ActivitySection = @ActivitySection and " & TableName & ".RecordDeleted=0 ", LocalDatabase.LocalDatabaseConnection)
            Try
                selectCommand.CommandType = System.Data.CommandType.Text
                selectCommand.Parameters.AddWithValue("@ActivitySection", ID.ToString)
                Using sdr = Await selectCommand.ExecuteReaderAsync
                    Do While sdr.Read
                        ' The loop assigns the last row read; the primary key allows at most one.
                        Reply.Model = ReadLookup(sdr)
                    Loop
                End Using
            Catch ex As Exception
                Reply.Success = False
                Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCommand)
            End Try
        End Using
        Return Reply
    End Function

#End Region

End Class
