' Keeps a local SQLite copy of pay scale records and passes remote list, get and update calls to
' the base proxy. Each local method first calls ValidateLocalTable, which creates or rebuilds
' tblPayScale (or tblPayScaleMaster when the master flag is set) whenever its recorded version is
' not 2, writes that version to tblSyncTables, and caches the table name in
' LocalDatabase.ValidatedObjectList so the check runs once per name. The sync methods upsert,
' delete or flag rows as deleted, setting ModifiedDateTime and LastSyncDateTime according to
' whether the record is in sync. The lookup methods read rows not flagged as deleted into
' LKPayScaleModel through ReadLookup. Errors caught here go back through the reply contexts'
' Success and ErrorContext.
Imports System.Reflection
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

Public Class PayScaleProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        ' EMPTY
    End Sub
    ''' <summary>
    ''' Runs the base constructor first, then stores the key on the inherited APIKey property.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        MyBase.new()
        Me.APIKey = APIKey
    End Sub

#Region " Validate Local Table "
    ''' <summary>
    ''' Returns ReplyObject True when the table was already current and False when it has just been
    ''' created or rebuilt; GetPayScaleToSyncAsync passes this flag on to GetToSyncAsync. For
    ''' example, with no version row (-1) the table is created, a version row is inserted and the
    ''' reply is False.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim d As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim tbl As String = "tblPayScale"
        If UseMasterDatabase Then tbl &= "Master"
        ' Once a name is in the list, later calls skip every database check and return True
        ' straight away.
        If Not LocalDatabase.ValidatedObjectList.Contains(tbl) Then
            ' Schema version for the CREATE TABLE below; a stored number that differs from this
            ' value makes an existing table get dropped and rebuilt.
            Dim ver As Integer = 2

            Dim dr As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tbl)
            If Not dr.Success Then
                ' A failed version lookup is turned into a Boolean reply with ReplyObject False
                ' and returned before the table is touched.
                d = dr.asServerObjectReplyContext(False)
                Return d
            End If

            Dim tblExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tbl)
            If Not tblExists.Success Then Return tblExists

            ' Rebuild cases: stored version 1 with the table present gives drop, create and
            ' version update; stored version 2 with the table missing gives create and version
            ' update; stored 2 with the table present does nothing.
            If dr.ReplyObject <> ver OrElse Not tblExists.ReplyObject Then

                ' The drop only runs when the table exists, and it removes every local row,
                ' including rows not yet synced.
                If tblExists.ReplyObject Then
                    Dim c As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & tbl & "")
                    If Not c.Success Then
                        d.Success = False
                        d.ErrorContext = c.ErrorContext
                        Return d
                    End If
                End If

                Dim sql As StringBuilder = New StringBuilder
                ' The PayScale key is text holding the GUID string, which is why every query binds
                ' PayScale.ToString and ReadLookup uses Guid.Parse.
                sql.AppendLine("CREATE TABLE " & tbl & "(")
                sql.AppendLine("  [PayScale] [text]  Not NULL Primary Key, ")
                sql.AppendLine("  [PayScaleDsc] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [IsHourlyRate] [bit]  Not NULL, ")
                sql.AppendLine("  [Archive] [bit]  Not NULL, ")
                sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                Dim cr As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not cr.Success Then
                    d.Success = False
                    d.ErrorContext = cr.ErrorContext
                    Return d
                End If
                ' A version of -1 is treated as having no tblSyncTables row, so one is inserted;
                ' any other value means a row exists and only needs its VersionNo updated.
                If dr.ReplyObject = -1 Then
                    cr = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & tbl & "'," & ver & ")")
                    If Not cr.Success Then
                        d.Success = False
                        d.ErrorContext = cr.ErrorContext
                        Return d
                    End If
                Else
                    cr = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & ver & " where TableName = '" & tbl & "'")
                    If Not cr.Success Then
                        d.Success = False
                        d.ErrorContext = cr.ErrorContext
                        Return d
                    End If
                End If

                ' Marks the table as freshly created and empty, which callers receive as
                ' ReplyObject False.
                d.ReplyObject = False
            End If
            ' Reached only when nothing above failed, because every failure returns early; a
            ' failed validation is therefore tried again on the next call.
            LocalDatabase.ValidatedObjectList.Add("" & tbl & "")
        End If

        Return d
    End Function
#End Region

#Region " Lookup "

    ''' <summary>
    ''' Expects the reader to expose PayScale, PayScaleDsc, IsHourlyRate and Archive. Guid.Parse
    ''' throws on text that is not a GUID, and the reader loops that call this catch it and report
    ''' it in their reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKPayScaleModel
        Return New LKPayScaleModel With {.PayScale = System.Guid.Parse(sdr("PayScale")), .PayScaleDsc = sdr("PayScaleDsc"), .IsHourlyRate = sdr("IsHourlyRate"), .Archive = sdr("Archive")}
    End Function

    ''' <summary>
    ''' Returns a bare select with no WHERE clause, so callers can append " where ..." themselves.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim tbl As String = "tblPayScale"
        If UseMasterDatabase Then tbl &= "Master"
        Return "Select * from " & tbl & ""
    End Function

#End Region

#Region "Local Database Calls"

#Region "PayScale"
    Public Async Function GetPayScaleListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PayScaleModel))
        ' Builds the query string from the arguments; for example, IncludeArchive True, Offset 0
        ' and Take 50 give "IncludeArchive=True&Offset=0&Take=50".
        Dim [partial] As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await MyBase.GetListAsync(Of PayScaleModel)("PayScale/GetPayScaleListAsync", [partial], UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Sends the GUID and the dependants mask as the query string to the base GetAsync under the
    ''' "PayScale" path.
    ''' </summary>
    Public Async Function GetPayScaleAsync(PayScale As Guid, PayScaleDependantsMask As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of PayScaleModel))
        Dim [partial] As String = $"PayScale={PayScale}&PayScaleDependantsMask={PayScaleDependantsMask}"
        Return Await MyBase.GetAsync(Of PayScaleModel)("PayScale", [partial], UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function UpdatePayScaleAsync(PayScaleModel As PayScaleModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim data As ServerReplyContext = Await Me.UpdateAsync(Of PayScaleModel)("PayScale", PayScaleModel, UseMaster).ConfigureAwait(False)
        ' AcceptAllChanges is called only after a successful update, so after a failure the model
        ' is left as it was.
        If data.Success Then PayScaleModel.AcceptAllChanges()
        Return data
    End Function

#End Region

#Region "Sync"

    Public Async Function GetPayScaleToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncPayScaleModel))
        ' Validation must come first, because its ReplyObject tells GetToSyncAsync whether the
        ' local table was just recreated.
        Dim dr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If dr.Success Then
            Return Await GetToSyncAsync(Of syncPayScaleModel)("PayScale", dr.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim ae As New ServerLKModelListReplyContext(Of syncPayScaleModel)
            ' A validation failure is reported through a fresh list reply carrying the validation
            ' error context.
            ae.SetError(dr.ErrorContext, "")
            Return ae
        End If
    End Function

    Public Async Function UpdatePayScaleToSyncAsync(RecordInSync As Boolean, syncPayScaleModel As syncPayScaleModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list so that one-record and many-record syncs share
        ' the same upsert path.
        Return Await UpdatePayScaleListToSyncAsync(RecordInSync, New List(Of syncPayScaleModel) From {syncPayScaleModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model in list order: a lookup by key decides between update and insert. Rows
    ''' are written one by one with no enclosing transaction, so when a later model fails, the rows
    ''' written before it stay in place.
    ''' </summary>
    Public Async Function UpdatePayScaleListToSyncAsync(RecordInSync As Boolean, syncPayScaleModels As List(Of syncPayScaleModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim dr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not dr.Success Then Return dr.ToServerReplyContext

        Dim dat As String = "tblPayScale"
        If UseMasterDatabase Then dat &= "Master"

        ' The existence query is reused for every model, and its parameters are cleared before
        ' each new key is bound.
        Using cmd As SqliteCommand = New SqliteCommand("Select [PayScale] from " & dat & " where PayScale = @PayScale", LocalDatabase.LocalDatabaseConnection)
            cmd.CommandType = CommandType.Text
            ' The update and insert commands are created once outside the loop and disposed in the
            ' Finally block below.
            Dim cmdUpdate As SqliteCommand = New SqliteCommand("Update " & dat & " Set [PayScale] = @PayScale,[PayScaleDsc] = @PayScaleDsc,[IsHourlyRate] = @IsHourlyRate,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [PayScale]= @PayScale", LocalDatabase.LocalDatabaseConnection)
            cmdUpdate.CommandType = CommandType.Text

            ' New rows always start with RecordDeleted 0; the update statement never sets that
            ' column, so a row already flagged as deleted stays flagged after an update.
            Dim cmdInsert As SqliteCommand = New SqliteCommand("Insert into " & dat & "([PayScale],[PayScaleDsc],[IsHourlyRate],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@PayScale,@PayScaleDsc,@IsHourlyRate,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
            cmdInsert.CommandType = CommandType.Text

            Dim r As New ServerReplyContext
            Try
                For Each model As syncPayScaleModel In syncPayScaleModels
                    Dim recordExists As Boolean = False

                    ' On a new database the lookup is skipped and every model takes the insert
                    ' path.
                    If LocalDatabase.IsNewDatabase = True Then

                        recordExists = False
                    Else
                        cmd.Parameters.Clear()
                        cmd.Parameters.AddWithValue("@PayScale", model.PayScale.ToString)
                        'Lookup item
                        Try
                            ' Any matching row sets recordExists; because PayScale is the primary
                            ' key there is at most one.
                            Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                                While sdr.Read
                                    recordExists = True
                                End While
                            End Using
                        Catch ex As Exception
                            r.Success = False
                            r.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            r.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                            ' Returns at the first failing lookup, so models later in the list are
                            ' not processed.
                            Return r
                        End Try
                    End If


                    ' Existing rows are overwritten field by field, with the same key bound in
                    ' both the SET and WHERE parts.
                    If recordExists = True Then
                        cmdUpdate.Parameters.Clear()
                        Try
                            cmdUpdate.Parameters.AddWithValue("@PayScale", model.PayScale.ToString)
                            cmdUpdate.Parameters.AddWithValue("@PayScaleDsc", model.PayScaleDsc)
                            cmdUpdate.Parameters.AddWithValue("@IsHourlyRate", model.IsHourlyRate)
                            cmdUpdate.Parameters.AddWithValue("@Archive", model.Archive)
                            ' In-sync records get a null ModifiedDateTime and the current time as
                            ' LastSyncDateTime. Locally changed records get the current time as
                            ' ModifiedDateTime and keep the model's LastSyncDateTime. Both are
                            ' stored as "yyyy-MM-dd HH:mm" text, so seconds are dropped.
                            If RecordInSync = True Then
                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            Else
                                cmdUpdate.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                                cmdUpdate.Parameters.AddWithValue("@LastSyncDateTime", $"{model.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                            End If
                            ' A failure on any one row returns the error with the command text and
                            ' parameters documented, and the remaining models are skipped.
                            Await cmdUpdate.ExecuteNonQueryAsync
                        Catch ex As Exception
                            r.Success = False
                            r.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            r.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdUpdate)
                            Return r
                        End Try

                    Else
                        ' Insert path, used when no row was found or when the database is new.
                        cmdInsert.Parameters.Clear()
                        Try
                            cmdInsert.Parameters.AddWithValue("@PayScale", model.PayScale.ToString)
                            cmdInsert.Parameters.AddWithValue("@PayScaleDsc", model.PayScaleDsc)
                            cmdInsert.Parameters.AddWithValue("@IsHourlyRate", model.IsHourlyRate)
                            cmdInsert.Parameters.AddWithValue("@Archive", model.Archive)
                            ' Same timestamp rule as the update path, so a row carries the same
                            ' sync markers whether it was inserted or updated.
                            If RecordInSync = True Then
                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                            Else
                                cmdInsert.Parameters.AddWithValue("@ModifiedDateTime", $"{DateTime.Now:yyyy-MM-dd HH:mm}")
                                cmdInsert.Parameters.AddWithValue("@LastSyncDateTime", $"{model.LastSyncDateTime:yyyy-MM-dd HH:mm}")
                            End If
                            Await cmdInsert.ExecuteNonQueryAsync
                        Catch ex As Exception
                            r.Success = False
                            r.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                            r.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmdInsert)
                            Return r
                        End Try

                    End If

                Next

            Catch ex As Exception
                ' Catches errors outside the per-row handlers and records the connection string
                ' instead of a command.
                r.Success = False
                r.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                r.ErrorContext.AdditionalInformation = $"Connection String : {LocalDatabase.LocalDatabaseConnection.ConnectionString}"
            Finally
                ' Runs on every exit, including the early returns inside the loop; the lookup
                ' command is disposed by its Using block.
                cmdUpdate.Dispose()
                cmdInsert.Dispose()
            End Try
            ' When every model succeeds this is the untouched reply created before the loop.
            Return r
        End Using

    End Function

    ''' <summary>
    ''' In-sync records are removed outright. Other records are only flagged with RecordDeleted = 1,
    ''' which hides them from both lookup methods while keeping the row in the table.
    ''' </summary>
    Public Async Function DeletePayScaleToSyncAsync(RecordInSync As Boolean, PayScale As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim dr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not dr.Success Then Return dr.ToServerReplyContext
        Dim tbl As String = "tblPayScale"
        If UseMasterDatabase Then tbl &= "Master"

        Dim r As New ServerReplyContext
        If RecordInSync = True Then
            Using cmd As SqliteCommand = New SqliteCommand("Delete from " & tbl & " where [PayScale] = @PayScale", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    ' The key is bound as GUID text to match how PayScale is stored.
                    cmd.Parameters.AddWithValue("@PayScale", PayScale.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    r.Success = False
                    r.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    ' Errors are recorded on the reply rather than rethrown, and execution falls
                    ' through to the shared return.
                    r.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            Using cmd As SqliteCommand = New SqliteCommand("Update " & tbl & " Set RecordDeleted = 1 where [PayScale] = @PayScale", LocalDatabase.LocalDatabaseConnection)
                cmd.CommandType = CommandType.Text
                Try
                    cmd.Parameters.AddWithValue("@PayScale", PayScale.ToString)
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    r.Success = False
                    r.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    r.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
        Return r
    End Function

    ''' <summary>
    ''' Same hard delete or soft delete choice as DeletePayScaleToSyncAsync, applied to many keys in
    ''' one statement.
    ''' </summary>
    Public Async Function DeletePayScaleListToSyncAsync(RecordInSync As Boolean, syncPayScaleGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim dr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not dr.Success Then Return dr.ToServerReplyContext
        Dim tbl As String = "tblPayScale"
        If UseMasterDatabase Then tbl &= "Master"
        Dim sdr As String = ""
        ' Builds a quoted, comma-separated list; for example, two GUIDs g1 and g2 give
        ' "'g1','g2'", and the first item gets no leading comma because sdr is still empty.
        For Each s As Guid In syncPayScaleGuids
            If sdr <> "" Then sdr &= ","
            sdr &= $"'{s.ToString}'"
        Next

        Dim r As New ServerReplyContext
        If RecordInSync = True Then
            ' Every listed key is deleted in a single statement, so either the whole batch
            ' executes or the error is reported.
            Using cmd As SqliteCommand = New SqliteCommand("Delete from " & tbl & " where [PayScale] In (" & sdr & ")", LocalDatabase.LocalDatabaseConnection)
                If cmd.CommandType <> CommandType.Text Then cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    r.Success = False
                    r.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    r.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ' The soft delete flags all listed rows at once; keys with no matching row are simply
            ' not affected.
            Using cmd As SqliteCommand = New SqliteCommand("Update " & tbl & " Set RecordDeleted = 1 where [PayScale] In (" & sdr & ")", LocalDatabase.LocalDatabaseConnection)
                If cmd.CommandType <> CommandType.Text Then cmd.CommandType = CommandType.Text
                Try
                    Await cmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    r.Success = False
                    r.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    r.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        End If
        Return r
    End Function

#End Region

#Region "Lookups"
    ''' <summary>
    ''' Get a  List of Lookup Models
    ''' </summary>
    ''' <param name="Predicate">sql suffix to apply to lookup</param>
    ''' <returns>ServerLKModelListReplyContext of type LKPayScaleModel</returns>
    ''' <remarks>Custom Method</remarks>
    Public Async Function PayScaleLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKPayScaleModel))
        ' Created before validation so that both the success path and the error path fill and
        ' return the same object.
        Dim ae As ServerLKModelListReplyContext(Of LKPayScaleModel) = New ServerLKModelListReplyContext(Of LKPayScaleModel)
        Dim dr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim tbl As String = "tblPayScale"
        If UseMasterDatabase Then tbl &= "Master"
        If dr.Success Then
            Dim sql As String = ""
            'Apply any default sort order
            Dim SortOrder As String = GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by " & tbl & ".PayScaleDsc"
            End If

            sql = LookupSQL(UseMasterDatabase)
            ' A supplied predicate is wrapped in parentheses so that an OR inside it cannot escape
            ' the deleted-row filter; for example, "Archive = 0 or IsHourlyRate = 1" becomes
            ' "where (Archive = 0 or IsHourlyRate = 1) and tblPayScale.RecordDeleted = 0".
            If Predicate = "" Then
                sql = sql & " where " & tbl & ".RecordDeleted = 0 " & SortOrder & ""
            Else
                sql = sql & " where (" & Predicate & ") and " & tbl & ".RecordDeleted = 0 " & SortOrder & ""
            End If

            ' The predicate and sort order are part of the SQL text itself, so column names in
            ' them must match the local table.
            Using cmd As SqliteCommand = New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            ' Every row returned is mapped through ReadLookup; a parse failure
                            ' stops the loop, and only the rows added before it remain in
                            ' ModelList.
                            ae.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    ae.Success = False
                    ae.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    ae.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                End Try
            End Using
        Else
            ae.Success = False
            ae.ErrorContext = dr.ErrorContext
        End If
        Return ae
    End Function
    ''' <summary>
    ''' Get a LKPayScaleModel
    ''' </summary>
    ''' <param name="ID">id to retreive</param>
    ''' <returns>ServerLKModelReplyContext of type LKPayScaleModel</returns>
    ''' <remarks>Custom Method</remarks>
    Public Async Function PayScaleLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKPayScaleModel))
        ' Validates the table before querying, just as the list lookup does.
        Dim dr As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If dr.Success Then
            Dim tbl As String = "tblPayScale"
            If UseMasterDatabase Then tbl &= "Master"
            Dim oReply As ServerLKModelReplyContext(Of LKPayScaleModel) = New ServerLKModelReplyContext(Of LKPayScaleModel)
            ' The GUID is formatted into the SQL text as a quoted string. The RecordDeleted=0
            ' filter means a soft-deleted or missing key returns no row.
            Using cmd As SqliteCommand = New SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) & " where PayScale = '{0}' and " & tbl & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await cmd.ExecuteReaderAsync
                        ' PayScale is the primary key, so at most one row is read. When none
                        ' matches, Model is never assigned and the reply stays as it was
                        ' constructed.
                        While sdr.Read
                            oReply.Model = ReadLookup(sdr)
                        End While
                    End Using
                Catch ex As Exception
                    oReply.Success = False
                    oReply.ErrorContext = ProxyHelper.GetErrorContext(ex, MethodBase.GetCurrentMethod.ToString)
                    oReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return oReply
                End Try
            End Using
            Return oReply
        Else
            ' A validation failure yields a reply with no model, carrying the validation error
            ' context.
            Return New ServerLKModelReplyContext(Of LKPayScaleModel) With {.Success = False, .ErrorContext = dr.ErrorContext}
        End If
    End Function

#End Region
#End Region
End Class
