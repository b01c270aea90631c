' Keeps a local SQLite copy of academic-year terms in step with a remote service, and gives typed
' access to both. Local work goes through a table named tblAcademicYearTerm, or
' tblAcademicYearTermMaster when UseMasterDatabase is set. Every local method rebuilds that name
' from the same flag, so the flag must be set before any of them runs. ValidateLocalTable creates
' or rebuilds the table; the sync methods then upsert, delete or flag rows inside a transaction,
' and the lookup methods read back rows whose RecordDeleted is 0. Remote calls only build a
' resource path and query string and pass them to inherited helpers, whose reply contexts carry
' either data or an error.
Imports System.Linq
Imports System.Net.Http
Imports System.Text.Json
Imports Azure.Core
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Xperios.Core
Imports Tortenix.Xperios.Models

''' <summary>
''' CRUD Proxy class for AcademicYearTerm
''' </summary>
Public Class AcademicYearTermProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Relies on the base constructor alone, so UseMasterDatabase, UseUnauthorisedAPIService and
    ''' APIKey keep whatever values it leaves; callers must set UseMasterDatabase themselves before
    ''' touching the local table if the master variant is wanted.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Sets the three properties that the other methods read. In this overload
    ''' UseUnauthorisedAPIService defaults to True, while in the overload below it defaults to
    ''' False, so leaving the optional argument out gives different behaviour depending on which
    ''' constructor is chosen.
    ''' </summary>
    Public Sub New(APIKey As String, Optional UseMaster As Boolean = False, Optional UseUnauthorisedAPIService As Boolean = True)
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
        Me.APIKey = APIKey
    End Sub

    'Used for unautherised access
    Public Sub New(UseMaster As Boolean, Optional UseUnauthorisedAPIService As Boolean = False)
        ' No APIKey is assigned here, so it keeps the value left by the implicitly called
        ' parameterless base constructor.
        Me.UseUnauthorisedAPIService = UseUnauthorisedAPIService
        Me.UseMasterDatabase = UseMaster
    End Sub

    ''' <summary>
    ''' Returns ReplyObject True when the table already exists at CurrentVersionNo and is left
    ''' untouched, and ReplyObject False when it was just created or rebuilt. A False reply
    ''' therefore tells the caller that any rows the table held before are gone. When a step fails,
    ''' Success is False and ErrorContext comes from the failing step.
    ''' </summary>
    Public Function ValidateLocalTable() As ServerObjectReplyContext(Of Boolean)
        Dim result As New ServerObjectReplyContext(Of Boolean)() With {.ReplyObject = True}
        Dim TableName As String = "tblAcademicYearTerm"
        If UseMasterDatabase Then TableName &= "Master"
        Using db As New DatabaseConnection
            ' Schema version this code expects. Raising it makes every client whose stored version
            ' differs drop and recreate the table on its next call, losing its local rows.
            Dim CurrentVersionNo As Integer = 2
            ' The stored version is read before the existence check, so failing to read it stops
            ' the method before any table is inspected or changed.
            Dim rcVersion = LocalDatabase.GetLocalObjectVersionNo(TableName, db.Connection)
            If Not rcVersion.Success Then
                ' The failed version reply is converted with ReplyObject False, keeping its error
                ' for the caller.
                result = rcVersion.AsServerObjectReplyContext(Of Boolean)(False)
                Return result
            End If

            Dim rc = LocalDatabase.TableExists(TableName, db.Connection)
            If Not rc.Success Then
                ' The TableExists reply is returned as it stands, so its Success, ErrorContext and
                ' ReplyObject reach the caller unchanged instead of being copied into result.
                Return rc
            End If

            ' Worked cases: stored version 1 with the table present drops and recreates it and
            ' returns False. Stored version 2 with the table present skips this block and returns
            ' True. A missing table is created whatever version number is stored.
            If rcVersion.ReplyObject <> CurrentVersionNo OrElse rc.ReplyObject = False Then
                If rc.ReplyObject Then
                    ' Dropping discards every local row as well as the schema. The table name here
                    ' is built only from the fixed prefix and the UseMasterDatabase flag.
                    Dim rcDelete = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "", db.Connection)
                    If Not rcDelete.Success Then
                        result.Success = False
                        result.ErrorContext = rcDelete.ErrorContext
                        Return result
                    End If
                End If

                ' The model supplies the statements for the chosen table variant. They run in list
                ' order, and the first failure stops the loop with any earlier statements already
                ' applied, since no transaction wraps them.
                Dim CREATE_TABLE_SQL As List(Of String) = AcademicYearTermModel.GetCreateSQLite(UseMasterDatabase)

                For Each sql In CREATE_TABLE_SQL
                    Dim rcCreate = LocalDatabase.ExecuteLocalSQL(sql, db.Connection)
                    If Not rcCreate.Success Then
                        result.Success = False
                        result.ErrorContext = rcCreate.ErrorContext
                        Return result
                    End If
                Next

                ' Reached only after the drop (if any) and every create statement succeeded,
                ' signalling a freshly created, empty table.
                result.ReplyObject = False
            End If
        End Using

        Return result
    End Function

    ''' <summary>
    ''' Maps one row of the lookup query into a model. Columns are read by name, so their order in
    ''' the table does not matter, but every named column must exist in the result. Key columns are
    ''' stored as text and parsed with Guid.Parse, so a malformed value throws rather than yielding
    ''' an empty Guid. Being Shared, it can map rows from any reader over this table shape.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKAcademicYearTermModel
        Dim m As New LKAcademicYearTermModel
        m.AcademicYearTerm = Guid.Parse(CType(sdr("AcademicYearTerm"), String))
        m.AcademicYearTermDsc = CType(sdr("AcademicYearTermDsc"), String)
        m.AcademicYear = Guid.Parse(CType(sdr("AcademicYear"), String))
        ' TermNo and DefaultSessions are converted to Byte, so a stored value outside 0 to 255
        ' makes the conversion throw.
        m.TermNo = CType(sdr("TermNo"), Byte)
        ' FromDate, ToDate and DefaultFirstSession are read as plain Date, so a NULL in those
        ' columns fails the cast. The break and invoicing columns go through ReadSQLiteNullable
        ' and may be empty.
        m.FromDate = CType(sdr("FromDate"), Date)
        m.ToDate = CType(sdr("ToDate"), Date)
        m.BreakFromDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("BreakFromDate"), "DateTime")
        m.BreakToDate = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("BreakToDate"), "DateTime")
        m.DefaultFirstSession = CType(sdr("DefaultFirstSession"), Date)
        m.DefaultSessions = CType(sdr("DefaultSessions"), Byte)
        m.BreakFromDate1 = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("BreakFromDate1"), "DateTime")
        m.BreakToDate1 = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("BreakToDate1"), "DateTime")
        m.BreakFromDate2 = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("BreakFromDate2"), "DateTime")
        m.BreakToDate2 = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("BreakToDate2"), "DateTime")
        m.OpenOrganisationInvoicing = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("OpenOrganisationInvoicing"), "DateTime")
        m.OpenIndividualInvoicing = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("OpenIndividualInvoicing"), "DateTime")
        m.OpenOrganisationApplicationInvoicing = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("OpenOrganisationApplicationInvoicing"), "DateTime")
        m.OpenIndividualApplicationInvoicing = CoreFunctions.ReadSQLiteNullable(Of Date)(sdr("OpenIndividualApplicationInvoicing"), "DateTime")

        Return m
    End Function

    ''' <summary>
    ''' Returns a select over the whole table with no where or order clause.
    ''' AcademicYearTermLookupAsync appends both, so anything returned here must still accept a
    ''' trailing where clause.
    ''' </summary>
    Public Function LookupSQL() As String
        Dim sql As String = ""
        Dim TableName As String = "tblAcademicYearTerm"
        If UseMasterDatabase Then TableName &= "Master"

        sql = "Select * from " & TableName & ""

        Return sql
    End Function

    ''' <summary>
    ''' AsAtDt is converted to UTC and written in ISO 8601 form with milliseconds and a trailing Z,
    ''' so the server receives one unambiguous instant whatever the local time zone is. A Date of
    ''' Unspecified kind is treated as local by ToUniversalTime before the shift.
    ''' </summary>
    Public Async Function Select_NextStartDateAsync(AsAtDt As Date, StartDateOption As Integer) As Task(Of ServerModelListReplyContext(Of AcademicYearTerm_Select_NextStartDateModel))

        Dim UrlParamsTemplate As String = "AsAtDt={0}&StartDateOption={1}"
        Dim AsAtDtUtc As Date = AsAtDt.ToUniversalTime
        ' Quoting the separators in the custom format stops ':' from being replaced by the current
        ' culture's time separator, so the text stays the same on every machine.
        Dim urlParams As String = String.Format(UrlParamsTemplate, AsAtDtUtc.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"), StartDateOption)
        ' Only the resource path and query string are built here; the request itself and the
        ' reply's error handling belong to the inherited GetModelListAsync. ConfigureAwait(False)
        ' lets the continuation run without returning to the caller's synchronisation context.
        Dim rc = Await GetModelListAsync(Of AcademicYearTerm_Select_NextStartDateModel)("AcademicYearTerm/Select_NextStartDate", urlParams).ConfigureAwait(False) : Return rc

    End Function

    ''' <summary>
    ''' Forwards every argument unchanged to the inherited GetToSyncAsync under the resource name
    ''' "AcademicYearTerm". Offset and Take let a caller fetch the rows in batches; all filtering
    ''' and paging are left to that helper.
    ''' </summary>
    Public Async Function GetAcademicYearTermToSyncAsync(LastSyncDateTime As Date,
                                                            Offset As Integer,
                                                            Take As Integer,
                                                            CustomerID As Guid,
                                                            Owner As Guid,
                                                            SyncSplitMode As DataEnums.SyncSplitModeEnum) As Task(Of ServerLKModelListReplyContext(Of AcademicYearTermModel))

        Dim rc = Await GetToSyncAsync(Of AcademicYearTermModel)("AcademicYearTerm", LastSyncDateTime, Offset, Take, CustomerID, Owner, SyncSplitMode).ConfigureAwait(False)
        Return rc

    End Function

    ''' <summary>
    ''' Wraps the single model in a one-item list so that single and batch writes share the same
    ''' transaction and upsert path.
    ''' </summary>
    Public Async Function UpdateAcademicYearTermToSyncAsync(RecordInSync As Boolean, AcademicYearTermModel As AcademicYearTermModel) As Task(Of ServerReplyContext)
        Return Await UpdateAcademicYearTermListToSyncAsync(RecordInSync, New List(Of AcademicYearTermModel) From {AcademicYearTermModel})
    End Function

    ''' <summary>
    ''' Upserts each model into the local table inside one transaction. For each model a keyed
    ''' select decides between update and insert, and the batch is committed only when every model
    ''' has been written. RecordInSync decides which timestamps are stamped. An empty list runs no
    ''' commands, commits an empty transaction and returns the untouched result.
    ''' </summary>
    Public Async Function UpdateAcademicYearTermListToSyncAsync(RecordInSync As Boolean, AcademicYearTermModels As List(Of AcademicYearTermModel)) As Task(Of ServerReplyContext)
        Dim result As New ServerReplyContext
        Dim tableName As String = "tblAcademicYearTerm"
        If UseMasterDatabase Then tableName &= "Master"


        Using db As New DatabaseConnection
            ' BeginTransaction(True) asks Microsoft.Data.Sqlite for a deferred transaction, so
            ' SQLite takes its locks at the first read or write rather than at once. All three
            ' commands below are bound to this transaction.
            Using DbTransaction As SqliteTransaction = db.Connection.BeginTransaction(True)
                ' The select, update and insert commands are built once and reused for every
                ' model. Their parameters are cleared before each use so that values from the
                ' previous model never carry over.
                Dim selectCommand As New SqliteCommand("Select [AcademicYearTerm] from " & tableName & " where AcademicYearTerm = @AcademicYearTerm", db.Connection, DbTransaction)
                selectCommand.CommandType = CommandType.Text
                ' Rewrites every data column and both timestamps but leaves RecordDeleted alone,
                ' so a row already flagged deleted stays flagged after being updated here.
                Dim updateCommand As New SqliteCommand("Update " & tableName & " Set " &
                                                        "[AcademicYearTerm] = @AcademicYearTerm," &
                                                        "[AcademicYearTermDsc] = @AcademicYearTermDsc," &
                                                        "[AcademicYear] = @AcademicYear," &
                                                        "[TermNo] = @TermNo," &
                                                        "[FromDate] = @FromDate," &
                                                        "[ToDate] = @ToDate," &
                                                        "[BreakFromDate] = @BreakFromDate," &
                                                        "[BreakToDate] = @BreakToDate," &
                                                        "[DefaultFirstSession] = @DefaultFirstSession," &
                                                        "[DefaultSessions] = @DefaultSessions," &
                                                        "[BreakFromDate1] = @BreakFromDate1," &
                                                        "[BreakToDate1] = @BreakToDate1," &
                                                        "[BreakFromDate2] = @BreakFromDate2," &
                                                        "[BreakToDate2] = @BreakToDate2," &
                                                        "[OpenOrganisationInvoicing] = @OpenOrganisationInvoicing," &
                                                        "[OpenIndividualInvoicing] = @OpenIndividualInvoicing," &
                                                        "[OpenOrganisationApplicationInvoicing] = @OpenOrganisationApplicationInvoicing," &
                                                        "[OpenIndividualApplicationInvoicing] = @OpenIndividualApplicationInvoicing," &
                                                        "[ModifiedDateTime] = @ModifiedDateTime, " &
                                                        "[LastSyncDateTime] = @LastSyncDateTime " &
                                                      "Where  [AcademicYearTerm]= @AcademicYearTerm", db.Connection, DbTransaction)
                updateCommand.CommandType = CommandType.Text
                ' New rows always start with RecordDeleted 0, which the lookup filter requires for
                ' them to be visible.
                Dim insertCommand As New SqliteCommand("Insert into " & tableName & "(" &
                                                    "[AcademicYearTerm]," &
                                                    "[AcademicYearTermDsc]," &
                                                    "[AcademicYear]," &
                                                    "[TermNo]," &
                                                    "[FromDate]," &
                                                    "[ToDate]," &
                                                    "[BreakFromDate]," &
                                                    "[BreakToDate]," &
                                                    "[DefaultFirstSession]," &
                                                    "[DefaultSessions]," &
                                                    "[BreakFromDate1]," &
                                                    "[BreakToDate1]," &
                                                    "[BreakFromDate2]," &
                                                    "[BreakToDate2]," &
                                                    "[OpenOrganisationInvoicing]," &
                                                    "[OpenIndividualInvoicing]," &
                                                    "[OpenOrganisationApplicationInvoicing]," &
                                                    "[OpenIndividualApplicationInvoicing]," &
                                                    "[ModifiedDateTime]," &
                                                    "[LastSyncDateTime]," &
                                                    "[RecordDeleted]" &
                                                ") values (" &
                                                    "@AcademicYearTerm," &
                                                    "@AcademicYearTermDsc," &
                                                    "@AcademicYear," &
                                                    "@TermNo," &
                                                    "@FromDate," &
                                                    "@ToDate," &
                                                    "@BreakFromDate," &
                                                    "@BreakToDate," &
                                                    "@DefaultFirstSession," &
                                                    "@DefaultSessions," &
                                                    "@BreakFromDate1," &
                                                    "@BreakToDate1," &
                                                    "@BreakFromDate2," &
                                                    "@BreakToDate2," &
                                                    "@OpenOrganisationInvoicing," &
                                                    "@OpenIndividualInvoicing," &
                                                    "@OpenOrganisationApplicationInvoicing," &
                                                    "@OpenIndividualApplicationInvoicing," &
                                                    "@ModifiedDateTime," &
                                                    "@LastSyncDateTime," &
                                                    "0)", db.Connection, DbTransaction)
                insertCommand.CommandType = CommandType.Text
                Try
                    For Each m In AcademicYearTermModels
                        ' Reset for each model. It stays False when the select returns no rows,
                        ' and that routes the model to the insert branch.
                        Dim UpdateRecord As Boolean = False

                        selectCommand.Parameters.Clear()
                        ' The key is bound as Guid.ToString text, the same form the update and
                        ' insert store and ReadLookup parses back.
                        selectCommand.Parameters.AddWithValue("@AcademicYearTerm", m.AcademicYearTerm.ToString)
                        Try
                            ' The select runs inside the same transaction, so a row inserted
                            ' earlier in this batch is found here. If a list holds the same key
                            ' twice, the first copy is inserted, the second updates it, and the
                            ' last values win.
                            Using sdr = Await selectCommand.ExecuteReaderAsync
                                While sdr.Read
                                    UpdateRecord = True
                                End While
                            End Using

                        Catch ex As Exception
                            result.Success = False
                            result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(selectCommand)
                            Return result
                        End Try


                        If UpdateRecord Then
                            updateCommand.Parameters.Clear()

                            Try
                                updateCommand.Parameters.AddWithValue("@AcademicYearTerm", m.AcademicYearTerm.ToString)
                                updateCommand.Parameters.AddWithValue("@AcademicYearTermDsc", m.AcademicYearTermDsc)
                                updateCommand.Parameters.AddWithValue("@AcademicYear", m.AcademicYear.ToString)
                                updateCommand.Parameters.AddWithValue("@TermNo", m.TermNo)
                                ' Non-nullable dates are converted to local time and stored as
                                ' text of the form yyyy-MM-dd HH:mm:ss.fff. That fixed-width text
                                ' compares and sorts in date order as a plain string. ToLocalTime
                                ' treats a Date of Unspecified kind as UTC and shifts it.
                                updateCommand.Parameters.AddWithValue("@FromDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.FromDate.ToLocalTime))
                                updateCommand.Parameters.AddWithValue("@ToDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.ToDate.ToLocalTime))
                                updateCommand.Parameters.AddWithValue("@BreakFromDate", CoreFunctions.SetSQLiteNullable(m.BreakFromDate, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                updateCommand.Parameters.AddWithValue("@BreakToDate", CoreFunctions.SetSQLiteNullable(m.BreakToDate, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                updateCommand.Parameters.AddWithValue("@DefaultFirstSession", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.DefaultFirstSession.ToLocalTime))
                                updateCommand.Parameters.AddWithValue("@DefaultSessions", m.DefaultSessions)
                                updateCommand.Parameters.AddWithValue("@BreakFromDate1", CoreFunctions.SetSQLiteNullable(m.BreakFromDate1, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                updateCommand.Parameters.AddWithValue("@BreakToDate1", CoreFunctions.SetSQLiteNullable(m.BreakToDate1, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                updateCommand.Parameters.AddWithValue("@BreakFromDate2", CoreFunctions.SetSQLiteNullable(m.BreakFromDate2, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                updateCommand.Parameters.AddWithValue("@BreakToDate2", CoreFunctions.SetSQLiteNullable(m.BreakToDate2, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                updateCommand.Parameters.AddWithValue("@OpenOrganisationInvoicing", CoreFunctions.SetSQLiteNullable(m.OpenOrganisationInvoicing, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                updateCommand.Parameters.AddWithValue("@OpenIndividualInvoicing", CoreFunctions.SetSQLiteNullable(m.OpenIndividualInvoicing, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                updateCommand.Parameters.AddWithValue("@OpenOrganisationApplicationInvoicing", CoreFunctions.SetSQLiteNullable(m.OpenOrganisationApplicationInvoicing, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                updateCommand.Parameters.AddWithValue("@OpenIndividualApplicationInvoicing", CoreFunctions.SetSQLiteNullable(m.OpenIndividualApplicationInvoicing, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values

                                ' With RecordInSync True, ModifiedDateTime is cleared and
                                ' LastSyncDateTime is set to the current local time. With False,
                                ' ModifiedDateTime gets the current time and the model's own
                                ' LastSyncDateTime is kept.
                                If RecordInSync Then
                                    updateCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    updateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                    ' m.LastSyncDateTime is formatted as it stands, without the
                                    ' ToLocalTime conversion applied to the other non-nullable
                                    ' date columns.
                                    updateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime))
                                End If
                                Await updateCommand.ExecuteNonQueryAsync

                            Catch ex As Exception
                                result.Success = False
                                result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updateCommand)
                                Return result

                            End Try

                        Else
                            Try
                                insertCommand.Parameters.Clear()
                                insertCommand.Parameters.AddWithValue("@AcademicYearTerm", m.AcademicYearTerm.ToString)
                                insertCommand.Parameters.AddWithValue("@AcademicYearTermDsc", m.AcademicYearTermDsc)
                                insertCommand.Parameters.AddWithValue("@AcademicYear", m.AcademicYear.ToString)
                                insertCommand.Parameters.AddWithValue("@TermNo", m.TermNo)
                                insertCommand.Parameters.AddWithValue("@FromDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.FromDate.ToLocalTime))
                                insertCommand.Parameters.AddWithValue("@ToDate", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.ToDate.ToLocalTime))
                                insertCommand.Parameters.AddWithValue("@BreakFromDate", CoreFunctions.SetSQLiteNullable(m.BreakFromDate, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                insertCommand.Parameters.AddWithValue("@BreakToDate", CoreFunctions.SetSQLiteNullable(m.BreakToDate, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                insertCommand.Parameters.AddWithValue("@DefaultFirstSession", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.DefaultFirstSession.ToLocalTime))
                                insertCommand.Parameters.AddWithValue("@DefaultSessions", m.DefaultSessions)
                                insertCommand.Parameters.AddWithValue("@BreakFromDate1", CoreFunctions.SetSQLiteNullable(m.BreakFromDate1, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                insertCommand.Parameters.AddWithValue("@BreakToDate1", CoreFunctions.SetSQLiteNullable(m.BreakToDate1, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                insertCommand.Parameters.AddWithValue("@BreakFromDate2", CoreFunctions.SetSQLiteNullable(m.BreakFromDate2, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                insertCommand.Parameters.AddWithValue("@BreakToDate2", CoreFunctions.SetSQLiteNullable(m.BreakToDate2, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                insertCommand.Parameters.AddWithValue("@OpenOrganisationInvoicing", CoreFunctions.SetSQLiteNullable(m.OpenOrganisationInvoicing, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                insertCommand.Parameters.AddWithValue("@OpenIndividualInvoicing", CoreFunctions.SetSQLiteNullable(m.OpenIndividualInvoicing, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                insertCommand.Parameters.AddWithValue("@OpenOrganisationApplicationInvoicing", CoreFunctions.SetSQLiteNullable(m.OpenOrganisationApplicationInvoicing, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values
                                insertCommand.Parameters.AddWithValue("@OpenIndividualApplicationInvoicing", CoreFunctions.SetSQLiteNullable(m.OpenIndividualApplicationInvoicing, "DateTime")) 'NB include this Sqlite nullable transformation for nullable date/numeric values

                                ' Same timestamp rule as the update branch, so an inserted row and
                                ' an updated row end with the same ModifiedDateTime and
                                ' LastSyncDateTime handling for the same RecordInSync value.
                                If RecordInSync Then
                                    insertCommand.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                    insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now))
                                Else
                                    insertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", DateTime.Now)) 'NB, even though the server has created the recor
                                    insertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm:ss.fff}", m.LastSyncDateTime)) 'NB, even though the server has created the record it reall hasnt cleared the client records last sync date!
                                End If


                                Await insertCommand.ExecuteNonQueryAsync

                            Catch ex As Exception
                                result.Success = False
                                result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                                result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertCommand)
                                ' As with the select and update failures, returning skips
                                ' Commit, so earlier rows written in this call are rolled back
                                ' with the transaction.
                                Return result

                            End Try

                        End If

                    Next

                Catch ex As Exception
                    ' Catches failures outside the three per-command handlers. Here
                    ' AdditionalInformation carries the connection string instead of a command,
                    ' and returning still skips Commit.
                    result.Success = False
                    result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = "Connection String : " & db.Connection.ConnectionString
                    Return result
                End Try
                ' Reached only when every model in the list was written, so the whole batch
                ' becomes visible at once.
                DbTransaction.Commit()

            End Using
        End Using

        Return result

    End Function

    ''' <summary>
    ''' With RecordInSync True the row is removed outright. With False only RecordDeleted is set to
    ''' 1, which hides the row from the lookups while keeping it in the table with its other values.
    ''' </summary>
    Public Async Function DeleteAcademicYearTermToSyncAsync(RecordInSync As Boolean, AcademicYearTerm As Guid) As Task(Of ServerReplyContext)
        Dim result As New ServerReplyContext

        Dim tableName As String = "tblAcademicYearTerm"
        If UseMasterDatabase Then tableName &= "Master"

        Using db As New DatabaseConnection
            Using dbTransaction As SqliteTransaction = db.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using sqlCmd As New SqliteCommand("Delete from " & tableName & " where [AcademicYearTerm] = @AcademicYearTerm", db.Connection, dbTransaction)
                        sqlCmd.CommandType = CommandType.Text
                        Try
                            ' The key is bound as Guid.ToString text, matching how the upsert
                            ' stores it.
                            sqlCmd.Parameters.AddWithValue("@AcademicYearTerm", AcademicYearTerm.ToString)
                            Dim rowsAffected As Integer = Await sqlCmd.ExecuteNonQueryAsync

                        Catch ex As Exception
                            result.Success = False
                            result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)


                        End Try
                    End Using ' (SqliteCommand)
                Else
                    ' Soft delete: only the flag changes, so ModifiedDateTime and LastSyncDateTime
                    ' keep their previous values.
                    Using sqlCmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [AcademicYearTerm] = @AcademicYearTerm", db.Connection, dbTransaction)
                        sqlCmd.CommandType = CommandType.Text
                        Try
                            sqlCmd.Parameters.AddWithValue("@AcademicYearTerm", AcademicYearTerm.ToString)
                            Dim rowsAffected As Integer = Await sqlCmd.ExecuteNonQueryAsync

                        Catch ex As Exception
                            result.Success = False
                            result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)


                        End Try

                    End Using ' (SqliteCommand)
                End If

                dbTransaction.Commit()

            End Using ' (SqliteTransaction)
        End Using ' (SqliteConnection)

        Return result

    End Function

    ''' <summary>
    ''' Applies the same hard-or-soft delete rule as the single-key version to every listed key with
    ''' one statement inside one transaction.
    ''' </summary>
    Public Async Function DeleteAcademicYearTermListToSyncAsync(RecordInSync As Boolean, syncAcademicYearTermGuids As List(Of Guid)) As Task(Of ServerReplyContext)
        Dim result As New ServerReplyContext

        Dim tableName As String = "tblAcademicYearTerm"
        If UseMasterDatabase Then tableName &= "Master"

        ' Builds a comma-separated list of quoted Guid strings in the same text form the rows
        ' store; two keys give 'k1','k2'. An empty list leaves it blank, which produces In (), and
        ' SQLite accepts that and matches no rows.
        Dim InStatement As String = ""
        For Each syncGuid In syncAcademicYearTermGuids
            If InStatement <> "" Then InStatement &= ","
            InStatement &= "'" & syncGuid.ToString & "'"
        Next

        Using db As New DatabaseConnection
            Using dbTransaction As SqliteTransaction = db.Connection.BeginTransaction(True)
                If RecordInSync Then
                    Using sqlCmd As New SqliteCommand("Delete from " & tableName & " where [AcademicYearTerm] In (" & InStatement & ")", db.Connection, dbTransaction)
                        sqlCmd.CommandType = CommandType.Text
                        Try
                            Dim rowsAffected As Integer = Await sqlCmd.ExecuteNonQueryAsync

                        Catch ex As Exception
                            result.Success = False
                            result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)


                        End Try
                    End Using ' (SqliteCommand)
                Else
                    Using sqlCmd As New SqliteCommand("Update " & tableName & " Set RecordDeleted = 1 where [AcademicYearTerm] In (" & InStatement & ")", db.Connection, dbTransaction)
                        sqlCmd.CommandType = CommandType.Text
                        Try
                            Dim rowsAffected As Integer = Await sqlCmd.ExecuteNonQueryAsync

                        Catch ex As Exception
                            result.Success = False
                            result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                            result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(sqlCmd)


                        End Try

                    End Using ' (SqliteCommand)
                End If

                dbTransaction.Commit()

            End Using ' (SqliteTransaction)
        End Using ' (SqliteConnection)

        Return result

    End Function

    ''' <summary>
    ''' Reads rows whose RecordDeleted is 0, adding an optional filter and a sort order. Predicate
    ''' is SQL text placed in the where clause and may name columns with the table prefix, as the
    ''' callers below do. The reply's ModelList holds ReadLookup models in query order.
    ''' </summary>
    Public Async Function AcademicYearTermLookupAsync(Optional Predicate As String = "") As Task(Of ServerLKModelListReplyContext(Of LKAcademicYearTermModel))

        Dim rcLookups As New ServerLKModelListReplyContext(Of LKAcademicYearTermModel)
        Dim LookupList As New List(Of LKAcademicYearTermModel)
        Dim TableName As String = "tblAcademicYearTerm"
        If UseMasterDatabase Then TableName &= "Master"
        Dim sql As String = ""
        ' The inherited sort order wins when it returns text, otherwise rows are ordered by
        ' description. Any non-empty value must be a complete order by clause, since it is
        ' appended straight after the filter.
        Dim sortColumns As String = GetLookupListSortOrder()
        If sortColumns = "" Then sortColumns = "order by " & TableName & ".AcademicYearTermDsc"
        sql = LookupSQL()
        If Predicate = "" Then
            sql &= " where " & TableName & ".RecordDeleted = 0 " & sortColumns
        Else
            ' The predicate is wrapped in parentheses so that an OR inside it cannot escape the
            ' deleted-row filter: "a or b" becomes where (a or b) and ...RecordDeleted = 0.
            sql &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & sortColumns
        End If
        Using db As New DatabaseConnection

            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(sql, db.Connection)
                Try
                    cmd.CommandType = CommandType.Text

                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            ' Every row goes through ReadLookup, so one row that fails conversion
                            ' lands in the catch below and fails the whole lookup instead of being
                            ' skipped.
                            LookupList.Add(ReadLookup(sdr))
                        End While
                    End Using

                    ' ModelList is assigned only after every row is read. On error it keeps
                    ' whatever the new reply context started with.
                    rcLookups.ModelList = LookupList


                Catch ex As Exception
                    rcLookups.Success = False
                    rcLookups.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    rcLookups.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)

                End Try
            End Using 'cmd
        End Using 'db

        Return rcLookups

    End Function

    ''' <summary>
    ''' Fetches one term by key through the list lookup. Model is Nothing, with Success still set,
    ''' when no row matches or the matching row is flagged deleted.
    ''' </summary>
    Public Async Function AcademicYearTermLookupItemAsync(AcademicYearTerm As Guid) As Task(Of ServerLKModelReplyContext(Of LKAcademicYearTermModel))
        Dim rcLookup As New ServerLKModelReplyContext(Of LKAcademicYearTermModel)

        Dim Predicate As String
        Dim TableName As String = If(UseMasterDatabase, "tblAcademicYearTermMaster", "tblAcademicYearTerm")
        ' Formatting the Guid through {0} gives the same hyphenated lowercase text as ToString,
        ' matching the stored keys. The table prefix follows the same UseMasterDatabase rule as
        ' the lookup itself.
        Predicate = String.Format(TableName & ".AcademicYearTerm = '{0}'", AcademicYearTerm)

        Dim rcLookups = Await AcademicYearTermLookupAsync(Predicate)
        If rcLookups.Success Then
            rcLookup.Model = rcLookups.ModelList.FirstOrDefault
        Else
            ' The list lookup's error is copied over and Model is left unset.
            rcLookup.SetError(rcLookups.ErrorContext, "")
        End If

        Return rcLookup

    End Function

    ''' <summary>
    ''' Narrows the same lookup to the terms of one academic year, returned in the lookup's sort
    ''' order. An unknown year gives an empty list with Success.
    ''' </summary>
    Public Async Function AcademicYearTermLookupByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerLKModelListReplyContext(Of LKAcademicYearTermModel))
        Dim Predicate As String
        Dim TableName As String = If(UseMasterDatabase, "tblAcademicYearTermMaster", "tblAcademicYearTerm")
        Predicate = String.Format("{0}.AcademicYear = '{1}'", TableName, AcademicYear)

        Return Await AcademicYearTermLookupAsync(Predicate)

    End Function

    ''' <summary>
    ''' Uses the same UTC conversion and ISO 8601 formatting as Select_NextStartDateAsync, with
    ''' AsAtDt as the only query parameter.
    ''' </summary>
    Public Async Function Select_UpcomingDatesAsync(AsAtDt As Date) As Task(Of ServerModelListReplyContext(Of AcademicYearTerm_Select_UpcomingDatesModel))

        Dim UrlParamsTemplate As String = "AsAtDt={0}"
        Dim AsAtDtUtc As Date = AsAtDt.ToUniversalTime
        Dim urlParams As String = String.Format(UrlParamsTemplate, AsAtDtUtc.ToString("yyyy'-'MM'-'dd'T'HH':'mm':'ss'.'fff'Z'"))
        Dim rc = Await GetModelListAsync(Of AcademicYearTerm_Select_UpcomingDatesModel)("AcademicYearTerm/Select_UpcomingDates", urlParams).ConfigureAwait(False) : Return rc

    End Function

    ''' <summary>
    ''' Booleans format as True or False, so the defaults yield
    ''' IncludeArchive=False&amp;Offset=0&amp;Take=10000. Offset and Take are passed through
    ''' untouched for paging.
    ''' </summary>
    Public Async Function GetAcademicYearTermModelListAsync(Optional IncludeArchive As Boolean = False, Optional Offset As Integer = 0, Optional Take As Integer = 10000) As Task(Of ServerModelListReplyContext(Of AcademicYearTermModel))
        Dim UrlParamsTemplate As String = "IncludeArchive={0}&Offset={1}&Take={2}"
        Dim urlParams As String = String.Format(UrlParamsTemplate, IncludeArchive, Offset, Take)
        Dim rc = Await GetModelListAsync(Of AcademicYearTermModel)("AcademicYearTerm/GetAcademicYearTermModelList", urlParams).ConfigureAwait(False) : Return rc
    End Function

    ''' <summary>
    ''' Unlike the list calls, the resource path is the bare entity name, and the key travels as the
    ''' AcademicYearTerm query parameter.
    ''' </summary>
    Public Async Function GetAcademicYearTermModelAsync(AcademicYearTerm As Guid) As Task(Of ServerModelReplyContext(Of AcademicYearTermModel))
        Dim UrlParamsTemplate As String = "AcademicYearTerm={0}"
        Dim urlParams As String = String.Format(UrlParamsTemplate, AcademicYearTerm)
        Dim rc = Await GetModelAsync(Of AcademicYearTermModel)("AcademicYearTerm", urlParams).ConfigureAwait(False) : Return rc
    End Function

    ''' <summary>
    ''' The key is formatted into the query string in the same hyphenated form used elsewhere, and
    ''' the reply is passed back unchanged.
    ''' </summary>
    Public Async Function GetAcademicYearTermModelListByAcademicYearAsync(AcademicYear As Guid) As Task(Of ServerModelListReplyContext(Of AcademicYearTermModel))
        Dim UrlParamsTemplate As String = "AcademicYear={0}"
        Dim urlParams As String = String.Format(UrlParamsTemplate, AcademicYear)
        Dim rc = Await GetModelListAsync(Of AcademicYearTermModel)("AcademicYearTerm/GetAcademicYearTermModelListByAcademicYear", urlParams).ConfigureAwait(False) : Return rc
    End Function

    ''' <summary>
    ''' AcceptAllChanges runs only after a successful server update, so a failed save leaves the
    ''' model's change tracking intact and the same model can be sent again.
    ''' </summary>
    Public Async Function UpdateAcademicYearTermModelAsync(AcademicYearTermModel As AcademicYearTermModel) As Task(Of ServerReplyContext)
        Dim rc = Await UpdateModelAsync("AcademicYearTerm", AcademicYearTermModel).ConfigureAwait(False)
        If rc.Success Then AcademicYearTermModel.AcceptAllChanges()
        Return rc
    End Function

    ''' <summary>
    ''' Sends only models that are added, modified or deleted, and accepts changes only on those
    ''' after success. For example, from three models with one modified, one deleted and one
    ''' unchanged, two are sent and the unchanged one is left alone. An empty input returns a new
    ''' reply context without calling the server, but a non-empty list with no changes still calls
    ''' UpdateModelListAsync with an empty list.
    ''' </summary>
    Public Async Function UpdateAcademicYearTermModelListAsync(AcademicYearTermModels As List(Of AcademicYearTermModel)) As Task(Of ServerReplyContext)
        Dim rc As ServerReplyContext
        If AcademicYearTermModels.Count > 0 Then
            Dim UpdateList = AcademicYearTermModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList()
            rc = Await UpdateModelListAsync("AcademicYearTerm", UpdateList).ConfigureAwait(False)
            If rc.Success Then
                For Each m In UpdateList
                    m.AcceptAllChanges()
                Next
            End If
        Else
            rc = New ServerReplyContext
        End If
        Return rc
    End Function

End Class
