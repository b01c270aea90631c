' Keeps a local SQLite table of contact activity attachments in step with a remote service, and
' reads from that table. Remote list, get and update calls go through the base proxy's generic
' helpers, each with a route and a query-string predicate. The sync methods write server rows into
' the local table, and the lookup methods read non-deleted rows back through LookupSQL and
' ReadLookup. ValidateLocalTable runs before every local read or write, either directly or through
' the list variant. It creates or rebuilds the table whenever the recorded schema version is not
' 3. The UseMaster flags choose, per call, between the plain table and the one with a "Master"
' suffix.
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' Every local method runs its commands on LocalDatabase.LocalDatabaseConnection and never opens or
''' closes it here, so the connection must already be open when these methods are called.
''' </summary>
Public Class ContactActivityAttachmentProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stores the key in the inherited APIKey property after base construction; the parameterless
    ''' constructor leaves that property as the base class sets it.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub

#Region "Local Database Functions"

    ''' <summary>
    ''' Reports Success with ReplyObject True when the table was already current, and False when it
    ''' had to be created or rebuilt; GetContactActivityAttachmentToSyncAsync passes that flag on to
    ''' the base sync call.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim Out = New ServerObjectReplyContext(Of Boolean)() With {
            .ReplyObject = True
        }

        ' The Master suffix selects the second local table; the same two-line name choice is
        ' repeated in every local method, so a rename must change each copy.
        Dim TableName As String = "tblContactActivityAttachment"
        If UseMasterDatabase Then TableName &= "Master"

        ' The checks run once per table name: after a table is validated its name is cached in
        ' ValidatedObjectList, and later calls return True without touching the database.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' Schema version of the definition below; the literal 3 in the tblSyncTables insert
            ' and update must change together with it, since those statements record the version
            ' separately.
            Dim ServerVersionNo As Integer = 3
            Dim VersionReply = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not VersionReply.Success Then Return VersionReply.asServerObjectReplyContext(Of Boolean)(False)

            Dim TableExists = LocalDatabase.TableExists(TableName)
            If Not TableExists.Success Then Return TableExists

            ' Rebuilds when the stored version differs or the table is missing. For example,
            ' stored version 2 with an existing table drops it, creates the version-3 layout and
            ' updates the tblSyncTables row to 3. Dropping discards all local rows, so they only
            ' come back through sync.
            If VersionReply.ReplyObject <> ServerVersionNo OrElse Not TableExists.ReplyObject Then
                If TableExists.ReplyObject Then
                    Dim DropReply = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName)
                    If Not DropReply.Success Then
                        Out.Success = False
                        Out.ErrorContext = DropReply.ErrorContext
                        Return Out
                    End If
                End If
                Dim CreateTableSQL As New StringBuilder()
                ' Rows are keyed by the attachment Guid stored as text; RecordDeleted carries soft
                ' deletes, and the two datetime columns carry the sync state written by the ToSync
                ' methods.
                CreateTableSQL.AppendLine("CREATE TABLE " & TableName & "(")
                CreateTableSQL.AppendLine("  [ContactActivityAttachment] [text]  Not NULL Primary Key, ")
                CreateTableSQL.AppendLine("  [AttachmentName] [nvarchar]  Not NULL, ")
                CreateTableSQL.AppendLine("  [Attachment] [varbinary]  NULL, ")
                CreateTableSQL.AppendLine("  [ContactActivity] [text]  Not NULL, ")
                CreateTableSQL.AppendLine("  [Disposition] [nvarchar]  Not NULL, ")
                CreateTableSQL.AppendLine("  [AttachmentType] [nvarchar]  Not NULL, ")
                CreateTableSQL.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                CreateTableSQL.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                CreateTableSQL.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim CreateReply = LocalDatabase.ExecuteLocalSQL(CreateTableSQL.ToString())
                If Not CreateReply.Success Then
                    Out.Success = False
                    Out.ErrorContext = CreateReply.ErrorContext
                    Return Out
                End If
                CreateTableSQL = New StringBuilder()
                ' Indexes the parent ContactActivity column, which
                ' ContactActivityAttachmentLookupByContactActivityAsync filters on.
                CreateTableSQL.AppendLine("CREATE INDEX " & TableName & "_ContactActivity On " & TableName & " (ContactActivity)")
                CreateReply = LocalDatabase.ExecuteLocalSQL(CreateTableSQL.ToString())
                If Not CreateReply.Success Then
                    Out.Success = False
                    Out.ErrorContext = CreateReply.ErrorContext
                    Return Out
                End If

                ' A version of -1 is treated as having no tblSyncTables row for this table, so one
                ' is inserted; any other value means a row exists and is updated in place.
                If VersionReply.ReplyObject = -1 Then
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "',3)")
                    If Not CreateReply.Success Then
                        Out.Success = False
                        Out.ErrorContext = CreateReply.ErrorContext
                        Return Out
                    End If
                Else
                    CreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=3 where TableName = '" & TableName & "'")
                    If Not CreateReply.Success Then
                        Out.Success = False
                        Out.ErrorContext = CreateReply.ErrorContext
                        Return Out
                    End If
                End If
                ' Tells callers that the table was freshly created and holds no rows yet.
                Out.ReplyObject = False
            End If
            ' The name is cached only after every step has succeeded; any failure above returns
            ' first, so the next call retries the whole check.
            LocalDatabase.ValidatedObjectList.Add("" & TableName)
        End If
        Return Out
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model. The Guid columns are parsed from their text
    ''' form, so a malformed value throws here and the caller's catch turns it into an error reply.
    ''' RecordDeleted and the two datetime columns are not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKContactActivityAttachmentModel
        Dim lk As New LKContactActivityAttachmentModel With {
            .ContactActivityAttachment = Guid.Parse(sdr("ContactActivityAttachment")),
            .AttachmentName = sdr("AttachmentName"),
            .Attachment = DirectCast(ProxyHelper.ReadSQLiteNullable(Of Byte())(sdr("Attachment"), "Byte()"), Byte()),
            .ContactActivity = Guid.Parse(sdr("ContactActivity")),
            .Disposition = sdr("Disposition"),
            .AttachmentType = sdr("AttachmentType")
        }
        Return lk
    End Function

    ''' <summary>
    ''' Returns an unfiltered select over the chosen table; each lookup appends its own where
    ''' clause, including the RecordDeleted = 0 filter, and its own sort order.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim TableName As String = "tblContactActivityAttachment"
        If UseMasterDatabase Then TableName &= "Master"

        Return "Select * from " & TableName & ""
    End Function
#End Region

#Region "Model Functions"
    ''' <summary>
    ''' Remote calls only, with no local table access: each builds a predicate and hands it with a
    ''' route to the base helper. For example, IncludeArchive True, Offset 0 and Take 50 become
    ''' "IncludeArchive=True&amp;Offset=0&amp;Take=50".
    ''' </summary>
    Public Async Function GetContactActivityAttachmentListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityAttachmentModel))
        Dim Predicate As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await MyBase.GetListAsync(Of ContactActivityAttachmentModel)("ContactActivityAttachment/GetContactActivityAttachmentListAsync", Predicate, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' A Guid interpolates in its default hyphenated form, the same text ToString produces on the
    ''' attachment route below.
    ''' </summary>
    Public Async Function GetContactActivityAttachmentAsync(ContactActivityAttachment As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ContactActivityAttachmentModel))
        Dim Predicate As String = $"ContactActivityAttachment={ContactActivityAttachment}"
        Return Await MyBase.GetAsync(Of ContactActivityAttachmentModel)("ContactActivityAttachment", Predicate, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetContactActivityAttachmentByContactActivityAsync(ContactActivity As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ContactActivityAttachmentModel))
        Dim Predicate As String = $"ContactActivity={ContactActivity}"
        Return Await MyBase.GetListAsync(Of ContactActivityAttachmentModel)("ContactActivityAttachment/GetContactActivityAttachmentByContactActivityAsync", Predicate, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Fetches only the binary content of one attachment, not the whole model.
    ''' </summary>
    Public Async Function GetContactActivityAttachmentAttachmentAsync(ContactActivityAttachment As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerObjectReplyContext(Of Byte()))
        Dim Predicate As String = "ContactActivityAttachment=" & ContactActivityAttachment.ToString()
        Return Await MyBase.GetObjectAsync(Of Byte())("ContactActivityAttachment/GetContactActivityAttachmentAttachmentAsync", Predicate, UseMaster).ConfigureAwait(False)
    End Function


#End Region

#Region "Update functions"

    ''' <summary>
    ''' AcceptAllChanges runs only when the server reports success, so a failed update leaves the
    ''' model's change state as it was.
    ''' </summary>
    Public Async Function UpdateContactActivityAttachmentAsync(ContactActivityAttachmentModel As ContactActivityAttachmentModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim Out = Await MyBase.UpdateAsync(Of ContactActivityAttachmentModel)("ContactActivityAttachment", ContactActivityAttachmentModel, UseMaster).ConfigureAwait(False)
        If Out.Success Then ContactActivityAttachmentModel.AcceptAllChanges()
        Return Out
    End Function

    ''' <summary>
    ''' Only added, modified or deleted models are sent. An empty input list returns a new
    ''' ServerReplyContext without any server call, but a non-empty list whose items are all
    ''' unchanged still calls UpdateListAsync, with an empty working list.
    ''' </summary>
    Public Async Function UpdateContactActivityAttachmentListAsync(ContactActivityAttachmentModels As List(Of ContactActivityAttachmentModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If ContactActivityAttachmentModels.Count > 0 Then
            Dim workingList = ContactActivityAttachmentModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList()
            Dim Out = Await MyBase.UpdateListAsync(Of ContactActivityAttachmentModel)("ContactActivityAttachment", workingList, UseMaster).ConfigureAwait(False)
            If Out.Success Then
                ' Only the items actually sent are accepted, so unchanged items from the input are
                ' left as they are.
                For Each m In workingList
                    m.AcceptAllChanges()
                Next
            End If
            Return Out
        End If
        Return New ServerReplyContext()
    End Function

#End Region

#Region "Sync Functions"
    ''' <summary>
    ''' Validates the local table first, then passes its ReplyObject (True if the table already
    ''' existed at version 3, False if it was just rebuilt) to the base sync fetch together with the
    ''' paging window. A validation failure comes back as an error reply without any remote call.
    ''' </summary>
    Public Async Function GetContactActivityAttachmentToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncContactActivityAttachmentModel))
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success Then
            Return Await MyBase.GetToSyncAsync(Of syncContactActivityAttachmentModel)("ContactActivityAttachment", ValidateReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim Reply = New ServerLKModelListReplyContext(Of syncContactActivityAttachmentModel)()
            Reply.SetError(ValidateReply.ErrorContext, "")
            Return Reply
        End If
    End Function

    Public Async Function UpdateContactActivityAttachmentToSyncAsync(RecordInSync As Boolean, syncContactActivityAttachmentModel As syncContactActivityAttachmentModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so both entry points share the same insert or
        ' update logic.
        Return Await UpdateContactActivityAttachmentListToSyncAsync(RecordInSync, New List(Of syncContactActivityAttachmentModel) From {syncContactActivityAttachmentModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each server model into the local table. The three commands are built once and
    ''' reused, with their parameters cleared for each item. The first failing item stops the loop
    ''' and its error is returned; items written before it stay written, since no transaction wraps
    ''' the loop.
    ''' </summary>
    Public Async Function UpdateContactActivityAttachmentListToSyncAsync(RecordInSync As Boolean, syncContactActivityAttachmentModels As List(Of syncContactActivityAttachmentModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateReply.Success Then Return ValidateReply.ToServerReplyContext()

        Dim TableName As String = "tblContactActivityAttachment"
        If UseMasterDatabase Then TableName &= "Master"

        Dim selectSql As New SqliteCommand("Select [ContactActivityAttachment] from " & TableName & " where ContactActivityAttachment = @ContactActivityAttachment", LocalDatabase.LocalDatabaseConnection)
        selectSql.CommandType = CommandType.Text
        Dim updateSql As New SqliteCommand("Update " & TableName & " Set [ContactActivityAttachment] = @ContactActivityAttachment,[AttachmentName] = @AttachmentName,[Attachment] = @Attachment,[ContactActivity] = @ContactActivity,[Disposition] = @Disposition,[AttachmentType] = @AttachmentType,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ContactActivityAttachment]= @ContactActivityAttachment", LocalDatabase.LocalDatabaseConnection)
        updateSql.CommandType = CommandType.Text
        Dim insertsql As New SqliteCommand("Insert into " & TableName & "([ContactActivityAttachment],[AttachmentName],[Attachment],[ContactActivity],[Disposition],[AttachmentType],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ContactActivityAttachment,@AttachmentName,@Attachment,@ContactActivity,@Disposition,@AttachmentType,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        insertsql.CommandType = CommandType.Text
        Dim reply As New ServerReplyContext
        Try
            For Each syncContactActivityAttachment In syncContactActivityAttachmentModels

                Dim ContactActivityAttachmentExists As Boolean = False

                ' On a new database every model is inserted without running the existence query.
                If LocalDatabase.IsNewDatabase Then
                    ContactActivityAttachmentExists = False
                Else
                    selectSql.Parameters.Clear()
                    selectSql.Parameters.AddWithValue("@ContactActivityAttachment", syncContactActivityAttachment.ContactActivityAttachment.ToString())
                    Try
                        Using sdr = Await selectSql.ExecuteReaderAsync()
                            ' Any returned row means the key exists, so the model is updated
                            ' instead of inserted; the key is the primary key, so at most one row
                            ' comes back.
                            While sdr.Read()
                                ContactActivityAttachmentExists = True

                            End While
                        End Using
                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectSql)
                        Return reply
                    End Try

                End If

                If ContactActivityAttachmentExists Then
                    updateSql.Parameters.Clear()
                    Try

                        ' Guids are bound as their ToString text, the same form ReadLookup parses
                        ' and the lookup queries compare against.
                        updateSql.Parameters.AddWithValue("@ContactActivityAttachment", syncContactActivityAttachment.ContactActivityAttachment.ToString())
                        updateSql.Parameters.AddWithValue("@AttachmentName", syncContactActivityAttachment.AttachmentName)
                        updateSql.Parameters.AddWithValue("@Attachment", ProxyHelper.SetSQLiteNullable(syncContactActivityAttachment.Attachment, "Byte()"))
                        updateSql.Parameters.AddWithValue("@ContactActivity", syncContactActivityAttachment.ContactActivity.ToString())
                        updateSql.Parameters.AddWithValue("@Disposition", syncContactActivityAttachment.Disposition)
                        updateSql.Parameters.AddWithValue("@AttachmentType", syncContactActivityAttachment.AttachmentType)
                        ' RecordInSync True marks the row as matching the server: ModifiedDateTime
                        ' is cleared and LastSyncDateTime is set to now. False marks it as changed
                        ' locally: ModifiedDateTime is now and the model's own LastSyncDateTime is
                        ' kept. Both are written as local-time text to the minute, so 2:05:59 PM
                        ' becomes a time part of 14:05.
                        If RecordInSync Then
                            updateSql.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            updateSql.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        Else
                            updateSql.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            updateSql.Parameters.AddWithValue("@LastSyncDateTime", $"{syncContactActivityAttachment.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If

                        ' The update leaves RecordDeleted untouched, so a row soft-deleted locally
                        ' stays hidden from the lookups after a server update.
                        Await updateSql.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateSql)

                        Return reply
                    End Try

                Else

                    Try
                        insertsql.Parameters.Clear()

                        insertsql.Parameters.AddWithValue("@ContactActivityAttachment", syncContactActivityAttachment.ContactActivityAttachment.ToString())
                        insertsql.Parameters.AddWithValue("@AttachmentName", syncContactActivityAttachment.AttachmentName)
                        insertsql.Parameters.AddWithValue("@Attachment", ProxyHelper.SetSQLiteNullable(syncContactActivityAttachment.Attachment, "Byte()"))
                        insertsql.Parameters.AddWithValue("@ContactActivity", syncContactActivityAttachment.ContactActivity.ToString())
                        insertsql.Parameters.AddWithValue("@Disposition", syncContactActivityAttachment.Disposition)
                        insertsql.Parameters.AddWithValue("@AttachmentType", syncContactActivityAttachment.AttachmentType)

                        If RecordInSync Then
                            insertsql.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insertsql.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                        Else
                            insertsql.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            insertsql.Parameters.AddWithValue("@LastSyncDateTime", $"{syncContactActivityAttachment.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                        End If

                        ' Inserts always write RecordDeleted 0, so newly synced rows are visible
                        ' to the lookups.
                        Await insertsql.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertsql)
                        ' Exit For leaves the loop with the error already set; the Finally still
                        ' disposes all three commands before this reply is returned.
                        Exit For
                    End Try

                End If

            Next

        Catch ex As Exception
            ' Catches errors outside the per-command handlers, such as a null model list, and
            ' records the connection string in place of a command text.
            reply.Success = False
            reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
            reply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit, including the early Returns inside the loop, so the reused
            ' commands are always disposed.
            selectSql.Dispose()
            updateSql.Dispose()
            insertsql.Dispose()
        End Try
        Return reply

    End Function

    ''' <summary>
    ''' Removes one row locally. RecordInSync True deletes the row outright; False only sets
    ''' RecordDeleted = 1, which every lookup filters out, so the row stays in the table. A key that
    ''' matches no row affects nothing and still returns success.
    ''' </summary>
    Public Async Function DeleteContactActivityAttachmentToSyncAsync(RecordInSync As Boolean, ContactActivityAttachment As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateReply.Success Then Return ValidateReply.ToServerReplyContext()

        Dim TableName As String = "tblContactActivityAttachment"
        If UseMasterDatabase Then TableName &= "Master"

        Dim Reply As New ServerReplyContext

        If RecordInSync Then
            ' Record is being deleted
            Using DeleteSQL As New SqliteCommand("Delete from " & TableName & " where [ContactActivityAttachment] = @ContactActivityAttachment", LocalDatabase.LocalDatabaseConnection)
                DeleteSQL.CommandType = CommandType.Text
                Try
                    DeleteSQL.Parameters.AddWithValue("@ContactActivityAttachment", ContactActivityAttachment.ToString())
                    Await DeleteSQL.ExecuteNonQueryAsync()

                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteSQL)
                End Try
            End Using
        Else
            Using UpdateSQL As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [ContactActivityAttachment] = @ContactActivityAttachment", LocalDatabase.LocalDatabaseConnection)
                UpdateSQL.CommandType = CommandType.Text
                Try
                    UpdateSQL.Parameters.AddWithValue("@ContactActivityAttachment", ContactActivityAttachment.ToString())
                    Await UpdateSQL.ExecuteNonQueryAsync()

                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQL)
                End Try
            End Using
        End If
        Return Reply
    End Function

    ''' <summary>
    ''' List form of the delete. The Guids are formatted as quoted text into one IN list, so two
    ''' Guids give 'guid1','guid2', and a single statement deletes or flags them all.
    ''' </summary>
    Public Async Function DeleteContactActivityAttachmentListToSyncAsync(RecordInSync As Boolean, syncContactActivityAttachmentGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateReply.Success Then Return ValidateReply.ToServerReplyContext()

        Dim TableName As String = "tblContactActivityAttachment"
        If UseMasterDatabase Then TableName &= "Master"

        Dim sGuidList = ""
        For Each itemGuid As Guid In syncContactActivityAttachmentGuids
            If sGuidList <> "" Then sGuidList &= ","
            sGuidList &= "'" & itemGuid.ToString & "'"
        Next

        Dim Reply As New ServerReplyContext

        If RecordInSync Then
            ' Record is being deleted
            Using DeleteSQL As New SqliteCommand("Delete from " & TableName &
                " where [ContactActivityAttachment] In (" & sGuidList & ")", LocalDatabase.LocalDatabaseConnection)
                DeleteSQL.CommandType = CommandType.Text
                Try
                    Await DeleteSQL.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteSQL)
                End Try
            End Using
        Else
            Using UpdateSQL As New SqliteCommand("Update " & TableName &
                " Set RecordDeleted = 1 where [ContactActivityAttachment] In (" & sGuidList & ")", LocalDatabase.LocalDatabaseConnection)
                UpdateSQL.CommandType = CommandType.Text
                Try
                    Await UpdateSQL.ExecuteNonQueryAsync()
                Catch ex As Exception
                    Reply.Success = False
                    Reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    Reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateSQL)
                End Try
            End Using
        End If
        Return Reply

    End Function
#End Region

#Region "Lookup Functions"

    ''' <summary>
    ''' Returns all non-deleted rows, optionally narrowed by a caller-supplied SQL condition over
    ''' the table's columns. The sort by AttachmentName is used only when GetLookupListSortOrder
    ''' returns an empty string.
    ''' </summary>
    Public Async Function ContactActivityAttachmentLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKContactActivityAttachmentModel))
        Dim reply As New ServerLKModelListReplyContext(Of LKContactActivityAttachmentModel)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblContactActivityAttachment"
        If UseMasterDatabase Then TableName &= "Master"
        If ValidateReply.Success Then
            Dim workingPredicate As String = ""
            Dim sortOrder As String = GetLookupListSortOrder()
            If sortOrder = "" Then sortOrder = "order by " & TableName & ".AttachmentName"
            workingPredicate = LookupSQL(UseMasterDatabase)

            ' The caller's predicate is wrapped in parentheses so that an OR inside it cannot
            ' bypass the deleted-row filter. For example, "Disposition='x' or AttachmentType='y'"
            ' becomes "where (Disposition='x' or AttachmentType='y') and
            ' tblContactActivityAttachment.RecordDeleted = 0 order by ...".
            If Predicate = "" Then
                workingPredicate &= " where " & TableName & ".RecordDeleted = 0 " & sortOrder
            Else
                workingPredicate &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sortOrder
            End If
            Using cmd As New SqliteCommand(workingPredicate, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using rdr = Await cmd.ExecuteReaderAsync()
                        While rdr.Read()
                            ' A row that fails to map, such as one with a bad Guid, ends the read;
                            ' rows added before it stay in ModelList while the reply is marked
                            ' failed.
                            reply.ModelList.Add(ReadLookup(rdr))
                        End While
                    End Using

                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using

        Else
            ' A validation failure returns an empty list carrying the validation error.
            reply.Success = False
            reply.ErrorContext = ValidateReply.ErrorContext
        End If

        Return reply
    End Function

    ''' <summary>
    ''' Reads one non-deleted row by primary key. When no row matches, Model is never assigned and
    ''' the reply is not marked failed, so callers must check Model themselves.
    ''' </summary>
    Public Async Function ContactActivityAttachmentLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKContactActivityAttachmentModel))

        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateReply.Success Then Return New ServerLKModelReplyContext(Of LKContactActivityAttachmentModel) With {.Success = False, .ErrorContext = ValidateReply.ErrorContext}

        Dim TableName As String = "tblContactActivityAttachment"
        If UseMasterDatabase Then TableName &= "Master"

        Dim reply As New ServerLKModelReplyContext(Of LKContactActivityAttachmentModel)
        Using cmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ContactActivityAttachment = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using rdr = Await cmd.ExecuteReaderAsync()
                    ' The key is unique, so this loop runs at most once.
                    While rdr.Read()
                        reply.Model = ReadLookup(rdr)
                    End While
                End Using
                Return reply
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

                Return reply

            End Try
        End Using
    End Function

    ''' <summary>
    ''' Works like the general lookup but filters on the indexed ContactActivity column. The Guid
    ''' goes in through String.Format, whose default Guid format matches the ToString text the sync
    ''' methods store.
    ''' </summary>
    Public Async Function ContactActivityAttachmentLookupByContactActivityAsync(ContactActivity As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKContactActivityAttachmentModel))
        Dim reply As New ServerModelListReplyContext(Of LKContactActivityAttachmentModel)
        Dim ValidateReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateReply.Success Then
            reply.Success = False
            reply.ErrorContext = ValidateReply.ErrorContext
            Return reply
        End If
        Dim TableName As String = "tblContactActivityAttachment"
        If UseMasterDatabase Then TableName &= "Master"

        Dim workingPredicate As String = ""
        Dim sortOrder As String = GetLookupListSortOrder()
        ' Unlike the general lookup, this default sort is not table-qualified; both refer to the
        ' same column because only one table is queried.
        If sortOrder = "" Then sortOrder = "order by AttachmentName"

        workingPredicate = LookupSQL(UseMasterDatabase)

        workingPredicate &= " where ContactActivity = '{0}' and " & TableName & ".RecordDeleted=0 " & sortOrder

        Using cmd As New SqliteCommand(String.Format(workingPredicate, ContactActivity), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using rdr = Await cmd.ExecuteReaderAsync()
                    While rdr.Read()
                        reply.ModelList.Add(ReadLookup(rdr))
                    End While
                End Using
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod().ToString())
                reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return reply
            End Try
        End Using

        Return reply
    End Function

#End Region
End Class
