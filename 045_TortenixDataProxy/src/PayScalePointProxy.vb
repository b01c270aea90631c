' Keeps pay scale point records in two places: a remote service reached through the base proxy's
' generic get, list and update calls, and a local SQLite table used for sync and lookups. Every
' local method first calls ValidateLocalTable, which creates or rebuilds tblPayScalePoint (or
' tblPayScalePointMaster when the master flag is set) against a schema version kept in
' tblSyncTables, then records the name so later calls skip the check. The sync methods write rows
' received from the service as inserts or updates, and delete rows either for real or by setting
' RecordDeleted, depending on whether the change is already in sync. The lookup methods read rows
' whose RecordDeleted is 0 back through LookupSQL and ReadLookup into LKPayScalePointModel
' objects.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Text

''' <summary>
''' Proxy for pay scale points; the remote calls go through inherited helpers, and the local calls
''' use the inherited LocalDatabase connection.
''' </summary>
Public Class PayScalePointProxy
    Inherits TortenixBaseProxy
    Sub New()

    End Sub
    ''' <summary>
    ''' Stores the key on the inherited APIKey member; the parameterless constructor leaves it
    ''' unset.
    ''' </summary>
    Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Private subs"

    ''' <summary>
    ''' Makes sure the local table exists at the current schema version. The reply value is True
    ''' when the table was already current or was validated earlier in this session, and False when
    ''' it has just been created or rebuilt, so callers learn that its local rows are gone. Any
    ''' failing step returns at once with Success False and that step's error. In that case the name
    ''' is not added to the validated list, so the next call tries again.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim orc As New ServerObjectReplyContext(Of Boolean)
        orc.ReplyObject = True
        ' The plain table and its Master twin are validated and versioned separately, because each
        ' name gets its own entry in ValidatedObjectList and in tblSyncTables.
        Dim sTmp As String = "tblPayScalePoint"
        If UseMasterDatabase = True Then sTmp &= "Master"
        ' This list lets the version check and table check run only once per table name.
        If LocalDatabase.ValidatedObjectList.Contains(sTmp) = False Then
            ' Schema version of the table built below. A table stored under any other version is
            ' dropped and rebuilt. For example, a stored 1 with the table present skips the
            ' rebuild, while a stored 0 leads to drop, create, and a version update to 1.
            Dim lCurrentVersionNo As Integer = 1

            ' A -1 version is handled further down by inserting a new tblSyncTables row instead of
            ' updating an existing one.
            Dim VerNo = LocalDatabase.GetLocalObjectVersionNo(sTmp)
            If VerNo.Success = False Then Return VerNo.asServerObjectReplyContext(False)

            ' A missing table forces creation even when the stored version matches, for example
            ' after the table was removed outside this code.
            Dim TableExists = LocalDatabase.TableExists(sTmp)
            If TableExists.Success = False Then Return TableExists

            If VerNo.ReplyObject <> lCurrentVersionNo OrElse TableExists.ReplyObject = False Then
                If TableExists.ReplyObject = True Then
                    ' Dropping discards every local row, including changes not yet sent to the
                    ' server. The rebuilt table starts empty.
                    Dim r = LocalDatabase.ExecuteLocalSQL("Drop table " & sTmp)
                    If r.Success = False Then
                        orc.Success = False
                        orc.ErrorContext = r.ErrorContext
                        Return orc
                    End If
                End If

                'Point Table

                Dim sb As StringBuilder = New StringBuilder
                ' The key and the PayScale reference are stored as text GUIDs, which ReadLookup
                ' parses back with Guid.Parse.
                sb.AppendLine("CREATE TABLE " & sTmp & "(")
                ' As the primary key, PayScalePoint holds at most one row per GUID. The sync
                ' upsert and the single-item lookup rely on this.
                sb.AppendLine("  [PayScalePoint] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [PayScale] [text]  Not NULL, ")
                sb.AppendLine("  [EffectiveDate] [datetime]  Not NULL, ")
                sb.AppendLine("  [PayScale01Amt] [real]  Not NULL, ")
                sb.AppendLine("  [PayScale02Amt] [real]  Not NULL, ")
                sb.AppendLine("  [PayScale03Amt] [real]  Not NULL, ")
                sb.AppendLine("  [PayScale04Amt] [real]  Not NULL, ")
                sb.AppendLine("  [PayScale05Amt] [real]  Not NULL, ")
                sb.AppendLine("  [PayScale06Amt] [real]  Not NULL, ")
                sb.AppendLine("  [PayScale07Amt] [real]  Not NULL, ")
                sb.AppendLine("  [PayScale08Amt] [real]  Not NULL, ")
                sb.AppendLine("  [PayScale09Amt] [real]  Not NULL, ")
                sb.AppendLine("  [PayScale10Amt] [real]  Not NULL, ")
                sb.AppendLine("  [PayScale11Amt] [real]  Not NULL, ")
                sb.AppendLine("  [PayScale12Amt] [real]  Not NULL, ")
                ' RecordDeleted marks rows removed locally but not yet synced. Every lookup
                ' filters on RecordDeleted = 0.
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                ' A null ModifiedDateTime means the row matches the server. The sync update sets
                ' it to the current time when the written data is not yet in sync.
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim c = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If c.Success = False Then
                    orc.Success = False
                    orc.ErrorContext = c.ErrorContext
                    Return orc
                End If

                ' Index on PayScale for the lookups that filter or sort by pay scale. It is named
                ' after the table, so the Master twin gets its own index.
                sb = New StringBuilder
                sb.AppendLine("CREATE INDEX " & sTmp & "_PayScale On " & sTmp & " (PayScale)")
                c = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If c.Success = False Then
                    orc.Success = False
                    orc.ErrorContext = c.ErrorContext
                    Return orc
                End If

                ' The version row is written only after the table and index were created, so a
                ' failure part way leaves the old version number. The next validation then
                ' rebuilds again.
                If VerNo.ReplyObject = -1 Then
                    c = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & sTmp & "'," & lCurrentVersionNo & ")")
                    If c.Success = False Then
                        orc.Success = False
                        orc.ErrorContext = c.ErrorContext
                        Return orc
                    End If
                Else
                    c = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & lCurrentVersionNo & " where TableName = '" & sTmp & "'")
                    If c.Success = False Then
                        orc.Success = False
                        orc.ErrorContext = c.ErrorContext
                        Return orc
                    End If
                End If
                ' False tells callers that the table was rebuilt during this call.
                orc.ReplyObject = False
            End If
            ' Reached both when the table was already current and after a successful rebuild.
            LocalDatabase.ValidatedObjectList.Add(sTmp)
        End If
        Return orc
    End Function

    ''' <summary>
    ''' Maps the current row of a reader that has already been advanced with Read to a lookup model.
    ''' It is Shared, so it needs no proxy instance. Guid.Parse throws on text that is not a GUID.
    ''' RecordDeleted, ModifiedDateTime and LastSyncDateTime are not read into the model.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKPayScalePointModel
        Dim m As New LKPayScalePointModel With {
            .PayScalePoint = Guid.Parse(sdr.Item("PayScalePoint")),
            .PayScale = Guid.Parse(sdr.Item("PayScale")),
            .EffectiveDate = sdr.Item("EffectiveDate"),
            .PayScale01Amt = sdr.Item("PayScale01Amt"),
            .PayScale02Amt = sdr.Item("PayScale02Amt"),
            .PayScale03Amt = sdr.Item("PayScale03Amt"),
            .PayScale04Amt = sdr.Item("PayScale04Amt"),
            .PayScale05Amt = sdr.Item("PayScale05Amt"),
            .PayScale06Amt = sdr.Item("PayScale06Amt"),
            .PayScale07Amt = sdr.Item("PayScale07Amt"),
            .PayScale08Amt = sdr.Item("PayScale08Amt"),
            .PayScale09Amt = sdr.Item("PayScale09Amt"),
            .PayScale10Amt = sdr.Item("PayScale10Amt"),
            .PayScale11Amt = sdr.Item("PayScale11Amt"),
            .PayScale12Amt = sdr.Item("PayScale12Amt")
        }
        Return m
    End Function

    ''' <summary>
    ''' Returns the bare SELECT with no where clause. The lookup methods append their own " where
    ''' ..." text to it.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim sTmp As String = "tblPayScalePoint"
        If UseMasterDatabase = True Then sTmp &= "Master"
        Return "Select * from " & sTmp & ""
    End Function


#End Region

    ''' <summary>
    ''' Builds query parameters and passes them to the inherited list call. For example,
    ''' IncludeArchive True, Offset 0 and Take 50 give
    ''' "IncludeArchive=True&amp;Offset=0&amp;Take=50".
    ''' </summary>
    Public Async Function GetPayScalePointListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PayScalePointModel))
        Dim Params = $"IncludeArchive={IncludeArchive}&Offset={Offset}&Take={Take}"

        Dim result = Await GetListAsync(Of PayScalePointModel)("PayScalePoint/GetPayScalePointListAsync", Params, UseMaster).ConfigureAwait(False)

        Return result

    End Function


    ''' <summary>
    ''' Fetches one record by key through the inherited single-record call. The GUID is written in
    ''' its default hyphenated form.
    ''' </summary>
    Public Async Function GetPayScalePointAsync(PayScalePoint As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of PayScalePointModel))
        Dim Params = $"PayScalePoint={PayScalePoint}"

        Dim result = Await GetAsync(Of PayScalePointModel)("PayScalePoint", Params, UseMaster).ConfigureAwait(False)

        Return result

    End Function



    ''' <summary>
    ''' Same list call as above, filtered by the owning pay scale's GUID instead of paging
    ''' parameters.
    ''' </summary>
    Public Async Function GetPayScalePointByPayScaleAsync(PayScale As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of PayScalePointModel))

        Dim Params = $"PayScale={PayScale}"

        Dim result = Await GetListAsync(Of PayScalePointModel)("PayScalePoint/GetPayScalePointByPayScaleAsync", Params, UseMaster).ConfigureAwait(False)


        Return result

    End Function


    ''' <summary>
    ''' Sends one model to the service. Its change tracking is cleared only after a successful
    ''' reply, so a failed save leaves the model marked as changed and it can be sent again.
    ''' </summary>
    Public Async Function UpdatePayScalePointAsync(PayScalePointModel As PayScalePointModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim result = Await UpdateAsync("PayScalePoint", PayScalePointModel, UseMaster).ConfigureAwait(False)

        If result.Success Then PayScalePointModel.AcceptAllChanges()

        Return result
    End Function

    ''' <summary>
    ''' Sends only the changed models in one list update.
    ''' </summary>
    Public Async Function UpdatePayScalePointListAsync(PayScalePointModels As List(Of PayScalePointModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If PayScalePointModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. For example, ten models with three
            ' edited and one deleted send four. If none changed, UpdateListAsync is still called,
            ' with an empty list.
            Dim changedRecordList = PayScalePointModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted).ToList
            Dim result = Await UpdateListAsync("PayScalePoint", changedRecordList, UseMaster).ConfigureAwait(False)

            ' Only the models that were sent have their changes accepted. The unchanged ones had
            ' nothing pending.
            If result.Success Then
                For Each m In changedRecordList
                    m.AcceptAllChanges()
                Next
            End If
            Return result
        Else
            ' An empty input makes no remote call and returns a new, unmodified
            ' ServerReplyContext.
            Return New ServerReplyContext
        End If

    End Function

#Region " Sync Related functions "

    ''' <summary>
    ''' Validates the local table before asking the service for records changed since
    ''' LastSyncDateTime, paged by Offset and Take. A validation error is copied into an empty list
    ''' reply.
    ''' </summary>
    Public Async Function GetPayScalePointToSyncAsync(ByVal LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncPayScalePointModel))
        Dim ValidateTableReply = ValidateLocalTable(UseMasterDatabase)
        If ValidateTableReply.Success = False Then
            Dim lkl As New ServerLKModelListReplyContext(Of syncPayScalePointModel)
            lkl.SetError(ValidateTableReply.ErrorContext)
            Return lkl
        End If
        ' The validation value is passed on: True when the table was already current, False when
        ' it was just rebuilt and is empty.
        Return Await GetToSyncAsync(Of syncPayScalePointModel)("PayScalePoint", ValidateTableReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Wraps one model in a single-item list, so one record follows exactly the same upsert path as
    ''' a batch.
    ''' </summary>
    Public Async Function UpdatePayScalePointToSyncAsync(RecordInSync As Boolean, syncPayScalePointModel As syncPayScalePointModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim result = Await UpdatePayScalePointListToSyncAsync(RecordInSync, New List(Of syncPayScalePointModel) From {syncPayScalePointModel}, UseMasterDatabase)

        Return result
    End Function
    ''' <summary>
    ''' Writes records received from the server into the local table: a record is updated when its
    ''' key exists and inserted otherwise. RecordInSync decides the timestamps. When True,
    ''' ModifiedDateTime is cleared and LastSyncDateTime is set to now. When False, ModifiedDateTime
    ''' is set to now and the model's own LastSyncDateTime is kept. The first failure stops
    ''' processing. Rows written for earlier models stay in place.
    ''' </summary>
    Public Async Function UpdatePayScalePointListToSyncAsync(RecordInSync As Boolean, syncPayScalePointModels As List(Of syncPayScalePointModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim TableValidationReply = ValidateLocalTable(UseMasterDatabase)
        If TableValidationReply.Success = False Then Return TableValidationReply.ToServerReplyContext
        ' Must name the same table that ValidateLocalTable just checked.
        Dim ObjName As String = "tblPayScalePoint"
        If UseMasterDatabase Then ObjName = ObjName & "Master"
        ' Verify if records already exist
        Dim lCheckCommand As New SqliteCommand("Select [PayScalePoint] from " & ObjName & " where PayScalePoint = @PayScalePoint", LocalDatabase.LocalDatabaseConnection)
        lCheckCommand.CommandType = System.Data.CommandType.Text

        ' The update is keyed on PayScalePoint. RecordDeleted is not in its SET list, so an
        ' updated row keeps whatever deleted flag it already had.
        Dim lUpdateCommand As New SqliteCommand("Update " & ObjName & " Set " &
            "[PayScalePoint] = @PayScalePoint," &
            "[PayScale] = @PayScale," &
            "[EffectiveDate] = @EffectiveDate," &
            "[PayScale01Amt] = @PayScale01Amt," &
            "[PayScale02Amt] = @PayScale02Amt," &
            "[PayScale03Amt] = @PayScale03Amt," &
            "[PayScale04Amt] = @PayScale04Amt," &
            "[PayScale05Amt] = @PayScale05Amt," &
            "[PayScale06Amt] = @PayScale06Amt," &
            "[PayScale07Amt] = @PayScale07Amt," &
            "[PayScale08Amt] = @PayScale08Amt," &
            "[PayScale09Amt] = @PayScale09Amt," &
            "[PayScale10Amt] = @PayScale10Amt," &
            "[PayScale11Amt] = @PayScale11Amt," &
            "[PayScale12Amt] = @PayScale12Amt," &
            "[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where " &
            " [PayScalePoint]= @PayScalePoint", LocalDatabase.LocalDatabaseConnection)
        lUpdateCommand.CommandType = System.Data.CommandType.Text

        ' Inserted rows get RecordDeleted 0 as a literal, so every newly inserted row is visible
        ' to the lookups.
        Dim lInsertCommand As New SqliteCommand("Insert into " & ObjName & "(" &
                                                    "[PayScalePoint]," &
                                                    "[PayScale]," &
                                                    "[EffectiveDate]," &
                                                    "[PayScale01Amt]," &
                                                    "[PayScale02Amt]," &
                                                    "[PayScale03Amt]," &
                                                    "[PayScale04Amt]," &
                                                    "[PayScale05Amt]," &
                                                    "[PayScale06Amt]," &
                                                    "[PayScale07Amt]," &
                                                    "[PayScale08Amt]," &
                                                    "[PayScale09Amt]," &
                                                    "[PayScale10Amt]," &
                                                    "[PayScale11Amt]," &
                                                    "[PayScale12Amt]," &
                                                    "[ModifiedDateTime]," &
                                                    "[LastSyncDateTime]," &
                                                    "[RecordDeleted]" &
                                                    ") values (" &
                                                    "@PayScalePoint," &
                                                    "@PayScale," &
                                                    "@EffectiveDate," &
                                                    "@PayScale01Amt," &
                                                    "@PayScale02Amt," &
                                                    "@PayScale03Amt," &
                                                    "@PayScale04Amt," &
                                                    "@PayScale05Amt," &
                                                    "@PayScale06Amt," &
                                                    "@PayScale07Amt," &
                                                    "@PayScale08Amt," &
                                                    "@PayScale09Amt," &
                                                    "@PayScale10Amt," &
                                                    "@PayScale11Amt," &
                                                    "@PayScale12Amt," &
                                                    "@ModifiedDateTime," &
                                                    "@LastSyncDateTime," &
                                                    "0" &
                                                    ")", LocalDatabase.LocalDatabaseConnection)
        lInsertCommand.CommandType = System.Data.CommandType.Text


        ' On success this reply is returned as created. The catch blocks below fill in Success
        ' False and the error details.
        Dim lReply As New ServerReplyContext
        Try
            ' The three commands are built once and reused for every model. Their parameters are
            ' cleared each time, because AddWithValue would otherwise add a second parameter with
            ' the same name.
            For Each m In syncPayScalePointModels
                Dim lRecordExists As Boolean = False
                ' For a new database the existence check is skipped and every model is inserted.
                ' Two models with the same key in one batch then hit the primary key on the second
                ' insert.
                If LocalDatabase.IsNewDatabase Then
                    lRecordExists = False
                Else
                    lCheckCommand.Parameters.Clear()
                    lCheckCommand.Parameters.AddWithValue("@PayScalePoint", m.PayScalePoint.ToString)
                    Try
                        Using sdr As SqliteDataReader = Await lCheckCommand.ExecuteReaderAsync()
                            ' Any row returned means the key exists. The primary key allows at
                            ' most one.
                            Do While sdr.Read
                                lRecordExists = True
                            Loop
                        End Using
                    Catch ex As Exception
                        lReply.Success = False
                        lReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        lReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lCheckCommand)
                        ' A failed existence check returns at once. The Finally block below still
                        ' disposes all three commands.
                        Return lReply
                    End Try
                End If
                If lRecordExists Then
                    lUpdateCommand.Parameters.Clear()
                    Try
                        lUpdateCommand.Parameters.AddWithValue("@PayScalePoint", m.PayScalePoint.ToString)
                        lUpdateCommand.Parameters.AddWithValue("@PayScale", m.PayScale.ToString)
                        ' Dates are stored as text to the minute. Seconds are dropped, so writes
                        ' within the same minute get equal stamps.
                        lUpdateCommand.Parameters.AddWithValue("@EffectiveDate", String.Format("{0:yyyy-MM-dd HH:mm}", m.EffectiveDate))
                        lUpdateCommand.Parameters.AddWithValue("@PayScale01Amt", m.PayScale01Amt)
                        lUpdateCommand.Parameters.AddWithValue("@PayScale02Amt", m.PayScale02Amt)
                        lUpdateCommand.Parameters.AddWithValue("@PayScale03Amt", m.PayScale03Amt)
                        lUpdateCommand.Parameters.AddWithValue("@PayScale04Amt", m.PayScale04Amt)
                        lUpdateCommand.Parameters.AddWithValue("@PayScale05Amt", m.PayScale05Amt)
                        lUpdateCommand.Parameters.AddWithValue("@PayScale06Amt", m.PayScale06Amt)
                        lUpdateCommand.Parameters.AddWithValue("@PayScale07Amt", m.PayScale07Amt)
                        lUpdateCommand.Parameters.AddWithValue("@PayScale08Amt", m.PayScale08Amt)
                        lUpdateCommand.Parameters.AddWithValue("@PayScale09Amt", m.PayScale09Amt)
                        lUpdateCommand.Parameters.AddWithValue("@PayScale10Amt", m.PayScale10Amt)
                        lUpdateCommand.Parameters.AddWithValue("@PayScale11Amt", m.PayScale11Amt)
                        lUpdateCommand.Parameters.AddWithValue("@PayScale12Amt", m.PayScale12Amt)

                        ' When the record is in sync, ModifiedDateTime is cleared and
                        ' LastSyncDateTime becomes now. Otherwise ModifiedDateTime is stamped now,
                        ' which marks the row as changed locally, and the model's LastSyncDateTime
                        ' is kept.
                        If RecordInSync Then
                            lUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                            lUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            lUpdateCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            lUpdateCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If

                        Await lUpdateCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        lReply.Success = False
                        lReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        lReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lUpdateCommand)
                        Return lReply
                    End Try
                Else
                    ' Insert a new record
                    lInsertCommand.Parameters.Clear()
                    ' Same values as the update branch. The insert adds RecordDeleted 0 through
                    ' its SQL text.
                    Try
                        lInsertCommand.Parameters.AddWithValue("@PayScalePoint", m.PayScalePoint.ToString)
                        lInsertCommand.Parameters.AddWithValue("@PayScale", m.PayScale.ToString)
                        lInsertCommand.Parameters.AddWithValue("@EffectiveDate", String.Format("{0:yyyy-MM-dd HH:mm}", m.EffectiveDate))
                        lInsertCommand.Parameters.AddWithValue("@PayScale01Amt", m.PayScale01Amt)
                        lInsertCommand.Parameters.AddWithValue("@PayScale02Amt", m.PayScale02Amt)
                        lInsertCommand.Parameters.AddWithValue("@PayScale03Amt", m.PayScale03Amt)
                        lInsertCommand.Parameters.AddWithValue("@PayScale04Amt", m.PayScale04Amt)
                        lInsertCommand.Parameters.AddWithValue("@PayScale05Amt", m.PayScale05Amt)
                        lInsertCommand.Parameters.AddWithValue("@PayScale06Amt", m.PayScale06Amt)
                        lInsertCommand.Parameters.AddWithValue("@PayScale07Amt", m.PayScale07Amt)
                        lInsertCommand.Parameters.AddWithValue("@PayScale08Amt", m.PayScale08Amt)
                        lInsertCommand.Parameters.AddWithValue("@PayScale09Amt", m.PayScale09Amt)
                        lInsertCommand.Parameters.AddWithValue("@PayScale10Amt", m.PayScale10Amt)
                        lInsertCommand.Parameters.AddWithValue("@PayScale11Amt", m.PayScale11Amt)
                        lInsertCommand.Parameters.AddWithValue("@PayScale12Amt", m.PayScale12Amt)

                        If RecordInSync Then
                            lInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", System.DBNull.Value)
                            lInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            lInsertCommand.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            lInsertCommand.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", m.LastSyncDateTime))
                        End If
                        Await lInsertCommand.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        lReply.Success = False
                        lReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        lReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lInsertCommand)
                        ' An insert failure leaves the loop and the error reply is returned after
                        ' the Finally block runs. Check and update failures return directly, and
                        ' the Finally block runs for those too.
                        Exit For
                    End Try
                End If
            Next
        Catch ex As Exception
            ' Catches errors raised outside the per-command blocks and attaches the connection
            ' string instead of the command text.
            lReply.Success = False
            lReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            lReply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Runs on every exit, including the early Returns inside the loop, so the reused
            ' commands are always released.
            lCheckCommand.Dispose()
            lUpdateCommand.Dispose()
            lInsertCommand.Dispose()
        End Try

        Return lReply
    End Function

    ''' <summary>
    ''' Removes one record locally. When it is already in sync with the server the row is deleted.
    ''' Otherwise it is only flagged, so the lookups hide it while the row itself remains. A key
    ''' that matches no row changes nothing and still returns the unmodified success reply.
    ''' </summary>
    Public Async Function DeletePayScalePointToSyncAsync(RecordInSync As Boolean, PayScalePoint As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim TableValidationReply = ValidateLocalTable(UseMasterDatabase)
        If TableValidationReply.Success = False Then Return TableValidationReply.ToServerReplyContext
        Dim ObjName As String = "tblPayScalePoint"
        If UseMasterDatabase Then ObjName = ObjName & "Master"
        Dim lReply As ServerReplyContext = New ServerReplyContext
        ' A failed delete is reported in lReply and is not rethrown.
        If RecordInSync Then
            ' If record is synced delete locally
            Using lDeleteCommand As New SqliteCommand("Delete from " & ObjName & " where [PayScalePoint] = @PayScalePoint", LocalDatabase.LocalDatabaseConnection)
                lDeleteCommand.CommandType = System.Data.CommandType.Text
                Try
                    lDeleteCommand.Parameters.AddWithValue("@PayScalePoint", PayScalePoint.ToString())
                    Await lDeleteCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    lReply.Success = False
                    lReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lDeleteCommand)
                End Try
            End Using
        Else
            ' If record is not synced mark as deleted.
            Using lDeleteCommand As New SqliteCommand("Update " & ObjName & " Set RecordDeleted = 1 where [PayScalePoint] = @PayScalePoint", LocalDatabase.LocalDatabaseConnection)
                lDeleteCommand.CommandType = System.Data.CommandType.Text
                Try
                    lDeleteCommand.Parameters.AddWithValue("@PayScalePoint", PayScalePoint.ToString())
                    Await lDeleteCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    lReply.Success = False
                    lReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lDeleteCommand)
                End Try
            End Using
        End If
        Return lReply
    End Function

    ''' <summary>
    ''' Batch form of the single delete. All keys go into one IN list, so one statement deletes or
    ''' flags them all together.
    ''' </summary>
    Public Async Function DeletePayScalePointListToSyncAsync(RecordInSync As Boolean, syncPayScalePointGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim TableValidationReply = ValidateLocalTable(UseMasterDatabase)
        If TableValidationReply.Success = False Then Return TableValidationReply.ToServerReplyContext
        Dim ObjName As String = "tblPayScalePoint"
        If UseMasterDatabase Then ObjName = ObjName & "Master"

        ' Builds a quoted, comma-separated key list. For example, two GUIDs a and b give 'a','b'.
        Dim PayScalePoints As String = ""
        For Each g In syncPayScalePointGuids
            If PayScalePoints <> "" Then PayScalePoints &= ","
            PayScalePoints &= "'" & g.ToString & "'"
        Next

        Dim lReply As ServerReplyContext = New ServerReplyContext
        ' The same choice as the single delete: a real delete when in sync, otherwise
        ' RecordDeleted is set to 1.
        If RecordInSync Then
            ' If record is synced delete locally
            Using lDeleteCommand As New SqliteCommand("Delete from " & ObjName & " where [PayScalePoint] In (" & PayScalePoints & ")", LocalDatabase.LocalDatabaseConnection)
                lDeleteCommand.CommandType = System.Data.CommandType.Text
                Try
                    Await lDeleteCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    lReply.Success = False
                    lReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lDeleteCommand)
                End Try
            End Using
        Else
            ' If record is not synced mark as deleted.
            Using lDeleteCommand As New SqliteCommand("Update " & ObjName & " Set RecordDeleted = 1 where [PayScalePoint] In (" & PayScalePoints & ")", LocalDatabase.LocalDatabaseConnection)
                lDeleteCommand.CommandType = System.Data.CommandType.Text
                Try
                    Await lDeleteCommand.ExecuteNonQueryAsync()
                Catch ex As Exception
                    lReply.Success = False
                    lReply.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    lReply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lDeleteCommand)
                End Try
            End Using
        End If
        Return lReply
    End Function

#End Region

#Region " Lookup Related functions "

    ''' <summary>
    ''' Returns every row with RecordDeleted = 0 as lookup models. An optional SQL predicate is
    ''' ANDed into the where clause. If validation fails, the reply carries its error and no query
    ''' runs.
    ''' </summary>
    Public Async Function PayScalePointLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKPayScalePointModel))
        Dim result As New ServerLKModelListReplyContext(Of LKPayScalePointModel)
        ' Validate table
        Dim TableValidation = ValidateLocalTable(UseMasterDatabase)
        Dim ObjName As String = "tblPayScalePoint"
        If UseMasterDatabase Then ObjName = ObjName & "Master"

        If TableValidation.Success Then
            Dim sSQL As String = ""
            ' The sort clause comes from the inherited GetLookupListSortOrder. When it is empty,
            ' rows are ordered by the table's PayScale column.
            Dim sSortOrder = GetLookupListSortOrder()
            If sSortOrder = "" Then sSortOrder = "order by " & ObjName & ".PayScale"

            sSQL = LookupSQL(UseMasterDatabase)
            ' With no predicate the filter is only RecordDeleted = 0. For example: "Select * from
            ' tblPayScalePoint where tblPayScalePoint.RecordDeleted = 0 order by
            ' tblPayScalePoint.PayScale".
            If Predicate = "" Then
                sSQL &= " where " & ObjName & ".RecordDeleted = 0 " &
                    sSortOrder
            Else
                ' The predicate is wrapped in parentheses, so an OR inside it cannot bypass the
                ' RecordDeleted filter. For example, "PayScale01Amt > 100" becomes "where
                ' (PayScale01Amt > 100) and tblPayScalePoint.RecordDeleted = 0 order by ...".
                sSQL &= " where (" & Predicate & ") and " & ObjName & ".RecordDeleted = 0 " &
                    sSortOrder
            End If

            Dim sdr As SqliteDataReader
            Using lCommand As SqliteCommand = New SqliteCommand(sSQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    lCommand.CommandType = CommandType.Text
                    sdr = Await lCommand.ExecuteReaderAsync()
                    Using sdr
                        Do While sdr.Read
                            ' Each row becomes one model in reader order, so the list follows the
                            ' sort clause.
                            result.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return result
                Catch ex As Exception
                    result.Success = False
                    result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lCommand)
                    Return result
                End Try
            End Using
        Else
            result.Success = False
            result.ErrorContext = TableValidation.ErrorContext
        End If

        Return result

    End Function

    ''' <summary>
    ''' Looks up a single row by key, skipping rows with RecordDeleted set. When no row matches, the
    ''' reply comes back without a model assigned, and Success is left unchanged.
    ''' </summary>
    Public Async Function PayScalePointLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKPayScalePointModel))
        ' Validate table
        Dim TableValidation = ValidateLocalTable(UseMasterDatabase)
        If TableValidation.Success = False Then Return New ServerLKModelReplyContext(Of LKPayScalePointModel) With {.Success = False, .ErrorContext = TableValidation.ErrorContext}
        Dim ObjName As String = "tblPayScalePoint"
        If UseMasterDatabase Then ObjName = ObjName & "Master"

        Dim result As New ServerLKModelReplyContext(Of LKPayScalePointModel)
        Dim sdr As SqliteDataReader
        ' The key is placed into the SQL through String.Format as a quoted GUID string, matching
        ' the text form written by the sync methods.
        Using lCommand As SqliteCommand = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where PayScalePoint = '{0}' and " & ObjName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                lCommand.CommandType = CommandType.Text
                sdr = Await lCommand.ExecuteReaderAsync()
                Using (sdr)
                    ' The primary key allows at most one matching row. If there were more, the
                    ' last one read would win.
                    Do While sdr.Read
                        result.Model = ReadLookup(sdr)
                    Loop
                End Using
                Return result
            Catch ex As Exception
                result.Success = False
                result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lCommand)
                Return result
            End Try
        End Using
    End Function
    ''' <summary>
    ''' Returns the rows of one pay scale with RecordDeleted = 0. It uses the non-LK list reply
    ''' type, unlike the other lookups.
    ''' </summary>
    Public Async Function PayScalePointLookupByPayScaleAsync(PayScale As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKPayScalePointModel))
        Dim result As New ServerModelListReplyContext(Of LKPayScalePointModel)
        ' Validate table
        Dim TableValidation = ValidateLocalTable(UseMasterDatabase)
        If TableValidation.Success = False Then
            result.Success = False
            result.ErrorContext = TableValidation.ErrorContext
            Return result
        End If
        Dim ObjName As String = "tblPayScalePoint"
        If UseMasterDatabase Then ObjName = ObjName & "Master"

        Dim sSQL As String = ""
        Dim sSortOrder = GetLookupListSortOrder()
        ' The default sort names PayScale without the table prefix. Since every row here shares
        ' one PayScale, the order among them is left to SQLite.
        If sSortOrder = "" Then sSortOrder = "order by PayScale"

        sSQL = LookupSQL(UseMasterDatabase)
        ' "{0}" is a placeholder filled with the pay scale GUID by String.Format when the command
        ' is built.
        sSQL &= " where PayScale = '{0}' and " & ObjName & ".RecordDeleted=0 " &
            sSortOrder

        Dim sdr As SqliteDataReader
        ' String.Format runs on the whole statement. The GUID is formatted in its default
        ' hyphenated form, which matches the stored text.
        Using lCommand As SqliteCommand = New SqliteCommand(String.Format(sSQL, PayScale), LocalDatabase.LocalDatabaseConnection)
            Try
                lCommand.CommandType = CommandType.Text
                sdr = Await lCommand.ExecuteReaderAsync()
                Using sdr
                    Do While sdr.Read
                        result.ModelList.Add(ReadLookup(sdr))
                    Loop
                End Using
                Return result
            Catch ex As Exception
                result.Success = False
                result.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                result.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(lCommand)
                Return result
            End Try
        End Using
    End Function

#End Region


End Class
