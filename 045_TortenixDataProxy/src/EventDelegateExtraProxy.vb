' Keeps a local SQLite copy of event-delegate-extra records in step with the server, and forwards
' server reads and writes through inherited base-proxy helpers. ValidateLocalTable is the gate:
' each sync and lookup method calls it first. It creates or rebuilds tblEventDelegateExtra, or its
' Master twin, when the stored schema version differs from the one coded here. Sync methods then
' upsert or delete local rows by the text form of the primary key Guid, stamping ModifiedDateTime
' and LastSyncDateTime according to whether the change came from the server. Lookup methods read
' non-deleted rows into LK models through ReadLookup, which relies on the column names created by
' ValidateLocalTable.
Imports System.Data
Imports System.Data.Common
Imports Microsoft.Data.Sqlite

Imports Newtonsoft.Json

Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' Each method picks its table with the UseMaster/UseMasterDatabase flag: False uses
''' tblEventDelegateExtra and True appends "Master". Both tables therefore share one schema and one
''' coded version number, each tracked under its own name in tblSyncTables.
''' </summary>
Public Class EventDelegateExtraProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves APIKey as the base class leaves it; use the other constructor when server calls need
    ''' a key.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the key on the inherited APIKey property, where the base proxy's server request
    ''' helpers can read it.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Table Creation & Maintenance"
    ''' <summary>
    ''' The reply's ReplyObject is True when the table was already usable and False when this call
    ''' dropped and/or created it, so callers can tell a freshly built, empty table from an existing
    ''' one. If any database step fails, Success is False and ErrorContext comes from that step. In
    ''' that case the name is not cached, so the next call runs the checks again.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim mReturn = New ServerObjectReplyContext(Of Boolean)
        mReturn.ReplyObject = True

        ' The same name is rebuilt in every method of this class, so a rename must be made in all
        ' of them.
        Dim mTableName = "tblEventDelegateExtra"
        If UseMasterDatabase = True Then
            mTableName &= "Master"
        End If

        ' Once a table name is in ValidatedObjectList, the whole check is skipped and the reply
        ' stays True. The database is therefore queried only on the first call per table name, for
        ' as long as that list holds the name.
        If LocalDatabase.ValidatedObjectList.Contains(mTableName) = False Then
            ' Schema version of the CREATE statement below. Raising it makes every existing local
            ' copy be dropped and rebuilt on its next validation, which discards its rows.
            Dim mVersionNo = 2

            ' The version is read before the existence check because both decide the branch below.
            ' A reported version of -1 is handled further down as having no row in tblSyncTables.
            Dim mGetVersionNoReply = LocalDatabase.GetLocalObjectVersionNo(mTableName)
            If mGetVersionNoReply.Success = False Then
                mReturn = mGetVersionNoReply.asServerObjectReplyContext(False)
                Return mReturn
            End If

            Dim mTableExistsReply = LocalDatabase.TableExists(mTableName)
            If mTableExistsReply.Success = False Then
                Return mTableExistsReply
            End If

            ' Rebuilds when the version differs or the table is missing. With stored version 1 and
            ' the table present, it drops and recreates the table and updates the version row to
            ' 2. With stored -1 and the table absent, it only creates the table and inserts a
            ' version row.
            If mGetVersionNoReply.ReplyObject <> mVersionNo OrElse mTableExistsReply.ReplyObject = False Then
                If mTableExistsReply.ReplyObject = True Then
                    ' Existing rows are lost here; the rebuilt table starts empty and is refilled
                    ' by sync.
                    Dim e = LocalDatabase.ExecuteLocalSQL("Drop table " & mTableName & "")
                    If e.Success = False Then
                        mReturn.Success = False
                        mReturn.ErrorContext = e.ErrorContext
                        Return mReturn
                    End If
                End If

                ' Ids are kept as Guid text, so every read parses them with Guid.Parse and every
                ' write binds Guid.ToString. Under SQLite type affinity, money, boolean and
                ' datetime map to NUMERIC, real maps to REAL, and nvarchar and text map to TEXT.
                Dim sb As New System.Text.StringBuilder
                sb.AppendLine("CREATE TABLE " & mTableName & "(")
                ' The primary key on EventDelegateExtra is what the sync upsert and both delete
                ' methods match on.
                sb.AppendLine("  [EventDelegateExtra] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [EventExtra] [text]  Not NULL, ")
                sb.AppendLine("  [EventDelegate] [text]  Not NULL, ")
                ' Cost, VATValue and GoodsValue are stored as they are bound by the upsert; no
                ' value here is derived from another column.
                sb.AppendLine("  [Cost] [money]  Not NULL, ")
                sb.AppendLine("  [VATCode] [text]  NULL, ")
                sb.AppendLine("  [VATRate] [real]  Not NULL, ")
                sb.AppendLine("  [VATValue] [money]  Not NULL, ")
                sb.AppendLine("  [GoodsValue] [money]  Not NULL, ")
                sb.AppendLine("  [Notes] [nvarchar]  Not NULL, ")
                ' RecordDeleted marks soft deletes. The sync insert writes 0, the list delete with
                ' RecordInSync False writes 1, and every lookup filters on 0.
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' ModifiedDateTime is NULL for rows last written from the server and holds a local
                ' edit time otherwise; see the sync upsert.
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                Dim c = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If c.Success = False Then
                    mReturn.Success = False
                    mReturn.ErrorContext = c.ErrorContext
                    Return mReturn
                End If

                sb = New System.Text.StringBuilder
                ' Index names combine the table name and the column, so the plain and Master
                ' tables get distinct indexes. The three indexes match the three lookup-by queries
                ' further down.
                sb.AppendLine("CREATE INDEX " & mTableName & "_EventDelegate On " & mTableName & " (EventDelegate)")
                c = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                ' If any index step fails, the table exists but its version row has not been
                ' written and the name is not cached. The next validation then sees a version
                ' mismatch and drops and rebuilds the table.
                If c.Success = False Then
                    mReturn.Success = False
                    mReturn.ErrorContext = c.ErrorContext
                    Return mReturn
                End If

                sb = New System.Text.StringBuilder
                sb.AppendLine("CREATE INDEX " & mTableName & "_VATCode On " & mTableName & " (VATCode)")
                c = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If c.Success = False Then
                    mReturn.Success = False
                    mReturn.ErrorContext = c.ErrorContext
                    Return mReturn
                End If

                sb = New System.Text.StringBuilder
                sb.AppendLine("CREATE INDEX " & mTableName & "_EventExtra On " & mTableName & " (EventExtra)")
                c = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If c.Success = False Then
                    mReturn.Success = False
                    mReturn.ErrorContext = c.ErrorContext
                    Return mReturn
                End If

                ' -1 means there is no tblSyncTables row to update, so one is inserted. For any
                ' other mismatched version a row already exists, and its VersionNo is overwritten.
                If mGetVersionNoReply.ReplyObject = -1 Then
                    c = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & mTableName & "'," & mVersionNo & ")")
                    If c.Success = False Then
                        mReturn.Success = False
                        mReturn.ErrorContext = c.ErrorContext
                        Return mReturn
                    End If
                Else
                    c = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & mVersionNo & " where TableName = '" & mTableName & "'")
                    If c.Success = False Then
                        mReturn.Success = False
                        mReturn.ErrorContext = c.ErrorContext
                        Return mReturn
                    End If
                End If

                ' False tells the caller that the table was just built. The name is still cached
                ' below, so later calls report True.
                mReturn.ReplyObject = False
            End If

            ' Reached both when the table was already current and after a successful rebuild; the
            ' early returns above skip it.
            LocalDatabase.ValidatedObjectList.Add("" & mTableName & "")
        End If

        Return mReturn
    End Function
#End Region

#Region "Lookup"
    ''' <summary>
    ''' Maps one row of the lookup query to an LK model. Row values come back as Object and are
    ''' converted implicitly to the model's property types. Only VATCode goes through the nullable
    ''' helper, because it is the one nullable column read. RecordDeleted and the two sync
    ''' timestamps are not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKEventDelegateExtraModel
        Dim mReturn = New LKEventDelegateExtraModel
        ' Guid.Parse throws on malformed text; each lookup method catches the exception and
        ' returns it as an error reply.
        mReturn.EventDelegateExtra = Guid.Parse(sdr("EventDelegateExtra"))
        mReturn.EventExtra = Guid.Parse(sdr("EventExtra"))
        mReturn.EventDelegate = Guid.Parse(sdr("EventDelegate"))
        mReturn.Cost = sdr("Cost")
        ' A NULL VATCode must not reach a direct conversion, hence the helper with the "Guid" type
        ' name, mirroring the helper used when binding it.
        mReturn.VATCode = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr.Item("VATCode"), "Guid")
        mReturn.VATRate = sdr("VATRate")
        mReturn.VATValue = sdr("VATValue")
        mReturn.GoodsValue = sdr("GoodsValue")
        mReturn.Notes = sdr("Notes")
        Return mReturn
    End Function
    ''' <summary>
    ''' Returns only the Select part. Callers append their own where clause and sort order, so this
    ''' string must keep ending without a where.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim mTableName = "tblEventDelegateExtra"
        If UseMasterDatabase = True Then mTableName &= "Master"
        Return "Select * from " & mTableName & ""
    End Function
#End Region

#Region "Standard Proxy Definitions"
    ''' <summary>
    ''' This list read goes to the server, not the local table, through the inherited GetListAsync
    ''' with an action path under the EventDelegateExtra controller.
    ''' </summary>
    Public Async Function GetEventDelegateExtraListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateExtraModel))
        ' Values format with their default text; for example, False, 0 and 50 give
        ' "IncludeArchive=False&Offset=0&Take=50".
        Dim mQueryString = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of EventDelegateExtraModel)("EventDelegateExtra/GetEventDelegateExtraListAsync", mQueryString, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' Single-record read by primary key, sent to the controller root path rather than to a named
    ''' action.
    ''' </summary>
    Public Async Function GetEventDelegateExtraAsync(EventDelegateExtra As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of EventDelegateExtraModel))
        Dim mQueryString = String.Format("EventDelegateExtra={0}", EventDelegateExtra)
        Return Await GetAsync(Of EventDelegateExtraModel)("EventDelegateExtra", mQueryString, UseMaster).ConfigureAwait(False)
    End Function
    ''' <summary>
    ''' The three by-key server reads differ only in the query parameter name and the action path;
    ''' the Guid is formatted in its default hyphenated form.
    ''' </summary>
    Public Async Function GetEventDelegateExtraByEventDelegateAsync(EventDelegate As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateExtraModel))
        Dim mQueryString = String.Format("EventDelegate={0}", EventDelegate)
        Return Await GetListAsync(Of EventDelegateExtraModel)("EventDelegateExtra/GetEventDelegateExtraByEventDelegateAsync", mQueryString, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetEventDelegateExtraByVATCodeAsync(VATCode As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateExtraModel))
        Dim mQueryString = String.Format("VATCode={0}", VATCode)
        Return Await GetListAsync(Of EventDelegateExtraModel)("EventDelegateExtra/GetEventDelegateExtraByVATCodeAsync", mQueryString, UseMaster).ConfigureAwait(False)
    End Function
    Public Async Function GetEventDelegateExtraByEventExtraAsync(EventExtra As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of EventDelegateExtraModel))
        Dim mQueryString = String.Format("EventExtra={0}", EventExtra)
        Return Await GetListAsync(Of EventDelegateExtraModel)("EventDelegateExtra/GetEventDelegateExtraByEventExtraAsync", mQueryString, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends one model to the server through the inherited UpdateAsync.
    ''' </summary>
    Public Async Function UpdateEventDelegateExtraAsync(EventDelegateExtraModel As EventDelegateExtraModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim mReply = Await UpdateAsync(Of EventDelegateExtraModel)("EventDelegateExtra", EventDelegateExtraModel, UseMaster).ConfigureAwait(False)
        ' Change tracking is cleared only after a successful reply, so a failed save leaves the
        ' model marked as changed and ready to be retried.
        If mReply.Success = True Then
            EventDelegateExtraModel.AcceptAllChanges()
        End If
        Return mReply
    End Function
    ''' <summary>
    ''' Batch form of the single update: one server call for all changed models.
    ''' </summary>
    Public Async Function UpdateEventDelegateExtraListAsync(EventDelegateExtraModels As List(Of EventDelegateExtraModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If EventDelegateExtraModels.Count > 0 Then
            ' Unchanged models are filtered out, so only added, modified or deleted ones are sent.
            ' If none changed, an empty list is still passed to UpdateListAsync.
            Dim mChangedList = EventDelegateExtraModels.Where(Function(m) m.IsAddedOrModified = True Or m.IsDeleted = True).ToList
            Dim mReply = Await UpdateListAsync(Of EventDelegateExtraModel)("EventDelegateExtra", mChangedList, UseMaster).ConfigureAwait(False)
            If mReply.Success = True Then
                ' Tracking is accepted only on the models that were sent.
                For Each mItem In mChangedList
                    mItem.AcceptAllChanges()
                Next
            End If
            Return mReply
        Else
            ' An empty input makes no server call and returns a fresh reply context.
            Return New ServerReplyContext
        End If
    End Function

#End Region

#Region "Sync Proxy"

    ''' <summary>
    ''' Validates the local table before asking the base helper for server records changed since
    ''' LastSyncDateTime, paged by Offset and Take.
    ''' </summary>
    Public Async Function GetEventDelegateExtraToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncEventDelegateExtraModel))
        Dim mValidateTableReply = ValidateLocalTable(UseMasterDatabase)
        If mValidateTableReply.Success = False Then
            Dim mReturn = New ServerLKModelListReplyContext(Of syncEventDelegateExtraModel)
            mReturn.SetError(mValidateTableReply.ErrorContext, "")
            Return mReturn
        Else
            ' The validation result is passed on, so GetToSyncAsync receives False when the local
            ' table has just been created empty and True when it already existed.
            Return Await GetToSyncAsync(Of syncEventDelegateExtraModel)("EventDelegateExtra", mValidateTableReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        End If
    End Function

    ''' <summary>
    ''' Wraps one model in a list so that single and batch writes share one upsert path.
    ''' </summary>
    Public Async Function UpdateEventDelegateExtraToSyncAsync(RecordInSync As Boolean, syncEventDelegateExtraModel As syncEventDelegateExtraModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim mModels = New List(Of syncEventDelegateExtraModel)
        mModels.Add(syncEventDelegateExtraModel)
        Return Await UpdateEventDelegateExtraListToSyncAsync(RecordInSync, mModels, UseMasterDatabase)
    End Function
    ''' <summary>
    ''' Upserts each model into the local table. RecordInSync True means the data came from the
    ''' server, so ModifiedDateTime is cleared and LastSyncDateTime is set to now. False means a
    ''' local edit, so ModifiedDateTime is set to now and the model's own LastSyncDateTime is kept.
    ''' </summary>
    Public Async Function UpdateEventDelegateExtraListToSyncAsync(RecordInSync As Boolean, syncEventDelegateExtraModels As List(Of syncEventDelegateExtraModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim mValidateTableReply = ValidateLocalTable(UseMasterDatabase)
        If mValidateTableReply.Success = False Then
            Return mValidateTableReply.ToServerReplyContext
        End If

        Dim mTableName = "tblEventDelegateExtra"
        If UseMasterDatabase = True Then mTableName &= "Master"

        ' The three commands are built once and reused for every item, with parameters cleared and
        ' re-added per item; the Finally at the end disposes them.
        Dim cmSelectExisting = New SqliteCommand("Select [EventDelegateExtra] from " & mTableName & " where EventDelegateExtra = @EventDelegateExtra", LocalDatabase.LocalDatabaseConnection)
        cmSelectExisting.CommandType = CommandType.Text

        ' The update rewrites every data column but leaves RecordDeleted alone, so a soft-deleted
        ' row stays deleted when it is updated here.
        Dim cmUpdate = New SqliteCommand("Update " & mTableName & " Set [EventDelegateExtra] = @EventDelegateExtra,[EventExtra] = @EventExtra,[EventDelegate] = @EventDelegate,[Cost] = @Cost,[VATCode] = @VATCode,[VATRate] = @VATRate,[VATValue] = @VATValue,[GoodsValue] = @GoodsValue,[Notes] = @Notes,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [EventDelegateExtra]= @EventDelegateExtra", LocalDatabase.LocalDatabaseConnection)
        cmUpdate.CommandType = CommandType.Text

        ' New rows start with RecordDeleted set to 0 by the literal in the values list.
        Dim cmInsert = New SqliteCommand("Insert into " & mTableName & "([EventDelegateExtra],[EventExtra],[EventDelegate],[Cost],[VATCode],[VATRate],[VATValue],[GoodsValue],[Notes],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@EventDelegateExtra,@EventExtra,@EventDelegate,@Cost,@VATCode,@VATRate,@VATValue,@GoodsValue,@Notes,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        cmInsert.CommandType = CommandType.Text

        Dim mReturn = New ServerReplyContext
        Try
            ' Items are written one by one with no surrounding transaction, so an error part way
            ' through leaves the earlier items written.
            For Each mItem In syncEventDelegateExtraModels
                Dim mRecordExists = False
                ' For a new database the existence query is skipped and every item is inserted; a
                ' key repeated within the list would then hit the primary key constraint.
                If LocalDatabase.IsNewDatabase = False Then
                    cmSelectExisting.Parameters.Clear()
                    cmSelectExisting.Parameters.AddWithValue("@EventDelegateExtra", mItem.EventDelegateExtra.ToString)
                    Try
                        Using sdr = Await cmSelectExisting.ExecuteReaderAsync()
                            ' Any returned row marks the record as existing; the reader is drained
                            ' before disposal.
                            Do While sdr.Read()
                                mRecordExists = True
                            Loop
                        End Using
                    Catch ex As Exception
                        ' A failed existence check returns at once, with the failing command's
                        ' text recorded for diagnosis.
                        mReturn.Success = False
                        mReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        mReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmSelectExisting)
                        Return mReturn
                    End Try
                End If

                ' Update and insert bind the same values; only the SQL differs.
                If mRecordExists = True Then
                    cmUpdate.Parameters.Clear()
                    ' Guids are bound as text to match the stored key form, so the where clause
                    ' compares text with text.
                    cmUpdate.Parameters.AddWithValue("@EventDelegateExtra", mItem.EventDelegateExtra.ToString)
                    cmUpdate.Parameters.AddWithValue("@EventExtra", mItem.EventExtra.ToString)
                    cmUpdate.Parameters.AddWithValue("@EventDelegate", mItem.EventDelegate.ToString)
                    cmUpdate.Parameters.AddWithValue("@Cost", mItem.Cost)
                    ' VATCode is nullable in the schema, so it is bound through the nullable
                    ' helper rather than directly.
                    cmUpdate.Parameters.AddWithValue("@VATCode", ProxyHelper.SetSQLiteNullable(mItem.VATCode, "Guid"))
                    cmUpdate.Parameters.AddWithValue("@VATRate", mItem.VATRate)
                    cmUpdate.Parameters.AddWithValue("@VATValue", mItem.VATValue)
                    cmUpdate.Parameters.AddWithValue("@GoodsValue", mItem.GoodsValue)
                    cmUpdate.Parameters.AddWithValue("@Notes", mItem.Notes)
                    ' Times are written at minute precision in yyyy-MM-dd HH:mm form. For example,
                    ' 09:07:45 is stored with the time part "09:07", so two writes in the same
                    ' minute get the same stamp.
                    If RecordInSync = True Then
                        cmUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        cmUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                    Else
                        cmUpdate.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        cmUpdate.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", mItem.LastSyncDateTime))
                    End If

                    Try
                        Await cmUpdate.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        ' An update failure returns immediately; the Finally below still disposes
                        ' all three commands.
                        mReturn.Success = False
                        mReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        mReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmUpdate)
                        Return mReturn
                    End Try
                Else
                    ' Insert path, taken when the key was not found or when the existence check
                    ' was skipped for a new database.
                    cmInsert.Parameters.Clear()
                    cmInsert.Parameters.AddWithValue("@EventDelegateExtra", mItem.EventDelegateExtra.ToString)
                    cmInsert.Parameters.AddWithValue("@EventExtra", mItem.EventExtra.ToString)
                    cmInsert.Parameters.AddWithValue("@EventDelegate", mItem.EventDelegate.ToString)
                    cmInsert.Parameters.AddWithValue("@Cost", mItem.Cost)
                    cmInsert.Parameters.AddWithValue("@VATCode", ProxyHelper.SetSQLiteNullable(mItem.VATCode, "Guid"))
                    cmInsert.Parameters.AddWithValue("@VATRate", mItem.VATRate)
                    cmInsert.Parameters.AddWithValue("@VATValue", mItem.VATValue)
                    cmInsert.Parameters.AddWithValue("@GoodsValue", mItem.GoodsValue)
                    cmInsert.Parameters.AddWithValue("@Notes", mItem.Notes)
                    If RecordInSync = True Then
                        cmInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                        cmInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                    Else
                        cmInsert.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        cmInsert.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", mItem.LastSyncDateTime))
                    End If

                    Try
                        Await cmInsert.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        mReturn.Success = False
                        mReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                        mReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmInsert)
                        ' Unlike the update branch, an insert failure leaves the loop with Exit
                        ' For. The remaining items are skipped, and the reply returned at the end
                        ' carries the error.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches failures outside the per-command handlers and records the connection string
            ' in place of a command.
            mReturn.Success = False
            mReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
            mReturn.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit path, including the early Returns inside the loop.
            cmSelectExisting.Dispose()
            cmUpdate.Dispose()
            cmInsert.Dispose()
        End Try

        Return mReturn
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright. False sets RecordDeleted to 1, which hides the
    ''' row from the lookups while keeping it in the table. An id that matches no row is not
    ''' reported as an error.
    ''' </summary>
    Public Async Function DeleteEventDelegateExtraToSyncAsync(RecordInSync As Boolean, EventDelegateExtra As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim mValidateTableReply = ValidateLocalTable(UseMasterDatabase)
        If mValidateTableReply.Success = False Then
            Return mValidateTableReply.ToServerReplyContext
        End If

        Dim mTableName = "tblEventDelegateExtra"
        If UseMasterDatabase = True Then mTableName &= "Master"

        Dim mReturn = New ServerReplyContext
        If RecordInSync = True Then
            ' The Using block disposes the command whether or not the delete throws; the error is
            ' captured in the reply rather than rethrown.
            Using cmDelete = New SqliteCommand("Delete from " & mTableName & " where [EventDelegateExtra] = @EventDelegateExtra", LocalDatabase.LocalDatabaseConnection)
                cmDelete.CommandType = CommandType.Text
                Try
                    cmDelete.Parameters.AddWithValue("@EventDelegateExtra", EventDelegateExtra.ToString)
                    Await cmDelete.ExecuteNonQueryAsync()
                Catch ex As Exception
                    mReturn.Success = False
                    mReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    mReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmDelete)
                End Try
            End Using
        Else
            ' Soft delete: only the flag changes, so a later upsert of the same id updates the row
            ' but keeps it hidden.
            Using cmUpdate = New SqliteCommand("Update " & mTableName & " Set RecordDeleted = 1 where [EventDelegateExtra] = @EventDelegateExtra", LocalDatabase.LocalDatabaseConnection)
                cmUpdate.CommandType = CommandType.Text
                Try
                    cmUpdate.Parameters.AddWithValue("@EventDelegateExtra", EventDelegateExtra.ToString)
                    Await cmUpdate.ExecuteNonQueryAsync()
                Catch ex As Exception
                    mReturn.Success = False
                    mReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                    mReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmUpdate)
                End Try
            End Using
        End If
        Return mReturn
    End Function
    ''' <summary>
    ''' Makes the same hard-or-soft choice as the single delete, applied to many ids in one IN
    ''' statement.
    ''' </summary>
    Public Async Function DeleteEventDelegateExtraListToSyncAsync(RecordInSync As Boolean, syncEventDelegateExtraGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim mValidateTableReply = ValidateLocalTable(UseMasterDatabase)
        If mValidateTableReply.Success = False Then
            Return mValidateTableReply.ToServerReplyContext
        End If

        Dim mTableName = "tblEventDelegateExtra"
        If UseMasterDatabase = True Then mTableName &= "Master"

        ' Builds a quoted, comma-separated list; two ids a and b give 'a','b'. Guid.ToString
        ' yields only hex digits and hyphens, so the quotes need no escaping.
        Dim mList = ""
        For Each mItem In syncEventDelegateExtraGuids
            If mList <> "" Then mList &= ","
            mList &= "'" & mItem.ToString & "'"
        Next
        Dim mReturn = New ServerReplyContext
        If RecordInSync = True Then
            ' The command is disposed in the Finally rather than in a Using block; either way it
            ' is released after executing.
            Dim cmDelete = New SqliteCommand("Delete from " & mTableName & " where [EventDelegateExtra] In (" & mList & ")", LocalDatabase.LocalDatabaseConnection)
            Try
                cmDelete.CommandType = CommandType.Text
                Await cmDelete.ExecuteNonQueryAsync()
            Catch ex As Exception
                mReturn.Success = False
                mReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                mReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmDelete)
            Finally
                cmDelete.Dispose()
            End Try
        Else
            ' Same IN list as the delete, but this only sets RecordDeleted to 1 on the matched
            ' rows.
            Dim cmUpdate = New SqliteCommand("Update " & mTableName & " Set RecordDeleted = 1 where [EventDelegateExtra] In (" & mList & ")", LocalDatabase.LocalDatabaseConnection)
            Try
                cmUpdate.CommandType = CommandType.Text
                Await cmUpdate.ExecuteNonQueryAsync()
            Catch ex As Exception
                mReturn.Success = False
                mReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, Reflection.MethodBase.GetCurrentMethod.ToString)
                mReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmUpdate)
            Finally
                cmUpdate.Dispose()
            End Try
        End If

        Return mReturn
    End Function
#End Region

#Region "Lookup Proxy Definitions"
    ''' <summary>
    ''' Reads all non-deleted rows from the local table into LK models, optionally narrowed by a raw
    ''' SQL Predicate. The Predicate is spliced into the where clause as text, so it must be valid
    ''' SQLite against this table's columns.
    ''' </summary>
    Public Async Function EventDelegateExtraLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKEventDelegateExtraModel))
        Dim mReturn = New ServerLKModelListReplyContext(Of LKEventDelegateExtraModel)

        Dim mReply = ValidateLocalTable(UseMasterDatabase)
        Dim mTableName = "tblEventDelegateExtra"
        If UseMasterDatabase = True Then
            mTableName &= "Master"
        End If

        If mReply.Success = True Then
            Dim mSQL As String = ""
            ' When the inherited sort order is empty, the list falls back to ordering by
            ' EventExtra, qualified with the table name.
            Dim mSortOrder = GetLookupListSortOrder()
            If mSortOrder = "" Then
                mSortOrder = "order by " & mTableName & ".EventExtra"
            End If
            mSQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                mSQL &= " where " & mTableName & ".RecordDeleted = 0 " & mSortOrder
            Else
                ' The Predicate is parenthesised so that an OR inside it cannot escape the
                ' RecordDeleted filter: "A or B" becomes "(A or B) and ...RecordDeleted = 0".
                mSQL &= " where (" & Predicate & ") and " & mTableName & ".RecordDeleted = 0 " & mSortOrder
            End If
            Using cm = New SqliteCommand(mSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cm.CommandType = CommandType.Text
                    ' If no rows match, the reply comes back with an empty ModelList.
                    Using sdr = Await cm.ExecuteReaderAsync()
                        Do While sdr.Read
                            mReturn.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return mReturn
                Catch ex As Exception
                    mReturn.Success = False
                    mReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    mReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cm)
                    Return mReturn
                End Try
            End Using
        Else
            mReturn.Success = False
            mReturn.ErrorContext = mReply.ErrorContext
            Return mReturn
        End If
    End Function
    ''' <summary>
    ''' Looks up one non-deleted row by primary key.
    ''' </summary>
    Public Async Function EventDelegateExtraLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKEventDelegateExtraModel))
        Dim mValidateTableReply = ValidateLocalTable(UseMasterDatabase)
        If mValidateTableReply.Success = False Then
            Return New ServerLKModelReplyContext(Of LKEventDelegateExtraModel) With {.Success = False, .ErrorContext = mValidateTableReply.ErrorContext}
        End If

        Dim mTableName = "tblEventDelegateExtra"
        If UseMasterDatabase = True Then
            mTableName &= "Master"
        End If

        Dim mReturn = New ServerLKModelReplyContext(Of LKEventDelegateExtraModel)

        ' The key is formatted into the SQL as quoted text, in the same default form the upsert
        ' stores.
        Using cm = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where EventDelegateExtra = '{0}' and " & mTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cm.CommandType = CommandType.Text
                Using sdr = Await cm.ExecuteReaderAsync()
                    ' The primary key allows at most one row. If none matches, Model is not
                    ' assigned and no error is set.
                    Do While sdr.Read
                        mReturn.Model = ReadLookup(sdr)
                    Loop
                End Using
            Catch ex As Exception
                mReturn.Success = False
                mReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                mReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cm)
            End Try
        End Using
        Return mReturn
    End Function
    ''' <summary>
    ''' Lists the non-deleted rows for one EventDelegate; the EventDelegate index built in
    ''' ValidateLocalTable supports this filter.
    ''' </summary>
    Public Async Function EventDelegateExtraLookupByEventDelegateAsync(EventDelegate As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventDelegateExtraModel))
        Dim mReturn = New ServerModelListReplyContext(Of LKEventDelegateExtraModel)

        Dim mValidateTableReply = ValidateLocalTable(UseMasterDatabase)

        If mValidateTableReply.Success = False Then
            mReturn.Success = False
            mReturn.ErrorContext = mValidateTableReply.ErrorContext
            Return mReturn
        End If

        Dim mTableName = "tblEventDelegateExtra"
        If UseMasterDatabase = True Then
            mTableName &= "Master"
        End If

        Dim mSQL = ""
        Dim mSortOrder = GetLookupListSortOrder()
        If mSortOrder = "" Then
            ' The column name is unqualified here, which is unambiguous because LookupSQL reads
            ' from one table.
            mSortOrder = "order by EventExtra"
        End If
        mSQL = LookupSQL(UseMasterDatabase)
        ' The {0} placeholder is filled by String.Format below with the Guid's default text,
        ' matching how the sync upsert stores it.
        mSQL &= " where EventDelegate = '{0}' and " & mTableName & ".RecordDeleted=0 " & mSortOrder

        ' Read errors, including a Guid.Parse failure inside ReadLookup, are captured in the
        ' reply; rows added before the error stay in ModelList.
        Using cm = New SqliteCommand(String.Format(mSQL, EventDelegate), LocalDatabase.LocalDatabaseConnection)
            Try
                cm.CommandType = CommandType.Text
                Using sdr = Await cm.ExecuteReaderAsync()
                    Do While sdr.Read
                        mReturn.ModelList.Add(ReadLookup(sdr))
                    Loop
                End Using
            Catch ex As Exception
                mReturn.Success = False
                mReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                mReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cm)
            End Try
        End Using

        Return mReturn
    End Function
    ''' <summary>
    ''' Same as the EventDelegate lookup but filtered on VATCode; rows with a NULL VATCode never
    ''' match.
    ''' </summary>
    Public Async Function EventDelegateExtraLookupByVATCodeAsync(VATCode As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventDelegateExtraModel))
        Dim mReturn = New ServerModelListReplyContext(Of LKEventDelegateExtraModel)

        Dim mReply = ValidateLocalTable(UseMasterDatabase)
        If mReply.Success = False Then
            mReturn.Success = False
            mReturn.ErrorContext = mReply.ErrorContext
            Return mReturn
        End If

        Dim mTableName = "tblEventDelegateExtra"
        If UseMasterDatabase = True Then
            mTableName &= "Master"
        End If

        Dim mSQL = ""
        Dim mSortOrder = GetLookupListSortOrder()
        If mSortOrder = "" Then
            mSortOrder = "order by EventExtra"
        End If
        mSQL = LookupSQL(UseMasterDatabase)
        ' Served by the VATCode index built in ValidateLocalTable.
        mSQL &= " where VATCode = '{0}' and " & mTableName & ".RecordDeleted=0 " & mSortOrder

        Using cm = New SqliteCommand(String.Format(mSQL, VATCode), LocalDatabase.LocalDatabaseConnection)
            Try
                cm.CommandType = CommandType.Text
                Using sdr = Await cm.ExecuteReaderAsync()
                    Do While sdr.Read
                        mReturn.ModelList.Add(ReadLookup(sdr))
                    Loop
                End Using
            Catch ex As Exception
                mReturn.Success = False
                mReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                mReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cm)
            End Try
        End Using

        Return mReturn
    End Function
    ''' <summary>
    ''' Same pattern filtered on EventExtra. EventExtra is also the default sort column, so with no
    ''' configured sort order every returned row shares the sort value and their order is left to
    ''' SQLite.
    ''' </summary>
    Public Async Function EventDelegateExtraLookupByEventExtraAsync(EventExtra As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKEventDelegateExtraModel))
        Dim mReturn = New ServerModelListReplyContext(Of LKEventDelegateExtraModel)

        Dim mReply = ValidateLocalTable(UseMasterDatabase)
        If mReply.Success = False Then
            mReturn.Success = False
            mReturn.ErrorContext = mReply.ErrorContext
            Return mReturn
        End If

        Dim mTableName = "tblEventDelegateExtra"
        If UseMasterDatabase = True Then
            mTableName &= "Master"
        End If

        Dim mSQL = ""
        Dim mSortOrder = GetLookupListSortOrder()
        If mSortOrder = "" Then
            mSortOrder = "order by EventExtra"
        End If
        mSQL = LookupSQL(UseMasterDatabase)
        ' Served by the EventExtra index built in ValidateLocalTable.
        mSQL &= " where EventExtra = '{0}' and " & mTableName & ".RecordDeleted=0 " & mSortOrder

        Using cm = New SqliteCommand(String.Format(mSQL, EventExtra), LocalDatabase.LocalDatabaseConnection)
            Try
                cm.CommandType = CommandType.Text
                Using sdr = Await cm.ExecuteReaderAsync()
                    Do While sdr.Read
                        mReturn.ModelList.Add(ReadLookup(sdr))
                    Loop
                End Using
            Catch ex As Exception
                mReturn.Success = False
                mReturn.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                mReturn.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cm)
            End Try
        End Using

        Return mReturn
    End Function
#End Region

End Class
