' Keeps a local SQLite copy of audition items in step with the server and serves lookups from it.
' The server-facing methods build query strings and hand them to the inherited list, get, update
' and sync helpers. The local methods all call ValidateLocalTable first, which creates or rebuilds
' the table when its recorded version differs from the expected one. They then read or write rows
' through commands on the shared LocalDatabase connection. Rows flagged RecordDeleted stay in the
' table but are left out of every lookup query here, so a soft delete hides a row without removing
' it.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Public Class AuditionItemProxy
    Inherits TortenixBaseProxy

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the key on the inherited APIKey property; the parameterless constructor leaves it
    ''' unset for callers that assign it later.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Makes sure the local table (or its Master twin when UseMasterDatabase is set) exists at the
    ''' expected schema version. ReplyObject is True when an existing table already matched and
    ''' False when the table had to be created or rebuilt. Success is False when any database step
    ''' fails, and ErrorContext then carries that step's error.
    ''' </summary>
    Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim functionReturnValue As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblAuditionItem"
        If UseMasterDatabase Then TableName &= "Master"
        ' Each table name is checked only once per LocalDatabase: after a successful pass it is
        ' added to ValidatedObjectList, so later calls return True at once. A failed pass never
        ' reaches the Add below, so the next call checks again.
        If LocalDatabase.ValidatedObjectList.Contains(TableName) Then Return functionReturnValue
        ' Raising this number makes the next validation drop and recreate the table, which
        ' discards every local row in it. The number is then stored in tblSyncTables.
        Dim ValidatedTableVersionNo = 2      'First define expected tableVersionNo
        ' A value of -1 is taken below to mean tblSyncTables has no row for this table yet, so one
        ' is inserted rather than updated.
        Dim vno = LocalDatabase.GetLocalObjectVersionNo(TableName)
        If vno.Success = False Then Return vno.AsServerObjectReplyContext(False)
        Dim TableExists = LocalDatabase.TableExists(TableName)
        If TableExists.Success = False Then Return TableExists

        ' Worked cases: version 2 with the table present skips this block and returns True.
        ' Version 1 with the table present drops it, recreates it, updates the version row to 2
        ' and returns False. Version -1 with no table creates the table, inserts a version row and
        ' returns False.
        If (vno.ReplyObject <> ValidatedTableVersionNo) OrElse (TableExists.ReplyObject = False) Then
            'We need to create or modify a table
            If TableExists.ReplyObject = True Then
                ' The old table has to be dropped first, because the CREATE TABLE below has no IF
                ' NOT EXISTS clause and would fail on an existing table.
                Dim reply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName)
                If reply.Success = False Then
                    functionReturnValue.Success = False
                    functionReturnValue.ErrorContext = reply.ErrorContext
                    Return functionReturnValue
                End If
            End If
            Dim sb As New Text.StringBuilder
            sb.AppendLine("CREATE TABLE " & TableName & "(")
            ' Guids are kept as text. Writers store Guid.ToString and ReadLookup turns the text
            ' back with Guid.Parse, so both sides must keep using the same text form.
            sb.AppendLine("  [AuditionItem] [text]  Not NULL Primary Key, ")
            sb.AppendLine("  [AuditionItemDsc] [nvarchar]  Not NULL, ")
            sb.AppendLine("  [Audition] [text]  Not NULL, ")
            sb.AppendLine("  [Position] [int]  Not NULL, ")
            sb.AppendLine("  [AuditionItemInstructions] [nvarchar]  Not NULL, ")
            sb.AppendLine("  [Mandatory] [bit]  Not NULL, ")
            sb.AppendLine("  [RequestGenre] [bit]  Not NULL, ")
            sb.AppendLine("  [RequestSubject] [bit]  Not NULL, ")
            sb.AppendLine("  [RequestSubjectLearningDuration] [bit]  Not NULL, ")
            sb.AppendLine("  [RequestExam] [bit]  Not NULL, ")
            sb.AppendLine("  [RequestLearningAt] [bit]  Not NULL, ")
            sb.AppendLine("  [RequestLearningAtMandatory] [bit]  Not NULL, ")
            sb.AppendLine("  [RequestTeacherName] [bit]  Not NULL, ")
            sb.AppendLine("  [RequestTeacherNameMandatory] [bit]  Not NULL, ")
            sb.AppendLine("  [RequestTimeSlot] [bit]  Not NULL, ")
            sb.AppendLine("  [Archive] [bit]  Not NULL, ")
            ' RecordDeleted has no default here, so every insert has to supply it. The insert
            ' command in UpdateAuditionItemListToSyncAsync writes 0.
            sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            ' ModifiedDateTime and LastSyncDateTime are nullable. The sync writers store them as
            ' text formatted to the minute, or store NULL for ModifiedDateTime once a record is in
            ' sync.
            sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
            Dim createReply = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If createReply.Success = False Then
                functionReturnValue.Success = False
                functionReturnValue.ErrorContext = createReply.ErrorContext
                Return functionReturnValue
            End If
            'Add index
            sb = New Text.StringBuilder
            ' This index on Audition supports the per-audition lookup in
            ' AuditionItemLookupByAuditionAsync.
            sb.AppendLine("CREATE INDEX " & TableName & "_Audition On " & TableName & " (Audition)")
            createReply = LocalDatabase.ExecuteLocalSQL(sb.ToString)
            If createReply.Success = False Then
                functionReturnValue.Success = False
                functionReturnValue.ErrorContext = createReply.ErrorContext
                Return functionReturnValue
            End If
            If vno.ReplyObject = -1 Then
                createReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & ValidatedTableVersionNo.ToString & ")")
                If createReply.Success = False Then
                    functionReturnValue.Success = False
                    functionReturnValue.ErrorContext = createReply.ErrorContext
                    Return functionReturnValue
                End If
            Else
                createReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & ValidatedTableVersionNo.ToString & " where TableName = '" & TableName & "'")
                If createReply.Success = False Then
                    functionReturnValue.Success = False
                    functionReturnValue.ErrorContext = createReply.ErrorContext
                    Return functionReturnValue
                End If
            End If

            ' False tells callers such as GetAuditionItemToSyncAsync that the table is new or was
            ' just rebuilt.
            functionReturnValue.ReplyObject = False
        End If
        ' The table name is recorded only after every create and version step has succeeded.
        LocalDatabase.ValidatedObjectList.Add(TableName & "")
        Return functionReturnValue
    End Function

    ''' <summary>
    ''' Maps the current reader row onto a lookup model. The two Guid columns are parsed from text,
    ''' and the other values are assigned from the reader's objects through implicit conversion.
    ''' RecordDeleted and the two date columns are not read, because the lookup model does not carry
    ''' them.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKAuditionItemModel
        Dim m As New LKAuditionItemModel With
        {
            .AuditionItem = Guid.Parse(sdr("AuditionItem")),
            .AuditionItemDsc = sdr("AuditionItemDsc"),
            .Audition = Guid.Parse(sdr("Audition")),
            .Position = sdr("Position"),
            .AuditionItemInstructions = sdr("AuditionItemInstructions"),
            .Mandatory = sdr("Mandatory"),
            .RequestGenre = sdr("RequestGenre"),
            .RequestSubject = sdr("RequestSubject"),
            .RequestSubjectLearningDuration = sdr("RequestSubjectLearningDuration"),
            .RequestExam = sdr("RequestExam"),
            .RequestLearningAt = sdr("RequestLearningAt"),
            .RequestLearningAtMandatory = sdr("RequestLearningAtMandatory"),
            .RequestTeacherName = sdr("RequestTeacherName"),
            .RequestTeacherNameMandatory = sdr("RequestTeacherNameMandatory"),
            .RequestTimeSlot = sdr("RequestTimeSlot"),
            .Archive = sdr("Archive")
        }

        Return m
    End Function

    ''' <summary>
    ''' Returns only the bare SELECT. Every caller appends its own WHERE and ORDER BY clauses,
    ''' starting with a leading space.
    ''' </summary>
    Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblAuditionItem"
        If UseMasterDatabase Then TableName &= "Master"
        Return "Select * from " & TableName & ""
    End Function


    ''' <summary>
    ''' Pages the server list. Offset and Take go into the query string unchanged, so a call with
    ''' Offset 40 and Take 20 sends "IncludeArchive=False&amp;Offset=40&amp;Take=20" when archived
    ''' items are excluded.
    ''' </summary>
    Public Async Function GetAuditionItemListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionItemModel))
        Dim vString As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of AuditionItemModel)("AuditionItem/GetAuditionItemListAsync", vString, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The dependants mask is passed through untouched. How it is interpreted is up to the server
    ''' endpoint.
    ''' </summary>
    Public Async Function GetAuditionItemAsync(AuditionItem As Guid, AuditionItemDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of AuditionItemModel))
        Dim vString As String = $"AuditionItem={AuditionItem}&AuditionItemDependantsMask={AuditionItemDependantsMask}"
        Return Await GetAsync(Of AuditionItemModel)("AuditionItem", vString, UseMaster).ConfigureAwait(False)
    End Function


    Public Async Function GetAuditionItemByAuditionAsync(Audition As Guid, AuditionItemDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionItemModel))
        Dim vString As String = $"Audition={Audition}&AuditionItemDependantsMask={AuditionItemDependantsMask}"
        Return Await GetListAsync(Of AuditionItemModel)("AuditionItem/GetAuditionItemByAuditionAsync", vString, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' After a successful server update, AcceptAllChanges clears the model's change tracking, so
    ''' the model no longer counts as added or modified in a later list update.
    ''' </summary>
    Public Async Function UpdateAuditionItemAsync(AuditionItemModel As AuditionItemModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd = Await UpdateAsync(Of AuditionItemModel)("AuditionItem", AuditionItemModel, UseMaster).ConfigureAwait(False)
        If cmd.Success Then AuditionItemModel.AcceptAllChanges()
        Return cmd
    End Function


    ''' <summary>
    ''' Only models flagged added, modified or deleted are sent. An empty input list returns a fresh
    ''' reply at once without any server call. A non-empty list in which nothing has changed still
    ''' calls UpdateListAsync, with an empty list.
    ''' </summary>
    Public Async Function UpdateAuditionItemListAsync(AuditionItemModels As List(Of AuditionItemModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If AuditionItemModels.Count > 0 Then
            Dim m = (From p In AuditionItemModels
                     Where p.IsAddedOrModified = True Or p.IsDeleted = True
                     Select p).ToList
            Dim cmd = Await UpdateListAsync(Of AuditionItemModel)("AuditionItem", m, UseMaster).ConfigureAwait(False)
            If cmd.Success Then
                For Each o In m
                    ' Changes are accepted only on the models that were sent, and only when the
                    ' whole list call succeeded. On failure every model keeps its flags so it can
                    ' be retried.
                    o.AcceptAllChanges()
                Next o
            End If
            Return cmd
        Else
            Return New ServerReplyContext
        End If
    End Function


    ''' <summary>
    ''' The local table is validated before fetching. Its ReplyObject, which is False right after a
    ''' create or rebuild, is handed to GetToSyncAsync together with the last sync time and the
    ''' paging values.
    ''' </summary>
    Public Async Function GetAuditionItemToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncAuditionItemModel))
        Dim vn = ValidateLocalTable(UseMasterDatabase)
        If vn.Success Then
            Return Await GetToSyncAsync(Of syncAuditionItemModel)("AuditionItem", vn.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' A validation failure is repackaged as an empty list reply carrying the same error,
            ' so callers always get the list reply type back.
            Dim errList As New ServerLKModelListReplyContext(Of syncAuditionItemModel)
            errList.SetError(vn.ErrorContext)
            Return errList
        End If
    End Function

    Public Async Function UpdateAuditionItemToSyncAsync(RecordInSync As Boolean, syncAuditionItemModel As syncAuditionItemModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so that inserts and updates share the code
        ' path of the list method.
        Return Await UpdateAuditionItemListToSyncAsync(RecordInSync, New List(Of syncAuditionItemModel) From {syncAuditionItemModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model into the local table, updating when a row with its key exists and
    ''' inserting otherwise. RecordInSync decides the dates. True stores a NULL ModifiedDateTime and
    ''' the current time as LastSyncDateTime, marking the row as matching the server. False stamps
    ''' ModifiedDateTime with the current time and keeps the model's own LastSyncDateTime, marking
    ''' the row as changed locally.
    ''' </summary>
    Public Async Function UpdateAuditionItemListToSyncAsync(RecordInSync As Boolean, syncAuditionItemModels As List(Of syncAuditionItemModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vt = ValidateLocalTable(UseMasterDatabase)
        If vt.Success = False Then Return vt.ToServerReplyContext
        Dim TableName As String = "tblAuditionItem"
        If UseMasterDatabase Then TableName &= "Master"
        '- Check RecordExists sql
        Dim RecordExistsCmd As New SqliteCommand($"Select [AuditionItem] from {TableName} where AuditionItem = @AuditionItem", LocalDatabase.LocalDatabaseConnection)
        RecordExistsCmd.CommandType = CommandType.Text
        '-Update sql
        Dim updatecmd As New SqliteCommand($"Update {TableName} Set [AuditionItem] = @AuditionItem,[AuditionItemDsc] = @AuditionItemDsc,[Audition] = @Audition,[Position] = @Position,[AuditionItemInstructions] = @AuditionItemInstructions,[Mandatory] = @Mandatory,[RequestGenre] = @RequestGenre,[RequestSubject] = @RequestSubject,[RequestSubjectLearningDuration] = @RequestSubjectLearningDuration,[RequestExam] = @RequestExam,[RequestLearningAt] = @RequestLearningAt,[RequestLearningAtMandatory] = @RequestLearningAtMandatory,[RequestTeacherName] = @RequestTeacherName,[RequestTeacherNameMandatory] = @RequestTeacherNameMandatory,[RequestTimeSlot] = @RequestTimeSlot,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AuditionItem]= @AuditionItem", LocalDatabase.LocalDatabaseConnection)
        updatecmd.CommandType = CommandType.Text
        '-Insert sql
        Dim insertcmd As New SqliteCommand($"Insert into {TableName}([AuditionItem],[AuditionItemDsc],[Audition],[Position],[AuditionItemInstructions],[Mandatory],[RequestGenre],[RequestSubject],[RequestSubjectLearningDuration],[RequestExam],[RequestLearningAt],[RequestLearningAtMandatory],[RequestTeacherName],[RequestTeacherNameMandatory],[RequestTimeSlot],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AuditionItem,@AuditionItemDsc,@Audition,@Position,@AuditionItemInstructions,@Mandatory,@RequestGenre,@RequestSubject,@RequestSubjectLearningDuration,@RequestExam,@RequestLearningAt,@RequestLearningAtMandatory,@RequestTeacherName,@RequestTeacherNameMandatory,@RequestTimeSlot,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        insertcmd.CommandType = CommandType.Text

        Dim reply As New ServerReplyContext
        Try
            For Each m In syncAuditionItemModels
                Dim RecordExists As Boolean = False
                ' A database reported as new cannot already hold the row, so the existence query
                ' is skipped and every model goes straight to the insert.
                If LocalDatabase.IsNewDatabase Then
                    RecordExists = False
                Else
                    'now execute sql on db and read - if row exists, we do not
                    'need to insert the record....
                    RecordExistsCmd.Parameters.Clear()
                    RecordExistsCmd.Parameters.AddWithValue("@AuditionItem", m.AuditionItem.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await RecordExistsCmd.ExecuteReaderAsync
                            ' Because AuditionItem is the primary key, at most one row can match,
                            ' and reaching any row is enough to choose the update path.
                            Do While sdr.Read
                                RecordExists = True
                            Loop
                        End Using
                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(RecordExistsCmd)
                        ' A failed existence check returns at once. The Finally block still
                        ' disposes all three commands, and models already written stay in the
                        ' table.
                        Return reply
                    End Try
                End If

                If RecordExists Then
                    updatecmd.Parameters.Clear()
                    Try
                        ' The update leaves RecordDeleted untouched, so a row that was
                        ' soft-deleted stays hidden from lookups even after it is refreshed.
                        updatecmd.Parameters.AddWithValue("@AuditionItem", m.AuditionItem.ToString)
                        updatecmd.Parameters.AddWithValue("@AuditionItemDsc", m.AuditionItemDsc)
                        updatecmd.Parameters.AddWithValue("@Audition", m.Audition.ToString)
                        updatecmd.Parameters.AddWithValue("@Position", m.Position)
                        updatecmd.Parameters.AddWithValue("@AuditionItemInstructions", m.AuditionItemInstructions)
                        updatecmd.Parameters.AddWithValue("@Mandatory", m.Mandatory)
                        updatecmd.Parameters.AddWithValue("@RequestGenre", m.RequestGenre)
                        updatecmd.Parameters.AddWithValue("@RequestSubject", m.RequestSubject)
                        updatecmd.Parameters.AddWithValue("@RequestSubjectLearningDuration", m.RequestSubjectLearningDuration)
                        updatecmd.Parameters.AddWithValue("@RequestExam", m.RequestExam)
                        updatecmd.Parameters.AddWithValue("@RequestLearningAt", m.RequestLearningAt)
                        updatecmd.Parameters.AddWithValue("@RequestLearningAtMandatory", m.RequestLearningAtMandatory)
                        updatecmd.Parameters.AddWithValue("@RequestTeacherName", m.RequestTeacherName)
                        updatecmd.Parameters.AddWithValue("@RequestTeacherNameMandatory", m.RequestTeacherNameMandatory)
                        updatecmd.Parameters.AddWithValue("@RequestTimeSlot", m.RequestTimeSlot)
                        updatecmd.Parameters.AddWithValue("@Archive", m.Archive)
                        If RecordInSync Then
                            updatecmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Times are stored as text cut to the minute, so a write at 14:05:59
                            ' stores "14:05" after the date part. Two writes within the same
                            ' minute therefore get the same stamp.
                            updatecmd.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        Else
                            updatecmd.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            ' The model's LastSyncDateTime is written back in the same minute
                            ' format, which drops any seconds it carried.
                            updatecmd.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If

                        Await updatecmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updatecmd)
                        Return reply
                    End Try
                Else
                    Try
                        insertcmd.Parameters.Clear()
                        insertcmd.Parameters.AddWithValue("@AuditionItem", m.AuditionItem.ToString)
                        insertcmd.Parameters.AddWithValue("@AuditionItemDsc", m.AuditionItemDsc)
                        insertcmd.Parameters.AddWithValue("@Audition", m.Audition.ToString)
                        insertcmd.Parameters.AddWithValue("@Position", m.Position)
                        insertcmd.Parameters.AddWithValue("@AuditionItemInstructions", m.AuditionItemInstructions)
                        insertcmd.Parameters.AddWithValue("@Mandatory", m.Mandatory)
                        insertcmd.Parameters.AddWithValue("@RequestGenre", m.RequestGenre)
                        insertcmd.Parameters.AddWithValue("@RequestSubject", m.RequestSubject)
                        insertcmd.Parameters.AddWithValue("@RequestSubjectLearningDuration", m.RequestSubjectLearningDuration)
                        insertcmd.Parameters.AddWithValue("@RequestExam", m.RequestExam)
                        insertcmd.Parameters.AddWithValue("@RequestLearningAt", m.RequestLearningAt)
                        insertcmd.Parameters.AddWithValue("@RequestLearningAtMandatory", m.RequestLearningAtMandatory)
                        insertcmd.Parameters.AddWithValue("@RequestTeacherName", m.RequestTeacherName)
                        insertcmd.Parameters.AddWithValue("@RequestTeacherNameMandatory", m.RequestTeacherNameMandatory)
                        insertcmd.Parameters.AddWithValue("@RequestTimeSlot", m.RequestTimeSlot)
                        insertcmd.Parameters.AddWithValue("@Archive", m.Archive)
                        If RecordInSync Then
                            insertcmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insertcmd.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        Else
                            insertcmd.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            insertcmd.Parameters.AddWithValue("@LastSyncDateTime", $"{m.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If


                        Await insertcmd.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertcmd)
                        ' Exit For leaves the loop with the error already set in reply. The method
                        ' then returns that reply after Finally has disposed the commands, so
                        ' models after the failing one are not written.
                        Exit For  'Exit function with error
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches failures outside the per-command handlers. Instead of the command text, it
            ' records the connection string to help locate the database that failed.
            reply.Success = False
            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            reply.ErrorContext.AdditionalInformation = $"Connection String : {LocalDatabase.LocalDatabaseConnection.ConnectionString}"
        Finally
            RecordExistsCmd.Dispose()
            updatecmd.Dispose()
            insertcmd.Dispose()
        End Try

        Return reply
    End Function

    ''' <summary>
    ''' With RecordInSync the row is removed outright. Otherwise it is only flagged RecordDeleted =
    ''' 1, which keeps it in the table but excludes it from every lookup here. A key that matches no
    ''' row changes nothing and still reports success.
    ''' </summary>
    Public Async Function DeleteAuditionItemToSyncAsync(RecordInSync As Boolean, AuditionItem As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vt = ValidateLocalTable(UseMasterDatabase)
        If vt.Success = False Then Return vt.ToServerReplyContext
        '-Set up sql to delete record from table
        Dim TableName As String = "tblAuditionItem"
        If UseMasterDatabase Then TableName &= "Master"
        Dim reply As New ServerReplyContext
        If RecordInSync Then
            Using cmd As New SqliteCommand("Delete from " & TableName & " where [AuditionItem] = @AuditionItem", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@AuditionItem", AuditionItem.ToString)

                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using

        Else
            Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [AuditionItem] = @AuditionItem", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@AuditionItem", AuditionItem.ToString)

                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If

        Return reply
    End Function

    ''' <summary>
    ''' Applies the same delete-or-flag rule to many keys in a single statement.
    ''' </summary>
    Public Async Function DeleteAuditionItemListToSyncAsync(RecordInSync As Boolean, syncAuditionItemGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim vt = ValidateLocalTable(UseMasterDatabase)
        If vt.Success = False Then Return vt.ToServerReplyContext
        '-Set up sql to delete record from table
        Dim TableName As String = "tblAuditionItem"
        If UseMasterDatabase Then TableName &= "Master"
        '- First build the ID list for in condition in delete/update sql
        Dim InCondition As String = ""
        ' Builds the quoted, comma-separated key list for the IN clause. Two Guids give
        ' "'<first>','<second>'", in the same text form the upsert stores.
        For Each ID In syncAuditionItemGuids
            If InCondition <> "" Then InCondition &= ","
            InCondition &= "'" & ID.ToString & "'"
        Next
        Dim reply As New ServerReplyContext
        If RecordInSync Then
            Using cmd As New SqliteCommand("Delete from " & TableName & " where [AuditionItem] In (" & InCondition & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using

        Else
            Using cmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [AuditionItem] In (" & InCondition & ")", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If

        Return reply
    End Function


    ''' <summary>
    ''' Returns every live (RecordDeleted = 0) item, optionally narrowed by Predicate, a raw SQL
    ''' condition placed into the WHERE clause. Rows come back in the inherited sort order, or by
    ''' description when none is set.
    ''' </summary>
    Public Async Function AuditionItemLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKAuditionItemModel))
        Dim reply As New ServerLKModelListReplyContext(Of LKAuditionItemModel)
        Dim vt = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblAuditionItem"
        If UseMasterDatabase Then TableName &= "Master"

        If vt.Success Then
            Dim sql As String = ""
            Dim SortOrder = GetLookupListSortOrder()
            ' The default sort names the column with the table prefix so that it still resolves
            ' against the Master table.
            If SortOrder = "" Then SortOrder = "order by " & TableName & ".AuditionItemDsc"
            sql = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                sql &= " where " & TableName & ".RecordDeleted = 0 " & SortOrder
            Else
                ' The predicate is wrapped in parentheses so an OR inside it cannot bypass the
                ' RecordDeleted filter. Predicate "Position > 2" gives "Select * from
                ' tblAuditionItem where (Position > 2) and tblAuditionItem.RecordDeleted = 0 order
                ' by tblAuditionItem.AuditionItemDsc".
                sql &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & SortOrder
            End If

            Using cmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            reply.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return reply
                End Try
            End Using
        Else
            reply.Success = False
            reply.ErrorContext = vt.ErrorContext
            Return reply
        End If

    End Function

    ''' <summary>
    ''' Reads one live item by key. When no live row matches, the loop never runs and Model is left
    ''' unassigned, while Success is not set to False.
    ''' </summary>
    Public Async Function AuditionItemLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKAuditionItemModel))
        Dim vt = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblAuditionItem"
        If UseMasterDatabase Then TableName &= "Master"

        If vt.Success Then
            Dim reply As New ServerLKModelReplyContext(Of LKAuditionItemModel)
            ' String.Format puts the Guid's default text form into the quoted literal, which
            ' matches how the upsert stores keys.
            Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where AuditionItem = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            reply.Model = ReadLookup(sdr)
                        Loop
                    End Using
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return reply
                End Try
            End Using
        Else
            ' A failed validation returns a lookup reply carrying the validation error.
            Return New ServerLKModelReplyContext(Of LKAuditionItemModel) With {.Success = False, .ErrorContext = vt.ErrorContext}
        End If

    End Function

    ''' <summary>
    ''' Lists the live items of one audition through the Audition index. Unlike the other lookups,
    ''' it returns a ServerModelListReplyContext rather than the lookup list reply.
    ''' </summary>
    Public Async Function AuditionItemLookupByAuditionAsync(Audition As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionItemModel))
        Dim reply As New ServerModelListReplyContext(Of LKAuditionItemModel)
        Dim vt = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblAuditionItem"
        If UseMasterDatabase Then TableName &= "Master"

        If vt.Success Then
            Dim sql As String = ""
            Dim SortOrder = GetLookupListSortOrder()
            ' Here the default sort column has no table prefix, so it relies on the single-table
            ' SELECT from LookupSQL.
            If SortOrder = "" Then SortOrder = "order by AuditionItemDsc"
            sql = LookupSQL(UseMasterDatabase)
            ' The "{0}" placeholder is filled by String.Format below with the audition Guid in its
            ' default text form, giving a clause like "where Audition = '<guid>' and
            ' tblAuditionItem.RecordDeleted=0 order by AuditionItemDsc".
            sql &= " where Audition = '{0}' and " & TableName & ".RecordDeleted=0 " & SortOrder
            Using cmd As New SqliteCommand(String.Format(sql, Audition), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        Do While sdr.Read
                            reply.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return reply
                End Try
            End Using
        Else
            reply.Success = False
            reply.ErrorContext = vt.ErrorContext
            Return reply
        End If

    End Function


End Class
