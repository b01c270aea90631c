' Keeps a local SQLite copy of working-time records and forwards the rest to a remote API through
' the inherited proxy helpers. The local copy lives in tblWorkingTime, or in tblWorkingTimeMaster
' when UseMasterDatabase is set. ValidateLocalTable creates or rebuilds that table from
' WorkingTimeModel's create statements, so it has to have succeeded before the local read and
' write methods can find their table. Local writes go through UpdateWorkingTimeListToSyncAsync and
' the two delete methods, which stamp, flag or remove rows depending on RecordInSync. Local reads
' go through WorkingTimeLookupAsync, which builds on LookupSQL and maps each row with ReadLookup.
' The remaining methods pass route names and query strings to the base class for server reads,
' writes and sync fetches.
Imports Microsoft.Data.Sqlite
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

Partial Public Class WorkingTimeProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Leaves UseMasterDatabase, UseUnauthorisedAPIService and APIKey at whatever values the base
    ''' class gives them.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Sets the key together with both flags. Here UseUnauthorisedAPIService defaults to True, the
    ''' opposite of the Boolean-only overload, so a caller passing just a key gets True unless it
    ''' passes False.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    ''' <summary>
    ''' Overload for callers without a key: APIKey is left as the base class has it, and
    ''' UseUnauthorisedAPIService defaults to False here.
    ''' </summary>
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns True with Success when the table already existed at the expected structure version.
    ''' It returns False with Success when the table was just dropped and recreated, so a caller can
    ''' tell that any rows it held are gone. A failing helper call comes back with Success False
    ''' instead.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        'We assume all is good until proven otherwise
        Dim sr As ServerObjectReplyContext(Of Boolean) = New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The same two table names are built in every local method of this class and must match
        ' what WorkingTimeModel.GetCreateSQLite creates for the same UseMasterDatabase flag, or
        ' the table created here and the table queried elsewhere differ.
        Dim tName As String = "tblWorkingTime"
        If UseMasterDatabase Then
            tName &= "Master"
        End If
        ' Each local method opens its own DatabaseConnection and disposes it through Using, so no
        ' connection or transaction outlives a single call.
        Using Conn As New DatabaseConnection
            'Set a version to track the table structure
            '   Change this when you need to update the table structure and it will automatically upgrade
            Dim iVersion As Integer = 1
            ' Reads the structure version recorded for this table name; comparing it with iVersion
            ' below decides whether the table is rebuilt.
            Dim verReply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(tName, Conn.Connection)
            'Figure out if this table needs to be replaced
            If Not verReply.Success Then
                ' Hands the failure back through a Boolean reply built from the version reply,
                ' with False as its value.
                Return verReply.AsServerObjectReplyContext(Of Boolean)(False)
            End If

            'Now check if the table exists
            Dim blTableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(tName, Conn.Connection)
            If Not blTableExists.Success Then
                ' The failed existence reply is already Boolean-typed, so it is returned as it is.
                Return blTableExists
            End If

            ' Rebuilds when the stored version differs or the table is missing. Example: stored
            ' version 0 with an existing table gives 0 <> 1, so the table is dropped and
            ' recreated. Stored version 1 with no table skips the drop but still creates it.
            ' Stored version 1 with an existing table leaves everything alone and the reply stays
            ' True.
            If (verReply.ReplyObject <> iVersion OrElse Not blTableExists.ReplyObject) Then
                ' Dropping is only attempted for an existing table, because a plain DROP TABLE on
                ' a missing one fails in SQLite and would abort the rebuild.
                If blTableExists.ReplyObject Then
                    Dim dsr As ServerReplyContext = LocalDatabase.ExecuteLocalSQL($"Drop table {tName}", Conn.Connection)
                    If Not dsr.Success Then
                        sr.Success = False
                        sr.ErrorContext = dsr.ErrorContext
                        Return sr
                    End If
                End If

                ' Statements run one by one in list order on the same connection with no
                ' transaction. If one fails, the ones already run stay applied and the method
                ' stops with that statement's error.
                Dim lkSql As List(Of String) = WorkingTimeModel.GetCreateSQLite(UseMasterDatabase)
                For Each sqlString As String In lkSql
                    Dim createReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sqlString, Conn.Connection)
                    If Not createReply.Success Then
                        sr.Success = False
                        sr.ErrorContext = createReply.ErrorContext
                        Return sr
                    End If
                Next
                'Rebuild table
                sr.ReplyObject = False
            End If
        End Using
        ' Reached only when every step succeeded; ReplyObject is still True unless the rebuild
        ' branch ran.
        Return sr
    End Function

    ''' <summary>
    ''' Maps the current row of a reader over this table into a lookup model, reading 45 columns by
    ''' name. These are the two key columns, AsFrom, and for each of the seven days an AM flag with
    ''' start and finish plus a PM flag with start and finish. The reader must already be positioned
    ''' on a row, and the column names must match the table LookupSQL selects from.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKWorkingTimeModel
        Dim m As New LKWorkingTimeModel
        ' Key columns are stored as Guid text, since the write methods pass Guid.ToString, so they
        ' are parsed back here. A null or malformed value throws, and that exception reaches the
        ' catch in WorkingTimeLookupAsync.
        m.WorkingTime = System.Guid.Parse(sdr("WorkingTime"))
        m.ContactID = System.Guid.Parse(sdr("ContactID"))
        ' AsFrom and the AM/PM flags are assigned straight from the column value, relying on
        ' Visual Basic's implicit conversion to the property types, so these columns are expected
        ' to hold non-null values.
        m.AsFrom = sdr("AsFrom")
        m.SundayAM = sdr("SundayAM")
        ' Start and finish times are optional, so they go through ReadSQLiteNullable, which
        ' handles stored nulls instead of a direct conversion.
        m.SundayAMStart = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("SundayAMStart"), "DateTime")

        m.SundayAMFinish = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("SundayAMFinish"), "DateTime")

        m.SundayPM = sdr("SundayPM")

        m.SundayPMStart = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("SundayPMStart"), "DateTime")

        m.SundayPMFinish = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("SundayPMFinish"), "DateTime")

        m.MondayAM = sdr("MondayAM")

        m.MondayAMStart = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("MondayAMStart"), "DateTime")

        m.MondayAMFinish = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("MondayAMFinish"), "DateTime")

        m.MondayPM = sdr("MondayPM")

        m.MondayPMStart = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("MondayPMStart"), "DateTime")

        m.MondayPMFinish = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("MondayPMFinish"), "DateTime")

        m.TuesdayAM = sdr("TuesdayAM")

        m.TuesdayAMStart = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("TuesdayAMStart"), "DateTime")

        m.TuesdayAMFinish = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("TuesdayAMFinish"), "DateTime")

        m.TuesdayPM = sdr("TuesdayPM")

        m.TuesdayPMStart = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("TuesdayPMStart"), "DateTime")

        m.TuesdayPMFinish = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("TuesdayPMFinish"), "DateTime")

        m.WednesdayAM = sdr("WednesdayAM")

        m.WednesdayAMStart = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("WednesdayAMStart"), "DateTime")

        m.WednesdayAMFinish = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("WednesdayAMFinish"), "DateTime")

        m.WednesdayPM = sdr("WednesdayPM")

        m.WednesdayPMStart = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("WednesdayPMStart"), "DateTime")

        m.WednesdayPMFinish = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("WednesdayPMFinish"), "DateTime")

        m.ThursdayAM = sdr("ThursdayAM")

        m.ThursdayAMStart = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("ThursdayAMStart"), "DateTime")

        m.ThursdayAMFinish = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("ThursdayAMFinish"), "DateTime")

        m.ThursdayPM = sdr("ThursdayPM")

        m.ThursdayPMStart = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("ThursdayPMStart"), "DateTime")

        m.ThursdayPMFinish = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("ThursdayPMFinish"), "DateTime")

        m.FridayAM = sdr("FridayAM")

        m.FridayAMStart = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("FridayAMStart"), "DateTime")

        m.FridayAMFinish = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("FridayAMFinish"), "DateTime")

        m.FridayPM = sdr("FridayPM")

        m.FridayPMStart = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("FridayPMStart"), "DateTime")

        m.FridayPMFinish = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("FridayPMFinish"), "DateTime")

        m.SaturdayAM = sdr("SaturdayAM")

        m.SaturdayAMStart = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("SaturdayAMStart"), "DateTime")

        m.SaturdayAMFinish = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("SaturdayAMFinish"), "DateTime")

        m.SaturdayPM = sdr("SaturdayPM")

        m.SaturdayPMStart = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("SaturdayPMStart"), "DateTime")

        m.SaturdayPMFinish = CoreFunctions.ReadSQLiteNullable(Of DateTime)(sdr("SaturdayPMFinish"), "DateTime")

        Return m
    End Function 'ReadLookup

    ''' <summary>
    ''' Produces only the unfiltered select over the active table. WorkingTimeLookupAsync appends
    ''' the where and order clauses, so this string must end at the table name.
    ''' </summary>
    Public Function LookupSQL() As String

        Dim selectSQL As String = "tblWorkingTime"
        If Me.UseMasterDatabase Then
            selectSQL &= "Master"
        End If

        Return $"Select * from {selectSQL}"
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so one record follows exactly the same
    ''' find-then-update-or-insert path and transaction as a batch.
    ''' </summary>
    Public Async Function UpdateWorkingTimeToSyncAsync(RecordInSync As Boolean, WorkingTimeModel As WorkingTimeModel) As Task(Of ServerReplyContext)
        Return Await UpdateWorkingTimeListToSyncAsync(RecordInSync, New List(Of WorkingTimeModel) From {WorkingTimeModel})
    End Function

    ''' <summary>
    ''' Writes each model to the local table inside a single transaction, using a keyed select to
    ''' choose between updating the existing row and inserting a new one. RecordInSync True clears
    ''' ModifiedDateTime and stamps LastSyncDateTime with now. False stamps ModifiedDateTime with
    ''' now and keeps the model's own LastSyncDateTime. The first failure returns at once, before
    ''' the commit.
    ''' </summary>
    Public Async Function UpdateWorkingTimeListToSyncAsync(RecordInSync As Boolean, WorkingTimeModels As List(Of WorkingTimeModel)) As Task(Of ServerReplyContext)
        Dim sr As New ServerReplyContext
        'Insert Parent Record
        Dim selectSQL As String = "tblWorkingTime"
        If Me.UseMasterDatabase Then
            selectSQL &= "Master"
        End If

        Using Conn As New DatabaseConnection
            ' BeginTransaction(True) asks Microsoft.Data.Sqlite for a deferred transaction, so
            ' locks are taken at the first statement rather than at once. All three commands below
            ' are bound to it, which that library requires while a transaction is open on the
            ' connection.
            Using SqlTransaction As SqliteTransaction = Conn.Connection.BeginTransaction(True)
                'Create the command to update the table
                Dim SqlSelect As New SqliteCommand($"Select [WorkingTime] from {selectSQL} where WorkingTime = @WorkingTime", Conn.Connection, SqlTransaction)
                SqlSelect.CommandType = System.Data.CommandType.Text
                ' The update sets every data column, including the key that also appears in the
                ' where clause. RecordDeleted is not in the column list, so a row already flagged
                ' deleted keeps that flag after an update.
                Dim sqlUpdateCmd As New SqliteCommand($"Update {selectSQL} Set [WorkingTime] = @WorkingTime,[ContactID] = @ContactID,[AsFrom] = @AsFrom,[SundayAM] = @SundayAM,[SundayAMStart] = @SundayAMStart,[SundayAMFinish] = @SundayAMFinish,[SundayPM] = @SundayPM,[SundayPMStart] = @SundayPMStart,[SundayPMFinish] = @SundayPMFinish,[MondayAM] = @MondayAM,[MondayAMStart] = @MondayAMStart,[MondayAMFinish] = @MondayAMFinish,[MondayPM] = @MondayPM,[MondayPMStart] = @MondayPMStart,[MondayPMFinish] = @MondayPMFinish,[TuesdayAM] = @TuesdayAM,[TuesdayAMStart] = @TuesdayAMStart,[TuesdayAMFinish] = @TuesdayAMFinish,[TuesdayPM] = @TuesdayPM,[TuesdayPMStart] = @TuesdayPMStart,[TuesdayPMFinish] = @TuesdayPMFinish,[WednesdayAM] = @WednesdayAM,[WednesdayAMStart] = @WednesdayAMStart,[WednesdayAMFinish] = @WednesdayAMFinish,[WednesdayPM] = @WednesdayPM,[WednesdayPMStart] = @WednesdayPMStart,[WednesdayPMFinish] = @WednesdayPMFinish,[ThursdayAM] = @ThursdayAM,[ThursdayAMStart] = @ThursdayAMStart,[ThursdayAMFinish] = @ThursdayAMFinish,[ThursdayPM] = @ThursdayPM,[ThursdayPMStart] = @ThursdayPMStart,[ThursdayPMFinish] = @ThursdayPMFinish,[FridayAM] = @FridayAM,[FridayAMStart] = @FridayAMStart,[FridayAMFinish] = @FridayAMFinish,[FridayPM] = @FridayPM,[FridayPMStart] = @FridayPMStart,[FridayPMFinish] = @FridayPMFinish,[SaturdayAM] = @SaturdayAM,[SaturdayAMStart] = @SaturdayAMStart,[SaturdayAMFinish] = @SaturdayAMFinish,[SaturdayPM] = @SaturdayPM,[SaturdayPMStart] = @SaturdayPMStart,[SaturdayPMFinish] = @SaturdayPMFinish,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [WorkingTime]= @WorkingTime", Conn.Connection, SqlTransaction)
                sqlUpdateCmd.CommandType = System.Data.CommandType.Text

                ' Inserts always write RecordDeleted as 0, so a new row is visible to
                ' WorkingTimeLookupAsync at once. The three commands are created once and reused
                ' for every model, with their parameters cleared and re-added on each pass.
                Dim SqlInsertCmd As New SqliteCommand($"Insert into {selectSQL}([WorkingTime],[ContactID],[AsFrom],[SundayAM],[SundayAMStart],[SundayAMFinish],[SundayPM],[SundayPMStart],[SundayPMFinish],[MondayAM],[MondayAMStart],[MondayAMFinish],[MondayPM],[MondayPMStart],[MondayPMFinish],[TuesdayAM],[TuesdayAMStart],[TuesdayAMFinish],[TuesdayPM],[TuesdayPMStart],[TuesdayPMFinish],[WednesdayAM],[WednesdayAMStart],[WednesdayAMFinish],[WednesdayPM],[WednesdayPMStart],[WednesdayPMFinish],[ThursdayAM],[ThursdayAMStart],[ThursdayAMFinish],[ThursdayPM],[ThursdayPMStart],[ThursdayPMFinish],[FridayAM],[FridayAMStart],[FridayAMFinish],[FridayPM],[FridayPMStart],[FridayPMFinish],[SaturdayAM],[SaturdayAMStart],[SaturdayAMFinish],[SaturdayPM],[SaturdayPMStart],[SaturdayPMFinish],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@WorkingTime,@ContactID,@AsFrom,@SundayAM,@SundayAMStart,@SundayAMFinish,@SundayPM,@SundayPMStart,@SundayPMFinish,@MondayAM,@MondayAMStart,@MondayAMFinish,@MondayPM,@MondayPMStart,@MondayPMFinish,@TuesdayAM,@TuesdayAMStart,@TuesdayAMFinish,@TuesdayPM,@TuesdayPMStart,@TuesdayPMFinish,@WednesdayAM,@WednesdayAMStart,@WednesdayAMFinish,@WednesdayPM,@WednesdayPMStart,@WednesdayPMFinish,@ThursdayAM,@ThursdayAMStart,@ThursdayAMFinish,@ThursdayPM,@ThursdayPMStart,@ThursdayPMFinish,@FridayAM,@FridayAMStart,@FridayAMFinish,@FridayPM,@FridayPMStart,@FridayPMFinish,@SaturdayAM,@SaturdayAMStart,@SaturdayAMFinish,@SaturdayPM,@SaturdayPMStart,@SaturdayPMFinish,@ModifiedDateTime,@LastSyncDateTime,0)", Conn.Connection, SqlTransaction)
                SqlInsertCmd.CommandType = System.Data.CommandType.Text
                Try
                    ' An empty list skips the loop and goes straight to the commit, returning the
                    ' reply untouched.
                    For Each m As WorkingTimeModel In WorkingTimeModels
                        'Test for the record
                        SqlSelect.Parameters.Clear()
                        ' The key is bound as Guid text, matching how the write path stores it and
                        ' how the lookups compare it.
                        SqlSelect.Parameters.AddWithValue("@WorkingTime", m.WorkingTime.ToString)


                        ' The reader only answers whether any row with this key exists; its
                        ' contents are ignored.
                        Dim blFound As Boolean = False
                        Try
                            Using reader As SqliteDataReader = Await SqlSelect.ExecuteReaderAsync
                                While reader.Read()
                                    blFound = True
                                End While
                            End Using
                        Catch ex As Exception
                            ' A failed existence check returns straight away. Leaving the Using
                            ' blocks disposes the uncommitted transaction, which rolls back rows
                            ' already written for earlier models in this batch.
                            sr.Success = False
                            sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlSelect)
                            Return sr
                        End Try

                        ' A key appearing twice in the list is inserted on its first pass and
                        ' updated on its second. The select runs inside the same transaction and
                        ' sees the earlier insert.
                        If blFound Then
                            'Record exists update the status
                            sqlUpdateCmd.Parameters.Clear()

                            Try
                                sqlUpdateCmd.Parameters.AddWithValue("@WorkingTime", m.WorkingTime.ToString)
                                sqlUpdateCmd.Parameters.AddWithValue("@ContactID", m.ContactID.ToString)

                                ' AsFrom is converted to local time before being formatted as
                                ' yyyy-MM-dd HH:mm:ss.fff text. A Utc value is shifted by the
                                ' machine's offset, a Local value is unchanged, and an Unspecified
                                ' value is treated as UTC and shifted. Example: 09:00:00 UTC on a
                                ' machine one hour ahead is stored with the time part
                                ' 10:00:00.000.
                                sqlUpdateCmd.Parameters.AddWithValue("@AsFrom", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.AsFrom.ToLocalTime))

                                ' The AM/PM flags are passed as Booleans, which
                                ' Microsoft.Data.Sqlite binds as the integers 0 and 1.
                                sqlUpdateCmd.Parameters.AddWithValue("@SundayAM", m.SundayAM)

                                ' Optional start and finish times go through SetSQLiteNullable,
                                ' the write-side counterpart of ReadSQLiteNullable in ReadLookup.
                                sqlUpdateCmd.Parameters.AddWithValue("@SundayAMStart", CoreFunctions.SetSQLiteNullable(m.SundayAMStart, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@SundayAMFinish", CoreFunctions.SetSQLiteNullable(m.SundayAMFinish, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@SundayPM", m.SundayPM)

                                sqlUpdateCmd.Parameters.AddWithValue("@SundayPMStart", CoreFunctions.SetSQLiteNullable(m.SundayPMStart, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@SundayPMFinish", CoreFunctions.SetSQLiteNullable(m.SundayPMFinish, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@MondayAM", m.MondayAM)

                                sqlUpdateCmd.Parameters.AddWithValue("@MondayAMStart", CoreFunctions.SetSQLiteNullable(m.MondayAMStart, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@MondayAMFinish", CoreFunctions.SetSQLiteNullable(m.MondayAMFinish, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@MondayPM", m.MondayPM)

                                sqlUpdateCmd.Parameters.AddWithValue("@MondayPMStart", CoreFunctions.SetSQLiteNullable(m.MondayPMStart, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@MondayPMFinish", CoreFunctions.SetSQLiteNullable(m.MondayPMFinish, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@TuesdayAM", m.TuesdayAM)

                                sqlUpdateCmd.Parameters.AddWithValue("@TuesdayAMStart", CoreFunctions.SetSQLiteNullable(m.TuesdayAMStart, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@TuesdayAMFinish", CoreFunctions.SetSQLiteNullable(m.TuesdayAMFinish, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@TuesdayPM", m.TuesdayPM)

                                sqlUpdateCmd.Parameters.AddWithValue("@TuesdayPMStart", CoreFunctions.SetSQLiteNullable(m.TuesdayPMStart, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@TuesdayPMFinish", CoreFunctions.SetSQLiteNullable(m.TuesdayPMFinish, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@WednesdayAM", m.WednesdayAM)

                                sqlUpdateCmd.Parameters.AddWithValue("@WednesdayAMStart", CoreFunctions.SetSQLiteNullable(m.WednesdayAMStart, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@WednesdayAMFinish", CoreFunctions.SetSQLiteNullable(m.WednesdayAMFinish, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@WednesdayPM", m.WednesdayPM)

                                sqlUpdateCmd.Parameters.AddWithValue("@WednesdayPMStart", CoreFunctions.SetSQLiteNullable(m.WednesdayPMStart, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@WednesdayPMFinish", CoreFunctions.SetSQLiteNullable(m.WednesdayPMFinish, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@ThursdayAM", m.ThursdayAM)

                                sqlUpdateCmd.Parameters.AddWithValue("@ThursdayAMStart", CoreFunctions.SetSQLiteNullable(m.ThursdayAMStart, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@ThursdayAMFinish", CoreFunctions.SetSQLiteNullable(m.ThursdayAMFinish, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@ThursdayPM", m.ThursdayPM)

                                sqlUpdateCmd.Parameters.AddWithValue("@ThursdayPMStart", CoreFunctions.SetSQLiteNullable(m.ThursdayPMStart, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@ThursdayPMFinish", CoreFunctions.SetSQLiteNullable(m.ThursdayPMFinish, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@FridayAM", m.FridayAM)

                                sqlUpdateCmd.Parameters.AddWithValue("@FridayAMStart", CoreFunctions.SetSQLiteNullable(m.FridayAMStart, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@FridayAMFinish", CoreFunctions.SetSQLiteNullable(m.FridayAMFinish, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@FridayPM", m.FridayPM)

                                sqlUpdateCmd.Parameters.AddWithValue("@FridayPMStart", CoreFunctions.SetSQLiteNullable(m.FridayPMStart, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@FridayPMFinish", CoreFunctions.SetSQLiteNullable(m.FridayPMFinish, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@SaturdayAM", m.SaturdayAM)

                                sqlUpdateCmd.Parameters.AddWithValue("@SaturdayAMStart", CoreFunctions.SetSQLiteNullable(m.SaturdayAMStart, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@SaturdayAMFinish", CoreFunctions.SetSQLiteNullable(m.SaturdayAMFinish, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@SaturdayPM", m.SaturdayPM)

                                sqlUpdateCmd.Parameters.AddWithValue("@SaturdayPMStart", CoreFunctions.SetSQLiteNullable(m.SaturdayPMStart, "DateTime"))

                                sqlUpdateCmd.Parameters.AddWithValue("@SaturdayPMFinish", CoreFunctions.SetSQLiteNullable(m.SaturdayPMFinish, "DateTime"))


                                ' Example of the stamps at 14:05:07 and 42 ms. With RecordInSync
                                ' True, ModifiedDateTime becomes null and the LastSyncDateTime
                                ' text ends in 14:05:07.042. With False, ModifiedDateTime gets
                                ' that text and LastSyncDateTime is the model's value in the same
                                ' format, without the local-time conversion applied to AsFrom.
                                If RecordInSync Then
                                    sqlUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    sqlUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    sqlUpdateCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    sqlUpdateCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If

                                Await sqlUpdateCmd.ExecuteNonQueryAsync()
                            Catch ex As Exception
                                ' Returning here skips the commit, so disposing the transaction
                                ' discards the whole batch, not just this record.
                                sr.Success = False
                                sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlUpdateCmd)
                                Return sr
                            End Try
                        Else
                            ' The insert branch binds the same parameters as the update branch; a
                            ' column added to or removed from one command must be changed in both
                            ' commands and both parameter blocks.
                            Try
                                SqlInsertCmd.Parameters.Clear()

                                SqlInsertCmd.Parameters.AddWithValue("@WorkingTime", m.WorkingTime.ToString)
                                SqlInsertCmd.Parameters.AddWithValue("@ContactID", m.ContactID.ToString)

                                ' Same local-time conversion and text format as the update branch,
                                ' so a record reads back identically whichever branch wrote it.
                                SqlInsertCmd.Parameters.AddWithValue("@AsFrom", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.AsFrom.ToLocalTime))

                                SqlInsertCmd.Parameters.AddWithValue("@SundayAM", m.SundayAM)

                                SqlInsertCmd.Parameters.AddWithValue("@SundayAMStart", CoreFunctions.SetSQLiteNullable(m.SundayAMStart, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@SundayAMFinish", CoreFunctions.SetSQLiteNullable(m.SundayAMFinish, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@SundayPM", m.SundayPM)

                                SqlInsertCmd.Parameters.AddWithValue("@SundayPMStart", CoreFunctions.SetSQLiteNullable(m.SundayPMStart, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@SundayPMFinish", CoreFunctions.SetSQLiteNullable(m.SundayPMFinish, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@MondayAM", m.MondayAM)

                                SqlInsertCmd.Parameters.AddWithValue("@MondayAMStart", CoreFunctions.SetSQLiteNullable(m.MondayAMStart, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@MondayAMFinish", CoreFunctions.SetSQLiteNullable(m.MondayAMFinish, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@MondayPM", m.MondayPM)

                                SqlInsertCmd.Parameters.AddWithValue("@MondayPMStart", CoreFunctions.SetSQLiteNullable(m.MondayPMStart, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@MondayPMFinish", CoreFunctions.SetSQLiteNullable(m.MondayPMFinish, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@TuesdayAM", m.TuesdayAM)

                                SqlInsertCmd.Parameters.AddWithValue("@TuesdayAMStart", CoreFunctions.SetSQLiteNullable(m.TuesdayAMStart, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@TuesdayAMFinish", CoreFunctions.SetSQLiteNullable(m.TuesdayAMFinish, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@TuesdayPM", m.TuesdayPM)

                                SqlInsertCmd.Parameters.AddWithValue("@TuesdayPMStart", CoreFunctions.SetSQLiteNullable(m.TuesdayPMStart, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@TuesdayPMFinish", CoreFunctions.SetSQLiteNullable(m.TuesdayPMFinish, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@WednesdayAM", m.WednesdayAM)

                                SqlInsertCmd.Parameters.AddWithValue("@WednesdayAMStart", CoreFunctions.SetSQLiteNullable(m.WednesdayAMStart, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@WednesdayAMFinish", CoreFunctions.SetSQLiteNullable(m.WednesdayAMFinish, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@WednesdayPM", m.WednesdayPM)

                                SqlInsertCmd.Parameters.AddWithValue("@WednesdayPMStart", CoreFunctions.SetSQLiteNullable(m.WednesdayPMStart, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@WednesdayPMFinish", CoreFunctions.SetSQLiteNullable(m.WednesdayPMFinish, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@ThursdayAM", m.ThursdayAM)

                                SqlInsertCmd.Parameters.AddWithValue("@ThursdayAMStart", CoreFunctions.SetSQLiteNullable(m.ThursdayAMStart, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@ThursdayAMFinish", CoreFunctions.SetSQLiteNullable(m.ThursdayAMFinish, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@ThursdayPM", m.ThursdayPM)

                                SqlInsertCmd.Parameters.AddWithValue("@ThursdayPMStart", CoreFunctions.SetSQLiteNullable(m.ThursdayPMStart, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@ThursdayPMFinish", CoreFunctions.SetSQLiteNullable(m.ThursdayPMFinish, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@FridayAM", m.FridayAM)

                                SqlInsertCmd.Parameters.AddWithValue("@FridayAMStart", CoreFunctions.SetSQLiteNullable(m.FridayAMStart, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@FridayAMFinish", CoreFunctions.SetSQLiteNullable(m.FridayAMFinish, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@FridayPM", m.FridayPM)

                                SqlInsertCmd.Parameters.AddWithValue("@FridayPMStart", CoreFunctions.SetSQLiteNullable(m.FridayPMStart, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@FridayPMFinish", CoreFunctions.SetSQLiteNullable(m.FridayPMFinish, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@SaturdayAM", m.SaturdayAM)

                                SqlInsertCmd.Parameters.AddWithValue("@SaturdayAMStart", CoreFunctions.SetSQLiteNullable(m.SaturdayAMStart, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@SaturdayAMFinish", CoreFunctions.SetSQLiteNullable(m.SaturdayAMFinish, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@SaturdayPM", m.SaturdayPM)

                                SqlInsertCmd.Parameters.AddWithValue("@SaturdayPMStart", CoreFunctions.SetSQLiteNullable(m.SaturdayPMStart, "DateTime"))

                                SqlInsertCmd.Parameters.AddWithValue("@SaturdayPMFinish", CoreFunctions.SetSQLiteNullable(m.SaturdayPMFinish, "DateTime"))


                                ' Same stamp rules as the update branch, so a new row and an
                                ' updated row carry identical sync state for the same RecordInSync
                                ' value.
                                If RecordInSync Then
                                    SqlInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    SqlInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    SqlInsertCmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    SqlInsertCmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If

                                Await SqlInsertCmd.ExecuteNonQueryAsync()

                            Catch ex As Exception
                                ' As with the update branch, returning skips the commit and the
                                ' batch is rolled back when the transaction is disposed.
                                sr.Success = False
                                sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlInsertCmd)
                                Return sr
                            End Try
                        End If
                    Next
                Catch ex As Exception
                    ' Catches anything raised outside the per-record handlers and reports the
                    ' connection string as extra detail; like the other failures it returns before
                    ' the commit.
                    sr.Success = False
                    sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sr.ErrorContext.AdditionalInformation = $"Connection String : {Conn.Connection.ConnectionString}"
                    Return sr
                End Try
                ' Reached only after every model succeeded, which makes the batch all-or-nothing.
                SqlTransaction.Commit()
            End Using
        End Using

        Return sr
    End Function

    ''' <summary>
    ''' Removes one record locally. RecordInSync True deletes the row outright. False only sets
    ''' RecordDeleted to 1, so the row stays in the table but is hidden from WorkingTimeLookupAsync.
    ''' Errors are recorded in the reply rather than thrown.
    ''' </summary>
    Public Async Function DeleteWorkingTimeToSyncAsync(RecordInSync As Boolean, WorkingTime As Guid) As Task(Of ServerReplyContext)
        Dim sr As New ServerReplyContext
        Dim selectSQL As String = "tblWorkingTime"
        If Me.UseMasterDatabase Then
            selectSQL &= "Master"
        End If

        Using Conn As New DatabaseConnection
            Using sqlTransaction As SqliteTransaction = Conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    'Create the command to update the table
                    Using sqlCmnd As New SqliteCommand($"Delete from {selectSQL} where [WorkingTime] = @WorkingTime", Conn.Connection, sqlTransaction)
                        sqlCmnd.CommandType = System.Data.CommandType.Text
                        Try
                            ' A key with no matching row deletes or flags nothing and is not
                            ' treated as an error.
                            sqlCmnd.Parameters.AddWithValue("@WorkingTime", WorkingTime.ToString)

                            Await sqlCmnd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sr.Success = False
                            sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmnd)
                        End Try
                    End Using
                Else
                    'Create the command to update the table
                    Using Sqlcmd As New SqliteCommand($"Update {selectSQL} Set RecordDeleted = 1 where [WorkingTime] = @WorkingTime", Conn.Connection, sqlTransaction)
                        Sqlcmd.CommandType = System.Data.CommandType.Text

                        Try
                            Sqlcmd.Parameters.AddWithValue("@WorkingTime", WorkingTime.ToString)

                            Await Sqlcmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sr.Success = False
                            sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Sqlcmd)
                        End Try
                    End Using
                End If
                sqlTransaction.Commit()
            End Using
        End Using

        Return sr
    End Function

    ''' <summary>
    ''' Makes the same choice between a hard delete and the RecordDeleted flag as the single-record
    ''' method, but covers many keys in one statement. The keys are written into the SQL text as a
    ''' quoted list instead of parameters.
    ''' </summary>
    Public Async Function DeleteWorkingTimeListToSyncAsync(RecordInSync As Boolean, syncWorkingTimeGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim sr As New ServerReplyContext
        Dim selectSQL As String = "tblWorkingTime"
        If Me.UseMasterDatabase Then
            selectSQL &= "Master"
        End If

        ' Example: two Guids g1 and g2 give the text 'g1','g2'. An empty list leaves the text
        ' empty, giving In (), which SQLite accepts and which matches no rows.
        Dim WorkingTimeGuidstex As String = ""
        For Each workingTimeGuid As Guid In syncWorkingTimeGuids
            If WorkingTimeGuidstex <> "" Then
                WorkingTimeGuidstex &= ","
            End If
            ' Guid.ToString uses the lowercase hyphenated form, which must equal the text the
            ' write methods store for the In test to match.
            WorkingTimeGuidstex &= $"'{workingTimeGuid.ToString}'"
        Next
        Using Conn As New DatabaseConnection
            Using sqlTransaction As SqliteTransaction = Conn.Connection.BeginTransaction(True)
                If RecordInSync Then
                    'Create the command to update the table
                    Using Sqlcmd As New SqliteCommand($"Delete from {selectSQL} where [WorkingTime] In ({WorkingTimeGuidstex})", Conn.Connection, sqlTransaction)
                        Sqlcmd.CommandType = System.Data.CommandType.Text
                        Try
                            Await Sqlcmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sr.Success = False
                            sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Sqlcmd)
                        End Try
                    End Using
                Else
                    'Create the command to update the table
                    Using SqlCmd As New SqliteCommand($"Update {selectSQL} Set RecordDeleted = 1 where [WorkingTime] In ({WorkingTimeGuidstex})", Conn.Connection, sqlTransaction)
                        SqlCmd.CommandType = System.Data.CommandType.Text
                        Try
                            Await SqlCmd.ExecuteNonQueryAsync
                        Catch ex As Exception
                            sr.Success = False
                            sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(SqlCmd)
                        End Try
                    End Using
                End If
                sqlTransaction.Commit()
            End Using
        End Using

        Return sr
    End Function


    ''' <summary>
    ''' Returns the non-deleted rows of the active table, each mapped through ReadLookup, optionally
    ''' narrowed by a condition supplied as SQL text. The sort comes from GetLookupListSortOrder and
    ''' falls back to ordering by ContactID when that returns an empty string.
    ''' </summary>
    Public Async Function WorkingTimeLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKWorkingTimeModel))
        Dim sr As New ServerLKModelListReplyContext(Of LKWorkingTimeModel)()
        Dim ListObjects As New List(Of LKWorkingTimeModel)
        Dim SQLString As String = ""
        Dim selectSQL As String = "tblWorkingTime"
        If Me.UseMasterDatabase Then
            selectSQL &= "Master"
        End If


        ' The sort text is appended after the where clause, so a non-empty value must be a
        ' complete order by clause, like the fallback below.
        Dim SortOrder As String = GetLookupListSortOrder()
        If SortOrder = "" Then
            SortOrder = $"order by {selectSQL}.ContactID"
        End If


        SQLString = LookupSQL()
        If Predicate = "" Then
            SQLString = SQLString & $" where {selectSQL}.RecordDeleted = 0 {SortOrder}"
        Else
            ' The predicate is wrapped in parentheses so an or inside it cannot bypass the
            ' RecordDeleted filter. Example: x = 1 or y = 2 becomes where (x = 1 or y = 2) and
            ' tblWorkingTime.RecordDeleted = 0 order by tblWorkingTime.ContactID.
            SQLString = SQLString & $" where ({Predicate}) and {selectSQL}.RecordDeleted = 0 {SortOrder}"
        End If


        ' No transaction is opened because this only reads.
        Using Conn As New DatabaseConnection
            Using Sqlcmd As New SqliteCommand(SQLString, Conn.Connection)
                Try
                    Sqlcmd.CommandType = System.Data.CommandType.Text
                    Using sdr As SqliteDataReader = Await Sqlcmd.ExecuteReaderAsync
                        While sdr.Read
                            ' ReadLookup is called while the reader is on the current row; each
                            ' row becomes one list item, in the sort order.
                            ListObjects.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' An empty result still comes back as an empty list, not Nothing.
                    sr.ModelList = ListObjects
                    Return sr
                Catch ex As Exception
                    ' Any error, including a parse failure inside ReadLookup, lands here. Rows
                    ' read before the error are dropped because ModelList is only assigned after
                    ' the loop finishes.
                    sr.Success = False
                    sr.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    sr.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Sqlcmd)
                    Return sr
                End Try
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Finds one record by key through WorkingTimeLookupAsync. A soft-deleted or missing record
    ''' gives Model as Nothing and is not reported as an error.
    ''' </summary>
    Public Async Function WorkingTimeLookupItemAsync(WorkingTime As Guid) As Task(Of ServerLKModelReplyContext(Of LKWorkingTimeModel))
        Dim sr As New ServerLKModelReplyContext(Of LKWorkingTimeModel)()
        Dim selectSQL As String = If(UseMasterDatabase, "tblWorkingTimeMaster", "tblWorkingTime")

        ' String.Format renders the Guid in its lowercase hyphenated form inside quotes, qualified
        ' by the active table name, matching the stored key text.
        Dim srl As ServerLKModelListReplyContext(Of LKWorkingTimeModel) = Await WorkingTimeLookupAsync(String.Format(selectSQL & ".WorkingTime = '{0}'", WorkingTime))

        If srl.Success Then
            'Return only the first member
            sr.Model = srl.ModelList.FirstOrDefault
        Else
            ' Copies the list call's error into the single-item reply so callers see the same
            ' failure details.
            sr.SetError(srl.ErrorContext, "")
        End If
        Return sr
    End Function
    ''' <summary>
    ''' This returns the working times for the supplied contact
    ''' </summary>
    ''' <param name="ContactID"></param>
    ''' <returns></returns>
    Public Async Function WorkingTimeLookupByContactIDAsync(ContactID As Guid) As Task(Of ServerLKModelListReplyContext(Of LKWorkingTimeModel))
        ' Returns every non-deleted record for the contact, in the lookup's sort order. An unknown
        ' contact gives an empty list.
        Dim selectSQL As String = If(UseMasterDatabase, "tblWorkingTimeMaster", "tblWorkingTime")

        ' The Guid is interpolated in the same text form the write path stores, and the table
        ' prefix keeps the condition valid against the active table.
        Dim sr As ServerLKModelListReplyContext(Of LKWorkingTimeModel) = Await WorkingTimeLookupAsync($"{selectSQL}.ContactID = '{ContactID}'")

        Return sr
    End Function

    ''' <summary>
    ''' Asks the server for a page of models. The arguments become a query string passed with the
    ''' route to the base class; with the defaults it is
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000. ConfigureAwait(False) lets the
    ''' continuation run without returning to the caller's context.
    ''' </summary>
    Public Async Function GetWorkingTimeModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of WorkingTimeModel))
        Dim dtParams As String = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"
        Return Await GetModelListAsync(Of WorkingTimeModel)("WorkingTime/GetWorkingTimeModelList", dtParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches a single model from the server by key, sent as WorkingTime= followed by the Guid's
    ''' default text form.
    ''' </summary>
    Public Async Function GetWorkingTimeModelAsync(WorkingTime As Guid) As Task(Of ServerModelReplyContext(Of WorkingTimeModel))
        Dim dtParams As String = $"WorkingTime={WorkingTime}"
        Return Await GetModelAsync(Of WorkingTimeModel)("WorkingTime", dtParams).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Fetches the server's models for one contact, with the Guid sent as ContactID= in its default
    ''' text form.
    ''' </summary>
    Public Async Function GetWorkingTimeModelListByContactIDAsync(ContactID As Guid) As Task(Of ServerModelListReplyContext(Of WorkingTimeModel))
        Dim dtParams As String = $"ContactID={ContactID}"

        Return Await GetModelListAsync(Of WorkingTimeModel)("WorkingTime/GetWorkingTimeModelListByContactID", dtParams).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' AcceptAllChanges runs only after the server reports success. A failed save leaves the
    ''' model's pending changes in place, so the same call can be repeated.
    ''' </summary>
    Public Async Function UpdateWorkingTimeModelAsync(WorkingTimeModel As WorkingTimeModel) As Task(Of ServerReplyContext)
        Dim SR As ServerReplyContext = Await UpdateModelAsync(Of WorkingTimeModel)("WorkingTime", WorkingTimeModel).ConfigureAwait(False)
        If SR.Success Then
            WorkingTimeModel.AcceptAllChanges()
        End If
        Return SR
    End Function

    Public Async Function UpdateWorkingTimeModelListAsync(WorkingTimeModels As List(Of WorkingTimeModel)) As Task(Of ServerReplyContext)
        ' An empty input returns a fresh reply without calling the API.
        If WorkingTimeModels.Count > 0 Then
            '   If you include a predicate make sure that it is tested by the API     
            Dim lstModels As List(Of WorkingTimeModel) = (From m As WorkingTimeModel In WorkingTimeModels Where m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim SR As ServerReplyContext = Await UpdateModelListAsync("WorkingTime", lstModels).ConfigureAwait(False)
            If SR.Success Then
                ' Only the models that were actually sent are accepted; unchanged models in the
                ' input are left as they are.
                For Each WorkingTimeModel In lstModels
                    WorkingTimeModel.AcceptAllChanges()
                Next
            End If
            Return SR
        Else
            Return New ServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Passes the last sync time, paging, customer, owner and split mode straight to the base
    ''' class's GetToSyncAsync under the WorkingTime route; the returned list reply comes from there
    ''' unchanged.
    ''' </summary>
    Public Async Function GetWorkingTimeToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, CustomerID As Guid, Owner As Guid, SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of WorkingTimeModel))
        Return Await GetToSyncAsync(Of WorkingTimeModel)("WorkingTime", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
    End Function

End Class
