' Keeps a local SQLite copy of repairer records in step with a remote service and answers repairer
' lookups from that copy. Every local operation first calls ValidateLocalTable, which creates or
' rebuilds tblRepairer (or tblRepairerMaster when the master flag is set) and records its schema
' version in tblSyncTables. The sync methods upsert or delete rows keyed by the text form of the
' repairer Guid and stamp ModifiedDateTime and LastSyncDateTime; deletes either remove rows or set
' RecordDeleted. The lookup methods run LookupSQL, which joins the repairer table to tblContact,
' add a filter that hides rows with RecordDeleted set, and map each row with ReadLookup. The
' remaining methods send query strings or models to the remote Repairer endpoints through the
' inherited GetListAsync, GetAsync and UpdateAsync.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Core
Imports Tortenix.Models

''' <summary>
''' One set of methods serves both the normal and the master table; each method rebuilds the table
''' name by appending "Master" to tblRepairer when its flag is set.
''' </summary>
Public Class RepairerProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Chains to the base parameterless constructor and leaves APIKey unset.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Visual Basic runs the base parameterless constructor implicitly before this body, so APIKey
    ''' is assigned after base initialisation has finished.
    ''' </summary>
    Public Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Ensures the local repairer table exists at schema version 4 and reports whether it was
    ''' already in place: ReplyObject is True when nothing had to change and False when the table
    ''' was just created or rebuilt, and is therefore empty. If any step fails, the method returns
    ''' Success False with the error context of that step. Once a table name is in
    ''' ValidatedObjectList, all checks are skipped and True is returned, so the work runs at most
    ''' once per name for as long as that list holds it.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim rtnval As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim TableName As String = "tblRepairer"
        ' The master flag switches to the parallel tblRepairerMaster table, which has its own
        ' version row, index and validation entry.
        If UseMasterDatabase Then TableName &= "Master"

        If LocalDatabase.ValidatedObjectList.Contains(TableName) = False Then
            ' This is the schema version the code below builds. Changing it makes every client
            ' whose stored number differs drop and recreate the table at its next validation,
            ' losing the local rows.
            Dim CurrentTableVersionNo As Integer = 4
            ' Reads the stored version for this table. A value of -1 is handled below as meaning
            ' tblSyncTables has no row for the table yet.
            Dim Reply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not Reply.Success Then
                rtnval = Reply.asServerObjectReplyContext(Of Boolean)(False)
                Return rtnval
            End If

            Dim TableReply As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            ' A failed existence check is passed back to the caller unchanged.
            If Not TableReply.Success Then Return TableReply
            ' The table is rebuilt when the stored version differs or the table is missing. With
            ' version 3 stored and the table present, it is dropped, created and its row updated
            ' to 4. With -1 stored and no table, it is created and a row is inserted. With 4
            ' stored and the table present, the method goes straight to the validation list and
            ' returns True.
            If Reply.ReplyObject <> CurrentTableVersionNo OrElse TableReply.ReplyObject = False Then
                'Drop and re-add table with new schema
                If TableReply.ReplyObject Then
                    ' Dropping the table discards every local row it held.
                    Dim ReplyT As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If Not ReplyT.Success Then
                        rtnval.Success = False
                        rtnval.ErrorContext = ReplyT.ErrorContext
                        Return rtnval
                    End If
                End If

                Dim sql As New Text.StringBuilder
                ' Only the key, the archive fields and the sync bookkeeping columns are stored
                ' here. The contact details that lookups return come from tblContact through the
                ' join in LookupSQL.
                sql.AppendLine("CREATE TABLE " & TableName & "(")
                ' IDs are stored as text, so every comparison in this class uses Guid.ToString to
                ' produce the same hyphenated form.
                sql.AppendLine("  [RepairerID] [text]  Not NULL Primary Key, ")
                sql.AppendLine("  [Archive] [bit]  Not NULL, ")
                sql.AppendLine("  [ArchivedDate] [datetime]  NULL, ")
                'Sync columns
                sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' The sync upsert writes both timestamps as minute-precision text.
                sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                ' Creation and indexing are separate statements, so a failure at the index step
                ' leaves the new table in place without a version update.
                Dim ReplyC = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not ReplyC.Success Then
                    rtnval.Success = False
                    rtnval.ErrorContext = ReplyC.ErrorContext
                    Return rtnval
                End If

                sql = New Text.StringBuilder
                ' The index is named after the table (for example tblRepairerMaster_RepairerID),
                ' so the master and normal indexes do not collide.
                sql.AppendLine("CREATE INDEX " & TableName & "_RepairerID" &
                                " On " & TableName & " (RepairerID)")

                ReplyC = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not ReplyC.Success Then
                    rtnval.Success = False
                    rtnval.ErrorContext = ReplyC.ErrorContext
                    Return rtnval
                End If

                ' -1 means there is no tracking row, so one is inserted. Any other stored number
                ' updates the existing row, including the case where the version matched but the
                ' table itself was missing.
                If Reply.ReplyObject = -1 Then
                    ReplyC = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'" & "," & CurrentTableVersionNo.ToString & ")")
                    If Not ReplyC.Success Then
                        rtnval.Success = False
                        rtnval.ErrorContext = ReplyC.ErrorContext
                        Return rtnval
                    End If
                Else
                    ReplyC = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CurrentTableVersionNo.ToString & " where TableName = '" & TableName & "'")
                    If Not ReplyC.Success Then
                        rtnval.Success = False
                        rtnval.ErrorContext = ReplyC.ErrorContext
                        Return rtnval
                    End If
                End If

                ' Tells callers the table was freshly created; GetRepairerToSyncAsync passes this
                ' flag on to GetToSyncAsync.
                rtnval.ReplyObject = False
            End If

            ' Reached on both the unchanged path and the rebuilt path. Every failure returns
            ' earlier, so a failed validation is attempted again on the next call.
            LocalDatabase.ValidatedObjectList.Add(If(TableName, ""))
        End If

        Return rtnval

    End Function

    ''' <summary>
    ''' Maps the reader's current row to a lookup model by column name. It therefore needs a row
    ''' shaped like LookupSQL's select list, and column order does not matter. RepairerID comes back
    ''' as text and is parsed into a Guid, mirroring how it is stored.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKRepairerModel

        Dim m As New LKRepairerModel
        ' Guid.Parse throws on text that is not a Guid. Every caller in this class reads inside a
        ' Try, so the exception ends up in that lookup's error reply.
        m.RepairerID = Guid.Parse(sdr("RepairerID"))
        m.ContactName = sdr("ContactName")
        m.FirstName = sdr("FirstName")
        m.LastName = sdr("LastName")
        ' Values come from the reader as Object and are assigned without explicit conversion, so
        ' they rely on Visual Basic's runtime conversion to each model property's type.
        m.Individual = sdr("Individual")
        m.Email = sdr("Email")
        m.Mobile1 = sdr("Mobile1")
        ' Only ZendevioContactID goes through the nullable helper; the other columns are assigned
        ' directly.
        m.ZendevioContactID = ProxyHelper.ReadSQLiteNullable(Of Guid)(sdr("ZendevioContactID"), "Guid")
        m.AddressLine1 = sdr("AddressLine1")
        m.AddressLine2 = sdr("AddressLine2")
        m.Town = sdr("Town")
        m.County = sdr("County")
        m.PostCode = sdr("PostCode")
        m.BlockAllCommunication = sdr("BlockAllCommunication")
        m.Archive = sdr("Archive")

        Return m

    End Function

    ''' <summary>
    ''' Builds the select shared by every local lookup: repairer rows inner-joined to tblContact
    ''' where ContactID equals RepairerID. A repairer with no matching contact row is therefore
    ''' absent from all lookups. The text always names tblRepairer; the master flag goes with it to
    ''' the inherited TransformLookupSQL. Callers append where and order-by clauses qualified with
    ''' the table name chosen by the same flag.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String

        ' The select list must keep the column names that ReadLookup reads. Archive is the only
        ' qualified column.
        Dim sql As String = "select  RepairerID,
ContactName,
FirstName,
LastName,
Individual,
Email,
Mobile1,
ZendevioContactID,
AddressLine1,
AddressLine2,
Town,
County,
PostCode,
BlockAllCommunication,
tblRepairer.Archive
from
tblRepairer
inner join tblContact on tblContact.ContactID=RepairerID"

        Return TransformLookupSQL(sql, UseMasterDatabase)

    End Function

    Public Async Function GetRepairerListAsync(ByVal IncludeArchive As Boolean, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of RepairerModel))

        ' Offset and Take pass through unchanged. For example, IncludeArchive False, Offset 20 and
        ' Take 10 sends "IncludeArchive=False&Offset=20&Take=10".
        Dim Parameters As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)

        Return Await GetListAsync(Of RepairerModel)("Repairer/GetRepairerListAsync", Parameters, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Unlike the list reads, this one calls the bare "Repairer" endpoint through GetAsync and
    ''' returns a single model. The Guid is sent in its default hyphenated form and the Boolean as
    ''' True or False.
    ''' </summary>
    Public Async Function GetRepairerAsync(ByVal RepairerID As Guid, ByVal IncludeContact As Boolean, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of RepairerModel))

        Dim Parameters As String = String.Format("RepairerID={0}&IncludeContact={1}", RepairerID, IncludeContact)

        Return Await GetAsync(Of RepairerModel)("Repairer", Parameters, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Returns a list reply, not a single model, even though it filters on one ID.
    ''' </summary>
    Public Async Function GetRepairerByRepairerIDAsync(ByVal RepairerID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of RepairerModel))

        Dim Parameters As String = String.Format("RepairerID={0}", RepairerID)

        Return Await GetListAsync(Of RepairerModel)("Repairer/GetRepairerByRepairerIDAsync", Parameters, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetRepairerByContactNameContactIDAsync(ByVal ContactName As String, ByVal ContactID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of RepairerModel))

        ' The name is escaped for the query string and Nothing is sent as an empty string, so a
        ' value such as "A & B" cannot split into extra parameters. The Guid needs no escaping.
        Dim Parameters As String = String.Format("ContactName={0}&ContactID={1}", Uri.EscapeDataString(If(ContactName, "")), ContactID)

        Return Await GetListAsync(Of RepairerModel)("Repairer/GetRepairerByContactNameContactIDAsync", Parameters, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetRepairerByPostCodeAsync(ByVal PostCode As String, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of RepairerModel))

        ' Same rule as the other string filters: Nothing becomes an empty PostCode value rather
        ' than leaving the parameter out.
        Dim Parameters As String = String.Format("PostCode={0}", Uri.EscapeDataString(If(PostCode, "")))

        Return Await GetListAsync(Of RepairerModel)("Repairer/GetRepairerByPostCodeAsync", Parameters, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetRepairerByZendevioContactIDAsync(ByVal ZendevioContactID As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of RepairerModel))

        ' The Guid is sent unescaped in its default hyphenated text.
        Dim Parameters As String = String.Format("ZendevioContactID={0}", ZendevioContactID)

        Return Await GetListAsync(Of RepairerModel)("Repairer/GetRepairerByZendevioContactIDAsync", Parameters, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetRepairerByTownAsync(ByVal Town As String, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of RepairerModel))

        ' The town is escaped the same way; Nothing is sent as an empty value.
        Dim Parameters As String = String.Format("Town={0}", Uri.EscapeDataString(If(Town, "")))

        Return Await GetListAsync(Of RepairerModel)("Repairer/GetRepairerByTownAsync", Parameters, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetRepairerByEmailAsync(ByVal Email As String, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of RepairerModel))

        ' The email is escaped so that characters such as "+" reach the server intact.
        Dim Parameters As String = String.Format("Email={0}", Uri.EscapeDataString(If(Email, "")))

        Return Await GetListAsync(Of RepairerModel)("Repairer/GetRepairerByEmailAsync", Parameters, UseMaster).ConfigureAwait(False)

    End Function

    Public Async Function GetRepairerByWorkEmailAsync(ByVal WorkEmail As String, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of RepairerModel))

        ' WorkEmail follows the same escaping and Nothing rule as Email.
        Dim Parameters As String = String.Format("WorkEmail={0}", Uri.EscapeDataString(If(WorkEmail, "")))

        Return Await GetListAsync(Of RepairerModel)("Repairer/GetRepairerByWorkEmailAsync", Parameters, UseMaster).ConfigureAwait(False)

    End Function

    ''' <summary>
    ''' Sends the model to the Repairer endpoint and calls AcceptAllChanges only when the update
    ''' succeeds. After a failure the model keeps its pending changes, so a retry sends the same
    ''' edits.
    ''' </summary>
    Public Async Function UpdateRepairerAsync(ByVal RepairerModel As RepairerModel, Optional ByVal UseMaster As Boolean = False) As Task(Of ServerReplyContext)

        Dim rtnval As ServerReplyContext = Await UpdateAsync(Of RepairerModel)("Repairer", RepairerModel, UseMaster).ConfigureAwait(False)

        If rtnval.Success Then
            RepairerModel.AcceptAllChanges()
        End If

        Return rtnval

    End Function

    ''' <summary>
    ''' Validates the local table first, so the table is created or rebuilt before any sync data is
    ''' requested.
    ''' </summary>
    Public Async Function GetRepairerToSyncAsync(ByVal LastSyncDateTime As Date, ByVal Offset As Integer, ByVal Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncRepairerModel))

        Dim tblsyncReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If tblsyncReply.Success Then
            ' Passes the validation ReplyObject on, so GetToSyncAsync receives True when the local
            ' table was unchanged and False when it was just rebuilt empty.
            Return Await GetToSyncAsync(Of syncRepairerModel)("Repairer", tblsyncReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' When validation fails, no request is made and an empty list reply carrying the
            ' validation error is returned.
            Dim rtnval As New ServerLKModelListReplyContext(Of syncRepairerModel)
            rtnval.SetError(tblsyncReply.ErrorContext, "")
            Return rtnval
        End If

    End Function

    Public Async Function UpdateRepairerToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncRepairerModel As syncRepairerModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        ' Wraps the model in a one-element list, so single and batch updates share the same upsert
        ' and error handling.
        Return Await UpdateRepairerListToSyncAsync(RecordInSync, New Generic.List(Of syncRepairerModel)(New syncRepairerModel() {syncRepairerModel}), UseMasterDatabase)

    End Function

    ''' <summary>
    ''' Upserts each model into the local table in list order, using a lookup by RepairerID to
    ''' choose between update and insert. With RecordInSync True, a row is stamped as matching the
    ''' server: ModifiedDateTime is null and LastSyncDateTime is now. Otherwise it is stamped as
    ''' modified locally now and keeps the model's LastSyncDateTime. Rows are written one at a time
    ''' with no transaction, so a failure partway leaves the earlier rows written.
    ''' </summary>
    Public Async Function UpdateRepairerListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncRepairerModels As Generic.List(Of syncRepairerModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim tblsyncReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Not tblsyncReply.Success Then
            Return tblsyncReply.ToServerReplyContext
        End If

        Dim TableName As String = "tblRepairer"
        If UseMasterDatabase Then TableName &= "Master"

        ' The three commands are built once and reused for every model; their parameters are
        ' cleared before each use.
        Dim searchSQLCmd As New SqliteCommand("Select [RepairerID] from " & TableName & " where " &
                                             "RepairerID = @RepairerID",
                                              LocalDatabase.LocalDatabaseConnection)
        searchSQLCmd.CommandType = CommandType.Text

        Dim updateSQLCmd As New SqliteCommand("Update " & TableName & " Set " &
                                                  "[RepairerID] = @RepairerID," &
                                                  "[Archive] = @Archive," &
                                                  "[ArchivedDate] = @ArchivedDate," &
                                                    "[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime " &
                                              "Where " & " " &
                                                    "[RepairerID]= @RepairerID",
                                                LocalDatabase.LocalDatabaseConnection)
        updateSQLCmd.CommandType = CommandType.Text

        Dim InsertSQLCmd As New SqliteCommand("Insert into " & TableName & "(" &
                                                        "[RepairerID]," &
                                                        "[Archive]," &
                                                        "[ArchivedDate]," &
                                                          "[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) " &
                                              "values " &
                                              "(@RepairerID,@Archive,@ArchivedDate,@ModifiedDateTime,@LastSyncDateTime,0)",
                                                LocalDatabase.LocalDatabaseConnection)
        InsertSQLCmd.CommandType = CommandType.Text

        Dim rtnval As ServerReplyContext = New ServerReplyContext

        Try
            ' An empty list runs no statements and returns the new reply untouched.
            For Each syncRepairerModel As syncRepairerModel In syncRepairerModels
                Dim RecordFound As Boolean = False
                ' On a database flagged as new, the search is skipped and every model is inserted.
                ' Two models with the same RepairerID in one list would then both be inserted, and
                ' the second would fail on the primary key.
                If LocalDatabase.IsNewDatabase = False Then
                    searchSQLCmd.Parameters.Clear()
                    ' Uses the same hyphenated text form as the table's primary key.
                    searchSQLCmd.Parameters.AddWithValue("@RepairerID", syncRepairerModel.RepairerID.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await searchSQLCmd.ExecuteReaderAsync
                            ' Any row sets RecordFound; the primary key allows at most one.
                            While sdr.Read
                                RecordFound = True
                            End While
                        End Using

                    Catch ex As Exception
                        ' A failed search returns at once. The Finally block still disposes all
                        ' three commands.
                        rtnval.Success = False
                        rtnval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        rtnval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(searchSQLCmd)
                        Return rtnval
                    End Try
                End If

                If RecordFound Then
                    updateSQLCmd.Parameters.Clear()

                    Try
                        updateSQLCmd.Parameters.AddWithValue("@RepairerID", syncRepairerModel.RepairerID.ToString)
                        updateSQLCmd.Parameters.AddWithValue("@Archive", syncRepairerModel.Archive)
                        ' SetSQLiteNullable turns the model's ArchivedDate into a value the SQLite
                        ' parameter accepts, including when it has no value.
                        updateSQLCmd.Parameters.AddWithValue("@ArchivedDate", ProxyHelper.SetSQLiteNullable(syncRepairerModel.ArchivedDate, "DateTime"))

                        ' With RecordInSync True, ModifiedDateTime is cleared and LastSyncDateTime
                        ' is set to now. With False, ModifiedDateTime is set to now. Both use
                        ' "yyyy-MM-dd HH:mm", which drops seconds, so a change at 14:05:59 is
                        ' stored as 14:05.
                        If RecordInSync Then
                            updateSQLCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            updateSQLCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            updateSQLCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            updateSQLCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncRepairerModel.LastSyncDateTime))
                        End If

                        ' The update leaves RecordDeleted as it was, so a soft-deleted row stays
                        ' hidden from lookups after being updated.
                        Await updateSQLCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rtnval.Success = False
                        rtnval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        rtnval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateSQLCmd)
                        Return rtnval
                    End Try
                Else
                    Try
                        InsertSQLCmd.Parameters.Clear()
                        InsertSQLCmd.Parameters.AddWithValue("@RepairerID", syncRepairerModel.RepairerID.ToString)
                        InsertSQLCmd.Parameters.AddWithValue("@Archive", syncRepairerModel.Archive)
                        InsertSQLCmd.Parameters.AddWithValue("@ArchivedDate", ProxyHelper.SetSQLiteNullable(syncRepairerModel.ArchivedDate, "DateTime"))

                        ' Same timestamp rule as the update branch, so an inserted row and an
                        ' updated row carry identical stamps for the same RecordInSync value.
                        If RecordInSync Then
                            InsertSQLCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertSQLCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            InsertSQLCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            InsertSQLCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncRepairerModel.LastSyncDateTime))
                        End If

                        ' The insert writes RecordDeleted as a literal 0, so every newly inserted
                        ' row is visible to lookups.
                        Await InsertSQLCmd.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rtnval.Success = False
                        rtnval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        rtnval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertSQLCmd)
                        ' An insert failure leaves the loop with Exit For and returns through the
                        ' final Return after Finally, whereas search and update failures return
                        ' directly. Either way the caller gets the same error reply.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Reached only by exceptions outside the inner Try blocks, such as adding the search
            ' parameters or enumerating the list. The connection string is recorded here instead
            ' of a command.
            rtnval.Success = False
            rtnval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            rtnval.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit, including the early Returns inside the loop.
            searchSQLCmd.Dispose()
            updateSQLCmd.Dispose()
            InsertSQLCmd.Dispose()
        End Try

        Return rtnval

    End Function

    ''' <summary>
    ''' Removes one repairer locally. With RecordInSync True, the row is deleted outright. With
    ''' False, RecordDeleted is set to 1, which keeps the row but filters it out of every lookup. An
    ''' ID with no row affects nothing and still returns the default reply. Errors are captured in
    ''' the reply, not thrown.
    ''' </summary>
    Public Async Function DeleteRepairerToSyncAsync(ByVal RecordInSync As Boolean, ByVal RepairerID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim tblsyncReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Not tblsyncReply.Success Then
            Return tblsyncReply.ToServerReplyContext
        End If

        Dim TableName As String = "tblRepairer"
        If UseMasterDatabase Then TableName &= "Master"

        Dim rtnval As New ServerReplyContext

        If RecordInSync Then
            Using sqlcmd As New SqliteCommand("Delete from " & TableName & " where " &
                                            "[RepairerID] = @RepairerID",
                                             LocalDatabase.LocalDatabaseConnection)
                sqlcmd.CommandType = CommandType.Text

                Try
                    ' The hyphenated text matches the stored key.
                    sqlcmd.Parameters.AddWithValue("@RepairerID", RepairerID.ToString)

                    Await sqlcmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rtnval.Success = False
                    rtnval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rtnval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                End Try
            End Using

        Else
            Using sqlcmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where " &
                                            "[RepairerID] = @RepairerID",
                                             LocalDatabase.LocalDatabaseConnection)
                sqlcmd.CommandType = CommandType.Text

                Try
                    sqlcmd.Parameters.AddWithValue("@RepairerID", RepairerID.ToString)

                    Await sqlcmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rtnval.Success = False
                    rtnval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rtnval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                End Try
            End Using
        End If

        Return rtnval

    End Function

    ''' <summary>
    ''' Applies the same two modes as DeleteRepairerToSyncAsync to a list of IDs in a single
    ''' statement. The IDs are joined as quoted text (two IDs become 'id1','id2') and placed
    ''' directly in an IN clause instead of being bound as parameters.
    ''' </summary>
    Public Async Function DeleteRepairerListToSyncAsync(ByVal RecordInSync As Boolean, ByVal syncRepairerIDGuids As Generic.List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim tblsyncReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If Not tblsyncReply.Success Then
            Return tblsyncReply.ToServerReplyContext
        End If

        Dim TableName As String = "tblRepairer"
        If UseMasterDatabase Then TableName &= "Master"

        Dim RepairerIDs As String = ""
        ' Guid.ToString yields only hex digits and hyphens, so quoting each value needs no
        ' escaping.
        For Each RepairerID In syncRepairerIDGuids
            If RepairerIDs <> "" Then RepairerIDs &= ","
            RepairerIDs &= "'" & RepairerID.ToString & "'"
        Next

        Dim rtnval As New ServerReplyContext

        If RecordInSync Then
            Using sqlcmd As New SqliteCommand("Delete from " & TableName & " where " &
                                            "[RepairerID] In (" & RepairerIDs & ")",
                                             LocalDatabase.LocalDatabaseConnection)
                sqlcmd.CommandType = CommandType.Text

                Try
                    ' The statement has no parameters, because every ID is already part of the SQL
                    ' text.
                    Await sqlcmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rtnval.Success = False
                    rtnval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rtnval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                End Try
            End Using

        Else
            ' Soft-deleted rows stay in the table with RecordDeleted 1, and each lookup below
            ' excludes them.
            Using sqlcmd As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where " &
                                            "[RepairerID] In (" & RepairerIDs & ")",
                                             LocalDatabase.LocalDatabaseConnection)
                sqlcmd.CommandType = CommandType.Text

                Try
                    Await sqlcmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rtnval.Success = False
                    rtnval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rtnval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlcmd)
                End Try
            End Using
        End If

        Return rtnval

    End Function

    ''' <summary>
    ''' Returns all repairers not marked deleted, optionally narrowed by a caller-supplied SQL
    ''' predicate. The predicate is inserted as raw text, so it must use column names valid in
    ''' LookupSQL's join. The sort comes from the inherited GetLookupListSortOrder; if that is
    ''' empty, rows are ordered by the repairer table's Archive column.
    ''' </summary>
    Public Async Function RepairerLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKRepairerModel))

        Dim rtnval As New ServerLKModelListReplyContext(Of LKRepairerModel)

        Dim ReplyP As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        Dim TableName As String = "tblRepairer"
        If UseMasterDatabase Then TableName &= "Master"

        ' On validation failure no query runs, and the validation error is copied into the reply.
        If ReplyP.Success Then
            Dim OrderBy As String = GetLookupListSortOrder()
            ' Qualified with the table name, unlike the by-field lookups below, which fall back to
            ' a bare Archive.
            If OrderBy = "" Then OrderBy = "order by " & TableName & ".Archive"

            Dim sql As String = LookupSQL(UseMasterDatabase)
            ' Visual Basic treats Nothing as equal to "", so a Nothing predicate also takes the
            ' unfiltered branch.
            If Predicate = "" Then
                sql &= " where " & TableName & ".RecordDeleted = 0 " & OrderBy
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass
                ' the deletion filter. For example, "Town = 'A' or Town = 'B'" becomes "where
                ' (Town = 'A' or Town = 'B') and tblRepairer.RecordDeleted = 0".
                sql &= " where (" & Predicate & ")" &
                             " and " & TableName & ".RecordDeleted = 0 " & OrderBy
            End If

            Using SQLcmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    SQLcmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await SQLcmd.ExecuteReaderAsync
                        While sdr.Read
                            ' All matching rows are read into memory. An exception partway through
                            ' lands in the Catch, and the rows already added stay in ModelList.
                            rtnval.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    rtnval.Success = False
                    rtnval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rtnval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLcmd)
                End Try
            End Using
        Else
            rtnval.Success = False
            rtnval.ErrorContext = ReplyP.ErrorContext
        End If

        Return rtnval

    End Function

    ''' <summary>
    ''' Fetches one repairer by ID with no sort order. If no row matches, Model is left as the new
    ''' reply had it. If several joined rows match, the last one read wins.
    ''' </summary>
    Public Async Function RepairerLookupItemAsync(ByVal ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKRepairerModel))

        Dim rtnval As ServerLKModelReplyContext(Of LKRepairerModel)

        Dim ReplyP As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        ' Returns before any query when validation fails.
        If Not ReplyP.Success Then Return New ServerLKModelReplyContext(Of LKRepairerModel) With {.Success = False, .ErrorContext = ReplyP.ErrorContext}

        Dim TableName As String = "tblRepairer"
        If UseMasterDatabase Then TableName &= "Master"

        rtnval = New ServerLKModelReplyContext(Of LKRepairerModel)

        ' The ID is formatted into the SQL as quoted hyphenated text, matching the stored key
        ' form.
        Using SQLcmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where RepairerID = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                SQLcmd.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await SQLcmd.ExecuteReaderAsync
                    While sdr.Read
                        rtnval.Model = ReadLookup(sdr)
                    End While
                End Using
            Catch ex As Exception
                rtnval.Success = False
                rtnval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                rtnval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLcmd)
            End Try
        End Using

        Return rtnval

    End Function

    ''' <summary>
    ''' Uses the same ID filter as RepairerLookupItemAsync, but returns every matching joined row as
    ''' a list and applies the sort order.
    ''' </summary>
    Public Async Function RepairerLookupByRepairerIDAsync(ByVal RepairerID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKRepairerModel))

        Dim rtnval As New ServerModelListReplyContext(Of LKRepairerModel)

        Dim ReplyP As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If ReplyP.Success Then
            Dim TableName As String = "tblRepairer"
            If UseMasterDatabase Then TableName &= "Master"

            Dim OrderBy As String = GetLookupListSortOrder()
            ' The fallback sort uses an unqualified Archive column.
            If OrderBy = "" Then OrderBy = "order by Archive"

            Dim sql As String = LookupSQL(UseMasterDatabase)
            ' The {0} placeholder is filled by String.Format below with the Guid's default
            ' hyphenated text.
            sql &= " where RepairerID = '{0}' and " & TableName & ".RecordDeleted=0 " & OrderBy

            Using SQLcmd As New SqliteCommand(String.Format(sql, RepairerID), LocalDatabase.LocalDatabaseConnection)
                Try
                    SQLcmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await SQLcmd.ExecuteReaderAsync
                        While sdr.Read
                            rtnval.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    rtnval.Success = False
                    rtnval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rtnval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLcmd)
                End Try
            End Using
        Else
            rtnval.Success = False
            rtnval.ErrorContext = ReplyP.ErrorContext
        End If

        Return rtnval

    End Function

    ''' <summary>
    ''' Matches on the exact contact name and contact ID together, both bound as parameters. Nothing
    ''' for the name is bound as an empty string, which matches only empty names; it does not remove
    ''' the filter.
    ''' </summary>
    Public Async Function RepairerLookupByContactNameContactIDAsync(ByVal ContactName As String, ByVal ContactID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKRepairerModel))

        Dim rtnval As New ServerModelListReplyContext(Of LKRepairerModel)

        Dim ReplyP As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If ReplyP.Success Then
            Dim TableName As String = "tblRepairer"
            If UseMasterDatabase Then TableName &= "Master"

            Dim OrderBy As String = GetLookupListSortOrder()
            If OrderBy = "" Then OrderBy = "order by Archive"

            Dim sql As String = LookupSQL(UseMasterDatabase)
            sql &= " where (ContactName = @ContactName and ContactID = @ContactID)" & " and " & TableName & ".RecordDeleted=0 " & OrderBy

            Using SQLcmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    SQLcmd.CommandType = CommandType.Text
                    SQLcmd.Parameters.AddWithValue("@ContactName", If(ContactName, ""))
                    ' ContactID is compared as Guid text, the same form as RepairerID, since the
                    ' join equates the two.
                    SQLcmd.Parameters.AddWithValue("@ContactID", ContactID.ToString)
                    Using sdr As SqliteDataReader = Await SQLcmd.ExecuteReaderAsync
                        While sdr.Read
                            rtnval.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    rtnval.Success = False
                    rtnval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rtnval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLcmd)
                End Try
            End Using
        Else
            rtnval.Success = False
            rtnval.ErrorContext = ReplyP.ErrorContext
        End If

        Return rtnval

    End Function

    ''' <summary>
    ''' Exact, parameterised match on PostCode. As with the other string filters, Nothing binds as
    ''' an empty string, so the filter is never dropped.
    ''' </summary>
    Public Async Function RepairerLookupByPostCodeAsync(ByVal PostCode As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKRepairerModel))

        Dim rtnval As New ServerModelListReplyContext(Of LKRepairerModel)

        Dim ReplyP As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If ReplyP.Success Then
            Dim TableName As String = "tblRepairer"
            If UseMasterDatabase Then TableName &= "Master"

            Dim OrderBy As String = GetLookupListSortOrder()
            If OrderBy = "" Then OrderBy = "order by Archive"

            Dim sql As String = LookupSQL(UseMasterDatabase)
            sql &= " where (PostCode = @PostCode)" & " and " & TableName & ".RecordDeleted=0 " & OrderBy

            Using SQLcmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    SQLcmd.CommandType = CommandType.Text
                    SQLcmd.Parameters.AddWithValue("@PostCode", If(PostCode, ""))
                    Using sdr As SqliteDataReader = Await SQLcmd.ExecuteReaderAsync
                        While sdr.Read
                            rtnval.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    rtnval.Success = False
                    rtnval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rtnval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLcmd)
                End Try
            End Using
        Else
            rtnval.Success = False
            rtnval.ErrorContext = ReplyP.ErrorContext
        End If

        Return rtnval

    End Function

    ''' <summary>
    ''' ZendevioContactID is inlined as quoted Guid text instead of being bound. Matching relies on
    ''' the column holding the same hyphenated form, and rows where the column is null never match.
    ''' </summary>
    Public Async Function RepairerLookupByZendevioContactIDAsync(ByVal ZendevioContactID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKRepairerModel))

        Dim rtnval As New ServerModelListReplyContext(Of LKRepairerModel)

        Dim ReplyP As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If ReplyP.Success Then
            Dim TableName As String = "tblRepairer"
            If UseMasterDatabase Then TableName &= "Master"

            Dim OrderBy As String = GetLookupListSortOrder()
            If OrderBy = "" Then OrderBy = "order by Archive"

            Dim sql As String = LookupSQL(UseMasterDatabase)
            sql &= " where (ZendevioContactID = '{0}')" & " and " & TableName & ".RecordDeleted=0 " & OrderBy

            Using SQLcmd As New SqliteCommand(String.Format(sql, ZendevioContactID), LocalDatabase.LocalDatabaseConnection)
                Try
                    SQLcmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await SQLcmd.ExecuteReaderAsync
                        While sdr.Read
                            rtnval.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    rtnval.Success = False
                    rtnval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rtnval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLcmd)
                End Try
            End Using
        Else
            rtnval.Success = False
            rtnval.ErrorContext = ReplyP.ErrorContext
        End If

        Return rtnval

    End Function

    ''' <summary>
    ''' Exact, parameterised match on Town. Case and surrounding spaces must match the stored value,
    ''' because no normalisation is applied.
    ''' </summary>
    Public Async Function RepairerLookupByTownAsync(ByVal Town As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKRepairerModel))

        Dim rtnval As New ServerModelListReplyContext(Of LKRepairerModel)

        Dim ReplyP As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If ReplyP.Success Then
            Dim TableName As String = "tblRepairer"
            If UseMasterDatabase Then TableName &= "Master"

            Dim OrderBy As String = GetLookupListSortOrder()
            If OrderBy = "" Then OrderBy = "order by Archive"

            Dim sql As String = LookupSQL(UseMasterDatabase)
            sql &= " where (Town = @Town)" & " and " & TableName & ".RecordDeleted=0 " & OrderBy

            Using SQLcmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    SQLcmd.CommandType = CommandType.Text
                    SQLcmd.Parameters.AddWithValue("@Town", If(Town, ""))
                    Using sdr As SqliteDataReader = Await SQLcmd.ExecuteReaderAsync
                        While sdr.Read
                            rtnval.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    rtnval.Success = False
                    rtnval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rtnval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLcmd)
                End Try
            End Using
        Else
            rtnval.Success = False
            rtnval.ErrorContext = ReplyP.ErrorContext
        End If

        Return rtnval

    End Function

    ''' <summary>
    ''' Exact, parameterised match on Email, with the same Nothing-to-empty rule as the other string
    ''' filters.
    ''' </summary>
    Public Async Function RepairerLookupByEmailAsync(ByVal Email As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKRepairerModel))

        Dim rtnval As New ServerModelListReplyContext(Of LKRepairerModel)

        Dim ReplyP As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If ReplyP.Success Then
            Dim TableName As String = "tblRepairer"
            If UseMasterDatabase Then TableName &= "Master"

            Dim OrderBy As String = GetLookupListSortOrder()
            If OrderBy = "" Then OrderBy = "order by Archive"

            Dim sql As String = LookupSQL(UseMasterDatabase)
            sql &= " where (Email = @Email)" & " and " & TableName & ".RecordDeleted=0 " & OrderBy

            Using SQLcmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    SQLcmd.CommandType = CommandType.Text
                    SQLcmd.Parameters.AddWithValue("@Email", If(Email, ""))
                    Using sdr As SqliteDataReader = Await SQLcmd.ExecuteReaderAsync
                        While sdr.Read
                            rtnval.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    rtnval.Success = False
                    rtnval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rtnval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLcmd)
                End Try
            End Using
        Else
            rtnval.Success = False
            rtnval.ErrorContext = ReplyP.ErrorContext
        End If

        Return rtnval

    End Function

    ''' <summary>
    ''' Filters on WorkEmail, a column that ReadLookup does not read. It must exist in one of the
    ''' joined tables for the query to run; otherwise the error is returned in the reply.
    ''' </summary>
    Public Async Function RepairerLookupByWorkEmailAsync(ByVal WorkEmail As String, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKRepairerModel))

        Dim rtnval As New ServerModelListReplyContext(Of LKRepairerModel)

        Dim ReplyP As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)

        If ReplyP.Success Then
            Dim TableName As String = "tblRepairer"
            If UseMasterDatabase Then TableName &= "Master"

            Dim OrderBy As String = GetLookupListSortOrder()
            If OrderBy = "" Then OrderBy = "order by Archive"

            Dim sql As String = LookupSQL(UseMasterDatabase)
            sql &= " where (WorkEmail = @WorkEmail)" & " and " & TableName & ".RecordDeleted=0 " & OrderBy

            Using SQLcmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    SQLcmd.CommandType = CommandType.Text
                    SQLcmd.Parameters.AddWithValue("@WorkEmail", If(WorkEmail, ""))
                    Using sdr As SqliteDataReader = Await SQLcmd.ExecuteReaderAsync
                        While sdr.Read
                            rtnval.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                Catch ex As Exception
                    rtnval.Success = False
                    rtnval.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rtnval.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SQLcmd)
                End Try
            End Using
        Else
            rtnval.Success = False
            rtnval.ErrorContext = ReplyP.ErrorContext
        End If

        Return rtnval

    End Function

End Class
