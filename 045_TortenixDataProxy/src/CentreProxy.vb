' Keeps a local SQLite copy of centre records in step with a remote service, and answers lookups
' from that copy. Remote reads and updates are passed to base class helpers as a route plus a
' query string. Every local read or write first calls ValidateLocalTable, which builds or rebuilds
' tblCentre, or tblCentreMaster when the master flag is set, whenever the version stored in
' tblSyncTables differs from the one in code. The sync methods insert, update, flag or remove
' rows. The lookup methods join to tblContact, skip rows flagged RecordDeleted and map each row
' through ReadLookup. Failures come back in reply objects with an error context, usually with the
' failing command attached.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Newtonsoft.Json
Imports Microsoft.Data.Sqlite
Imports System.Text

''' <summary>
''' Remote calls go through the inherited Get/Update helpers. Local calls go through the inherited
''' LocalDatabase connection, which every local method here shares, along with the reply context
''' types.
''' </summary>
Public Class CentreProxy
    Inherits TortenixBaseProxy

    Public Sub New()
        'Do not remove
    End Sub

    ''' <summary>
    ''' Stores the key on the inherited APIKey member, so later remote calls made by the base
    ''' helpers can use it.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Makes sure the local centre table exists with the current schema and returns ReplyObject
    ''' True when it was already valid, or False when it had to be created or rebuilt. Callers such
    ''' as GetCentreToSyncAsync pass that flag on. A failure at any step returns Success False with
    ''' the error from that step, and leaves the table name off the validated list so the next call
    ''' tries again.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        ' Starts as True, meaning no rebuild happened; it is set to False only after a successful
        ' rebuild.
        Dim rc As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}

        Dim TableName As String = "tblCentre"
        ' With the master flag the same schema is kept under a second name, so master and normal
        ' data live in separate tables of the same database.
        If UseMasterDatabase Then TableName &= "Master"

        ' ValidatedObjectList holds names already checked in this session. Later calls skip the
        ' version query and the table check entirely, so the schema is checked once per table name
        ' per session.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' Bumping this number forces a drop and re-create on every client whose tblSyncTables
            ' row holds a different number. Any rows held locally are lost in that case. For
            ' example, a stored 5 against this 6 rebuilds the table and then writes 6 back.
            Dim CurrentVersionNumber As Integer = 6
            'Check the current version number
            Dim versionreply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(TableName)
            ' A failed version query is passed back as a Boolean reply with ReplyObject False,
            ' before any table is touched.
            If Not versionreply.Success Then
                rc = versionreply.asServerObjectReplyContext(Of Boolean)(False)
                Return rc
            End If

            ' Existence is checked separately from the version because the version row and the
            ' table can disagree, for example when the row says 6 but the table is missing. That
            ' case still rebuilds.
            Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(TableName)
            If Not TableExists.Success Then
                Return TableExists
            End If

            'If not correct drop and re-add
            If versionreply.ReplyObject <> CurrentVersionNumber OrElse Not TableExists.ReplyObject Then
                'Drop the table
                If TableExists.ReplyObject Then
                    ' Dropping first lets CREATE TABLE below run without clashing with the old
                    ' definition; the table name is put straight into the SQL text.
                    Dim dropreply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If Not dropreply.Success Then
                        rc.Success = False
                        rc.ErrorContext = dropreply.ErrorContext
                        Return rc
                    End If
                End If

                ' The schema holds only centre columns. The contact details that ReadLookup maps
                ' come from the tblContact join in LookupSQL, not from this table. CentreID is
                ' stored as Guid text, and the NOT NULL columns must be supplied by every insert.
                Dim sql As StringBuilder

                sql = New StringBuilder()
                sql.AppendLine("CREATE TABLE " & TableName & "(")
                sql.AppendLine("  [CentreID] [text]  Not NULL Primary Key, ")
                sql.AppendLine("  [Area] [text]  NULL, ")
                sql.AppendLine("  [Manager] [text]  NULL, ")
                sql.AppendLine("  [FinancialCode] [nvarchar]  Not NULL, ")
                sql.AppendLine("  [Archive] [bit]  Not NULL, ")
                sql.AppendLine("  [ArchivedDate] [datetime]  NULL, ")
                sql.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sql.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sql.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                ' Any failed create or index statement stops the rebuild straight away. The
                ' version row is then not updated, and the table name is not marked as validated.
                Dim createreply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createreply.Success Then
                    rc.Success = False
                    rc.ErrorContext = createreply.ErrorContext
                    Return rc
                End If

                sql = New StringBuilder
                ' Index names are derived from the table name, so the master table gets its own
                ' index names. For example, this becomes tblCentreMaster_Area with the master flag
                ' set.
                sql.AppendLine("CREATE INDEX " & TableName & "_Area On " & TableName & " (Area)")
                createreply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createreply.Success Then
                    rc.Success = False
                    rc.ErrorContext = createreply.ErrorContext
                    Return rc
                End If

                sql = New StringBuilder
                sql.AppendLine("CREATE INDEX " & TableName & "_Manager On " & TableName & " (Manager)")
                createreply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createreply.Success Then
                    rc.Success = False
                    rc.ErrorContext = createreply.ErrorContext
                    Return rc
                End If

                sql = New StringBuilder
                ' CentreID is already the primary key. This extra index is created as part of the
                ' same fixed sequence, and a failure here also aborts the rebuild.
                sql.AppendLine("CREATE INDEX " & TableName & "_CentreID On " & TableName & " (CentreID)")
                createreply = LocalDatabase.ExecuteLocalSQL(sql.ToString)
                If Not createreply.Success Then
                    rc.Success = False
                    rc.ErrorContext = createreply.ErrorContext
                    Return rc
                End If

                ' A version of -1 is treated as "no row yet", so a row is inserted. Any other
                ' stored number means a row exists and only its VersionNo is rewritten.
                If versionreply.ReplyObject = -1 Then
                    createreply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'," & CurrentVersionNumber & ")")
                    If Not createreply.Success Then
                        rc.Success = False
                        rc.ErrorContext = createreply.ErrorContext
                        Return rc
                    End If
                Else
                    createreply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CurrentVersionNumber & " where TableName = '" & TableName & "'")
                    If Not createreply.Success Then
                        rc.Success = False
                        rc.ErrorContext = createreply.ErrorContext
                        Return rc
                    End If
                End If

                ' Tells the caller the table was freshly built, so it holds no earlier synced
                ' data.
                rc.ReplyObject = False

            End If
            ' Reached both after a successful rebuild and when the table was already current.
            ' Either way, later calls in this session return True without checking again.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If

        Return rc
    End Function

    ''' <summary>
    ''' Maps one row of the LookupSQL result onto a lookup model. It reads by column name, so every
    ''' column listed in LookupSQL must stay in that query. CentreID is stored as text and is parsed
    ''' back with Guid.Parse, which throws on text that is not a Guid. The callers shown call this
    ''' inside their Try blocks, so the exception becomes an error reply.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKCentreModel
        Dim LK As New LKCentreModel

        LK.CentreID = Guid.Parse(sdr.Item("CentreID"))
        LK.ContactName = sdr.Item("ContactName")
        ' Area and Manager are nullable columns, so they are read through ReadSQLiteNullable with
        ' a "Guid" type name instead of a direct parse.
        LK.Area = ReadSQLiteNullable(Of Guid)(sdr.Item("Area"), "Guid")
        LK.Manager = ReadSQLiteNullable(Of Guid)(sdr.Item("Manager"), "Guid")
        LK.FinancialCode = sdr.Item("FinancialCode")
        LK.Email = sdr.Item("Email")
        LK.WorkEmail = sdr.Item("WorkEmail")
        LK.Mobile1 = sdr.Item("Mobile1")
        LK.AddressLine1 = sdr.Item("AddressLine1")
        LK.AddressLine2 = sdr.Item("AddressLine2")
        LK.Town = sdr.Item("Town")
        LK.County = sdr.Item("County")
        LK.PostCode = sdr.Item("PostCode")
        ' Archive is read from tblCentre. LookupSQL qualifies it as tblCentre.Archive because the
        ' joined tblContact may also have a column of that name.
        LK.Archive = sdr.Item("Archive")

        Return LK
    End Function

    ''' <summary>
    ''' Returns the shared SELECT used by all local lookups. Callers append their own where clause
    ''' and sort order after it, so this text must end without a where or order by. The inner join
    ''' drops any centre that has no tblContact row with the same ID. The text and the master flag
    ''' are passed through TransformLookupSQL before being returned.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Return TransformLookupSQL("select	CentreID,
ContactName,
Area,
Manager,
FinancialCode,
Email,
WorkEmail,
Mobile1,
AddressLine1,
AddressLine2,
Town,
County,
PostCode,
tblCentre.Archive
from
tblCentre
inner join tblContact on tblContact.ContactID=CentreID", UseMasterDatabase)
    End Function

    ''' <summary>
    ''' The remote read methods only build a query string and hand it, with a route and the master
    ''' flag, to the base helpers. Booleans and Guids are interpolated with their default ToString,
    ''' so IncludeArchive goes out as True or False.
    ''' </summary>
    Public Async Function GetCentreListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CentreModel))
        Dim Parameters As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetListAsync(Of CentreModel)("Centre/GetCentreListAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCentreAsync(CentreID As Guid, IncludeContact As Boolean, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of CentreModel))
        ' This single-record read uses the plain "Centre" route with GetAsync and returns one
        ' model rather than a list.
        Dim Parameters As String = $"CentreID={CentreID}&IncludeContact={IncludeContact}"
        Return Await GetAsync(Of CentreModel)("Centre", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCentreByAreaAsync(Area As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CentreModel))
        Dim Parameters As String = $"Area={Area}"
        Return Await GetListAsync(Of CentreModel)("Centre/GetCentreByAreaAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCentreByManagerAsync(Manager As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CentreModel))
        Dim Parameters As String = $"Manager={Manager}"
        Return Await GetListAsync(Of CentreModel)("Centre/GetCentreByManagerAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCentreByCentreIDAsync(CentreID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CentreModel))
        Dim Parameters As String = $"CentreID={CentreID}"
        Return Await GetListAsync(Of CentreModel)("Centre/GetCentreByCentreIDAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCentreByContactNameContactIDAsync(ContactName As String, ContactID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CentreModel))
        ' String parameters are escaped with Uri.EscapeDataString so spaces or ampersands in a
        ' name cannot break the query string. Null is sent as an empty value because
        ' EscapeDataString is not given a null.
        Dim Parameters As String = $"ContactName={Uri.EscapeDataString(If(ContactName, ""))}&ContactID={ContactID}"
        Return Await GetListAsync(Of CentreModel)("Centre/GetCentreByContactNameContactIDAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCentreByPostCodeAsync(PostCode As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CentreModel))
        ' As with the other string searches, a null post code becomes an empty PostCode= value,
        ' not an omitted parameter.
        Dim Parameters As String = $"PostCode={Uri.EscapeDataString(If(PostCode, ""))}"
        Return Await GetListAsync(Of CentreModel)("Centre/GetCentreByPostCodeAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCentreByZendevioContactIDAsync(ZendevioContactID As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CentreModel))
        Dim Parameters As String = $"ZendevioContactID={ZendevioContactID}"
        Return Await GetListAsync(Of CentreModel)("Centre/GetCentreByZendevioContactIDAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCentreByTownAsync(Town As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CentreModel))
        Dim Parameters As String = $"Town={Uri.EscapeDataString(If(Town, ""))}"
        Return Await GetListAsync(Of CentreModel)("Centre/GetCentreByTownAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCentreByEmailAsync(Email As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CentreModel))
        Dim Parameters As String = $"Email={Uri.EscapeDataString(If(Email, ""))}"
        Return Await GetListAsync(Of CentreModel)("Centre/GetCentreByEmailAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetCentreByWorkEmailAsync(WorkEmail As String, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of CentreModel))
        Dim Parameters As String = $"WorkEmail={Uri.EscapeDataString(If(WorkEmail, ""))}"
        Return Await GetListAsync(Of CentreModel)("Centre/GetCentreByWorkEmailAsync", Parameters, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Sends the whole model to the "Centre" route through UpdateAsync.
    ''' </summary>
    Public Async Function UpdateCentreAsync(CentreModel As CentreModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim rc = Await UpdateAsync(Of CentreModel)("Centre", CentreModel, UseMaster).ConfigureAwait(False)
        ' Changes are accepted only after the server reports success, so a failed update keeps the
        ' model's pending changes for a retry.
        If rc.Success Then CentreModel.AcceptAllChanges()
        Return rc
    End Function

    ''' <summary>
    ''' Validates the local table first. Its ReplyObject, which is False when the table was just
    ''' rebuilt, is passed into GetToSyncAsync along with the paging and sync time arguments.
    ''' </summary>
    Public Async Function GetCentreToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncCentreModel))

        Dim rc As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If rc.Success Then
            Return Await GetToSyncAsync(Of syncCentreModel)("Centre", rc.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            ' A validation failure becomes an empty list reply that carries the validation error,
            ' so callers always get the list reply type.
            Dim reply As New ServerLKModelListReplyContext(Of syncCentreModel)
            reply.SetError(rc.ErrorContext)
            Return reply
        End If

    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so that the single and bulk paths share the same
    ''' insert and update logic.
    ''' </summary>
    Public Async Function UpdateCentreToSyncAsync(RecordInSync As Boolean, syncCentreModel As syncCentreModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Return Await UpdateCentreListToSyncAsync(RecordInSync, New List(Of syncCentreModel) From {syncCentreModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Writes each synced model into the local table. It updates the row when the CentreID is
    ''' already present and inserts it otherwise. RecordInSync decides the timestamps: True clears
    ''' ModifiedDateTime and stamps LastSyncDateTime with the current local time, and False stamps
    ''' ModifiedDateTime now and keeps the model's own LastSyncDateTime. Processing stops at the
    ''' first failing row, and rows already written earlier in the list are not undone here.
    ''' </summary>
    Public Async Function UpdateCentreListToSyncAsync(RecordInSync As Boolean, syncCentreModels As List(Of syncCentreModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim validatereply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not validatereply.Success Then Return validatereply.ToServerReplyContext

        ' The table name must match the one ValidateLocalTable just checked, so it is derived from
        ' the same flag in the same way.
        Dim TableName As String = "tblCentre"
        If UseMasterDatabase Then TableName &= "Master"

        ' The three commands are built once, reused for every row with their parameters cleared
        ' each time, and disposed together in the Finally block.
        Dim checkCommand As New SqliteCommand($"Select [CentreID] from {TableName} where CentreID = @CentreID", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        ' The update sets every synced column except RecordDeleted, so a row already flagged as
        ' deleted stays flagged after being updated.
        Dim updateCommand As New SqliteCommand($"Update {TableName} Set [CentreID] = @CentreID,[Area] = @Area,[Manager] = @Manager,[FinancialCode] = @FinancialCode,[Archive] = @Archive,[ArchivedDate] = @ArchivedDate,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [CentreID]= @CentreID", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}
        ' New rows always start with RecordDeleted 0, which makes them visible to the lookup
        ' methods.
        Dim insertCommand As New SqliteCommand($"Insert into {TableName}([CentreID],[Area],[Manager],[FinancialCode],[Archive],[ArchivedDate],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@CentreID,@Area,@Manager,@FinancialCode,@Archive,@ArchivedDate,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection) With {.CommandType = CommandType.Text}

        Dim rc As New ServerReplyContext
        Try

            ' An empty list runs no commands and returns the initial reply unchanged.
            For Each SyncModel In syncCentreModels

                Dim recordexists As Boolean = False

                ' On a database flagged as new, the existence query is skipped and every row is
                ' inserted. Primary key clashes would then surface as insert errors.
                If LocalDatabase.IsNewDatabase Then
                    recordexists = False
                Else
                    'Check that the record exists
                    checkCommand.Parameters.Clear()
                    checkCommand.Parameters.AddWithValue("@CentreID", SyncModel.CentreID.ToString)
                    Try
                        ' Any returned row means the record exists; the loop only drains the
                        ' reader.
                        Using checkreader = Await checkCommand.ExecuteReaderAsync
                            While checkreader.Read
                                recordexists = True
                            End While
                        End Using
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        ' The failing command is documented into the error so the SQL and its
                        ' parameter values can be seen.
                        rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(checkCommand)
                        Return rc
                    End Try
                End If

                If recordexists Then
                    'Update the record
                    updateCommand.Parameters.Clear()
                    Try
                        updateCommand.Parameters.AddWithValue("@CentreID", SyncModel.CentreID.ToString)
                        ' Nullable Guids and dates are converted by SetSQLiteNullable before
                        ' binding, which keeps NULL columns NULL rather than storing a default
                        ' value.
                        updateCommand.Parameters.AddWithValue("@Area", SetSQLiteNullable(SyncModel.Area, "Guid"))
                        updateCommand.Parameters.AddWithValue("@Manager", SetSQLiteNullable(SyncModel.Manager, "Guid"))
                        updateCommand.Parameters.AddWithValue("@FinancialCode", SyncModel.FinancialCode)
                        updateCommand.Parameters.AddWithValue("@Archive", SyncModel.Archive)
                        updateCommand.Parameters.AddWithValue("@ArchivedDate", SetSQLiteNullable(SyncModel.ArchivedDate, "DateTime"))
                        If RecordInSync Then
                            updateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Dates are written as text in year-month-day hour:minute form.
                            ' Seconds are dropped, so two writes in the same minute get the same
                            ' stamp.
                            updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            ' An unsynced local change is marked by a ModifiedDateTime, while the
                            ' sync time the model already had is kept as it was.
                            updateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", SyncModel.LastSyncDateTime))
                        End If
                        ' The Try only covers this row, and a failure returns at once. The Finally
                        ' block of the outer Try still disposes all three commands.
                        Await updateCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(updateCommand)
                        Return rc
                    End Try
                Else
                    'Insert the record
                    Try
                        insertCommand.Parameters.Clear()
                        insertCommand.Parameters.AddWithValue("@CentreID", SyncModel.CentreID.ToString)
                        insertCommand.Parameters.AddWithValue("@Area", SetSQLiteNullable(SyncModel.Area, "Guid"))
                        insertCommand.Parameters.AddWithValue("@Manager", SetSQLiteNullable(SyncModel.Manager, "Guid"))
                        insertCommand.Parameters.AddWithValue("@FinancialCode", SyncModel.FinancialCode)
                        insertCommand.Parameters.AddWithValue("@Archive", SyncModel.Archive)
                        insertCommand.Parameters.AddWithValue("@ArchivedDate", SetSQLiteNullable(SyncModel.ArchivedDate, "DateTime"))
                        If RecordInSync Then
                            insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            insertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", SyncModel.LastSyncDateTime))
                        End If
                        Await insertCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        rc.Success = False
                        rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                        rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(insertCommand)
                        ' Unlike the check and update paths, an insert failure leaves the loop
                        ' rather than returning. The same rc is then returned after disposal, so
                        ' the caller sees the same failure.
                        Exit For
                    End Try

                End If

            Next

        Catch ex As Exception
            ' This outer handler catches errors outside the per-row Try blocks and attaches the
            ' connection string rather than a command.
            rc.Success = False
            rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
            rc.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            checkCommand.Dispose()
            updateCommand.Dispose()
            insertCommand.Dispose()
        End Try

        Return rc
    End Function

    ''' <summary>
    ''' Removes one centre locally. When RecordInSync is True the row is deleted outright. Otherwise
    ''' it is only flagged RecordDeleted = 1, which hides it from every lookup here while keeping it
    ''' in the table. Errors are captured into rc and not rethrown, and rc is returned on both
    ''' branches.
    ''' </summary>
    Public Async Function DeleteCentreToSyncAsync(RecordInSync As Boolean, CentreID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim validatereply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not validatereply.Success Then Return validatereply.ToServerReplyContext

        Dim TableName As String = "tblCentre"
        If UseMasterDatabase Then TableName &= "Master"

        Dim rc As New ServerReplyContext

        If RecordInSync Then
            ' Deleting a CentreID that is not present affects no rows and still returns success.
            Using tdcmd = New SqliteCommand("Delete from " & TableName & " where [CentreID] = @CentreID", LocalDatabase.LocalDatabaseConnection)
                tdcmd.CommandType = CommandType.Text
                Try
                    tdcmd.Parameters.AddWithValue("@CentreID", CentreID.ToString)
                    Await tdcmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(tdcmd)
                End Try
            End Using
        Else
            Using udcmd = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [CentreID] = @CentreID", LocalDatabase.LocalDatabaseConnection)
                udcmd.CommandType = CommandType.Text
                Try
                    udcmd.Parameters.AddWithValue("@CentreID", CentreID.ToString)
                    Await udcmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(udcmd)
                End Try
            End Using
        End If

        Return rc

    End Function

    ''' <summary>
    ''' Bulk form of DeleteCentreToSyncAsync. It runs one statement over every ID in the list, using
    ''' the same rule: a hard delete when RecordInSync is True, otherwise the RecordDeleted flag.
    ''' </summary>
    Public Async Function DeleteCentreListToSyncAsync(RecordInSync As Boolean, syncCentreIDGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        Dim validatereply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not validatereply.Success Then Return validatereply.ToServerReplyContext

        Dim TableName As String = "tblCentre"
        If UseMasterDatabase Then TableName &= "Master"

        ' Builds a quoted, comma-separated list for the IN clause. For example, two Guids become
        ' 'g1','g2', with a comma added only before the second and later items. Guid.ToString
        ' output contains only hex digits and hyphens.
        Dim idlist As String = ""
        For Each id In syncCentreIDGuids
            If idlist <> "" Then idlist &= ","
            idlist &= "'" & id.ToString & "'"
        Next

        Dim rc As New ServerReplyContext

        If RecordInSync Then
            ' The IDs are part of the SQL text instead of being bound as parameters, so the
            ' documented command in an error shows them inline.
            Using tdcmd = New SqliteCommand("Delete from " & TableName & " where [CentreID] In (" & idlist & ")", LocalDatabase.LocalDatabaseConnection)
                tdcmd.CommandType = CommandType.Text
                Try
                    Await tdcmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(tdcmd)
                End Try
            End Using
        Else
            Using udcmd = New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [CentreID] In (" & idlist & ")", LocalDatabase.LocalDatabaseConnection)
                udcmd.CommandType = CommandType.Text
                Try
                    Await udcmd.ExecuteNonQueryAsync
                Catch ex As Exception
                    rc.Success = False
                    rc.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    rc.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(udcmd)
                End Try
            End Using
        End If

        Return rc

    End Function

    ''' <summary>
    ''' Returns every visible centre, optionally narrowed by a caller-supplied SQL condition. Rows
    ''' flagged RecordDeleted are always excluded. Each row is mapped through ReadLookup into the
    ''' reply's ModelList.
    ''' </summary>
    Public Async Function CentreLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKCentreModel))

        Dim retval As New ServerLKModelListReplyContext(Of LKCentreModel)

        ' A failed validation is handled in the Else branch below, which returns the validation
        ' error with an empty list.
        Dim validatereply = ValidateLocalTable(UseMasterDatabase)
        Dim TableName As String = "tblCentre"
        If UseMasterDatabase Then TableName &= "Master"

        If validatereply.Success Then

            Dim sql As String = ""

            ' GetLookupListSortOrder supplies the caller-chosen ordering. When it returns empty,
            ' the default orders by the table's Area column and is qualified with the table name.
            Dim sortorder As String = GetLookupListSortOrder()
            If sortorder = "" Then sortorder = "order by " & TableName & ".Area"

            sql = LookupSQL(UseMasterDatabase)

            ' The Predicate is placed in the SQL text as given.
            If Predicate = "" Then
                sql = sql & " where " & TableName & ".RecordDeleted = 0 " & sortorder
            Else
                ' Wrapping the Predicate in parentheses keeps an OR inside it from escaping the
                ' deleted filter. For example, "Town = 'A' or Town = 'B'" becomes "(Town = 'A' or
                ' Town = 'B') and tblCentre.RecordDeleted = 0".
                sql = sql & " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sortorder
            End If

            Using lscmd As New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)

                Try
                    With lscmd
                        .CommandType = CommandType.Text

                        Using lsreader As SqliteDataReader = Await .ExecuteReaderAsync
                            While lsreader.Read
                                retval.ModelList.Add(ReadLookup(lsreader))
                            End While
                        End Using

                    End With
                Catch ex As Exception
                    ' On a read error the rows mapped so far stay in ModelList, but Success is set
                    ' to False.
                    retval.Success = False
                    retval.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                    retval.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(lscmd)
                    Return retval
                End Try

            End Using
        Else
            retval.Success = False
            retval.ErrorContext = validatereply.ErrorContext
            Return retval
        End If

        Return retval

    End Function

    ''' <summary>
    ''' Fetches one visible centre by ID. It returns Success False with the validation error if the
    ''' table check fails.
    ''' </summary>
    Public Async Function CentreLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKCentreModel))

        Dim validatereply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not validatereply.Success Then Return New ServerLKModelReplyContext(Of LKCentreModel) With {.Success = False, .ErrorContext = validatereply.ErrorContext}
        Dim TableName As String = "tblCentre"
        If UseMasterDatabase Then TableName &= "Master"

        Dim retval As New ServerLKModelReplyContext(Of LKCentreModel)

        ' The Guid is formatted into the SQL as a quoted literal. This works because CentreID is
        ' stored as the same Guid text that ToString produces.
        Using licmd As New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where CentreID = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)

            Try
                With licmd
                    .CommandType = CommandType.Text

                    ' Every returned row overwrites Model, so the last row wins. When no row
                    ' matches, Model is never assigned, and the reply keeps whatever the
                    ' constructor set with no error raised.
                    Using lireader As SqliteDataReader = Await .ExecuteReaderAsync
                        While lireader.Read
                            retval.Model = ReadLookup(lireader)
                        End While
                    End Using

                End With
            Catch ex As Exception
                retval.Success = False
                retval.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                retval.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(licmd)
                Return retval
            End Try

        End Using

        Return retval

    End Function

    ''' <summary>
    ''' The By* lookups share one pattern: validate the table, pick the sort order, append a filter
    ''' plus the RecordDeleted = 0 condition to LookupSQL, and map every row. Query errors are
    ''' recorded on the reply, and rows read before the error are kept.
    ''' </summary>
    Public Async Function CentreLookupByAreaAsync(Area As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCentreModel))

        Dim reply = New ServerModelListReplyContext(Of LKCentreModel)

        Dim validatereply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not validatereply.Success Then
            reply.Success = False
            reply.ErrorContext = validatereply.ErrorContext
            Return reply
        End If

        Dim TableName As String = "tblCentre"
        If UseMasterDatabase Then TableName &= "Master"

        Dim sql As String = ""

        Dim sortorder As String = GetLookupListSortOrder()
        ' The default sort here uses an unqualified Area, unlike CentreLookupAsync, which prefixes
        ' the table name.
        If sortorder = "" Then sortorder = "order by Area"

        sql = LookupSQL(UseMasterDatabase)
        ' The {0} placeholder is filled by String.Format with the Area Guid's default text form,
        ' matching how Area is stored by SetSQLiteNullable during sync.
        sql = sql & " where Area = '{0}' and " & TableName & ".RecordDeleted=0 " & sortorder

        Using cmd = New SqliteCommand(String.Format(sql, Area), LocalDatabase.LocalDatabaseConnection)
            Try
                With cmd
                    .CommandType = CommandType.Text

                    Using sqr As SqliteDataReader = Await .ExecuteReaderAsync
                        While sqr.Read
                            reply.ModelList.Add(ReadLookup(sqr))
                        End While
                    End Using
                End With
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return reply

    End Function

    Public Async Function CentreLookupByManagerAsync(Manager As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCentreModel))

        Dim reply = New ServerModelListReplyContext(Of LKCentreModel)

        Dim validatereply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not validatereply.Success Then
            reply.Success = False
            reply.ErrorContext = validatereply.ErrorContext
            Return reply
        End If

        Dim TableName As String = "tblCentre"
        If UseMasterDatabase Then TableName &= "Master"

        Dim sql As String = ""

        Dim sortorder As String = GetLookupListSortOrder()
        If sortorder = "" Then sortorder = "order by Area"

        sql = LookupSQL(UseMasterDatabase)
        ' This is the same as the Area lookup but filters on Manager, with the Guid again
        ' formatted into the SQL text.
        sql = sql & " where Manager = '{0}' and " & TableName & ".RecordDeleted=0 " & sortorder

        Using cmd = New SqliteCommand(String.Format(sql, Manager), LocalDatabase.LocalDatabaseConnection)
            Try
                With cmd
                    .CommandType = CommandType.Text

                    Using sqr As SqliteDataReader = Await .ExecuteReaderAsync
                        While sqr.Read
                            reply.ModelList.Add(ReadLookup(sqr))
                        End While
                    End Using
                End With
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return reply

    End Function

    Public Async Function CentreLookupByCentreIDAsync(CentreID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCentreModel))

        Dim reply = New ServerModelListReplyContext(Of LKCentreModel)

        Dim validatereply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not validatereply.Success Then
            reply.Success = False
            reply.ErrorContext = validatereply.ErrorContext
            Return reply
        End If

        Dim TableName As String = "tblCentre"
        If UseMasterDatabase Then TableName &= "Master"

        Dim sql As String = ""

        Dim sortorder As String = GetLookupListSortOrder()
        If sortorder = "" Then sortorder = "order by Area"

        sql = LookupSQL(UseMasterDatabase)
        ' This returns a list rather than a single model, so callers must handle zero or one
        ' entry. CentreID is the primary key, so no more than one row can match.
        sql = sql & " where CentreID = '{0}' and " & TableName & ".RecordDeleted=0 " & sortorder

        Using cmd = New SqliteCommand(String.Format(sql, CentreID), LocalDatabase.LocalDatabaseConnection)
            Try
                With cmd
                    .CommandType = CommandType.Text

                    Using sqr As SqliteDataReader = Await .ExecuteReaderAsync
                        While sqr.Read
                            reply.ModelList.Add(ReadLookup(sqr))
                        End While
                    End Using
                End With
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return reply

    End Function

    Public Async Function CentreLookupByContactNameContactIDAsync(ContactName As String, ContactID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCentreModel))

        Dim reply = New ServerModelListReplyContext(Of LKCentreModel)

        Dim validatereply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not validatereply.Success Then
            reply.Success = False
            reply.ErrorContext = validatereply.ErrorContext
            Return reply
        End If

        Dim TableName As String = "tblCentre"
        If UseMasterDatabase Then TableName &= "Master"

        Dim sql As String = ""

        Dim sortorder As String = GetLookupListSortOrder()
        If sortorder = "" Then sortorder = "order by Area"

        sql = LookupSQL(UseMasterDatabase)
        ' Contact name and ID are bound as parameters, and both must match for a row to be
        ' returned.
        sql = sql & " where (ContactName = @ContactName and ContactID = @ContactID) and " & TableName & ".RecordDeleted=0 " & sortorder

        Using cmd = New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            Try
                With cmd
                    .CommandType = CommandType.Text
                    ' A null name is bound as an empty string, so it only matches rows whose
                    ' ContactName is '' and never rows where it is NULL.
                    .Parameters.AddWithValue("@ContactName", If(ContactName, ""))
                    ' The Guid is bound as text so that it compares with the text ContactID column
                    ' in tblContact.
                    .Parameters.AddWithValue("@ContactID", ContactID.ToString)

                    Using sqr As SqliteDataReader = Await .ExecuteReaderAsync
                        While sqr.Read
                            reply.ModelList.Add(ReadLookup(sqr))
                        End While
                    End Using
                End With
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return reply

    End Function

    Public Async Function CentreLookupByPostCodeAsync(PostCode As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCentreModel))

        Dim reply = New ServerModelListReplyContext(Of LKCentreModel)

        Dim validatereply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not validatereply.Success Then
            reply.Success = False
            reply.ErrorContext = validatereply.ErrorContext
            Return reply
        End If

        Dim TableName As String = "tblCentre"
        If UseMasterDatabase Then TableName &= "Master"

        Dim sql As String = ""

        Dim sortorder As String = GetLookupListSortOrder()
        If sortorder = "" Then sortorder = "order by Area"

        sql = LookupSQL(UseMasterDatabase)
        ' The post code must match exactly, because the SQL uses plain equality.
        sql = sql & " where (PostCode = @PostCode) and " & TableName & ".RecordDeleted=0 " & sortorder

        Using cmd = New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            Try
                With cmd
                    .CommandType = CommandType.Text
                    ' A null post code is bound as an empty string, the same coalescing rule the
                    ' remote GetCentreByPostCodeAsync uses.
                    .Parameters.AddWithValue("@PostCode", If(PostCode, ""))

                    Using sqr As SqliteDataReader = Await .ExecuteReaderAsync
                        While sqr.Read
                            reply.ModelList.Add(ReadLookup(sqr))
                        End While
                    End Using
                End With
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return reply

    End Function

    Public Async Function CentreLookupByZendevioContactIDAsync(ZendevioContactID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCentreModel))

        Dim reply = New ServerModelListReplyContext(Of LKCentreModel)

        Dim validatereply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not validatereply.Success Then
            reply.Success = False
            reply.ErrorContext = validatereply.ErrorContext
            Return reply
        End If

        Dim TableName As String = "tblCentre"
        If UseMasterDatabase Then TableName &= "Master"

        Dim sql As String = ""

        Dim sortorder As String = GetLookupListSortOrder()
        If sortorder = "" Then sortorder = "order by Area"

        sql = LookupSQL(UseMasterDatabase)
        ' ZendevioContactID is not among the columns created in ValidateLocalTable, so it has
        ' to resolve through the joined table in LookupSQL.
        sql = sql & " where (ZendevioContactID = '{0}') and " & TableName & ".RecordDeleted=0 " & sortorder

        ' The Guid is formatted into the SQL through the {0} placeholder, like the Area, Manager
        ' and CentreID lookups.
        Using cmd = New SqliteCommand(String.Format(sql, ZendevioContactID), LocalDatabase.LocalDatabaseConnection)
            Try
                With cmd
                    .CommandType = CommandType.Text

                    Using sqr As SqliteDataReader = Await .ExecuteReaderAsync
                        While sqr.Read
                            reply.ModelList.Add(ReadLookup(sqr))
                        End While
                    End Using
                End With
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return reply

    End Function

    Public Async Function CentreLookupByTownAsync(Town As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCentreModel))

        Dim reply = New ServerModelListReplyContext(Of LKCentreModel)

        Dim validatereply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not validatereply.Success Then
            reply.Success = False
            reply.ErrorContext = validatereply.ErrorContext
            Return reply
        End If

        Dim TableName As String = "tblCentre"
        If UseMasterDatabase Then TableName &= "Master"

        Dim sql As String = ""

        Dim sortorder As String = GetLookupListSortOrder()
        If sortorder = "" Then sortorder = "order by Area"

        sql = LookupSQL(UseMasterDatabase)
        ' Town is bound as a parameter, and the match uses equality on the joined contact data.
        sql = sql & " where (Town = @Town) and " & TableName & ".RecordDeleted=0 " & sortorder

        Using cmd = New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            Try
                With cmd
                    .CommandType = CommandType.Text
                    ' A null town is bound as an empty string, so it only matches rows whose Town
                    ' is ''.
                    .Parameters.AddWithValue("@Town", If(Town, ""))

                    Using sqr As SqliteDataReader = Await .ExecuteReaderAsync
                        While sqr.Read
                            reply.ModelList.Add(ReadLookup(sqr))
                        End While
                    End Using
                End With
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return reply

    End Function

    Public Async Function CentreLookupByEmailAsync(Email As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCentreModel))

        Dim reply = New ServerModelListReplyContext(Of LKCentreModel)

        Dim validatereply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not validatereply.Success Then
            reply.Success = False
            reply.ErrorContext = validatereply.ErrorContext
            Return reply
        End If

        Dim TableName As String = "tblCentre"
        If UseMasterDatabase Then TableName &= "Master"

        Dim sql As String = ""

        Dim sortorder As String = GetLookupListSortOrder()
        If sortorder = "" Then sortorder = "order by Area"

        sql = LookupSQL(UseMasterDatabase)
        ' Email is matched by plain equality on the joined contact column.
        sql = sql & " where (Email = @Email) and " & TableName & ".RecordDeleted=0 " & sortorder

        Using cmd = New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            Try
                With cmd
                    .CommandType = CommandType.Text
                    .Parameters.AddWithValue("@Email", If(Email, ""))

                    Using sqr As SqliteDataReader = Await .ExecuteReaderAsync
                        While sqr.Read
                            reply.ModelList.Add(ReadLookup(sqr))
                        End While
                    End Using
                End With
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return reply

    End Function

    Public Async Function CentreLookupByWorkEmailAsync(WorkEmail As String, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKCentreModel))

        Dim reply = New ServerModelListReplyContext(Of LKCentreModel)

        Dim validatereply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not validatereply.Success Then
            reply.Success = False
            reply.ErrorContext = validatereply.ErrorContext
            Return reply
        End If

        Dim TableName As String = "tblCentre"
        If UseMasterDatabase Then TableName &= "Master"

        Dim sql As String = ""

        Dim sortorder As String = GetLookupListSortOrder()
        If sortorder = "" Then sortorder = "order by Area"

        sql = LookupSQL(UseMasterDatabase)
        ' WorkEmail is bound and matched the same way as Email, with null treated as an empty
        ' string.
        sql = sql & " where (WorkEmail = @WorkEmail) and " & TableName & ".RecordDeleted=0 " & sortorder

        Using cmd = New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
            Try
                With cmd
                    .CommandType = CommandType.Text
                    .Parameters.AddWithValue("@WorkEmail", If(WorkEmail, ""))

                    Using sqr As SqliteDataReader = Await .ExecuteReaderAsync
                        While sqr.Read
                            reply.ModelList.Add(ReadLookup(sqr))
                        End While
                    End Using
                End With
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(cmd)
            End Try
        End Using

        Return reply

    End Function


End Class
