' Keeps a local SQLite table of audition applicant item time slot links and connects it to remote
' calls inherited from TortenixBaseProxy. ValidateLocalTable runs before every local read or
' write. It creates or rebuilds the table, or its Master-suffixed twin, when the version recorded
' in tblSyncTables differs from the one coded here, and it caches the table name so later calls
' skip the check. Remote get and save methods pass a route and arguments to base-class helpers.
' Sync methods write server records into the local table with sync and modification times, and
' lookup methods read non-deleted rows back through ReadLookup.
Imports System.Text
Imports Microsoft.Data.Sqlite
Imports Newtonsoft.Json
Imports Tortenix.Core
Imports Tortenix.Models

Public Class AuditionApplicantItemTimeSlotProxy
    Inherits TortenixBaseProxy

#Region "Constructor"

    ''' <summary>
    ''' Leaves APIKey at whatever the base class holds by default.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Stores the key on the inherited APIKey property and sets up nothing else.
    ''' </summary>
    Public Sub New(APIKey As String)
        Me.APIKey = APIKey
    End Sub

#End Region


#Region "Local Database object validation"

    ''' <summary>
    ''' Ensures the local table matches the schema coded below. ReplyObject is True when the table
    ''' was already current or already validated earlier, and False when it had to be created or
    ''' rebuilt. Success is False when any database step fails, and that step's ErrorContext is
    ''' copied into the reply. GetAuditionApplicantItemTimeSlotToSyncAsync forwards ReplyObject, so
    ''' a rebuilt table reaches the sync call as False.
    ''' </summary>
    Public Function ValidateLocalTable(Optional UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        '************************************************************************************************************************************************************
        'udpate this function with the current server version of the object be sure to update it in the classes below
        'API AuditionApplicantItemTimeSlotProxy.vb
        'Models syncModels.vb
        'WebModels Proxy
        'When a Local save is done to a table that doesnt validate that update should crash and not allow the save or commit to happen. This will keep the local and FTP server in sync
        '************************************************************************************************************************************************************
        Dim ServerReply As New ServerObjectReplyContext(Of Boolean) With {.ReplyObject = True}
        ' The Master flag only appends "Master" to the name, so tblAuditionApplicantItemTimeSlot
        ' and tblAuditionApplicantItemTimeSlotMaster are validated, cached and versioned
        ' separately.
        Dim LocalTableName = "tblAuditionApplicantItemTimeSlot"
        If UseMasterDatabase Then LocalTableName = LocalTableName & "Master"
        ' A cached name returns True without touching the database. For example, on a fresh
        ' database the first call builds the table and returns False, and every later call returns
        ' True.
        If LocalDatabase.ValidatedObjectList.Contains(LocalTableName) Then Return ServerReply

        ' Raising this number makes any local copy whose recorded version differs drop and
        ' recreate the table on its next validation, which discards its rows. The insert or update
        ' into tblSyncTables then records the new number.
        Dim CurrentVersionNo As Integer = 1
        Dim reply As ServerObjectReplyContext(Of Integer) = LocalDatabase.GetLocalObjectVersionNo(LocalTableName)
        ' A failed version lookup is passed back with ReplyObject False and the original error
        ' details.
        If Not reply.Success Then Return reply.asServerObjectReplyContext(Of Boolean)(False)
        Dim TableExists As ServerObjectReplyContext(Of Boolean) = LocalDatabase.TableExists(LocalTableName)
        If Not TableExists.Success Then Return TableExists

        ' The table is rebuilt when the version is wrong or the table is missing. For example, a
        ' recorded version 1 with an existing table skips the whole block, and a recorded version
        ' 0 drops and recreates it.
        If reply.ReplyObject <> CurrentVersionNo OrElse Not TableExists.ReplyObject Then
            If TableExists.ReplyObject = True Then
                ' The drop is only attempted when the table exists, so a missing table goes
                ' straight to creation.
                Dim sqlReply = LocalDatabase.ExecuteLocalSQL("Drop table " & LocalTableName & "")
                If Not sqlReply.Success Then
                    ServerReply.Success = False
                    ServerReply.ErrorContext = sqlReply.ErrorContext
                    Return ServerReply
                End If
            End If

            'Create new Table
            Dim sqlCreateNewTable As New StringBuilder
            sqlCreateNewTable.AppendLine("CREATE TABLE " & LocalTableName & "(")
            ' Keys are stored as text, so GUIDs are written with ToString and read back with
            ' Guid.Parse in ReadLookup.
            sqlCreateNewTable.AppendLine("  [AuditionApplicantItemTimeSlot] [text]  Not NULL Primary Key, ")
            sqlCreateNewTable.AppendLine("  [AuditionItemTimeSlot] [text]  Not NULL, ")
            sqlCreateNewTable.AppendLine("  [AuditionApplicantItem] [text]  Not NULL, ")
            ' RecordDeleted is the soft-delete flag. Lookups filter on it being 0, and the
            ' non-in-sync delete paths set it to 1.
            sqlCreateNewTable.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
            sqlCreateNewTable.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
            sqlCreateNewTable.AppendLine("  [LastSyncDateTime] [datetime] NULL)")
            Dim createReply = LocalDatabase.ExecuteLocalSQL(sqlCreateNewTable.ToString)
            If Not createReply.Success Then
                ServerReply.Success = False
                ServerReply.ErrorContext = createReply.ErrorContext
                Return ServerReply
            End If
            sqlCreateNewTable = New StringBuilder

            ' These two indexes match the columns that the ByAuditionItemTimeSlot and
            ' ByAuditionApplicantItem lookups filter on.
            sqlCreateNewTable.AppendLine("CREATE INDEX " & LocalTableName & "_AuditionItemTimeSlot On " & LocalTableName & " (AuditionItemTimeSlot)")
            createReply = LocalDatabase.ExecuteLocalSQL(sqlCreateNewTable.ToString)
            If Not createReply.Success Then
                ServerReply.Success = False
                ServerReply.ErrorContext = createReply.ErrorContext
                Return ServerReply
            End If
            sqlCreateNewTable = New StringBuilder

            sqlCreateNewTable.AppendLine("CREATE INDEX " & LocalTableName & "_AuditionApplicantItem On " & LocalTableName & " (AuditionApplicantItem)")
            createReply = LocalDatabase.ExecuteLocalSQL(sqlCreateNewTable.ToString)
            If Not createReply.Success Then
                ServerReply.Success = False
                ServerReply.ErrorContext = createReply.ErrorContext
                Return ServerReply
            End If

            'Update the Sync table.
            If reply.ReplyObject = -1 Then
                createReply = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & LocalTableName & "'," & CurrentVersionNo & ")")
                If Not createReply.Success Then
                    ServerReply.Success = False
                    ServerReply.ErrorContext = createReply.ErrorContext
                    Return ServerReply
                End If
            Else
                createReply = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=" & CurrentVersionNo & " where TableName = '" & LocalTableName & "'")
                If Not createReply.Success Then
                    ServerReply.Success = False
                    ServerReply.ErrorContext = createReply.ErrorContext
                    Return ServerReply
                End If
            End If

            ' Marks the reply as rebuilt while leaving Success untouched, so callers can tell a
            ' fresh table from a current one.
            ServerReply.ReplyObject = False
        End If

        'Finally, Add this table to the ValidatedObjectList sp We only test it once
        LocalDatabase.ValidatedObjectList.Add(LocalTableName & "")
        Return ServerReply
    End Function

#End Region

#Region "Lookup"

    ''' <summary>
    ''' Maps the three key columns of the current reader row into a lookup model. Text that is not a
    ''' valid GUID makes Guid.Parse throw, and the calling lookup's Catch then turns that into a
    ''' failed reply.
    ''' </summary>
    Public Shared Function ReadLookup(ByVal sdr As SqliteDataReader) As LKAuditionApplicantItemTimeSlotModel
        Dim Model = New LKAuditionApplicantItemTimeSlotModel With {
            .AuditionApplicantItemTimeSlot = Guid.Parse(CType(sdr("AuditionApplicantItemTimeSlot"), String)),
            .AuditionItemTimeSlot = Guid.Parse(CType(sdr("AuditionItemTimeSlot"), String)),
            .AuditionApplicantItem = Guid.Parse(CType(sdr("AuditionApplicantItem"), String))
        }
        Return Model
    End Function

    ''' <summary>
    ''' Returns the unfiltered select for the chosen table. Callers append their own where and order
    ''' clauses, so the result must stay a bare select with no trailing clause.
    ''' </summary>
    Public Function LookupSQL(Optional UseMasterDatabase As Boolean = False) As String
        Dim LocalTableName = "tblAuditionApplicantItemTimeSlot"
        If UseMasterDatabase Then LocalTableName = LocalTableName & "Master"
        Return "Select * from " & LocalTableName & ""
    End Function

    ''' <summary>
    ''' The arguments take query-string form. For example, IncludeArchive False, Offset 0 and Take
    ''' 50 give "IncludeArchive=False&amp;Offset=0&amp;Take=50" for the base GetListAsync.
    ''' </summary>
    Public Async Function GetAuditionApplicantItemTimeSlotListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemTimeSlotModel))
        'Setup Parameters
        Dim args = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await GetListAsync(Of AuditionApplicantItemTimeSlotModel)("AuditionApplicantItemTimeSlot/GetAuditionApplicantItemTimeSlotListAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetAuditionApplicantItemTimeSlotAsync(AuditionApplicantItemTimeSlot As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelReplyContext(Of AuditionApplicantItemTimeSlotModel))
        'Setup Parameters
        Dim args = String.Format("AuditionApplicantItemTimeSlot={0}", AuditionApplicantItemTimeSlot)
        ' The single-record get uses the bare controller name as its route, unlike the list calls,
        ' which add the action name.
        Return Await GetAsync(Of AuditionApplicantItemTimeSlotModel)("AuditionApplicantItemTimeSlot", args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetAuditionApplicantItemTimeSlotByAuditionItemTimeSlotAsync(AuditionItemTimeSlot As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemTimeSlotModel))
        'Setup Parameters
        Dim args = String.Format("AuditionItemTimeSlot={0}", AuditionItemTimeSlot)
        Return Await GetListAsync(Of AuditionApplicantItemTimeSlotModel)("AuditionApplicantItemTimeSlot/GetAuditionApplicantItemTimeSlotByAuditionItemTimeSlotAsync", args, UseMaster).ConfigureAwait(False)
    End Function

    Public Async Function GetAuditionApplicantItemTimeSlotByAuditionApplicantItemAsync(AuditionApplicantItem As Guid, Optional UseMaster As Boolean = False) As Task(Of ServerModelListReplyContext(Of AuditionApplicantItemTimeSlotModel))
        'Setup Parameters
        Dim args = String.Format("AuditionApplicantItem={0}", AuditionApplicantItem)
        Return Await GetListAsync(Of AuditionApplicantItemTimeSlotModel)("AuditionApplicantItemTimeSlot/GetAuditionApplicantItemTimeSlotByAuditionApplicantItemAsync", args, UseMaster).ConfigureAwait(False)
    End Function

#End Region

#Region "Public Save Functions"

    ''' <summary>
    ''' Change tracking on the model is reset only after the base UpdateAsync reports success, so a
    ''' failed save leaves the model still marked as changed and it can be retried.
    ''' </summary>
    Public Async Function UpdateAuditionApplicantItemTimeSlotAsync(AuditionApplicantItemTimeSlotModel As AuditionApplicantItemTimeSlotModel, Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        Dim cmd = Await UpdateAsync(Of AuditionApplicantItemTimeSlotModel)("AuditionApplicantItemTimeSlot", AuditionApplicantItemTimeSlotModel, UseMaster).ConfigureAwait(False)
        If cmd.Success Then AuditionApplicantItemTimeSlotModel.AcceptAllChanges()
        Return cmd
    End Function

    ''' <summary>
    ''' An empty list returns a new ServerReplyContext without calling the server. Otherwise only
    ''' added, modified or deleted models are sent, but on success every model in the list,
    ''' including unchanged ones, has its changes accepted.
    ''' </summary>
    Public Async Function UpdateAuditionApplicantItemTimeSlotListAsync(AuditionApplicantItemTimeSlotModels As List(Of AuditionApplicantItemTimeSlotModel), Optional UseMaster As Boolean = False) As Task(Of ServerReplyContext)
        If AuditionApplicantItemTimeSlotModels.Count > 0 Then
            Dim cmd = Await UpdateListAsync(Of AuditionApplicantItemTimeSlotModel)("AuditionApplicantItemTimeSlot", AuditionApplicantItemTimeSlotModels.Where(Function(m) m.IsAddedOrModified() Or m.IsDeleted()).ToList(), UseMaster).ConfigureAwait(False)
            If cmd.Success Then
                For Each i In AuditionApplicantItemTimeSlotModels
                    i.AcceptAllChanges()
                Next
            End If
            Return cmd
        Else
            Return New ServerReplyContext
        End If
    End Function

#End Region

#Region "Sync Functions"

    ''' <summary>
    ''' Validates the local table first. The base GetToSyncAsync then receives ReplyObject, which is
    ''' True when the table was already current and False when it was just built. On a validation
    ''' failure an empty list reply carries the validation error instead.
    ''' </summary>
    Public Async Function GetAuditionApplicantItemTimeSlotToSyncAsync(LastSyncDateTime As DateTime, Offset As Integer, Take As Integer, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of syncAuditionApplicantItemTimeSlotModel))

        Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
        If ValidatedReply.Success Then
            Return Await GetToSyncAsync(Of syncAuditionApplicantItemTimeSlotModel)("AuditionApplicantItemTimeSlot", ValidatedReply.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim reply = New ServerLKModelListReplyContext(Of syncAuditionApplicantItemTimeSlotModel)()
            reply.SetError(ValidatedReply.ErrorContext, "")
            Return reply
        End If

    End Function

    Public Async Function UpdateAuditionApplicantItemTimeSlotToSyncAsync(RecordInSync As Boolean, syncAuditionApplicantItemTimeSlotModel As syncAuditionApplicantItemTimeSlotModel, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        ' Wraps the single record in a one-item list so that it follows exactly the same check,
        ' update or insert path as a batch.
        Return Await UpdateAuditionApplicantItemTimeSlotListToSyncAsync(RecordInSync, New List(Of syncAuditionApplicantItemTimeSlotModel) From {syncAuditionApplicantItemTimeSlotModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Writes each server record into the local table. A record is updated when its key already
    ''' exists there and inserted otherwise. Records are written one at a time with no surrounding
    ''' transaction shown, so rows written before a failure remain in the table.
    ''' </summary>
    Public Async Function UpdateAuditionApplicantItemTimeSlotListToSyncAsync(RecordInSync As Boolean, syncAuditionApplicantItemTimeSlotModels As List(Of syncAuditionApplicantItemTimeSlotModel), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        'Do local validation here
        Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidatedReply.Success Then Return ValidatedReply.ToServerReplyContext
        Dim LocalTableName = "tblAuditionApplicantItemTimeSlot"
        If UseMasterDatabase Then LocalTableName &= "Master"

        'Setup the commands here.
        Dim checkcmd As New Microsoft.Data.Sqlite.SqliteCommand("Select [AuditionApplicantItemTimeSlot] from " & LocalTableName & " where AuditionApplicantItemTimeSlot = @AuditionApplicantItemTimeSlot", LocalDatabase.LocalDatabaseConnection)
        checkcmd.CommandType = CommandType.Text
        ' The update leaves RecordDeleted as it is, so a locally soft-deleted row stays flagged
        ' after a sync update.
        Dim updatecmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & LocalTableName & " Set [AuditionApplicantItemTimeSlot] = @AuditionApplicantItemTimeSlot,[AuditionItemTimeSlot] = @AuditionItemTimeSlot,[AuditionApplicantItem] = @AuditionApplicantItem,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [AuditionApplicantItemTimeSlot]= @AuditionApplicantItemTimeSlot", LocalDatabase.LocalDatabaseConnection)
        updatecmd.CommandType = CommandType.Text
        ' New rows always start with RecordDeleted 0, so inserted records are immediately visible
        ' to the lookups.
        Dim insertcmd As New Microsoft.Data.Sqlite.SqliteCommand("Insert into " & LocalTableName & "([AuditionApplicantItemTimeSlot],[AuditionItemTimeSlot],[AuditionApplicantItem],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@AuditionApplicantItemTimeSlot,@AuditionItemTimeSlot,@AuditionApplicantItem,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
        insertcmd.CommandType = CommandType.Text
        Dim reply = New ServerReplyContext

        Try
            For Each syncModel In syncAuditionApplicantItemTimeSlotModels

                Dim Insertable As Boolean = False
                ' For a database flagged as new, the existence check is skipped and every record
                ' takes the insert path.
                If LocalDatabase.IsNewDatabase Then
                    Insertable = False
                Else
                    'test that the local server has all the records in this batch
                    checkcmd.Parameters.Clear()
                    checkcmd.Parameters.AddWithValue("@AuditionApplicantItemTimeSlot", syncModel.AuditionApplicantItemTimeSlot.ToString)

                    Try
                        ' Any returned row means the key is already present. The flag, despite its
                        ' name, then selects the update path rather than the insert.
                        Using sdr = Await checkcmd.ExecuteReaderAsync
                            While sdr.Read
                                Insertable = True
                            End While
                        End Using
                    Catch er As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(er, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(checkcmd)
                        Return reply
                    End Try

                End If

                ' True means the row exists and is updated in place. False means it is inserted.
                If Insertable Then
                    updatecmd.Parameters.Clear()
                    'Setup Paramaters here.

                    Try
                        'updatecmd
                        updatecmd.Parameters.AddWithValue("@AuditionApplicantItemTimeSlot", syncModel.AuditionApplicantItemTimeSlot.ToString)
                        updatecmd.Parameters.AddWithValue("@AuditionItemTimeSlot", syncModel.AuditionItemTimeSlot.ToString)
                        updatecmd.Parameters.AddWithValue("@AuditionApplicantItem", syncModel.AuditionApplicantItem.ToString)
                        ' When the record is in sync, ModifiedDateTime is cleared and
                        ' LastSyncDateTime is set to now. Otherwise the row is stamped as modified
                        ' now and keeps the model's own LastSyncDateTime.
                        If RecordInSync Then
                            updatecmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            ' Times are stored at minute precision. For example, a clock time of
                            ' 14:05:37 is written as "yyyy-MM-dd 14:05", with the seconds dropped.
                            updatecmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            updatecmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            updatecmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncModel.LastSyncDateTime))
                        End If

                        Await updatecmd.ExecuteNonQueryAsync
                    Catch er As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(er, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(updatecmd)
                        Return reply
                    End Try
                Else
                    Try
                        insertcmd.Parameters.Clear()
                        'Setup Paramaters here.

                        'insertcmd
                        insertcmd.Parameters.AddWithValue("@AuditionApplicantItemTimeSlot", syncModel.AuditionApplicantItemTimeSlot.ToString)
                        insertcmd.Parameters.AddWithValue("@AuditionItemTimeSlot", syncModel.AuditionItemTimeSlot.ToString)
                        insertcmd.Parameters.AddWithValue("@AuditionApplicantItem", syncModel.AuditionApplicantItem.ToString)

                        'Setup when to accept changes code if it is a synced change from Center like records modified and deleted locally already
                        'should we accept these changes.
                        If RecordInSync Then
                            insertcmd.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                            insertcmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                        Else
                            insertcmd.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                            insertcmd.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", syncModel.LastSyncDateTime))

                        End If
                        Await insertcmd.ExecuteNonQueryAsync
                    Catch er As Exception
                        reply.Success = False
                        reply.ErrorContext = ProxyHelper.GetErrorContext(er, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                        reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(insertcmd)
                        ' An insert failure leaves the loop instead of returning, so the remaining
                        ' records are skipped and the reply built here is returned after Finally
                        ' runs.
                        Exit For

                    End Try
                End If
            Next

        Catch er2 As Exception
            ' Catches errors raised outside the inner Try blocks and records the connection string
            ' instead of a command description.
            reply.Success = False
            reply.ErrorContext = ProxyHelper.GetErrorContext(er2, System.Reflection.MethodBase.GetCurrentMethod.ToString)
            reply.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
        Finally
            ' Finally runs on the early Return paths as well, so all three commands are disposed
            ' whichever way the method leaves.
            checkcmd.Dispose()
            updatecmd.Dispose()
            insertcmd.Dispose()
        End Try

        Return reply
    End Function

    ''' <summary>
    ''' Removes one record locally. An in-sync record is physically deleted, and otherwise the row
    ''' is only flagged RecordDeleted = 1 so that it stays in the table. An unknown key changes
    ''' nothing and still returns a successful reply.
    ''' </summary>
    Public Async Function DeleteAuditionApplicantItemTimeSlotToSyncAsync(RecordInSync As Boolean, AuditionApplicantItemTimeSlot As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)
        'Do local validation here
        Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidatedReply.Success Then Return ValidatedReply.ToServerReplyContext
        Dim LocalTableName = "tblAuditionApplicantItemTimeSlot"
        If UseMasterDatabase Then LocalTableName &= "Master"
        'Setup the commands here.
        Dim reply = New ServerReplyContext
        ' In-sync deletion removes the row outright. The else branch only hides it from the
        ' lookups.
        If RecordInSync Then

            Using Deletecmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & LocalTableName & " where [AuditionApplicantItemTimeSlot] = @AuditionApplicantItemTimeSlot", LocalDatabase.LocalDatabaseConnection)
                Deletecmd.CommandType = CommandType.Text
                Try
                    Deletecmd.Parameters.AddWithValue("@AuditionApplicantItemTimeSlot", AuditionApplicantItemTimeSlot.ToString)
                    Await Deletecmd.ExecuteNonQueryAsync
                Catch er As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(er, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Deletecmd)

                End Try
            End Using

        Else

            Using Updatecmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [AuditionApplicantItemTimeSlot] = @AuditionApplicantItemTimeSlot", LocalDatabase.LocalDatabaseConnection)
                Updatecmd.CommandType = CommandType.Text
                Try
                    Updatecmd.Parameters.AddWithValue("@AuditionApplicantItemTimeSlot", AuditionApplicantItemTimeSlot.ToString)
                    Await Updatecmd.ExecuteNonQueryAsync
                Catch er As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(er, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Updatecmd)

                End Try
            End Using

        End If
        Return reply
    End Function

    ''' <summary>
    ''' Removes many records in one statement, using the same rule as the single delete: a physical
    ''' delete when in sync, and otherwise a RecordDeleted flag.
    ''' </summary>
    Public Async Function DeleteAuditionApplicantItemTimeSlotListToSyncAsync(RecordInSync As Boolean, syncAuditionApplicantItemTimeSlotGuids As List(Of Guid), Optional UseMasterDatabase As Boolean = False) As Task(Of ServerReplyContext)

        'Do local validation here
        Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidatedReply.Success Then Return ValidatedReply.ToServerReplyContext
        Dim LocalTableName = "tblAuditionApplicantItemTimeSlot"
        If UseMasterDatabase Then LocalTableName &= "Master"
        'Setup the commands here.
        Dim Values = ""
        ' Builds a quoted, comma-separated key list for the IN clause. For example, two GUIDs a
        ' and b become "'a','b'". Only the first item has no leading comma.
        For Each i In syncAuditionApplicantItemTimeSlotGuids
            If Values <> "" Then Values &= ","
            Values &= "'" & i.ToString & "'"
        Next

        Dim reply = New ServerReplyContext
        If RecordInSync Then

            Using Deletecmd As New Microsoft.Data.Sqlite.SqliteCommand("Delete from " & LocalTableName & " where [AuditionApplicantItemTimeSlot] In (" & Values & ")", LocalDatabase.LocalDatabaseConnection)
                Deletecmd.CommandType = CommandType.Text
                Try
                    Await Deletecmd.ExecuteNonQueryAsync
                Catch er As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(er, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Deletecmd)

                End Try
            End Using
        Else
            Using Updatecmd As New Microsoft.Data.Sqlite.SqliteCommand("Update " & LocalTableName & " Set RecordDeleted = 1 where [AuditionApplicantItemTimeSlot] In (" & Values & ")", LocalDatabase.LocalDatabaseConnection)
                Updatecmd.CommandType = CommandType.Text
                Try
                    Await Updatecmd.ExecuteNonQueryAsync
                Catch er As Exception
                    reply.Success = False
                    reply.ErrorContext = ProxyHelper.GetErrorContext(er, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    reply.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(Updatecmd)

                End Try
            End Using
        End If
        Return reply
    End Function

#End Region

#Region "Public Get Table Functions Local"

    ''' <summary>
    ''' Returns all non-deleted rows, optionally narrowed by a raw SQL predicate that is placed
    ''' directly into the where clause. The order comes from GetLookupListSortOrder, falling back to
    ''' AuditionItemTimeSlot. A validation failure returns an empty list carrying the validation
    ''' error.
    ''' </summary>
    Public Async Function AuditionApplicantItemTimeSlotLookupAsync(Optional Predicate As String = "", Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelListReplyContext(Of LKAuditionApplicantItemTimeSlotModel))

        Dim Model = New ServerLKModelListReplyContext(Of LKAuditionApplicantItemTimeSlotModel)
        Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName = "tblAuditionApplicantItemTimeSlot"
        If UseMasterDatabase Then LocalTableName &= "Master"
        If ValidatedReply.Success Then
            Dim SQL = ""
            ' An empty sort order from the base class falls back to ordering by
            ' AuditionItemTimeSlot, qualified with the table name.
            Dim SortOrder = GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by " & LocalTableName & ".AuditionItemTimeSlot"
            End If
            SQL = LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                SQL = SQL & " where " & LocalTableName & ".RecordDeleted = 0 " & SortOrder
            Else
                ' The predicate is wrapped in parentheses so that an OR inside it cannot bypass
                ' the deleted filter. For example, "A or B" becomes "where (A or B) and
                ' ...RecordDeleted = 0".
                SQL = SQL & " where (" & Predicate & ") and " & LocalTableName & ".RecordDeleted = 0 " & SortOrder
            End If
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(SQL, LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            Model.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return Model
                Catch er As Exception
                    Model.Success = False
                    Model.ErrorContext = ProxyHelper.GetErrorContext(er, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Model.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return Model
                End Try
            End Using

        Else
            Model.Success = False
            Model.ErrorContext = ValidatedReply.ErrorContext
            Return Model
        End If

    End Function


    ''' <summary>
    ''' Fetches one non-deleted row by its key. When no row matches, Model keeps whatever the new
    ''' reply context started with and Success is not changed.
    ''' </summary>
    Public Async Function AuditionApplicantItemTimeSlotLookupItemAsync(ID As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerLKModelReplyContext(Of LKAuditionApplicantItemTimeSlotModel))
        Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
        If Not ValidatedReply.Success Then Return New ServerLKModelReplyContext(Of LKAuditionApplicantItemTimeSlotModel) With {.Success = False, .ErrorContext = ValidatedReply.ErrorContext}
        Dim LocalTableName = "tblAuditionApplicantItemTimeSlot"
        If UseMasterDatabase Then LocalTableName &= "Master"
        Dim Model = New ServerLKModelReplyContext(Of LKAuditionApplicantItemTimeSlotModel)
        ' String.Format puts the GUID text between the quotes, matching the text keys written by
        ' the sync methods.
        Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(LookupSQL(UseMasterDatabase) & " where AuditionApplicantItemTimeSlot = '{0}' and " & LocalTableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
            Try
                cmd.CommandType = CommandType.Text
                Using sdr = Await cmd.ExecuteReaderAsync
                    ' The primary key allows at most one match, so the loop assigns Model at most
                    ' once.
                    While sdr.Read
                        Model.Model = ReadLookup(sdr)
                    End While
                End Using
                Return Model
            Catch er As Exception
                Model.Success = False
                Model.ErrorContext = ProxyHelper.GetErrorContext(er, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                Model.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                Return Model
            End Try
        End Using
    End Function

    ''' <summary>
    ''' Lists the non-deleted rows for one AuditionItemTimeSlot, using the same validation, sort
    ''' fallback and error handling as the general lookup.
    ''' </summary>
    Public Async Function AuditionApplicantItemTimeSlotLookupByAuditionItemTimeSlotAsync(AuditionItemTimeSlot As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantItemTimeSlotModel))

        Dim Model = New ServerModelListReplyContext(Of LKAuditionApplicantItemTimeSlotModel)
        Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName = "tblAuditionApplicantItemTimeSlot"
        If UseMasterDatabase Then LocalTableName &= "Master"
        If ValidatedReply.Success Then
            Dim SQL = ""
            Dim SortOrder = GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by AuditionItemTimeSlot"
            End If
            SQL = LookupSQL(UseMasterDatabase)
            ' The {0} placeholder is filled with the GUID by String.Format below. SortOrder is
            ' appended after it, so any braces in the sort order string would also be read by
            ' String.Format.
            SQL = SQL & " where AuditionItemTimeSlot = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & SortOrder
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(SQL, AuditionItemTimeSlot), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            Model.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return Model
                Catch er As Exception
                    Model.Success = False
                    Model.ErrorContext = ProxyHelper.GetErrorContext(er, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Model.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return Model
                End Try
            End Using
        Else
            Model.Success = False
            Model.ErrorContext = ValidatedReply.ErrorContext
            Return Model
        End If

    End Function

    ''' <summary>
    ''' Lists the non-deleted rows for one AuditionApplicantItem. The default sort is still by
    ''' AuditionItemTimeSlot, which orders one applicant item's slots by their time slot key.
    ''' </summary>
    Public Async Function AuditionApplicantItemTimeSlotLookupByAuditionApplicantItemAsync(AuditionApplicantItem As Guid, Optional UseMasterDatabase As Boolean = False) As Task(Of ServerModelListReplyContext(Of LKAuditionApplicantItemTimeSlotModel))

        Dim Model = New ServerModelListReplyContext(Of LKAuditionApplicantItemTimeSlotModel)
        Dim ValidatedReply = ValidateLocalTable(UseMasterDatabase)
        Dim LocalTableName = "tblAuditionApplicantItemTimeSlot"
        If UseMasterDatabase Then LocalTableName &= "Master"
        If ValidatedReply.Success Then
            Dim SQL = ""
            Dim SortOrder = GetLookupListSortOrder()
            If SortOrder = "" Then
                SortOrder = "order by AuditionItemTimeSlot"
            End If
            SQL = LookupSQL(UseMasterDatabase)
            ' The GUID goes into the quoted {0} slot through String.Format, and the deleted filter
            ' is qualified with the table name as in the other lookups.
            SQL = SQL & " where AuditionApplicantItem = '{0}' and " & LocalTableName & ".RecordDeleted=0 " & SortOrder
            Using cmd As New Microsoft.Data.Sqlite.SqliteCommand(String.Format(SQL, AuditionApplicantItem), LocalDatabase.LocalDatabaseConnection)
                Try
                    cmd.CommandType = CommandType.Text
                    Using sdr = Await cmd.ExecuteReaderAsync
                        While sdr.Read
                            Model.ModelList.Add(ReadLookup(sdr))
                        End While
                    End Using
                    Return Model
                Catch er As Exception
                    Model.Success = False
                    Model.ErrorContext = ProxyHelper.GetErrorContext(er, System.Reflection.MethodBase.GetCurrentMethod.ToString)
                    Model.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(cmd)
                    Return Model
                End Try
            End Using
        Else
            Model.Success = False
            Model.ErrorContext = ValidatedReply.ErrorContext
            Return Model
        End If

    End Function

#End Region
End Class
