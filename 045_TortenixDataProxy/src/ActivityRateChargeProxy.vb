' Keeps a local SQLite copy of activity-rate-charge records in step with a remote service and
' serves lookups from that copy. ValidateLocalTable creates or rebuilds the local table, or its
' Master twin, against a template version recorded in tblSyncTables, and every sync and lookup
' method calls it before touching the table. Remote list, single, filtered and update calls go to
' inherited helpers with an endpoint name and a query string. Sync methods write incoming rows
' locally, with an existence probe choosing between update and insert, and delete methods either
' remove rows or flag them deleted. Lookup methods read non-deleted rows into lightweight models
' through LookupSQL and ReadLookup.
Imports Tortenix.Models
Imports System.Text
Imports Tortenix.Core
Imports Microsoft.Data.Sqlite

''' <summary>
''' Every local-table method picks between tblActivityRateCharge and tblActivityRateChargeMaster by
''' appending "Master" when its UseMaster flag is set, so both tables share one schema and one
''' template version.
''' </summary>
Public Class ActivityRateChargeProxy
    Inherits TortenixBaseProxy

    ''' <summary>
    ''' Does not assign APIKey; only the base class's own initialisation applies.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Runs the base constructor first, then stores the key on the inherited APIKey property.
    ''' </summary>
    Public Sub New(APIKey As String)
        MyBase.New()
        Me.APIKey = APIKey
    End Sub

#Region " Database Synchronization "

#Region " Validate Local Database Table "

    ''' <summary>
    ''' ReplyObject comes back True when the table was already valid or its name was already in
    ''' ValidatedObjectList, and False when it had to be created or rebuilt. Success is False,
    ''' carrying the failing step's error, when any lookup or SQL step fails.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim reply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        Dim objDbTable As String = "tblActivityRateCharge"
        ' Template version for the schema built below. Any existing table whose recorded version
        ' differs from this value is dropped and recreated on its next validation.
        Dim objTemplgateVersionNo = 1
        ' With UseMasterDatabase True the table becomes tblActivityRateChargeMaster, and the index
        ' names follow, e.g. tblActivityRateChargeMaster_AcademicYear.
        If UseMasterDatabase Then
            objDbTable &= "Master"
        End If

        ' Once a name is in ValidatedObjectList every check below is skipped, so the version
        ' lookup and the DDL run at most once per name while the list holds it.
        If LocalDatabase.ValidatedObjectList.Contains(objDbTable) = False Then
            'Test for Table
            Dim tableVersionNo = LocalDatabase.GetLocalObjectVersionNo(objDbTable)
            If Not tableVersionNo.Success Then
                reply = tableVersionNo.asServerObjectReplyContext(False)
                Return reply
            End If

            Dim tableExists = LocalDatabase.TableExists(objDbTable)
            If Not tableExists.Success Then
                Return tableExists
            End If

            ' Rebuild when the stored version differs or the table is missing. Example: a stored
            ' version of 1 with the table present leaves everything alone; a stored version of 0
            ' with the table present drops it, recreates it and updates the registry row to 1.
            If tableVersionNo.ReplyObject <> objTemplgateVersionNo OrElse tableExists.ReplyObject = False Then
                ' Dropping discards every local row of this table before the new schema is
                ' created.
                If tableExists.ReplyObject = True Then
                    'Drop existing and recreate
                    Dim sqlDrop As ServerReplyContext = LocalDatabase.ExecuteLocalSQL("Drop table " & objDbTable & "")
                    If Not sqlDrop.Success Then
                        reply.Success = False
                        reply.ErrorContext = sqlDrop.ErrorContext
                        Return reply
                    End If
                End If

                'Create the Base Table
                Dim sqlCreate As New StringBuilder
                sqlCreate.AppendLine("CREATE TABLE " & objDbTable & "(")
                ' Guids are stored as text in their ToString form, which is why the writers bind
                ' keys with ToString and ReadLookup uses Guid.Parse. RecordDeleted carries the
                ' soft-delete flag that every lookup filters on.
                sqlCreate.AppendLine("  [ActivityRateCharge] [text]  Not NULL Primary Key, ")
                sqlCreate.AppendLine("  [ActivityRate] [text]  Not NULL, ")
                sqlCreate.AppendLine("  [AcademicYear] [text]  Not NULL, ")
                sqlCreate.AppendLine("  [Charge] [money]  Not NULL, ")
                sqlCreate.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sqlCreate.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sqlCreate.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
                Dim sqlCreateReply As ServerReplyContext = LocalDatabase.ExecuteLocalSQL(sqlCreate.ToString())
                If Not sqlCreateReply.Success Then
                    reply.Success = False
                    reply.ErrorContext = sqlCreateReply.ErrorContext
                    Return reply
                End If

                'Add indexes to the basic table
                sqlCreate = New StringBuilder
                ' These two indexes match the AcademicYear and ActivityRate filters used by the
                ' lookup methods further down.
                sqlCreate.AppendLine("CREATE INDEX " & objDbTable & "_AcademicYear On " & objDbTable & " (AcademicYear)")
                sqlCreateReply = LocalDatabase.ExecuteLocalSQL(sqlCreate.ToString())
                If Not sqlCreateReply.Success Then
                    reply.Success = False
                    reply.ErrorContext = sqlCreateReply.ErrorContext
                    Return reply
                End If

                sqlCreate = New StringBuilder
                sqlCreate.AppendLine("CREATE INDEX " & objDbTable & "_ActivityRate On " & objDbTable & " (ActivityRate)")
                sqlCreateReply = LocalDatabase.ExecuteLocalSQL(sqlCreate.ToString())
                If Not sqlCreateReply.Success Then
                    reply.Success = False
                    reply.ErrorContext = sqlCreateReply.ErrorContext
                    Return reply
                End If

                ' A recorded version of -1 leads to inserting a new row for this table in
                ' tblSyncTables; any other value is overwritten in place with the template
                ' version.
                If tableVersionNo.ReplyObject = -1 Then
                    sqlCreateReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & objDbTable & "'," & objTemplgateVersionNo & ")")
                    If Not sqlCreateReply.Success Then
                        reply.Success = False
                        reply.ErrorContext = sqlCreateReply.ErrorContext
                        Return reply
                    End If
                Else
                    sqlCreateReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & objTemplgateVersionNo & " where TableName = '" & objDbTable & "'")
                    If Not sqlCreateReply.Success Then
                        reply.Success = False
                        reply.ErrorContext = sqlCreateReply.ErrorContext
                        Return reply
                    End If
                End If

                'Indicate that the database had to be structurally modified
                reply.ReplyObject = False
            End If

            ' The name is recorded only after every step has succeeded. Each early return leaves
            ' it out, so the next call repeats the validation.
            LocalDatabase.ValidatedObjectList.Add("" & objDbTable)
        End If

        Return reply
    End Function

#End Region

    ''' <summary>
    ''' Maps one reader row to the lookup model. The three key columns are parsed from text back to
    ''' Guid, and Charge is assigned from the raw column value. A null or malformed key makes
    ''' Guid.Parse throw, which the calling lookups catch and report.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As LKActivityRateChargeModel
        Dim rtn As New LKActivityRateChargeModel With {.ActivityRateCharge = Guid.Parse(sdr("ActivityRateCharge")), .ActivityRate = Guid.Parse(sdr("ActivityRate")), .AcademicYear = Guid.Parse(sdr("AcademicYear")), .Charge = sdr("Charge")}

        Return rtn
    End Function

    ''' <summary>
    ''' Builds the unfiltered select that every lookup extends with its own where and order by
    ''' clauses. For example, UseMasterDatabase True yields Select * from
    ''' tblActivityRateChargeMaster.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim rtn As String = "tblActivityRateCharge"
        If UseMasterDatabase Then
            rtn &= "Master"
        End If

        Return "Select * from " & rtn & ""
    End Function

#End Region



    ''' <summary>
    ''' Get a List of ActivityRateCharge
    ''' </summary>
    Public Async Function GetActivityRateChargeListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityRateChargeModel))
        ' Booleans format as True or False, so IncludeArchive False, Offset 0 and Take 50 give
        ' IncludeArchive=False&Offset=0&Take=50.
        Dim Params As String = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of ActivityRateChargeModel)("ActivityRateCharge/GetActivityRateChargeListAsync", Params, UseMaster).ConfigureAwait(False)
    End Function


    ''' <summary>
    ''' Get a Single ActivityRateCharge
    ''' </summary>
    Public Async Function GetActivityRateChargeAsync(ActivityRateCharge As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of ActivityRateChargeModel))
        Dim Params As String = String.Format("ActivityRateCharge={0}", ActivityRateCharge)
        ' The single-record call uses the bare ActivityRateCharge endpoint, with the Guid written
        ' in its default hyphenated form.
        Return Await GetAsync(Of ActivityRateChargeModel)("ActivityRateCharge", Params, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Gets the ActivityRateCharges for a Specific AcademicYear
    ''' </summary>
    Public Async Function GetActivityRateChargeByAcademicYearAsync(AcademicYear As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityRateChargeModel))
        Dim Params As String = String.Format("AcademicYear={0}", AcademicYear)
        ' Same list helper as the unfiltered call; only the endpoint path differs, and the query
        ' carries a single AcademicYear parameter.
        Return Await GetListAsync(Of ActivityRateChargeModel)("ActivityRateCharge/GetActivityRateChargeByAcademicYearAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Gets the ActivityRateCharges for a Specific ActivityRate
    ''' </summary>
    Public Async Function GetActivityRateChargeByActivityRateAsync(ActivityRate As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of ActivityRateChargeModel))
        Dim Params As String = String.Format("ActivityRate={0}", ActivityRate)
        ' Mirrors the AcademicYear call, with ActivityRate as the only query parameter.
        Return Await GetListAsync(Of ActivityRateChargeModel)("ActivityRateCharge/GetActivityRateChargeByActivityRateAsync", Params, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' Update a ActivityRateCharge
    ''' </summary>
    Public Async Function UpdateActivityRateChargeAsync(ActivityRateChargeModel As ActivityRateChargeModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim rtn As ServerReplyContext = Await UpdateAsync(Of ActivityRateChargeModel)("ActivityRateCharge", ActivityRateChargeModel, UseMaster).ConfigureAwait(False)
        ' Change tracking is reset only after a successful server update, so after a failure the
        ' model's pending changes are left as they were.
        If rtn.Success Then ActivityRateChargeModel.AcceptAllChanges()
        Return rtn
    End Function

    ''' <summary>
    ''' Update a List of ActivityRateCharges
    ''' </summary>
    Public Async Function UpdateActivityRateChargeListAsync(ActivityRateChargeModels As List(Of ActivityRateChargeModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        ' An empty list returns a fresh ServerReplyContext without any server call.
        If ActivityRateChargeModels.Count > 0 Then
            ' Only added, modified or deleted models are sent. A non-empty list with no changes
            ' still calls UpdateListAsync, passing it an empty list.
            Dim modifiedModels = ActivityRateChargeModels.Where(Function(m) m.IsAddedOrModified Or m.IsDeleted()).ToList
            Dim rtn As ServerReplyContext = Await UpdateListAsync(Of ActivityRateChargeModel)("ActivityRateCharge", modifiedModels, UseMaster).ConfigureAwait(False)
            If rtn.Success Then
                ' Changes are accepted only on the models that were sent, and only once the whole
                ' list call has succeeded.
                For Each UpdatedModel In modifiedModels
                    UpdatedModel.AcceptAllChanges()
                Next
            End If
            Return rtn
        Else
            Return New ServerReplyContext
        End If
    End Function


#Region " Sync Methods (Below this Line) "

#Region " Specific Synchronization Methods "


#Region " Get Functions "

    ''' <summary>
    ''' Get All the Records That Have Changed Since the Last Sync
    ''' </summary>
    Public Async Function GetActivityRateChargeToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncActivityRateChargeModel))
        ' Validation runs first so that the local table exists. Its ReplyObject, which is False
        ' after a rebuild, is passed to GetToSyncAsync together with the sync time and the paging
        ' window.
        Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If ValidateReply.Success Then
            Return Await GetToSyncAsync(Of syncActivityRateChargeModel)("ActivityRateCharge", ValidateReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim reply As New ServerLKModelListReplyContext(Of syncActivityRateChargeModel)
            ' Only the validation error is copied into the reply; no server call is made.
            reply.SetError(ValidateReply.ErrorContext, "")
            Return reply
        End If
    End Function

#End Region

#Region " Update Functions "

    ''' <summary>
    ''' Save a Sync Model to the Local Database
    ''' </summary>
    Public Async Function UpdateActivityRateChargeToSyncAsync(RecordInSync As Boolean, syncActivityRateChargeModel As syncActivityRateChargeModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single model in a one-item list, so both entry points share the same
        ' validation, upsert and error handling.
        Return Await UpdateActivityRateChargeListToSyncAsync(RecordInSync, New List(Of syncActivityRateChargeModel) From {syncActivityRateChargeModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Save a List of Sync Models to the Local Database
    ''' </summary>
    Public Async Function UpdateActivityRateChargeListToSyncAsync(RecordInSync As Boolean, syncActivityRateChargeModels As List(Of syncActivityRateChargeModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Returns before any command is built when the local table cannot be validated.
        Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateReply.Success Then
            Return ValidateReply.ToServerReplyContext
        End If

        Dim LocalTableName = "tblActivityRateCharge"
        If UseMasterDatabase Then
            LocalTableName &= "Master"
        End If

        'Determine Insert vs Update
        Dim UpdateSQL = New SqliteCommand("Select [ActivityRateCharge] from " & LocalTableName & " where ActivityRateCharge = @ActivityRateCharge", LocalDatabase.LocalDatabaseConnection)
        UpdateSQL.CommandType = CommandType.Text
        Dim InsertSQL As SqliteCommand

        ' InsertSQL holds the UPDATE statement used for keys already present. RecordDeleted is not
        ' in its set list, so a soft-deleted row stays flagged after being updated.
        InsertSQL = New SqliteCommand("Update " & LocalTableName & " Set [ActivityRateCharge] = @ActivityRateCharge,[ActivityRate] = @ActivityRate,[AcademicYear] = @AcademicYear,[Charge] = @Charge,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [ActivityRateCharge]= @ActivityRateCharge", LocalDatabase.LocalDatabaseConnection)
        InsertSQL.CommandType = CommandType.Text

        ' UpdateInsertSQL holds the INSERT used for new keys and always writes RecordDeleted as 0.
        Dim UpdateInsertSQL = New SqliteCommand("Insert into " & LocalTableName & "([ActivityRateCharge],[ActivityRate],[AcademicYear],[Charge],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@ActivityRateCharge,@ActivityRate,@AcademicYear,@Charge,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        UpdateInsertSQL.CommandType = CommandType.Text

        Dim reply As New ServerReplyContext
        Try
            For Each syncActivityRateChargeModel In syncActivityRateChargeModels
                Dim InsertRequired As Boolean = False
                ' When the database is flagged as new the existence probe is skipped, and every
                ' model goes straight to the INSERT branch.
                If LocalDatabase.IsNewDatabase Then
                    InsertRequired = False
                Else
                    'Determine Insert vs Update
                    UpdateSQL.Parameters.Clear()
                    ' The key is bound as text so that it compares with the text primary key
                    ' written by the INSERT.
                    UpdateSQL.Parameters.AddWithValue("@ActivityRateCharge", syncActivityRateChargeModel.ActivityRateCharge.ToString)

                    Try
                        Using sdr As SqliteDataReader = Await UpdateSQL.ExecuteReaderAsync()
                            ' Any returned row means the key exists. InsertRequired then becomes
                            ' True, which routes the model to the UPDATE command.
                            While sdr.Read
                                InsertRequired = True
                            End While
                        End Using
                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateSQL)
                        ' A failed probe returns at once, and rows already written for earlier
                        ' models in the list remain in the table.
                        Return reply
                    End Try
                End If

                If InsertRequired Then
                    InsertSQL.Parameters.Clear()

                    Try
                        InsertSQL.Parameters.AddWithValue("@ActivityRateCharge", syncActivityRateChargeModel.ActivityRateCharge.ToString)

                        InsertSQL.Parameters.AddWithValue("@ActivityRate", syncActivityRateChargeModel.ActivityRate.ToString)

                        InsertSQL.Parameters.AddWithValue("@AcademicYear", syncActivityRateChargeModel.AcademicYear.ToString)

                        InsertSQL.Parameters.AddWithValue("@Charge", syncActivityRateChargeModel.Charge)

                        ' With RecordInSync True, ModifiedDateTime is null and LastSyncDateTime is
                        ' now. With False, ModifiedDateTime is now and LastSyncDateTime comes from
                        ' the model. Times keep only minutes, so a time of 14:07:59 is written as
                        ' 14:07 after the date.
                        If RecordInSync Then
                            InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            InsertSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            InsertSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncActivityRateChargeModel.LastSyncDateTime))
                        End If


                        Await InsertSQL.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(InsertSQL)
                        ' A failed UPDATE returns immediately, but the Finally block still
                        ' disposes all three commands.
                        Return reply
                    End Try

                Else
                    Try
                        UpdateInsertSQL.Parameters.Clear()

                        UpdateInsertSQL.Parameters.AddWithValue("@ActivityRateCharge", syncActivityRateChargeModel.ActivityRateCharge.ToString)

                        UpdateInsertSQL.Parameters.AddWithValue("@ActivityRate", syncActivityRateChargeModel.ActivityRate.ToString)

                        UpdateInsertSQL.Parameters.AddWithValue("@AcademicYear", syncActivityRateChargeModel.AcademicYear.ToString)

                        UpdateInsertSQL.Parameters.AddWithValue("@Charge", syncActivityRateChargeModel.Charge)

                        ' Timestamps follow the same RecordInSync rule as the UPDATE branch.
                        If RecordInSync Then
                            UpdateInsertSQL.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            UpdateInsertSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                        Else
                            UpdateInsertSQL.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", DateTime.Now))
                            UpdateInsertSQL.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncActivityRateChargeModel.LastSyncDateTime))
                        End If


                        Await UpdateInsertSQL.ExecuteNonQueryAsync()
                    Catch ex As Exception
                        reply.Success = False
                        reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(UpdateInsertSQL)
                        ' A failed INSERT leaves the loop through Exit For rather than returning.
                        ' Later models are skipped, and the error reply is returned after the
                        ' Finally block runs.
                        Exit For
                    End Try

                End If
            Next

        Catch ex As Exception
            reply.Success = False
            reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            ' Errors raised outside the per-command handlers record the connection string instead
            ' of the command text.
            reply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Disposal runs on every exit path, including the Return statements inside the loop.
            UpdateSQL.Dispose()
            InsertSQL.Dispose()
            UpdateInsertSQL.Dispose()
        End Try

        Return reply
    End Function

#End Region

#Region " Delete Functions "

    ''' <summary>
    ''' Delete a Single Record in the Local Database
    ''' </summary>
    ''' <param name="ActivityRateCharge">Reference to the ID of the Record to be Deleted</param>
    Public Async Function DeleteActivityRateChargeToSyncAsync(RecordInSync As Boolean, ActivityRateCharge As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Validation comes first; when it fails, nothing is deleted.
        Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateReply.Success Then
            Return ValidateReply.ToServerReplyContext
        End If
        Dim LocalTableName = "tblActivityRateCharge"
        If UseMasterDatabase Then
            LocalTableName &= "Master"
        End If

        Dim reply As New ServerReplyContext
        ' RecordInSync True removes the row outright. False only sets RecordDeleted to 1, which
        ' keeps the row in the table but hides it from every lookup. A key that matches no row
        ' changes nothing, and the default reply is returned.
        If RecordInSync Then
            Using sqlDel As New SqliteCommand("Delete from " & LocalTableName & " where [ActivityRateCharge] = @ActivityRateCharge", LocalDatabase.LocalDatabaseConnection)
                sqlDel.CommandType = CommandType.Text
                Try
                    sqlDel.Parameters.AddWithValue("@ActivityRateCharge", ActivityRateCharge.ToString)
                    Await sqlDel.ExecuteNonQueryAsync()
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlDel)
                End Try
            End Using
        Else
            Using sqlRecDel As New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [ActivityRateCharge] = @ActivityRateCharge", LocalDatabase.LocalDatabaseConnection)
                sqlRecDel.CommandType = CommandType.Text
                Try
                    sqlRecDel.Parameters.AddWithValue("@ActivityRateCharge", ActivityRateCharge.ToString)
                    Await sqlRecDel.ExecuteNonQueryAsync()
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlRecDel)
                End Try
            End Using
        End If

        Return reply
    End Function

    ''' <summary>
    ''' Delete a List of Records in the Local Database
    ''' </summary>
    Public Async Function DeleteActivityRateChargeListToSyncAsync(RecordInSync As Boolean, syncActivityRateChargeGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        If Not ValidateReply.Success Then
            Return ValidateReply.ToServerReplyContext
        End If
        Dim LocalTableName = "tblActivityRateCharge"
        If UseMasterDatabase Then
            LocalTableName &= "Master"
        End If

        Dim GuidList As String = ""
        ' Builds a quoted, comma-separated key list: keys A and B give 'A','B'. An empty list
        ' leaves an empty In () clause.
        For Each g In syncActivityRateChargeGuids
            If GuidList <> "" Then
                GuidList &= ","
            End If
            GuidList &= "'" & g.ToString & "'"
        Next


        Dim reply As New ServerReplyContext
        ' Applies the same hard-delete versus soft-delete choice as the single-record delete, to
        ' every listed key in one statement.
        If RecordInSync Then
            Using sqlDel As New SqliteCommand("Delete from " & LocalTableName & " where [ActivityRateCharge] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
                sqlDel.CommandType = CommandType.Text
                Try
                    Await sqlDel.ExecuteNonQueryAsync()
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlDel)
                End Try
            End Using
        Else
            Using sqlRecDel As New SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [ActivityRateCharge] In (" & GuidList & ")", LocalDatabase.LocalDatabaseConnection)
                sqlRecDel.CommandType = CommandType.Text
                Try
                    Await sqlRecDel.ExecuteNonQueryAsync()
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlRecDel)
                End Try
            End Using
        End If

        Return reply
    End Function

#End Region

#End Region

#Region " LookupTable Functions "

    ''' <summary>
    ''' Build a List of ActivityRateChargeModels to be attached to a Lookup Table
    ''' </summary>
    Public Async Function ActivityRateChargeLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKActivityRateChargeModel))
        Dim reply As New ServerLKModelListReplyContext(Of LKActivityRateChargeModel)

        ' Lookups only ever read rows whose RecordDeleted is 0.
        Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName = "tblActivityRateCharge"
        If UseMasterDatabase Then
            LocalTableName &= "Master"
        End If

        If ValidateReply.Success Then
            Dim sql As String = ""
            ' A sort clause from GetLookupListSortOrder takes precedence. When it returns an empty
            ' string, rows are ordered by the qualified ActivityRate column.
            Dim sqlOrderBy = GetLookupListSortOrder()
            If sqlOrderBy = "" Then
                sqlOrderBy = "order by " & LocalTableName & ".ActivityRate"
            End If
            sql = LookupSQL(UseMasterDatabase)
            ' A caller's Predicate is wrapped in parentheses so that an OR inside it cannot bypass
            ' the RecordDeleted filter. For example, Predicate Charge > 10 gives where (Charge >
            ' 10) and tblActivityRateCharge.RecordDeleted = 0 order by
            ' tblActivityRateCharge.ActivityRate.
            If Predicate = "" Then
                sql &= " where " & LocalTableName & ".RecordDeleted = 0 " & sqlOrderBy
            Else
                sql &= " where (" & Predicate & ") and " & LocalTableName & ".RecordDeleted = 0 " & sqlOrderBy
            End If

            Using sqlCmd = New SqliteCommand(sql, LocalDatabase.LocalDatabaseConnection)
                Try
                    sqlCmd.CommandType = CommandType.Text
                    Using sdr As SqliteDataReader = Await sqlCmd.ExecuteReaderAsync()
                        While sdr.Read
                            reply.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    ' The success reply carries the rows read so far. A row that ReadLookup cannot
                    ' parse stops the read, and the catch below reports it.
                    Return reply
                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCmd)
                    Return reply
                End Try
            End Using
        Else
            reply.Success = False
            reply.ErrorContext = ValidateReply.ErrorContext
            Return reply
        End If
    End Function

    ''' <summary>
    ''' Reads one non-deleted row by key. The primary key allows at most one match, so Model is
    ''' assigned at most once; with no match, Model stays as the new reply left it.
    ''' </summary>
    Public Async Function ActivityRateChargeLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKActivityRateChargeModel))
        Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName = "tblActivityRateCharge"
        If UseMasterDatabase Then
            LocalTableName &= "Master"
        End If
        If ValidateReply.Success Then

            Dim reply As New ServerLKModelReplyContext(Of LKActivityRateChargeModel)

            ' The LookupSQL text becomes the format string, and the key's ToString form is
            ' substituted, in quotes, for {0}.
            Using sqlCmd = New SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where ActivityRateCharge = '{0}' and " & LocalTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    sqlCmd.CommandType = CommandType.Text

                    Using sdr As SqliteDataReader = Await sqlCmd.ExecuteReaderAsync()
                        While sdr.Read
                            reply.Model = ReadLookup(sdr)
                        End While
                    End Using
                    Return reply

                Catch ex As Exception
                    reply.Success = False
                    reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCmd)
                    Return reply
                End Try
            End Using
        Else
            ' A validation failure returns a new reply carrying only the validation error.
            Return New ServerLKModelReplyContext(Of LKActivityRateChargeModel) With {.Success = False, .ErrorContext = ValidateReply.ErrorContext}
        End If
    End Function

    ''' <summary>
    ''' Gets the ActivityRateCharges for a Specific AcademicYear
    ''' </summary>
    Public Async Function ActivityRateChargeLookupByAcademicYearAsync(AcademicYear As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKActivityRateChargeModel))
        Dim reply As New ServerModelListReplyContext(Of LKActivityRateChargeModel)

        Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName = "tblActivityRateCharge"
        If UseMasterDatabase Then
            LocalTableName &= "Master"
        End If
        If Not ValidateReply.Success Then
            reply.Success = False
            reply.ErrorContext = ValidateReply.ErrorContext
            Return reply
        End If

        Dim sql As String = ""
        ' Falls back to an unqualified order by ActivityRate when no sort clause is configured.
        Dim sqlOrderBy = GetLookupListSortOrder()
        If sqlOrderBy = "" Then
            sqlOrderBy = "order by ActivityRate"
        End If
        sql = LookupSQL(UseMasterDatabase)
        ' String.Format fills the {0} placeholder with the Guid's default text form, which matches
        ' how the keys are stored.
        sql &= " where AcademicYear = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & sqlOrderBy

        Using sqlCmd = New SqliteCommand(String.Format(sql, AcademicYear), LocalDatabase.LocalDatabaseConnection)
            Try
                sqlCmd.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await sqlCmd.ExecuteReaderAsync()
                    While sdr.Read
                        reply.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
                Return reply
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCmd)
                Return reply
            End Try
        End Using

    End Function

    ''' <summary>
    ''' Gets the ActivityRateCharges for a Specific ActivityRate
    ''' </summary>
    Public Async Function ActivityRateChargeLookupByActivityRateAsync(ActivityRate As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKActivityRateChargeModel))
        ' Mirrors the AcademicYear lookup but filters on ActivityRate, the column covered by the
        ' second index.
        Dim reply As New ServerModelListReplyContext(Of LKActivityRateChargeModel)

        Dim ValidateReply As ServerObjectReplyContext(Of Boolean) = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName = "tblActivityRateCharge"
        If UseMasterDatabase Then
            LocalTableName &= "Master"
        End If
        If Not ValidateReply.Success Then
            reply.Success = False
            reply.ErrorContext = ValidateReply.ErrorContext
            Return reply
        End If

        Dim sql As String = ""
        Dim sqlOrderBy = GetLookupListSortOrder()
        If sqlOrderBy = "" Then
            sqlOrderBy = "order by ActivityRate"
        End If
        sql = LookupSQL(UseMasterDatabase)
        ' The ActivityRate Guid fills {0} in the same way, so it matches the stored text keys.
        sql &= " where ActivityRate = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & sqlOrderBy

        Using sqlCmd = New SqliteCommand(String.Format(sql, ActivityRate), LocalDatabase.LocalDatabaseConnection)
            Try
                sqlCmd.CommandType = CommandType.Text
                Using sdr As SqliteDataReader = Await sqlCmd.ExecuteReaderAsync()
                    While sdr.Read
                        reply.ModelList.Add(ReadLookup(sdr))
                    End While
                End Using
                Return reply
            Catch ex As Exception
                reply.Success = False
                reply.ErrorContext = GetErrorContext(ex, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                reply.ErrorContext.AdditionalInformation = DocumentSQLiteCommand(sqlCmd)
                Return reply
            End Try
        End Using

    End Function
#End Region
#End Region
End Class
