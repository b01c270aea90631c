' Keeps a local SQLite table of vision period records in step with a remote service, and serves
' lookup lists from that table. Every local operation first calls ValidateLocalTable, which
' creates or rebuilds the table when its registered version differs from 1 or the table is
' missing, then remembers the table name so later calls skip the check. The
' UseMaster/UseMasterDatabase flag switches each local statement from tblVisionPeriod to
' tblVisionPeriodMaster, and the two tables are validated separately. Sync writes mark a row as in
' step (null ModifiedDateTime) or as locally changed (ModifiedDateTime set), and deletes either
' remove the row or set RecordDeleted = 1, which lookups filter out. The proxy functions only
' build query strings and hand them to the inherited remote calls.
Imports Tortenix.Core
Imports Tortenix.Models
Imports Microsoft.Data.Sqlite
Imports System.Text
Public Class VisionPeriodProxy
    Inherits TortenixBaseProxy

    Sub New()
    End Sub

    ''' <summary>
    ''' Stores the key in the inherited APIKey property; the parameterless constructor above leaves
    ''' it as the base class has it.
    ''' </summary>
    Sub New(ByVal APIKey As String)
        Me.APIKey = APIKey
    End Sub

#Region "Local Database"
    ''' <summary>
    ''' ReplyObject is True when the table was already valid or already checked, and False when it
    ''' was just created or rebuilt and therefore holds no rows; GetVisionPeriodToSyncAsync passes
    ''' that flag on. Any failing step returns at once with Success False and the failing call's
    ''' error context.
    ''' </summary>
    Public Function ValidateLocalTable(Optional ByVal UseMasterDatabase As Boolean = False) As ServerObjectReplyContext(Of Boolean)
        Dim ret As New ServerObjectReplyContext(Of Boolean)
        ret.ReplyObject = True
        Dim TableName = "tblVisionPeriod"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        ' ValidatedObjectList is shared through LocalDatabase, so once a name is listed here no
        ' later call in the process repeats the version and existence checks for it.
        If Not LocalDatabase.ValidatedObjectList.Contains(TableName) Then
            ' Schema version expected in tblSyncTables; the registration statements below write
            ' the literal 1, so raising this value means changing them as well.
            Dim NeededVersionNo = 1
            'Check if Object Exists
            Dim LocalObjectVersionNo = LocalDatabase.GetLocalObjectVersionNo(TableName)
            If Not LocalObjectVersionNo.Success Then
                ret = LocalObjectVersionNo.asServerObjectReplyContext(False)
                Return ret
            End If
            Dim TableExists = LocalDatabase.TableExists(TableName)
            If Not TableExists.Success Then
                Return TableExists
            End If
            ' Example: version 0 with the table present drops, recreates and updates the version
            ' to 1; version -1 with no table only creates it and inserts the version row; version
            ' 1 with the table present skips straight to being listed as validated.
            If LocalObjectVersionNo.ReplyObject <> NeededVersionNo OrElse TableExists.ReplyObject = False Then
                If TableExists.ReplyObject = True Then
                    ' Dropping discards every local row, so the data has to come back through
                    ' sync, which is why ReplyObject is set to False afterwards.
                    Dim dropr = LocalDatabase.ExecuteLocalSQL("Drop table " & TableName & "")
                    If Not dropr.Success Then
                        ret.Success = dropr.Success
                        ret.ErrorContext = dropr.ErrorContext
                        Return ret
                    End If
                End If
                ' VisionPeriod holds the Guid in its text form and is the primary key, so each
                ' Guid occurs at most once; RecordDeleted is the soft-delete flag and a null
                ' ModifiedDateTime marks a row written as in step.
                Dim sb As New StringBuilder
                sb.AppendLine("CREATE TABLE " & TableName & "(")
                sb.AppendLine("  [VisionPeriod] [text]  Not NULL Primary Key, ")
                sb.AppendLine("  [VisionPeriodDsc] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [FromDate] [datetime]  Not NULL, ")
                sb.AppendLine("  [ToDate] [datetime]  Not NULL, ")
                sb.AppendLine("  [Focus] [nvarchar]  Not NULL, ")
                sb.AppendLine("  [Archive] [bit]  Not NULL, ")
                sb.AppendLine("  [RecordDeleted] [boolean] NOT NULL, ")
                sb.AppendLine("  [ModifiedDateTime] [datetime] NULL, ")
                sb.AppendLine("  [LastSyncDateTime] [datetime] NULL)")

                Dim creater = LocalDatabase.ExecuteLocalSQL(sb.ToString)
                If Not creater.Success Then
                    ret.Success = creater.Success
                    ret.ErrorContext = creater.ErrorContext
                    Return ret
                End If
                If LocalObjectVersionNo.ReplyObject = -1 Then
                    creater = LocalDatabase.ExecuteLocalSQL("Insert into tblSyncTables values ('" & TableName & "'" & ",1" & ")")
                    If Not creater.Success Then
                        ret.Success = creater.Success
                        ret.ErrorContext = creater.ErrorContext
                        Return ret
                    End If
                Else
                    creater = LocalDatabase.ExecuteLocalSQL("Update tblSyncTables Set VersionNo=1 where TableName = '" & TableName & "'")
                    If Not creater.Success Then
                        ret.Success = creater.Success
                        ret.ErrorContext = creater.ErrorContext
                        Return ret
                    End If
                End If
                ' Tells callers the table is new and empty.
                ret.ReplyObject = False
            End If
            ' Reached only when every step above succeeded, since each failure returns first; a
            ' failed validation is therefore retried on the next call.
            LocalDatabase.ValidatedObjectList.Add(TableName & "")
        End If
        Return ret
    End Function

    ''' <summary>
    ''' Maps the current reader row to a lookup model. VisionPeriod is parsed back from its stored
    ''' text with Guid.Parse, which throws on malformed text; the other columns are assigned from
    ''' the reader values as they are, and RecordDeleted, ModifiedDateTime and LastSyncDateTime are
    ''' not read.
    ''' </summary>
    Public Shared Function ReadLookup(sdr As SqliteDataReader) As Tortenix.Models.LKVisionPeriodModel
        Dim ret As New LKVisionPeriodModel With {
        .VisionPeriod = Guid.Parse(sdr("VisionPeriod")),
        .VisionPeriodDsc = sdr("VisionPeriodDsc"),
        .FromDate = sdr("FromDate"),
        .ToDate = sdr("ToDate"),
        .Focus = sdr("Focus"),
        .Archive = sdr("Archive")
        }
        Return ret
    End Function

    ''' <summary>
    ''' Returns an unfiltered select; both lookup methods append their own where clause to it.
    ''' </summary>
    Public Function LookupSQL(Optional ByVal UseMasterDatabase As Boolean = False) As String
        Dim TableName = "tblVisionPeriod"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        Return "Select * from " & TableName & ""
    End Function


#End Region

#Region "Proxy Functions"

    ''' <summary>
    ''' Offset and Take page through the remote list. Example: IncludeArchive True, Offset 0, Take
    ''' 50 gives "IncludeArchive=True&amp;Offset=0&amp;Take=50", since String.Format writes Booleans
    ''' as True or False.
    ''' </summary>
    Public Async Function GetVisionPeriodListAsync(IncludeArchive As Boolean, Offset As Integer, Take As Integer, Optional ByVal UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerModelListReplyContext(Of VisionPeriodModel))
        Dim cmd As String = ""
        cmd = String.Format("IncludeArchive={0}&Offset={1}&Take={2}", IncludeArchive, Offset, Take)
        Return Await Me.GetListAsync(Of VisionPeriodModel)("VisionPeriod/GetVisionPeriodListAsync", cmd, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The Guid goes into the query in its default hyphenated form.
    ''' </summary>
    Public Async Function GetVisionPeriodAsync(VisionPeriod As Guid, Optional ByVal UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerModelReplyContext(Of VisionPeriodModel))
        Dim cmd As String = ""
        cmd = String.Format("VisionPeriod={0}", VisionPeriod)
        Return Await Me.GetAsync(Of VisionPeriodModel)("VisionPeriod", cmd, UseMaster).ConfigureAwait(False)
    End Function

    ''' <summary>
    ''' The model's changes are accepted only after the server reports success, so after a failure
    ''' the model is left as it was and the same save can be sent again.
    ''' </summary>
    Public Async Function UpdateVisionPeriodAsync(VisionPeriodModel As VisionPeriodModel, Optional ByVal UseMaster As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim result = Await Me.UpdateAsync(Of VisionPeriodModel)("VisionPeriod", VisionPeriodModel, UseMaster).ConfigureAwait(False)
        If result.Success Then
            VisionPeriodModel.AcceptAllChanges()
        End If
        Return result
    End Function

#End Region

#Region "Synchronization Functions"

    ''' <summary>
    ''' Validates the local table first so the table exists before syncing, and passes the
    ''' validation flag (False right after a rebuild) to GetToSyncAsync together with the last sync
    ''' time and paging values.
    ''' </summary>
    Public Async Function GetVisionPeriodToSyncAsync(LastSyncDateTime As Date, Offset As Integer, Take As Integer, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.syncVisionPeriodModel))
        Dim rc As Tortenix.Xperios.Core.ServerObjectReplyContext(Of Boolean)
        rc = Me.ValidateLocalTable(UseMasterDatabase)
        If rc.Success Then
            Return Await Me.GetToSyncAsync(Of Tortenix.Models.syncVisionPeriodModel)("VisionPeriod", rc.ReplyObject, LastSyncDateTime, Offset, Take, UseMasterDatabase).ConfigureAwait(False)
        Else
            Dim ret1 As New Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.syncVisionPeriodModel)
            ' The validation error context is copied over with an empty message.
            ret1.SetError(rc.ErrorContext, "")
            Return ret1
        End If
    End Function

    ''' <summary>
    ''' Wraps the single model in a one-element list so one upsert path serves both the single and
    ''' the list calls.
    ''' </summary>
    Public Async Function UpdateVisionPeriodToSyncAsync(RecordInSync As Boolean, syncVisionPeriodModel As Tortenix.Models.syncVisionPeriodModel, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Return Await Me.UpdateVisionPeriodListToSyncAsync(RecordInSync, New Generic.List(Of syncVisionPeriodModel) From {syncVisionPeriodModel}, UseMasterDatabase)
    End Function

    ''' <summary>
    ''' Upserts each model in list order: a select decides whether the row exists, then the update
    ''' or insert command runs. The three commands are built once and reused, with their parameters
    ''' cleared for each row. No transaction wraps the loop, so rows written before a failing row
    ''' stay written.
    ''' </summary>
    Public Async Function UpdateVisionPeriodListToSyncAsync(RecordInSync As Boolean, syncVisionPeriodModels As Generic.List(Of Tortenix.Models.syncVisionPeriodModel), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)
        If rc.Success Then
            Dim TableName = "tblVisionPeriod"
            If UseMasterDatabase Then
                TableName &= "Master"
            End If
            Using GetObject As New SqliteCommand("Select [VisionPeriod] from " & TableName & " where VisionPeriod = @VisionPeriod", LocalDatabase.LocalDatabaseConnection)
                GetObject.CommandType = Data.CommandType.Text
                ' The update leaves RecordDeleted untouched, so a row already soft-deleted stays
                ' hidden from lookups after being updated.
                Using UpdateObject As New SqliteCommand("Update " & TableName & " Set [VisionPeriod] = @VisionPeriod,[VisionPeriodDsc] = @VisionPeriodDsc,[FromDate] = @FromDate,[ToDate] = @ToDate,[Focus] = @Focus,[Archive] = @Archive,[ModifiedDateTime] = @ModifiedDateTime, [LastSyncDateTime] = @LastSyncDateTime Where  [VisionPeriod]= @VisionPeriod", LocalDatabase.LocalDatabaseConnection)
                    UpdateObject.CommandType = Data.CommandType.Text
                    ' New rows always start with RecordDeleted = 0.
                    Using InsertObject As New SqliteCommand("Insert into " & TableName & "([VisionPeriod],[VisionPeriodDsc],[FromDate],[ToDate],[Focus],[Archive],[ModifiedDateTime],[LastSyncDateTime],[RecordDeleted]) values (@VisionPeriod,@VisionPeriodDsc,@FromDate,@ToDate,@Focus,@Archive,@ModifiedDateTime,@LastSyncDateTime,0)", LocalDatabase.LocalDatabaseConnection)
                        InsertObject.CommandType = Data.CommandType.Text
                        Dim ret As New ServerReplyContext
                        Try
                            For Each row In syncVisionPeriodModels
                                Dim rowExists = False
                                ' For a new database the existence query is skipped and every row
                                ' goes to the insert branch.
                                If Not LocalDatabase.IsNewDatabase Then
                                    GetObject.Parameters.Clear()
                                    GetObject.Parameters.AddWithValue("@VisionPeriod", row.VisionPeriod.ToString)
                                    Try
                                        Using sdr = Await GetObject.ExecuteReaderAsync
                                            ' Any returned row marks the Guid as present; the
                                            ' primary key allows at most one.
                                            Do While sdr.Read
                                                rowExists = True
                                            Loop
                                        End Using
                                    Catch ex As Exception
                                        ' A failed existence check stops the whole batch and
                                        ' returns, with the command text documented in
                                        ' AdditionalInformation.
                                        ret.Success = False
                                        ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                                        ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(GetObject)
                                        Return ret
                                    End Try
                                End If
                                If rowExists Then
                                    UpdateObject.Parameters.Clear()
                                    Try
                                        UpdateObject.Parameters.AddWithValue("@VisionPeriod", row.VisionPeriod.ToString)
                                        UpdateObject.Parameters.AddWithValue("@VisionPeriodDsc", row.VisionPeriodDsc)
                                        ' Dates are stored as "yyyy-MM-dd HH:mm" text, so seconds
                                        ' are dropped: a time of 14:05:59 is stored as 14:05.
                                        UpdateObject.Parameters.AddWithValue("@FromDate", String.Format("{0:yyyy-MM-dd HH:mm}", row.FromDate))
                                        UpdateObject.Parameters.AddWithValue("@ToDate", String.Format("{0:yyyy-MM-dd HH:mm}", row.ToDate))
                                        UpdateObject.Parameters.AddWithValue("@Focus", row.Focus)
                                        UpdateObject.Parameters.AddWithValue("@Archive", row.Archive)
                                        ' RecordInSync True clears ModifiedDateTime and stamps
                                        ' LastSyncDateTime with the current time; False stamps
                                        ' ModifiedDateTime with the current time to mark a local
                                        ' change and keeps the row's own LastSyncDateTime.
                                        If RecordInSync Then
                                            UpdateObject.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            UpdateObject.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                        Else
                                            UpdateObject.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                            UpdateObject.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", row.LastSyncDateTime))
                                        End If
                                        Await UpdateObject.ExecuteNonQueryAsync
                                    Catch ex As Exception
                                        ret.Success = False
                                        ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                                        ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(UpdateObject)
                                        Return ret
                                    End Try
                                Else
                                    Try
                                        InsertObject.Parameters.Clear()
                                        InsertObject.Parameters.AddWithValue("@VisionPeriod", row.VisionPeriod.ToString)
                                        InsertObject.Parameters.AddWithValue("@VisionPeriodDsc", row.VisionPeriodDsc)
                                        InsertObject.Parameters.AddWithValue("@FromDate", String.Format("{0:yyyy-MM-dd HH:mm}", row.FromDate))
                                        InsertObject.Parameters.AddWithValue("@ToDate", String.Format("{0:yyyy-MM-dd HH:mm}", row.ToDate))
                                        InsertObject.Parameters.AddWithValue("@Focus", row.Focus)
                                        InsertObject.Parameters.AddWithValue("@Archive", row.Archive)
                                        ' Same in-step versus locally-changed stamping as the
                                        ' update branch.
                                        If RecordInSync Then
                                            InsertObject.Parameters.AddWithValue("@ModifiedDateTime", DBNull.Value)
                                            InsertObject.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                        Else
                                            InsertObject.Parameters.AddWithValue("@ModifiedDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", Date.Now))
                                            InsertObject.Parameters.AddWithValue("@LastSyncDateTime", String.Format("{0:yyyy-MM-dd HH:mm}", row.LastSyncDateTime))
                                        End If
                                        Await InsertObject.ExecuteNonQueryAsync
                                    Catch ex As Exception
                                        ret.Success = False
                                        ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                                        ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(InsertObject)
                                        ' Leaves the loop, so the method returns ret below
                                        ' carrying this error instead of continuing with later
                                        ' rows.
                                        Exit For
                                    End Try
                                End If
                            Next
                        Catch ex As Exception
                            ' Catches failures outside the per-command handlers and records the
                            ' connection string instead of a command text.
                            ret.Success = False
                            ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                            ret.ErrorContext.AdditionalInformation = "Connection String : " & LocalDatabase.LocalDatabaseConnection.ConnectionString
                        End Try
                        Return ret
                    End Using
                End Using
            End Using
        Else
            ' Validation failed, so nothing was written.
            Return rc.ToServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' RecordInSync True removes the row outright; False only sets RecordDeleted = 1, so the row
    ''' stays in the table but the lookups, which require RecordDeleted = 0, no longer return it. An
    ''' unknown Guid affects no rows and raises no error.
    ''' </summary>
    Public Async Function DeleteVisionPeriodToSyncAsync(RecordInSync As Boolean, VisionPeriod As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)
        If rc.Success Then
            Dim TableName = "tblVisionPeriod"
            If UseMasterDatabase Then
                TableName &= "Master"
            End If
            Dim ret As New ServerReplyContext
            If RecordInSync Then
                Using DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [VisionPeriod] = @VisionPeriod", LocalDatabase.LocalDatabaseConnection)
                    DeleteCommand.CommandType = Data.CommandType.Text
                    Try
                        DeleteCommand.Parameters.AddWithValue("@VisionPeriod", VisionPeriod.ToString)
                        Await DeleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ret.Success = False
                        ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                        ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                    End Try
                End Using
            Else
                Using DeleteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionPeriod] = @VisionPeriod", LocalDatabase.LocalDatabaseConnection)
                    DeleteCommand.CommandType = Data.CommandType.Text
                    Try
                        DeleteCommand.Parameters.AddWithValue("@VisionPeriod", VisionPeriod.ToString)
                        Await DeleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ret.Success = False
                        ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                        ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                    End Try
                End Using
            End If
            Return ret
        Else
            Return rc.ToServerReplyContext
        End If
    End Function

    ''' <summary>
    ''' Same hard or soft delete as DeleteVisionPeriodToSyncAsync, but for many Guids in one
    ''' statement using an In list.
    ''' </summary>
    Public Async Function DeleteVisionPeriodListToSyncAsync(RecordInSync As Boolean, syncVisionPeriodGuids As Generic.List(Of Guid), Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Tortenix.Xperios.Core.ServerReplyContext)
        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)
        If rc.Success Then
            Dim TableName = "tblVisionPeriod"
            If UseMasterDatabase Then
                TableName &= "Master"
            End If

            ' Builds the In list as quoted Guid strings joined by commas: two Guids a and b give
            ' "'a','b'".
            Dim DeleteList As String = ""
            For Each Item In syncVisionPeriodGuids
                If DeleteList <> "" Then
                    DeleteList &= ","
                End If
                DeleteList &= "'" & Item.ToString & "'"
            Next

            Dim ret As New ServerReplyContext
            If RecordInSync Then
                Using DeleteCommand As New SqliteCommand("Delete from " & TableName & " where [VisionPeriod] In (" & DeleteList & ")", LocalDatabase.LocalDatabaseConnection)
                    DeleteCommand.CommandType = Data.CommandType.Text
                    Try
                        Await DeleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ret.Success = False
                        ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                        ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                    End Try
                End Using
            Else
                Using DeleteCommand As New SqliteCommand("Update " & TableName & " Set RecordDeleted = 1 where [VisionPeriod] In (" & DeleteList & ")", LocalDatabase.LocalDatabaseConnection)
                    DeleteCommand.CommandType = Data.CommandType.Text
                    Try
                        Await DeleteCommand.ExecuteNonQueryAsync
                    Catch ex As Exception
                        ret.Success = False
                        ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                        ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(DeleteCommand)
                    End Try
                End Using
            End If
            Return ret
        Else
            Return rc.ToServerReplyContext
        End If
    End Function
#End Region

#Region "Lookup Functions"

    ''' <summary>
    ''' Builds the lookup query from LookupSQL, keeps only rows with RecordDeleted = 0, and reads
    ''' every match through ReadLookup in the chosen order.
    ''' </summary>
    Public Async Function VisionPeriodLookupAsync(Optional ByVal Predicate As String = "", Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKVisionPeriodModel))
        Dim ret As New Tortenix.Models.ServerLKModelListReplyContext(Of Tortenix.Models.LKVisionPeriodModel)
        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)
        ' The table name is worked out before the validation result is checked because the where
        ' and order by clauses below qualify columns with it.
        Dim TableName = "tblVisionPeriod"
        If UseMasterDatabase Then
            TableName &= "Master"
        End If
        If rc.Success Then
            Dim PrimaryKeys = ""
            ' GetLookupListSortOrder must return a complete "order by ..." clause, since it is
            ' appended as is; an empty value falls back to ordering by description.
            Dim OrderBy = Me.GetLookupListSortOrder
            If OrderBy = "" Then
                OrderBy = "order by " & TableName & ".VisionPeriodDsc"
            End If

            PrimaryKeys = Me.LookupSQL(UseMasterDatabase)
            If Predicate = "" Then
                PrimaryKeys &= " where " & TableName & ".RecordDeleted = 0 " & OrderBy
            Else
                ' The caller's predicate is wrapped in parentheses so an OR inside it cannot get
                ' around the RecordDeleted filter. Example: "Archive = 0" gives "Select * from
                ' tblVisionPeriod where (Archive = 0) and tblVisionPeriod.RecordDeleted = 0 order
                ' by tblVisionPeriod.VisionPeriodDsc".
                PrimaryKeys &= " where (" & Predicate & ") and " & TableName & ".RecordDeleted = 0 " & OrderBy
            End If

            Using LookupObject As New SqliteCommand(PrimaryKeys, LocalDatabase.LocalDatabaseConnection)
                Try
                    LookupObject.CommandType = Data.CommandType.Text
                    Using sdr = Await LookupObject.ExecuteReaderAsync
                        Do While sdr.Read
                            ret.ModelList.Add(ReadLookup(sdr))
                        Loop
                    End Using
                    Return ret
                Catch ex As Exception
                    ' A read or mapping failure returns the error with the query text, and any
                    ' models already added stay in ModelList.
                    ret.Success = False
                    ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                    ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupObject)
                    Return ret
                End Try
            End Using
        Else
            ' Validation failed, so no query runs and the validation error is passed back.
            ret.Success = False
            ret.ErrorContext = rc.ErrorContext
            Return ret
        End If
    End Function

    ''' <summary>
    ''' Fetches one lookup model by Guid; when no row matches or the row is soft-deleted, Model is
    ''' left as the reply context created it and Success is not changed.
    ''' </summary>
    Public Async Function VisionPeriodLookupItemAsync(ID As Guid, Optional ByVal UseMasterDatabase As Boolean = False) As Task(Of Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKVisionPeriodModel))
        Dim rc = Me.ValidateLocalTable(UseMasterDatabase)
        If rc.Success Then
            Dim TableName = "tblVisionPeriod"
            If UseMasterDatabase Then
                TableName &= "Master"
            End If
            Dim ret As New Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKVisionPeriodModel)
            ' The Guid is written in its default ToString form, the same form the sync methods
            ' store, so the text comparison can match.
            Using LookupObject As New SqliteCommand(String.Format(Me.LookupSQL(UseMasterDatabase) & " where VisionPeriod = '{0}' and " & TableName & ".RecordDeleted=0 ", ID.ToString), LocalDatabase.LocalDatabaseConnection)
                Try
                    LookupObject.CommandType = Data.CommandType.Text
                    Using sdr = Await LookupObject.ExecuteReaderAsync
                        Do While sdr.Read
                            ret.Model = ReadLookup(sdr)
                        Loop
                    End Using
                    Return ret
                Catch ex As Exception
                    ret.Success = False
                    ret.ErrorContext = ProxyHelper.GetErrorContext(ex, System.Reflection.MethodInfo.GetCurrentMethod.ToString())
                    ret.ErrorContext.AdditionalInformation = ProxyHelper.DocumentSQLiteCommand(LookupObject)
                    Return ret
                End Try
            End Using
        Else
            ' Validation failed, so the reply carries only its error context.
            Return New Tortenix.Models.ServerLKModelReplyContext(Of Tortenix.Models.LKVisionPeriodModel) With {.Success = False, .ErrorContext = rc.ErrorContext}
        End If
    End Function

#End Region

End Class
